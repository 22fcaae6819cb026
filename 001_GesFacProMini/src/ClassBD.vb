Imports System.Data.OleDb

''' <summary>
''' Acceso a datos de GesFacProMini. Cada llamada toma su instrucción de comandoSql y sus valores de
''' listaParametros, que se añaden en el orden del diccionario. Una cadena de conexión vacía (cc) es
''' la base de datos de facturación (ModuleMain.ccMain).
''' </summary>
Public Class ClassBD

    Public comandoSql As String = ""
    Public listaParametros As Dictionary(Of String, Object)
    Public tResp As DataTable
    Public respComando As Integer = 0
    Public respEscalar As Object
    Public drRegistro As DataRow
    Public respObtenerRegistro As KeyValuePair(Of Boolean, DataRow)
    Public dsBD As New DataSet

    Private Function CadenaConexion(ByVal cc As String) As String
        If String.IsNullOrEmpty(cc) Then Return ccMain
        Return cc
    End Function

    Private Function CrearComando(ByVal conexion As OleDbConnection) As OleDbCommand
        Dim comando As New OleDbCommand(Me.comandoSql, conexion)
        If Me.listaParametros IsNot Nothing Then
            For Each prm As KeyValuePair(Of String, Object) In Me.listaParametros
                If prm.Value Is Nothing Then
                    comando.Parameters.AddWithValue(prm.Key, DBNull.Value)
                Else
                    comando.Parameters.AddWithValue(prm.Key, prm.Value)
                End If
            Next
        End If
        Return comando
    End Function

    ''' <summary>
    ''' Ejecuta comandoSql. Devuelve las filas afectadas o, con retornarId, el Id del registro
    ''' insertado (@@IDENTITY). -1 en caso de error.
    ''' </summary>
    Public Function EjecutarComando(ByVal retornarId As Boolean, ByVal cc As String) As Integer
        Dim resp As Integer = -1
        Try
            Using conexion As New OleDbConnection(CadenaConexion(cc))
                conexion.Open()
                Using comando As OleDbCommand = CrearComando(conexion)
                    resp = comando.ExecuteNonQuery()
                End Using
                If retornarId AndAlso resp > 0 Then
                    Using comandoId As New OleDbCommand("SELECT @@IDENTITY", conexion)
                        resp = CInt(comandoId.ExecuteScalar())
                    End Using
                End If
            End Using
        Catch ex As Exception
            resp = -1
            SalvarError($"ClassBD :: EjecutarComando{vbCrLf}{Me.comandoSql}{vbCrLf}{ex.Message}")
        End Try
        Return resp
    End Function

    ''' <summary>
    ''' Primer registro de comandoSql. Key True si la consulta falla; Value Nothing si no hay registro.
    ''' </summary>
    Public Function ObtenerRegistro() As KeyValuePair(Of Boolean, DataRow)
        Dim tabla As New DataTable
        Try
            Using conexion As New OleDbConnection(CadenaConexion(""))
                Using adaptador As New OleDbDataAdapter(CrearComando(conexion))
                    adaptador.Fill(tabla)
                End Using
            End Using
        Catch ex As Exception
            SalvarError($"ClassBD :: ObtenerRegistro{vbCrLf}{Me.comandoSql}{vbCrLf}{ex.Message}")
            Return New KeyValuePair(Of Boolean, DataRow)(True, Nothing)
        End Try
        If tabla.Rows.Count > 0 Then
            Return New KeyValuePair(Of Boolean, DataRow)(False, tabla.Rows(0))
        End If
        Return New KeyValuePair(Of Boolean, DataRow)(False, Nothing)
    End Function

    ''' <summary>
    ''' Resultado de comandoSql. Con destino "LOCAL" y un nombre de tabla, la tabla queda en dsBD con ese
    ''' nombre (vaciada antes) y es la que se devuelve. conPK añade las claves de la tabla. Nothing en caso de error.
    ''' </summary>
    Public Function EjecutarConsulta(ByVal destino As String, ByVal nombreTabla As String, ByVal conPK As Boolean, ByVal cc As String) As DataTable
        Dim tabla As DataTable = Nothing
        Try
            Using conexion As New OleDbConnection(CadenaConexion(cc))
                Using adaptador As New OleDbDataAdapter(CrearComando(conexion))
                    If conPK Then adaptador.MissingSchemaAction = MissingSchemaAction.AddWithKey
                    If destino = "LOCAL" AndAlso Not String.IsNullOrEmpty(nombreTabla) Then
                        If Me.dsBD.Tables(nombreTabla) IsNot Nothing Then Me.dsBD.Tables(nombreTabla).Clear()
                        adaptador.Fill(Me.dsBD, nombreTabla)
                        tabla = Me.dsBD.Tables(nombreTabla)
                    Else
                        tabla = New DataTable
                        adaptador.Fill(tabla)
                    End If
                End Using
            End Using
        Catch ex As Exception
            tabla = Nothing
            SalvarError($"ClassBD :: EjecutarConsulta{vbCrLf}{Me.comandoSql}{vbCrLf}{ex.Message}")
        End Try
        Return tabla
    End Function

    ''' <summary>
    ''' Primer valor de comandoSql; Nothing si no hay filas o en caso de error.
    ''' </summary>
    Public Function EjecutarEscalar(ByVal cc As String) As Object
        Dim resp As Object = Nothing
        Try
            Using conexion As New OleDbConnection(CadenaConexion(cc))
                conexion.Open()
                Using comando As OleDbCommand = CrearComando(conexion)
                    resp = comando.ExecuteScalar()
                End Using
            End Using
        Catch ex As Exception
            resp = Nothing
            SalvarError($"ClassBD :: EjecutarEscalar{vbCrLf}{Me.comandoSql}{vbCrLf}{ex.Message}")
        End Try
        Return resp
    End Function

    ''' <summary>
    ''' Todos los registros de una tabla o vista. guardarDS la deja en dsBD con su nombre; orden es
    ''' la lista de campos del ORDER BY, o vacío.
    ''' </summary>
    Public Function ObtenerTabla(ByVal queTabla As String, ByVal conPK As Boolean, ByVal guardarDS As Boolean, ByVal orden As String, ByVal cc As String) As DataTable
        Me.comandoSql = $"SELECT * FROM {queTabla}"
        If Not String.IsNullOrEmpty(orden) Then Me.comandoSql &= $" ORDER BY {orden}"
        Me.listaParametros = Nothing
        If guardarDS Then
            Return Me.EjecutarConsulta("LOCAL", queTabla, conPK, cc)
        End If
        Return Me.EjecutarConsulta("", "", conPK, cc)
    End Function

    ''' <summary>
    ''' Graba en la base de datos los cambios de la tabla tablaNombre del DataSet (dsBD si queDS es
    ''' Nothing), con instrucciones generadas a partir de instSql.
    ''' </summary>
    Public Function GrabaConjuntoRegistros(ByVal tablaNombre As String,
                                           ByVal instSql As String,
                                           ByVal parametros As Dictionary(Of String, Object),
                                           ByVal operacion As String,
                                           ByVal generarConexion As Boolean,
                                           ByVal cerrarConexion As Boolean,
                                           ByVal conTransaccion As Boolean,
                                           ByVal finTransaccion As Boolean,
                                           ByVal cc As Object,
                                           ByVal queDS As DataSet) As Boolean
        Dim resp As Boolean = False
        If queDS Is Nothing Then queDS = Me.dsBD
        Dim conexion As New OleDbConnection(CadenaConexion(If(cc Is Nothing, "", CStr(cc))))
        Dim transaccion As OleDbTransaction = Nothing
        Using conexion
            Try
                conexion.Open()
                If conTransaccion Then transaccion = conexion.BeginTransaction()
                Dim comandoAnterior As String = Me.comandoSql
                Dim parametrosAnteriores As Dictionary(Of String, Object) = Me.listaParametros
                Me.comandoSql = instSql
                Me.listaParametros = parametros
                Dim comando As OleDbCommand = CrearComando(conexion)
                Me.comandoSql = comandoAnterior
                Me.listaParametros = parametrosAnteriores
                If conTransaccion Then comando.Transaction = transaccion
                Using adaptador As New OleDbDataAdapter(comando)
                    Using constructor As New OleDbCommandBuilder(adaptador)
                        constructor.ConflictOption = ConflictOption.OverwriteChanges
                        adaptador.Update(queDS, tablaNombre)
                        queDS.Tables(tablaNombre).AcceptChanges()
                    End Using
                End Using
                If conTransaccion AndAlso finTransaccion Then transaccion.Commit()
                resp = True
            Catch ex As Exception
                If transaccion IsNot Nothing Then
                    Try
                        transaccion.Rollback()
                    Catch
                    End Try
                End If
                SalvarError($"ClassBD :: GrabaConjuntoRegistros ({operacion}) {tablaNombre}{vbCrLf}{instSql}{vbCrLf}{ex.Message}")
            End Try
        End Using
        Return resp
    End Function

End Class
