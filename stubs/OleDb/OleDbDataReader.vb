' Stand-in for System.Data.OleDb over SQLite (see OleDbConnection.vb). OleDbDataReader holds the
' rows of one result, read at once from SQLite, so it stays readable after its command is disposed.
' Values come back typed as Access gives them, after the column's declared type: YESNO as Boolean,
' DATETIME as Date, INTEGER/LONG/COUNTER as Integer, DOUBLE as Double, CURRENCY as Decimal, text as
' String; a computed column (COUNT, MAX, @@IDENTITY...) after its values (whole numbers as Integer,
' 'yyyy-MM-dd[ HH:mm:ss]' text as Date).
Namespace Global.System.Data.OleDb

    Friend NotInheritable Class OleDbDataReader
        Inherits Common.DbDataReader

        Private nombres() As String
        Private tipos() As Type
        Private declarados() As String
        Private filas As New List(Of Object())
        Private actual As Integer = -1
        Private cerrado As Boolean = False
        Private esquema As DataTable
        Private afectadas As Integer = -1
        Private conexionACerrar As OleDbConnection

        Private Sub New()
        End Sub

        Friend Shared Function Leer(ByVal cmd As Global.Mono.Data.Sqlite.SqliteCommand, ByVal comportamiento As CommandBehavior, ByVal conexionACerrar As OleDbConnection) As OleDbDataReader

            Dim r As New OleDbDataReader()
            r.conexionACerrar = conexionACerrar
            Dim soloEsquema As Boolean = (comportamiento And CommandBehavior.SchemaOnly) <> 0
            Dim paraSqlite As CommandBehavior = comportamiento And (CommandBehavior.SchemaOnly Or CommandBehavior.KeyInfo)

            Using lector As Global.Mono.Data.Sqlite.SqliteDataReader = cmd.ExecuteReader(paraSqlite)

                Dim n As Integer = lector.VisibleFieldCount
                ReDim r.nombres(n - 1)
                ReDim r.tipos(n - 1)
                ReDim r.declarados(n - 1)
                For i As Integer = 0 To n - 1
                    r.nombres(i) = lector.GetName(i)
                    r.declarados(i) = TipoBase(lector.GetDataTypeName(i))
                    r.tipos(i) = TipoDeclarado(r.declarados(i))
                Next

                If (comportamiento And (CommandBehavior.SchemaOnly Or CommandBehavior.KeyInfo)) <> 0 Then
                    r.esquema = lector.GetSchemaTable()
                End If

                If Not soloEsquema Then
                    While lector.Read()
                        Dim fila(n - 1) As Object
                        For i As Integer = 0 To n - 1
                            fila(i) = ValorCrudo(lector, i)
                        Next
                        r.filas.Add(fila)
                    End While
                End If
                r.afectadas = lector.RecordsAffected

            End Using

            ' Columnas calculadas: el tipo sale de sus valores.
            For i As Integer = 0 To r.tipos.Length - 1
                If r.tipos(i) Is Nothing Then r.tipos(i) = TipoDeValores(r.filas, i)
            Next
            For Each fila As Object() In r.filas
                For i As Integer = 0 To r.tipos.Length - 1
                    fila(i) = Convertir(fila(i), r.tipos(i))
                Next
            Next
            If r.esquema IsNot Nothing Then r.AjustarEsquema(r.nombres.Length)

            Return r

        End Function

        Private Shared Function TipoBase(ByVal declarado As String) As String
            Dim t As String = If(declarado, "").Trim().ToUpperInvariant()
            Dim p As Integer = t.IndexOf("("c)
            If p >= 0 Then t = t.Substring(0, p).Trim()
            Return t
        End Function

        Private Shared Function TipoDeclarado(ByVal t As String) As Type
            Select Case t
                Case "" : Return Nothing
                Case "YESNO", "BIT", "BOOL", "BOOLEAN", "LOGICAL" : Return GetType(Boolean)
                Case "DATETIME", "DATE", "TIME", "TIMESTAMP" : Return GetType(Date)
                ' BYTE, SHORT and SMALLINT columns come back as Integer here, while Access through
                ' OleDb gives Byte for BYTE and Short (Int16) for SHORT and SMALLINT.
                Case "INTEGER", "INT", "LONG", "COUNTER", "AUTOINCREMENT", "SMALLINT", "SHORT", "BYTE" : Return GetType(Integer)
                ' SINGLE and REAL come back as Double here, while Access gives Single for them.
                Case "DOUBLE", "FLOAT", "REAL", "NUMBER", "SINGLE" : Return GetType(Double)
                Case "CURRENCY", "MONEY", "DECIMAL", "NUMERIC" : Return GetType(Decimal)
                Case "BLOB", "BINARY", "VARBINARY", "LONGBINARY", "OLEOBJECT", "IMAGE" : Return GetType(Byte())
            End Select
            Return GetType(String)
        End Function

        ' Valor de SQLite sin la conversión de Mono.Data.Sqlite cuando ésta no puede hacerse.
        Private Shared Function ValorCrudo(ByVal lector As Global.Mono.Data.Sqlite.SqliteDataReader, ByVal i As Integer) As Object
            If lector.IsDBNull(i) Then Return DBNull.Value
            Try
                Return lector.GetValue(i)
            Catch
            End Try
            Try
                Return lector.GetString(i)
            Catch
            End Try
            Try
                Return lector.GetDouble(i)
            Catch
            End Try
            Return DBNull.Value
        End Function

        Private Shared Function EsFechaTexto(ByVal s As String) As Boolean
            Return Text.RegularExpressions.Regex.IsMatch(s, "^\d{4}-\d{2}-\d{2}( \d{2}:\d{2}(:\d{2})?)?$")
        End Function

        Private Shared Function TipoDeValores(ByVal filas As List(Of Object()), ByVal i As Integer) As Type
            Dim tipo As Type = Nothing
            For Each fila As Object() In filas
                Dim v As Object = fila(i)
                If v Is Nothing OrElse TypeOf v Is DBNull Then Continue For
                Dim t As Type
                If TypeOf v Is Long OrElse TypeOf v Is Integer Then
                    Dim l As Long = Convert.ToInt64(v)
                    t = If(l >= Integer.MinValue AndAlso l <= Integer.MaxValue, GetType(Integer), GetType(Long))
                ElseIf TypeOf v Is Double OrElse TypeOf v Is Decimal OrElse TypeOf v Is Single Then
                    t = GetType(Double)
                ElseIf TypeOf v Is String AndAlso EsFechaTexto(CStr(v)) Then
                    t = GetType(Date)
                Else
                    t = v.GetType()
                End If
                If tipo Is Nothing OrElse tipo Is t Then
                    tipo = t
                ElseIf (tipo Is GetType(Integer) OrElse tipo Is GetType(Long) OrElse tipo Is GetType(Double)) AndAlso
                       (t Is GetType(Integer) OrElse t Is GetType(Long) OrElse t Is GetType(Double)) Then
                    If tipo Is GetType(Double) OrElse t Is GetType(Double) Then
                        tipo = GetType(Double)
                    Else
                        tipo = GetType(Long)
                    End If
                Else
                    Return GetType(String)
                End If
            Next
            Return If(tipo, GetType(String))
        End Function

        Private Shared Function Convertir(ByVal v As Object, ByVal t As Type) As Object
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return DBNull.Value
            If v.GetType() Is t Then Return v
            Dim inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
            Try
                If t Is GetType(Boolean) Then
                    If TypeOf v Is String Then
                        Dim s As String = CStr(v).Trim()
                        Dim b As Boolean
                        If Boolean.TryParse(s, b) Then Return b
                        Dim d As Double
                        If Double.TryParse(s, Globalization.NumberStyles.Any, inv, d) Then Return d <> 0
                        Return DBNull.Value
                    End If
                    Return Convert.ToDouble(v) <> 0
                End If
                If t Is GetType(Date) Then
                    If TypeOf v Is String Then
                        Dim s As String = CStr(v).Trim()
                        Dim f As Date
                        If Date.TryParseExact(s, {"yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm", "yyyy-MM-dd", "yyyy-MM-ddTHH:mm:ss", "yyyy-MM-dd HH:mm:ss.FFFFFFF"}, inv, Globalization.DateTimeStyles.None, f) Then Return f
                        If Date.TryParse(s, Globalization.CultureInfo.CurrentCulture, Globalization.DateTimeStyles.None, f) Then Return f
                        Return DBNull.Value
                    End If
                    If TypeOf v Is Double Then Return Date.FromOADate(CDbl(v))
                    Return Convert.ToDateTime(v, inv)
                End If
                If t Is GetType(String) Then
                    If TypeOf v Is Date Then Return CDate(v).ToString("yyyy-MM-dd HH:mm:ss", inv)
                    If TypeOf v Is Byte() Then Return Text.Encoding.UTF8.GetString(DirectCast(v, Byte()))
                    Return Convert.ToString(v, Globalization.CultureInfo.CurrentCulture)
                End If
                If t Is GetType(Byte()) Then
                    If TypeOf v Is String Then Return Text.Encoding.UTF8.GetBytes(CStr(v))
                    Return v
                End If
                If TypeOf v Is String Then
                    Dim d As Double
                    If Not Double.TryParse(CStr(v), Globalization.NumberStyles.Any, inv, d) Then Return DBNull.Value
                    v = d
                End If
                If TypeOf v Is Date Then v = CDate(v).ToOADate()
                If t Is GetType(Integer) AndAlso TypeOf v Is Double Then v = Math.Round(CDbl(v))
                If TypeOf v Is Boolean Then v = If(CBool(v), -1, 0)
                Return Convert.ChangeType(v, t, inv)
            Catch
                Return DBNull.Value
            End Try
        End Function

        ' Esquema de Mono.Data.Sqlite con los tipos de este lector y sin catálogo, para
        ' OleDbCommandBuilder y el relleno con claves.
        Private Sub AjustarEsquema(ByVal visibles As Integer)
            For i As Integer = esquema.Rows.Count - 1 To visibles Step -1
                esquema.Rows.RemoveAt(i)
            Next
            For Each c As DataColumn In esquema.Columns
                c.ReadOnly = False
            Next
            For i As Integer = 0 To esquema.Rows.Count - 1
                Dim fila As DataRow = esquema.Rows(i)
                fila(Common.SchemaTableColumn.DataType) = tipos(i)
                If esquema.Columns.Contains(Common.SchemaTableOptionalColumn.BaseCatalogName) Then fila(Common.SchemaTableOptionalColumn.BaseCatalogName) = DBNull.Value
                If esquema.Columns.Contains(Common.SchemaTableColumn.BaseSchemaName) Then fila(Common.SchemaTableColumn.BaseSchemaName) = DBNull.Value
            Next
            esquema.AcceptChanges()
        End Sub

        Public Overrides Function GetSchemaTable() As DataTable
            ' With no schema from SQLite (neither SchemaOnly nor KeyInfo asked), the table built
            ' here has only four columns and marks every column as nullable, while the OleDb
            ' provider returns its full schema table with column sizes, precision, key flags and
            ' more.
            If esquema Is Nothing Then
                esquema = New DataTable("SchemaTable")
                esquema.Columns.Add(Common.SchemaTableColumn.ColumnName, GetType(String))
                esquema.Columns.Add(Common.SchemaTableColumn.ColumnOrdinal, GetType(Integer))
                esquema.Columns.Add(Common.SchemaTableColumn.DataType, GetType(Type))
                esquema.Columns.Add(Common.SchemaTableColumn.AllowDBNull, GetType(Boolean))
                For i As Integer = 0 To nombres.Length - 1
                    esquema.Rows.Add(nombres(i), i, tipos(i), True)
                Next
            End If
            Return esquema
        End Function

        Private ReadOnly Property Fila As Object()
            Get
                If cerrado Then Throw New InvalidOperationException("Intento no válido de llamar a Read cuando el lector está cerrado.")
                If actual < 0 OrElse actual >= filas.Count Then Throw New InvalidOperationException("No existen datos para la fila o columna.")
                Return filas(actual)
            End Get
        End Property

        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return 0
            End Get
        End Property

        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return nombres.Length
            End Get
        End Property

        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return filas.Count > 0
            End Get
        End Property

        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return cerrado
            End Get
        End Property

        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return afectadas
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(ordinal As Integer) As Object
            Get
                Return GetValue(ordinal)
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(name As String) As Object
            Get
                Return GetValue(GetOrdinal(name))
            End Get
        End Property

        Public Overrides Sub Close()
            cerrado = True
            If conexionACerrar IsNot Nothing Then
                conexionACerrar.Close()
                conexionACerrar = Nothing
            End If
        End Sub

        Public Overrides Function Read() As Boolean
            If cerrado Then Throw New InvalidOperationException("Intento no válido de llamar a Read cuando el lector está cerrado.")
            If actual < filas.Count Then actual += 1
            Return actual < filas.Count
        End Function

        Public Overrides Function NextResult() As Boolean
            actual = filas.Count
            Return False
        End Function

        Public Overrides Function GetName(ordinal As Integer) As String
            Return nombres(ordinal)
        End Function

        Public Overrides Function GetOrdinal(name As String) As Integer
            For i As Integer = 0 To nombres.Length - 1
                If String.Equals(nombres(i), name, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Throw New IndexOutOfRangeException(name)
        End Function

        Public Overrides Function GetFieldType(ordinal As Integer) As Type
            Return tipos(ordinal)
        End Function

        Public Overrides Function GetDataTypeName(ordinal As Integer) As String
            ' The OleDb provider gives type names such as DBTYPE_I4 or DBTYPE_WVARCHAR. Here the
            ' name is the column's declared SQL type with any size cut off (TEXT(50) gives TEXT),
            ' or the .NET type's name (Int32, String...) for a computed column.
            Return If(declarados(ordinal) = "", tipos(ordinal).Name, declarados(ordinal))
        End Function

        Public Overrides Function GetValue(ordinal As Integer) As Object
            Return Fila(ordinal)
        End Function

        Public Overrides Function GetValues(values() As Object) As Integer
            Dim n As Integer = Math.Min(values.Length, nombres.Length)
            Array.Copy(Fila, values, n)
            Return n
        End Function

        Public Overrides Function IsDBNull(ordinal As Integer) As Boolean
            Return TypeOf Fila(ordinal) Is DBNull
        End Function

        ''' <summary>
        ''' The typed getters here convert with the Visual Basic operators (CBool, CInt, CDate...).
        ''' A String "12" read by GetInt32 gives 12, and a Double is rounded. The OleDb provider's
        ''' getters do no conversion and throw InvalidCastException when the stored type differs.
        ''' </summary>
        Public Overrides Function GetBoolean(ordinal As Integer) As Boolean
            Return CBool(Fila(ordinal))
        End Function

        Public Overrides Function GetByte(ordinal As Integer) As Byte
            Return CByte(Fila(ordinal))
        End Function

        Public Overrides Function GetBytes(ordinal As Integer, dataOffset As Long, buffer() As Byte, bufferOffset As Integer, length As Integer) As Long
            Dim datos() As Byte = DirectCast(Fila(ordinal), Byte())
            If buffer Is Nothing Then Return datos.Length
            Dim n As Integer = CInt(Math.Max(0, Math.Min(length, datos.Length - dataOffset)))
            Array.Copy(datos, dataOffset, buffer, bufferOffset, n)
            Return n
        End Function

        Public Overrides Function GetChar(ordinal As Integer) As Char
            Return CStr(Fila(ordinal))(0)
        End Function

        Public Overrides Function GetChars(ordinal As Integer, dataOffset As Long, buffer() As Char, bufferOffset As Integer, length As Integer) As Long
            Dim datos() As Char = CStr(Fila(ordinal)).ToCharArray()
            If buffer Is Nothing Then Return datos.Length
            Dim n As Integer = CInt(Math.Max(0, Math.Min(length, datos.Length - dataOffset)))
            Array.Copy(datos, dataOffset, buffer, bufferOffset, n)
            Return n
        End Function

        Public Overrides Function GetDateTime(ordinal As Integer) As Date
            Return CDate(Fila(ordinal))
        End Function

        Public Overrides Function GetDecimal(ordinal As Integer) As Decimal
            Return CDec(Fila(ordinal))
        End Function

        Public Overrides Function GetDouble(ordinal As Integer) As Double
            Return CDbl(Fila(ordinal))
        End Function

        Public Overrides Function GetFloat(ordinal As Integer) As Single
            Return CSng(Fila(ordinal))
        End Function

        ''' <summary>
        ''' A Guid is parsed from the text value here, while the provider needs the column to hold a
        ''' GUID already.
        ''' </summary>
        Public Overrides Function GetGuid(ordinal As Integer) As Guid
            Return New Guid(CStr(Fila(ordinal)))
        End Function

        Public Overrides Function GetInt16(ordinal As Integer) As Short
            Return CShort(Fila(ordinal))
        End Function

        Public Overrides Function GetInt32(ordinal As Integer) As Integer
            Return CInt(Fila(ordinal))
        End Function

        Public Overrides Function GetInt64(ordinal As Integer) As Long
            Return CLng(Fila(ordinal))
        End Function

        Public Overrides Function GetString(ordinal As Integer) As String
            Return CStr(Fila(ordinal))
        End Function

        Public Overrides Function GetEnumerator() As IEnumerator
            Return New Common.DbEnumerator(Me)
        End Function

    End Class

End Namespace
