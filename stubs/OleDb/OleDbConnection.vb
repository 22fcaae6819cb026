' Stand-in for System.Data.OleDb with the Access database engine (Microsoft.ACE.OLEDB.12.0), which
' Mono does not implement and which is a Windows DLL. The .accdb files here are SQLite databases,
' made by the build from each part's SQL schema; these classes hand the work on to SQLite through
' Mono.Data.Sqlite and keep the behaviour of Access's provider that the programs rely on. Only the
' classes and members the three parts call are here. The database password of the connection string
' is not used (the SQLite files are not encrypted).
' OleDbConnection: "Provider=...;Data Source=<path>;..." opens the file at that path (backslashes,
' relative to the current folder when not rooted, names matched without regard to case); a missing
' file fails on Open with Access's message "No se pudo encontrar el archivo '<path>'.", a provider
' other than ACE/Jet, or no SQLite library, with "El proveedor '<name>' no está registrado en el
' equipo local.".
Namespace Global.System.Data.OleDb

    Friend NotInheritable Class OleDbConnection
        Inherits Common.DbConnection

        Private cadena As String = ""
        Private estado As ConnectionState = ConnectionState.Closed
        Friend Sqlite As Global.Mono.Data.Sqlite.SqliteConnection = Nothing
        Friend TransaccionActiva As OleDbTransaction = Nothing

        Shared Sub New()
            Global.Mono.Data.Sqlite.SqliteFunction.RegisterFunction(GetType(LikeAccess))
        End Sub

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            cadena = If(connectionString, "")
        End Sub

        Public Overrides Property ConnectionString As String
            Get
                Return cadena
            End Get
            Set(value As String)
                If estado <> ConnectionState.Closed Then Throw New InvalidOperationException("No se puede cambiar la cadena de conexión con la conexión abierta.")
                cadena = If(value, "")
            End Set
        End Property

        Public Overrides ReadOnly Property Database As String
            Get
                Return ""
            End Get
        End Property

        Public Overrides ReadOnly Property DataSource As String
            Get
                Return Valor("Data Source")
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion As String
            Get
                ' A fixed string, given even on a closed connection, where OleDb reports the
                ' provider's version and throws InvalidOperationException when the connection is
                ' closed.
                Return "12.00.0000"
            End Get
        End Property

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return estado
            End Get
        End Property

        Public Overrides Sub ChangeDatabase(databaseName As String)
            ' Always throws, whereas OleDb hands the name on to the provider.
            Throw New NotSupportedException()
        End Sub

        Private Function Valor(ByVal clave As String) As String
            Dim constructor As New Common.DbConnectionStringBuilder()
            constructor.ConnectionString = cadena
            Dim v As Object = Nothing
            If constructor.TryGetValue(clave, v) Then Return CStr(v)
            Return ""
        End Function

        Public Overrides Sub Open()

            If estado <> ConnectionState.Closed Then Throw New InvalidOperationException("La conexión ya está abierta.")

            Dim proveedor As String = Valor("Provider")
            If proveedor = "" Then Throw New ArgumentException("No se especificó un proveedor OLE DB en ConnectionString. Un ejemplo sería 'Provider=SQLOLEDB;'.")
            If Not (proveedor.StartsWith("Microsoft.ACE.OLEDB.", StringComparison.OrdinalIgnoreCase) OrElse
                    proveedor.StartsWith("Microsoft.Jet.OLEDB.", StringComparison.OrdinalIgnoreCase)) Then
                Throw New InvalidOperationException($"El proveedor '{proveedor}' no está registrado en el equipo local.")
            End If

            Dim origen As String = Valor("Data Source")
            Dim archivo As String = BuscarArchivo(origen)
            If archivo Is Nothing Then Throw New OleDbException($"No se pudo encontrar el archivo '{origen}'.")

            Dim constructor As New Global.Mono.Data.Sqlite.SqliteConnectionStringBuilder()
            constructor.DataSource = archivo
            Sqlite = New Global.Mono.Data.Sqlite.SqliteConnection(constructor.ConnectionString)
            Try
                Sqlite.Open()
            Catch ex As DllNotFoundException
                ' Sin el motor (libsqlite3), como Access sin el motor ACE instalado.
                Sqlite = Nothing
                Throw New InvalidOperationException($"El proveedor '{proveedor}' no está registrado en el equipo local.", ex)
            End Try
            ' StateChange is never raised here or in Close, unlike OleDb's connection.
            estado = ConnectionState.Open

        End Sub

        ' Ruta del archivo en este sistema: "\" como separador, relativa a la carpeta actual, y cada
        ' parte buscada sin distinguir mayúsculas como en Windows. Nothing si no existe.
        Private Shared Function BuscarArchivo(ByVal origen As String) As String

            If String.IsNullOrWhiteSpace(origen) Then Return Nothing
            Dim ruta As String = origen.Trim().Replace("\"c, IO.Path.DirectorySeparatorChar)
            Try
                ruta = IO.Path.GetFullPath(ruta)
            Catch
                Return Nothing
            End Try
            If IO.File.Exists(ruta) Then Return ruta

            Dim partes() As String = ruta.Split(New Char() {IO.Path.DirectorySeparatorChar}, StringSplitOptions.RemoveEmptyEntries)
            Dim actual As String = IO.Path.GetPathRoot(ruta)
            For i As Integer = 0 To partes.Length - 1
                Dim siguiente As String = IO.Path.Combine(actual, partes(i))
                Dim esUltima As Boolean = (i = partes.Length - 1)
                If (esUltima AndAlso IO.File.Exists(siguiente)) OrElse (Not esUltima AndAlso IO.Directory.Exists(siguiente)) Then
                    actual = siguiente
                    Continue For
                End If
                If Not IO.Directory.Exists(actual) Then Return Nothing
                Dim encontrado As String = Nothing
                Dim candidatos() As String = If(esUltima, IO.Directory.GetFiles(actual), IO.Directory.GetDirectories(actual))
                For Each candidato As String In candidatos
                    If String.Equals(IO.Path.GetFileName(candidato), partes(i), StringComparison.OrdinalIgnoreCase) Then
                        encontrado = candidato
                        Exit For
                    End If
                Next
                If encontrado Is Nothing Then Return Nothing
                actual = encontrado
            Next
            Return actual

        End Function

        Public Overrides Sub Close()
            If TransaccionActiva IsNot Nothing Then TransaccionActiva.Deshacer()
            If Sqlite IsNot Nothing Then
                Sqlite.Dispose()
                Sqlite = Nothing
            End If
            estado = ConnectionState.Closed
        End Sub

        Public Shadows Function BeginTransaction() As OleDbTransaction
            Return DirectCast(BeginDbTransaction(IsolationLevel.ReadCommitted), OleDbTransaction)
        End Function

        Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As Common.DbTransaction
            If estado <> ConnectionState.Open Then Throw New InvalidOperationException("BeginTransaction requiere una conexión abierta y disponible. El estado actual de la conexión es Cerrada.")
            If TransaccionActiva IsNot Nothing Then Throw New InvalidOperationException("OleDbConnection no admite transacciones paralelas.")
            TransaccionActiva = New OleDbTransaction(Me, isolationLevel)
            Return TransaccionActiva
        End Function

        Public Shadows Function CreateCommand() As OleDbCommand
            Return New OleDbCommand("", Me)
        End Function

        Protected Overrides Function CreateDbCommand() As Common.DbCommand
            Return CreateCommand()
        End Function

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub

    End Class

    ''' <summary>
    ''' LIKE as Access compares: % and _ as wildcards, without regard to case in any letter (SQLite's
    ''' own LIKE ignores case only in A-Z, so "garcía" would not find "GARCÍA").
    ''' </summary>
    <Global.Mono.Data.Sqlite.SqliteFunction(Name:="like", Arguments:=2, FuncType:=Global.Mono.Data.Sqlite.FunctionType.Scalar)>
    Friend NotInheritable Class LikeAccess
        Inherits Global.Mono.Data.Sqlite.SqliteFunction

        Public Overrides Function Invoke(args() As Object) As Object
            ' Square brackets are matched as plain characters, whereas Access's LIKE reads [a-c]
            ' as a set of characters.
            If args(0) Is Nothing OrElse TypeOf args(0) Is DBNull OrElse args(1) Is Nothing OrElse TypeOf args(1) Is DBNull Then Return DBNull.Value
            Dim patron As New Text.StringBuilder("^")
            For Each c As Char In Convert.ToString(args(0), Globalization.CultureInfo.InvariantCulture)
                Select Case c
                    Case "%"c : patron.Append(".*")
                    Case "_"c : patron.Append(".")
                    Case Else : patron.Append(Text.RegularExpressions.Regex.Escape(c.ToString()))
                End Select
            Next
            patron.Append("$")
            Dim texto As String = Convert.ToString(args(1), Globalization.CultureInfo.InvariantCulture)
            Return If(Text.RegularExpressions.Regex.IsMatch(texto, patron.ToString(), Text.RegularExpressions.RegexOptions.IgnoreCase Or Text.RegularExpressions.RegexOptions.Singleline Or Text.RegularExpressions.RegexOptions.CultureInvariant), 1L, 0L)
        End Function

    End Class

    Friend NotInheritable Class OleDbTransaction
        Inherits Common.DbTransaction

        Private conexion As OleDbConnection
        Private ReadOnly nivel As IsolationLevel
        Friend Sqlite As Global.Mono.Data.Sqlite.SqliteTransaction

        Friend Sub New(ByVal con As OleDbConnection, ByVal nivelAislamiento As IsolationLevel)
            conexion = con
            nivel = nivelAislamiento
            ' The SQLite transaction is begun the same way for every isolation level; the level is
            ' only reported back by IsolationLevel, while OleDb passes it to the provider.
            Sqlite = con.Sqlite.BeginTransaction()
        End Sub

        Public Shadows ReadOnly Property Connection As OleDbConnection
            Get
                Return conexion
            End Get
        End Property

        Protected Overrides ReadOnly Property DbConnection As Common.DbConnection
            Get
                Return conexion
            End Get
        End Property

        Public Overrides ReadOnly Property IsolationLevel As IsolationLevel
            Get
                Return nivel
            End Get
        End Property

        Public Overrides Sub Commit()
            If conexion Is Nothing Then Throw New InvalidOperationException("Esta OleDbTransaction se ha completado; ya no se puede utilizar.")
            Sqlite.Commit()
            Terminar()
        End Sub

        Public Overrides Sub Rollback()
            If conexion Is Nothing Then Throw New InvalidOperationException("Esta OleDbTransaction se ha completado; ya no se puede utilizar.")
            Deshacer()
        End Sub

        Friend Sub Deshacer()
            Try
                Sqlite.Rollback()
            Finally
                Terminar()
            End Try
        End Sub

        Private Sub Terminar()
            Sqlite.Dispose()
            If conexion IsNot Nothing AndAlso conexion.TransaccionActiva Is Me Then conexion.TransaccionActiva = Nothing
            conexion = Nothing
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing AndAlso conexion IsNot Nothing Then Deshacer()
            MyBase.Dispose(disposing)
        End Sub

    End Class

    Friend NotInheritable Class OleDbException
        Inherits Common.DbException

        ''' <summary>
        ''' Only the message is kept; OleDb's exception also carries the provider's error records in
        ''' Errors and has no public constructor.
        ''' </summary>
        Public Sub New(ByVal mensaje As String)
            MyBase.New(mensaje)
        End Sub

        Public Sub New(ByVal mensaje As String, ByVal interna As Exception)
            MyBase.New(mensaje, interna)
        End Sub

    End Class

    ''' <summary>
    ''' Factory that DbProviderFactories.GetFactory("System.Data.OleDb") gives (DbProviderFactories.vb).
    ''' </summary>
    Friend NotInheritable Class OleDbFactory
        Inherits Common.DbProviderFactory

        ''' <summary>
        ''' Only connections, commands and adapters are made here; CreateParameter,
        ''' CreateCommandBuilder and the other factory methods fall to DbProviderFactory and give
        ''' Nothing, where OleDb's factory makes its own objects.
        ''' </summary>
        Public Shared ReadOnly Instance As New OleDbFactory()

        Public Overrides Function CreateConnection() As Common.DbConnection
            Return New OleDbConnection()
        End Function

        Public Overrides Function CreateCommand() As Common.DbCommand
            Return New OleDbCommand()
        End Function

        Public Overrides Function CreateDataAdapter() As Common.DbDataAdapter
            Return New OleDbDataAdapter()
        End Function

    End Class

End Namespace
