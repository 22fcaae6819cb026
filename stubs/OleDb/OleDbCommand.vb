' Stand-in for System.Data.OleDb over SQLite (see OleDbConnection.vb). OleDbCommand runs the SQL
' after TraductorSqlAccess has turned it into SQLite SQL. Parameters bind by position in the order
' they were added, whatever their names, as with Access; values go in as Access keeps them:
' True/False as 1/0, dates as 'yyyy-MM-dd HH:mm:ss' text. A connection with a pending transaction
' takes only commands that carry it, as OleDb requires.
Namespace Global.System.Data.OleDb

    Friend NotInheritable Class OleDbCommand
        Inherits Common.DbCommand

        Private texto As String = ""
        Private conexion As OleDbConnection
        Private transaccion As OleDbTransaction
        Private ReadOnly parametros As New OleDbParameterCollection()
        Private tipo As CommandType = CommandType.Text
        Private espera As Integer = 30

        Public Sub New()
        End Sub

        Public Sub New(ByVal cmdText As String)
            texto = If(cmdText, "")
        End Sub

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            texto = If(cmdText, "")
            conexion = connection
        End Sub

        Public Overrides Property CommandText As String
            Get
                Return texto
            End Get
            Set(value As String)
                texto = If(value, "")
            End Set
        End Property

        Public Overrides Property CommandTimeout As Integer
            Get
                Return espera
            End Get
            Set(value As Integer)
                ' Any value is stored, negative ones too, whereas OleDb's setter throws
                ' ArgumentException below zero; the value is only handed on to the SQLite command.
                espera = value
            End Set
        End Property

        Public Overrides Property CommandType As CommandType
            Get
                Return tipo
            End Get
            Set(value As CommandType)
                ' The type is only stored: the text always runs as SQL, while OleDb calls a stored
                ' procedure by name for StoredProcedure and reads a whole table for TableDirect.
                tipo = value
            End Set
        End Property

        Public Overrides Property DesignTimeVisible As Boolean

        Public Overrides Property UpdatedRowSource As UpdateRowSource = UpdateRowSource.Both

        Public Shadows Property Connection As OleDbConnection
            Get
                Return conexion
            End Get
            Set(value As OleDbConnection)
                conexion = value
            End Set
        End Property

        Protected Overrides Property DbConnection As Common.DbConnection
            Get
                Return conexion
            End Get
            Set(value As Common.DbConnection)
                conexion = DirectCast(value, OleDbConnection)
            End Set
        End Property

        Public Shadows Property Transaction As OleDbTransaction
            Get
                ' A finished transaction counts as none, as in OleDb.
                If transaccion IsNot Nothing AndAlso transaccion.Connection Is Nothing Then transaccion = Nothing
                Return transaccion
            End Get
            Set(value As OleDbTransaction)
                transaccion = value
            End Set
        End Property

        Protected Overrides Property DbTransaction As Common.DbTransaction
            Get
                Return Transaction
            End Get
            Set(value As Common.DbTransaction)
                transaccion = DirectCast(value, OleDbTransaction)
            End Set
        End Property

        Public Shadows ReadOnly Property Parameters As OleDbParameterCollection
            Get
                Return parametros
            End Get
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection As Common.DbParameterCollection
            Get
                Return parametros
            End Get
        End Property

        Protected Overrides Function CreateDbParameter() As Common.DbParameter
            Return New OleDbParameter()
        End Function

        ''' <summary>
        ''' Does nothing in this stub, while OleDb's Cancel asks the provider to stop the running
        ''' command.
        ''' </summary>
        Public Overrides Sub Cancel()
        End Sub

        ''' <summary>
        ''' Does nothing, not even the check, which OleDb's Prepare makes, that Connection is set
        ''' and open.
        ''' </summary>
        Public Overrides Sub Prepare()
        End Sub

        ' Comando de SQLite listo para ejecutar, con el SQL traducido y los valores enlazados.
        Private Function CrearComandoSqlite(ByVal metodo As String) As Global.Mono.Data.Sqlite.SqliteCommand

            If conexion Is Nothing Then Throw New InvalidOperationException($"{metodo}: no se ha inicializado la propiedad Connection.")
            If conexion.State <> ConnectionState.Open Then Throw New InvalidOperationException($"{metodo} requiere una conexión abierta y disponible. El estado actual de la conexión es Cerrada.")
            Dim tx As OleDbTransaction = Transaction
            If conexion.TransaccionActiva IsNot Nothing AndAlso tx Is Nothing Then
                Throw New InvalidOperationException($"{metodo} requiere que el comando tenga una transacción cuando la conexión asignada al mismo está en una transacción local pendiente. No se ha inicializado la propiedad Transaction del comando.")
            End If

            Dim cantidad As Integer = 0
            Dim sql As String = TraductorSqlAccess.Traducir(texto, cantidad)
            If cantidad > parametros.Count Then Throw New OleDbException("No se ha especificado valor para algunos de los parámetros requeridos.")

            Dim cmd As New Global.Mono.Data.Sqlite.SqliteCommand(sql, conexion.Sqlite)
            If tx IsNot Nothing Then cmd.Transaction = tx.Sqlite
            cmd.CommandTimeout = espera
            For i As Integer = 0 To cantidad - 1
                cmd.Parameters.Add(New Global.Mono.Data.Sqlite.SqliteParameter("@p" & i.ToString(), ValorSqlite(parametros(i).Value)))
            Next
            Return cmd

        End Function

        ' Valor tal como Access lo guarda.
        Friend Shared Function ValorSqlite(ByVal valor As Object) As Object
            ' Conversion goes by the value's own type and never by the parameter's DbType, while
            ' OleDb converts a value to the type set on the parameter.
            If valor Is Nothing OrElse TypeOf valor Is DBNull Then Return DBNull.Value
            If TypeOf valor Is Boolean Then Return If(CBool(valor), 1L, 0L)
            If TypeOf valor Is Date Then Return CDate(valor).ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
            If TypeOf valor Is Decimal OrElse TypeOf valor Is Single Then Return Convert.ToDouble(valor)
            If TypeOf valor Is [Enum] Then Return Convert.ToInt64(valor)
            If TypeOf valor Is Byte OrElse TypeOf valor Is Short OrElse TypeOf valor Is Integer OrElse TypeOf valor Is Long Then Return Convert.ToInt64(valor)
            If TypeOf valor Is Double OrElse TypeOf valor Is String OrElse TypeOf valor Is Byte() Then Return valor
            Return Convert.ToString(valor, Globalization.CultureInfo.CurrentCulture)
        End Function

        Private Function Ejecutar(ByVal metodo As String, ByVal comportamiento As CommandBehavior) As OleDbDataReader
            Using cmd As Global.Mono.Data.Sqlite.SqliteCommand = CrearComandoSqlite(metodo)
                Return OleDbDataReader.Leer(cmd, comportamiento, If((comportamiento And CommandBehavior.CloseConnection) <> 0, conexion, Nothing))
            End Using
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Using cmd As Global.Mono.Data.Sqlite.SqliteCommand = CrearComandoSqlite("ExecuteNonQuery")
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Using lector As OleDbDataReader = Ejecutar("ExecuteScalar", CommandBehavior.Default)
                If lector.FieldCount > 0 AndAlso lector.Read() Then Return lector.GetValue(0)
            End Using
            Return Nothing
        End Function

        Public Shadows Function ExecuteReader() As OleDbDataReader
            Return Ejecutar("ExecuteReader", CommandBehavior.Default)
        End Function

        Public Shadows Function ExecuteReader(ByVal behavior As CommandBehavior) As OleDbDataReader
            Return Ejecutar("ExecuteReader", behavior)
        End Function

        Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As Common.DbDataReader
            Return Ejecutar("ExecuteReader", behavior)
        End Function

    End Class

    Friend NotInheritable Class OleDbParameter
        Inherits Common.DbParameter

        Private nombre As String = ""
        Private tipoDb As DbType = DbType.String
        Private tipoFijado As Boolean = False

        Public Sub New()
        End Sub

        Public Sub New(ByVal name As String, ByVal value As Object)
            nombre = If(name, "")
            Me.Value = value
        End Sub

        Public Overrides Property DbType As DbType
            Get
                If tipoFijado Then Return tipoDb
                Return TipoDe(Value)
            End Get
            Set(value As DbType)
                tipoDb = value
                tipoFijado = True
            End Set
        End Property

        Private Shared Function TipoDe(ByVal valor As Object) As DbType
            ' Byte and Single values fall through to DbType.Object here, where OleDb gives
            ' DbType.Byte and DbType.Single.
            If valor Is Nothing OrElse TypeOf valor Is DBNull Then Return DbType.Object
            Select Case Type.GetTypeCode(valor.GetType())
                Case TypeCode.Boolean : Return DbType.Boolean
                Case TypeCode.DateTime : Return DbType.DateTime
                Case TypeCode.Int16 : Return DbType.Int16
                Case TypeCode.Int32 : Return DbType.Int32
                Case TypeCode.Int64 : Return DbType.Int64
                Case TypeCode.Double : Return DbType.Double
                Case TypeCode.Decimal : Return DbType.Decimal
                Case TypeCode.String : Return DbType.String
            End Select
            Return DbType.Object
        End Function

        Public Overrides Sub ResetDbType()
            tipoFijado = False
        End Sub

        ''' <summary>
        ''' Direction is only stored: values only go in, so Output and ReturnValue parameters never
        ''' get a value back as they do in OleDb.
        ''' </summary>
        Public Overrides Property Direction As ParameterDirection = ParameterDirection.Input

        Public Overrides Property IsNullable As Boolean

        Public Overrides Property ParameterName As String
            Get
                Return nombre
            End Get
            Set(value As String)
                nombre = If(value, "")
            End Set
        End Property

        Public Overrides Property Size As Integer

        Public Overrides Property SourceColumn As String = ""

        Public Overrides Property SourceColumnNullMapping As Boolean

        Public Overrides Property SourceVersion As DataRowVersion = DataRowVersion.Current

        Public Overrides Property Value As Object

    End Class

    Friend NotInheritable Class OleDbParameterCollection
        Inherits Common.DbParameterCollection

        Private ReadOnly lista As New List(Of OleDbParameter)

        Public Overloads Function Add(ByVal value As OleDbParameter) As OleDbParameter
            ' Nothing, or a parameter already held by a collection, is added as it stands, here
            ' and in Add(Object); OleDb's collection throws ArgumentNullException or
            ' ArgumentException for these.
            lista.Add(value)
            Return value
        End Function

        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As OleDbParameter
            Return Add(New OleDbParameter(parameterName, value))
        End Function

        Default Public Shadows Property Item(ByVal index As Integer) As OleDbParameter
            Get
                Return lista(index)
            End Get
            Set(value As OleDbParameter)
                lista(index) = value
            End Set
        End Property

        Public Overloads Overrides Function Add(value As Object) As Integer
            lista.Add(DirectCast(value, OleDbParameter))
            Return lista.Count - 1
        End Function

        Public Overrides Sub AddRange(values As Array)
            For Each v As Object In values
                Add(v)
            Next
        End Sub

        Public Overrides Sub Clear()
            lista.Clear()
        End Sub

        Public Overrides Function Contains(value As Object) As Boolean
            Return lista.Contains(TryCast(value, OleDbParameter))
        End Function

        Public Overrides Function Contains(value As String) As Boolean
            Return IndexOf(value) >= 0
        End Function

        Public Overrides Sub CopyTo(array As Array, index As Integer)
            DirectCast(lista, ICollection).CopyTo(array, index)
        End Sub

        Public Overrides ReadOnly Property Count As Integer
            Get
                Return lista.Count
            End Get
        End Property

        Public Overrides Function GetEnumerator() As IEnumerator
            Return lista.GetEnumerator()
        End Function

        Protected Overrides Function GetParameter(index As Integer) As Common.DbParameter
            Return lista(index)
        End Function

        Protected Overrides Function GetParameter(parameterName As String) As Common.DbParameter
            ' A name not in the collection gives -1 and so ArgumentOutOfRangeException from the
            ' list, where OleDb throws IndexOutOfRangeException; the same holds for RemoveAt and
            ' SetParameter by name.
            Return lista(IndexOf(parameterName))
        End Function

        Public Overrides Function IndexOf(value As Object) As Integer
            Return lista.IndexOf(TryCast(value, OleDbParameter))
        End Function

        Public Overrides Function IndexOf(parameterName As String) As Integer
            Return lista.FindIndex(Function(p) String.Equals(p.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Overrides Sub Insert(index As Integer, value As Object)
            lista.Insert(index, DirectCast(value, OleDbParameter))
        End Sub

        Public Overrides Sub Remove(value As Object)
            lista.Remove(DirectCast(value, OleDbParameter))
        End Sub

        Public Overrides Sub RemoveAt(index As Integer)
            lista.RemoveAt(index)
        End Sub

        Public Overrides Sub RemoveAt(parameterName As String)
            lista.RemoveAt(IndexOf(parameterName))
        End Sub

        Protected Overrides Sub SetParameter(index As Integer, value As Common.DbParameter)
            lista(index) = DirectCast(value, OleDbParameter)
        End Sub

        Protected Overrides Sub SetParameter(parameterName As String, value As Common.DbParameter)
            lista(IndexOf(parameterName)) = DirectCast(value, OleDbParameter)
        End Sub

        Public Overrides ReadOnly Property SyncRoot As Object
            Get
                Return DirectCast(lista, ICollection).SyncRoot
            End Get
        End Property

    End Class

End Namespace
