' Wraps OLE DB access to the application's databases. It covers opening connections, optional
' transactions, queries into DataTables or DataSets, scalar reads, non-query commands that can
' return the new identity, and DataAdapter-based saving of changed rows. The instance keeps one
' connection, one transaction and its command and adapter objects in fields, so the methods share
' them. CrearConexion opens the connection and can begin a transaction, the ...ConConexion and
' ...Transaccion methods run on that connection and transaction, and CerrarConexion or a call with
' the commit flag ends the work. Several methods instead build a connection from a string and
' dispose it when they finish, which replaces the shared one. Most methods catch exceptions, pass
' the details to SalvarError, usually show a message box, and return a marker value such as False,
' 0, -1, "ERROR" or Nothing.
Imports System.Data.OleDb
Imports GesFacProMini

Public Class ClassBD

    ''' <summary>
    ''' The constructor names this DataSet DSLocal, and EjecutarConsulta tests for that name before
    ''' clearing the target table.
    ''' </summary>
    Public dsBD As DataSet = Nothing
    ''' <summary>
    ''' comandoSql and listaParametros are the inputs read by EjecutarConsultaConConexion,
    ''' NewEjecutarComandoConConexion, ObtenerRegistroConConexion and ObtenerRegistros, so set both
    ''' before calling those methods. ComprobarExistenciaTabla overwrites comandoSql.
    ''' </summary>
    Public comandoSql As String = ""
    ''' <summary>
    ''' Entries are added as command parameters in the dictionary's enumeration order. OLE DB binds
    ''' parameters by position, not by name, so that order must match the placeholders in the SQL
    ''' text.
    ''' </summary>
    Public listaParametros As Dictionary(Of String, Object) = Nothing
    ''' <summary>
    ''' Assigned by EjecutarConsultaConConexion and ObtenerRegistros, where it can be a table that
    ''' lives in DScomun. ComprobarExistenciaTabla also assigns it.
    ''' </summary>
    Public tResp As DataTable = Nothing
    Public respEscalar As Object = Nothing
    Public respComando As Integer = 0
    Public drRegistro As DataRow = Nothing

    ''' <summary>
    ''' Shared by every method. CrearConexion and the methods that take a connection string replace
    ''' it, and those that wrap it in Using dispose it when they end, so a later ...ConConexion call
    ''' needs a new CrearConexion first.
    ''' </summary>
    Private conexion As OleDbConnection = Nothing
    ''' <summary>
    ''' comando and adaptador are rebuilt by each method that uses them and disposed by that
    ''' method's Using blocks, so nothing in them carries over between calls.
    ''' </summary>
    Private comando As OleDbCommand = Nothing
    Private adaptador As OleDbDataAdapter = Nothing
    Private parametro As OleDbParameter = Nothing
    ''' <summary>
    ''' Only OpenConexion sets this, and only when a transaction is requested. It is never reset to
    ''' Nothing, so after Commit or Rollback it still refers to the last transaction begun.
    ''' </summary>
    Private transaccion As OleDbTransaction = Nothing
    Private constructor As OleDbCommandBuilder = Nothing

    ''' <summary>
    ''' Describes one parameter with an explicit DbType, used by EjecutarEscalarConTransaccion and
    ''' GrabaConjuntoRegistros. The dictionary form instead relies on AddWithValue to infer the type
    ''' from the value. The type defaults to AnsiString when it is not set.
    ''' </summary>
    Public Class EntidadParametro

        Public Property ParametroNombre As String = ""
        Public Property ParametroValor As Object = Nothing
        Public Property ParametroTipo As DbType = DbType.AnsiString

    End Class


    Public Sub New()

        dsBD = New DataSet()
        dsBD.DataSetName = "DSLocal"

    End Sub


    ''' <summary>
    ''' With abrirConexion False, nothing is opened and True is returned unless the OleDbConnection
    ''' constructor rejects the string. With abrirConexion True, the result is OpenConexion's, so
    ''' True means the connection is open and, when iniciarTransaccion is set, a transaction is
    ''' active.
    ''' </summary>
    Public Function CrearConexion(ByVal cc As String, ByVal abrirConexion As Boolean, ByVal iniciarTransaccion As Boolean) As Boolean

        Try

            conexion = New OleDbConnection(cc)

            If abrirConexion = True Then

                If Me.OpenConexion(iniciarTransaccion) Then

                    Return True

                Else

                    Return False

                End If

            End If

            Return True

        Catch ex As Exception

            MsgBox("Ha ocurrido un error al crear la conexión con la base de datos.",
                   MsgBoxStyle.Critical)

            SalvarError($"ClassBD::CrearConexion{vbCrLf}Cadena de conexión: {cc}{vbCrLf}Descripción del error: {ex.Message}")

        End Try

        Return False

    End Function


    ''' <summary>
    ''' Called only by CrearConexion, after conexion has been assigned. A transaction begun here
    ''' stays in transaccion until CerrarConexion, a committing call or an error path ends it.
    ''' </summary>
    Private Function OpenConexion(ByVal iniciarTransaccion As Boolean) As Boolean

        Try

            conexion.Open()

            If iniciarTransaccion Then

                ' Once the connection has a pending local transaction, OLE DB requires each
                ' command on it to carry that transaction, which is why the other methods assign
                ' comando.Transaction.
                transaccion = conexion.BeginTransaction()

            End If

            Return True

        Catch ex As Exception

            MsgBox("Ha ocurrido un error al abrir la conexión con la base de datos.",
                   MsgBoxStyle.Critical)

            SalvarError(ex.Message)

        End Try

        Return False

    End Function


    ''' <summary>
    ''' Ends a unit of work started with CrearConexion(..., True, True): transaccionExitosa chooses
    ''' Commit or Rollback, and then the connection is closed. conTransaccion True requires a
    ''' transaction begun by OpenConexion. If Commit or Rollback throws, Close is skipped and False
    ''' is returned.
    ''' </summary>
    Public Function CerrarConexion(ByVal conTransaccion As Boolean, ByVal transaccionExitosa As Boolean) As Boolean

        Try

            If conTransaccion Then

                If transaccionExitosa Then

                    transaccion.Commit()

                Else

                    transaccion.Rollback()

                End If

            End If


            conexion.Close()

            Return True

        Catch ex As Exception

            MsgBox("Ha ocurrido un error al cerrar la conexión con la base de datos.",
                   MsgBoxStyle.Critical)

            SalvarError(ex.Message)

        End Try

        Return False

    End Function


    ''' <summary>
    ''' Devuelve en un datatable el resultado de una consulta a la base
    ''' de datos.
    ''' Tanto el dataset como la lista de parámetros, se proporcionan como
    ''' parámetros a la función.
    ''' </summary>
    Public Function EjecutarConsulta(ByVal ds As DataSet,
                                     ByVal instSql As String,
                                     ByVal nombreTabla As String,
                                     ByVal listaParametros As Dictionary(Of String, Object),
                                     ByVal enCreaGestion As Boolean,
                                     Optional ByVal conPK As Boolean = False) As DataTable

        ' The local tResp hides the public field, so this method leaves the field unchanged.
        Dim tResp As New DataTable()
        Dim ccLanteVia As String = ""

        ccLanteVia = ModuleLanteVia.ccLanteVia

        ' Always uses ccLanteVia. The instance connection is replaced and disposed at the end
        ' of the block, so later ...ConConexion calls need a new connection from
        ' CrearConexion.
        conexion = New OleDbConnection(ccLanteVia)

        Using conexion

            Try

                conexion.Open()

                comando = New OleDbCommand(instSql, conexion)

                Using comando
                    ' Se añaden los parámetros, si los hay.
                    If listaParametros IsNot Nothing Then

                        ' Each entry becomes a parameter through AddWithValue, in enumeration
                        ' order, with its OLE DB type inferred from the value.
                        For Each kvp As KeyValuePair(Of String, Object) _
                        In listaParametros

                            comando.Parameters.AddWithValue(kvp.Key,
                                                            kvp.Value)

                        Next

                    End If

                    adaptador = New OleDbDataAdapter(comando)
                    Using adaptador

                        If conPK Then

                            ' AddWithKey brings primary-key information into the schema. The
                            ' filled table then has a PrimaryKey, and a refill into an existing
                            ' table merges rows by key instead of appending them.
                            adaptador.MissingSchemaAction = MissingSchemaAction.AddWithKey

                        End If

                        ' Como no hay cambios, se realiza ya la consulta.
                        If ds IsNot Nothing Then

                            ' Fill appends to an existing table, so a DataSet named DSLocal, such
                            ' as dsBD, has its table emptied first. Without the clear, the rows
                            ' from the previous call would stay.
                            If ds.DataSetName = "DSLocal" Then

                                If ds.Tables(nombreTabla) IsNot Nothing Then

                                    If ds.Tables(nombreTabla).Rows.Count > 0 Then

                                        ds.Tables(nombreTabla).Clear()

                                    End If

                                End If


                            Else

                                If DScomun.Tables(nombreTabla) IsNot Nothing Then

                                    If DScomun.Tables(nombreTabla).Rows.Count > 0 Then

                                        DScomun.Tables(nombreTabla).Clear()

                                    End If

                                End If

                            End If

                            ' Fill creates the named table in ds when it is absent. The returned
                            ' reference is that same table, so edits to the result are edits to
                            ' ds.
                            adaptador.Fill(ds, nombreTabla)
                            tResp = ds.Tables(nombreTabla)

                        Else

                            ' Without a DataSet, the rows go into the standalone table created at
                            ' the start of the method.
                            adaptador.Fill(tResp)

                        End If

                    End Using

                End Using

            Catch ex As Exception

                MsgBox("Ha ocurrido un error al ejecutar una consulta a la base de datos.",
                       MsgBoxStyle.Critical)

                SalvarError($"ClassBD :: EjecutarConsulta{vbCrLf}{instSql}{vbCrLf}{ex.Message}")

            End Try

        End Using


        ' An error still returns a DataTable rather than Nothing, so the return value alone does
        ' not tell a failed query from an empty result.
        Return tResp

    End Function


    ''' <summary>
    ''' Runs comandoSql with listaParametros on the shared connection and inside the current
    ''' transaction, and keeps the result in the public tResp as well as returning it. There is no
    ''' error handling here, so exceptions reach the caller. If the connection is closed, Fill opens
    ''' it for the read and closes it again.
    ''' </summary>
    Public Function EjecutarConsultaConConexion() As DataTable

        comando = New OleDbCommand(comandoSql, conexion)

        tResp = New DataTable()

        Using comando

            If listaParametros IsNot Nothing Then

                For Each parametro As KeyValuePair(Of String, Object) In listaParametros

                    comando.Parameters.AddWithValue(parametro.Key, parametro.Value)

                Next

            End If

            ' When no transaction has ever been begun, transaccion is Nothing and the command runs
            ' without one.
            comando.Transaction = transaccion

            adaptador = New OleDbDataAdapter(comando)

            Using adaptador
                adaptador.Fill(tResp)

            End Using

        End Using

        Return tResp

    End Function


    ''' <summary>
    ''' Ejecuta un comando a la base de datos, desde la transacción activa.
    ''' Devuelve el resultado escalar del comando como entero.
    ''' Si ocurre algún error, retorna -1.
    ''' </summary>
    ''' <param name="parametros">Pares nombre del parameto - valor del parámetro</param>
    Public Function EjecutarEscalarConTransaccion(ByVal comandoSql As String,
                                                  ByVal parametros As List(Of EntidadParametro)) As Object

        ' resp is an Integer, so the boxed return value is always an Integer. For example, a COUNT
        ' query returning 4 gives 4, and a query with no rows makes ExecuteScalar return Nothing,
        ' which gives 0.
        Dim resp As Integer = 0
        Dim result As Object = Nothing

        Try

            ' The connection is opened if closed, but no transaction is started here. The error
            ' path calls Rollback on transaccion, so a transaction from CrearConexion(..., True,
            ' True) is expected.
            If conexion.State = ConnectionState.Closed Then

                conexion.Open()

            End If


            comando = New OleDbCommand(comandoSql, conexion)

            Using comando

                ' Se asocia la transacción existente.
                comando.Transaction = transaccion

                ' Se añaden los parámetros, si los hay.            
                If parametros IsNot Nothing Then

                    ' Each EntidadParametro becomes an OleDbParameter with its DbType set
                    ' explicitly. They are added in list order, which OLE DB uses to match the
                    ' placeholders.
                    For Each prm In parametros

                        parametro = New OleDbParameter()

                        With parametro
                            .ParameterName = prm.ParametroNombre
                            .Value = prm.ParametroValor
                            .DbType = prm.ParametroTipo

                            comando.Parameters.Add(parametro)

                        End With

                    Next

                End If

                ' Se obtiene el resultado.
                result = comando.ExecuteScalar()

                ' A DBNull result, such as MAX over no rows, is not Nothing. It reaches CInt,
                ' fails, and takes the error path, which returns -1.
                If result IsNot Nothing Then

                    resp = CInt(result)

                End If
            End Using

        Catch ex As Exception

            ' Rollback undoes every earlier command of the same unit of work and the connection is
            ' closed. The caller receives -1 and needs a new connection and transaction to go on.
            transaccion.Rollback()
            conexion.Close()
            resp = -1

            MsgBox("Ha ocurrido un error de acceso a datos",
                   MsgBoxStyle.Critical)

            SalvarError(ex.Message)

        End Try

        Return resp

    End Function


    ''' <summary>
    ''' The flags let a series of calls share one connection and transaction. For example, the first
    ''' call passes generarConexion True, conTransaccion True, finTransaccion False and
    ''' cerrarConexion False; middle calls pass generarConexion False; the last call passes
    ''' finTransaccion True and cerrarConexion True to commit and close.
    ''' </summary>
    Public Function EjecutarComandoConTrasaccion(ByVal instSql As String,
                                                 ByVal retornarUltimoId As Boolean,
                                                 ByVal listaParametros As Dictionary(Of String, Object),
                                                 ByVal generarConexion As Boolean,
                                                 ByVal cerrarConexion As Boolean,
                                                 ByVal conTransaccion As Boolean,
                                                 ByVal finTransaccion As Boolean,
                                                 ByVal enCreaGestion As Boolean) As Integer

        Dim resp As Integer = 0
        Dim result As Object = Nothing
        Dim cantFilasAfectadas As Integer = 0
        Dim ccLanteVia As String = ModuleLanteVia.ccLanteVia


        If generarConexion Then

            If enCreaGestion Then

                ' enCreaGestion switches to ModuleMain.ccMain, but only when a connection is
                ' generated here. Otherwise the existing conexion is used, whatever database it
                ' points at.
                ccLanteVia = ModuleMain.ccMain

            End If

            If Not CrearConexion(ccLanteVia, True, conTransaccion) Then

                ' If the connection or transaction cannot be created, the result is 0, the same
                ' value as a command that changed no rows, not -1.
                Return resp

            End If

        End If

        Try

            If conexion.State = ConnectionState.Closed Then

                conexion.Open()

            End If


            comando = New OleDbCommand(instSql, conexion)

            Using comando
                ' Se asocia la transacción existente.
                If conTransaccion Then

                    comando.Transaction = transaccion

                End If

                ' Se añaden los parámetros, si los hay.            
                If listaParametros IsNot Nothing Then

                    For Each kvp As KeyValuePair(Of String, Object) _
                    In listaParametros

                        comando.Parameters.AddWithValue(kvp.Key,
                                                        kvp.Value)

                    Next

                End If

                ' Se ejecuta el comando.
                cantFilasAfectadas = comando.ExecuteNonQuery()

                ' Worked example: an INSERT adding one row returns the new autonumber (say 57)
                ' when retornarUltimoId is True, and returns 1 when it is False. An UPDATE
                ' matching no rows returns 0 either way, and no identity is read.
                If cantFilasAfectadas > 0 Then

                    If retornarUltimoId Then

                        ' Comando que retorna el último ID insertado
                        comando = New OleDbCommand("SELECT @@IDENTITY;", conexion)

                        ' Se asocia la transacción existente.
                        Using comando

                            If conTransaccion Then

                                comando.Transaction = transaccion

                            End If

                            ' @@IDENTITY reports the last identity generated on this connection,
                            ' so it is read on the same connection and transaction as the insert;
                            ' another connection would not see it.
                            result = comando.ExecuteScalar()

                            If result IsNot Nothing Then

                                resp = CInt(result)

                            End If

                        End Using
                    Else


                        resp = cantFilasAfectadas

                    End If

                End If

            End Using

            ' The commit happens only when both flags are True. An intermediate call with
            ' finTransaccion False leaves the work pending for a later call or CerrarConexion.
            If conTransaccion And finTransaccion Then

                transaccion.Commit()

            End If

            ' Closing is separate from committing. Closing while a transaction is still pending
            ' ends the connection and rolls that work back.
            If cerrarConexion Then

                conexion.Close()

            End If

        Catch ex As Exception

            ' On failure, any transaction is rolled back and the connection is closed even when
            ' cerrarConexion was False, and -1 is returned, so a chain of calls has to stop here.
            If conTransaccion Then

                transaccion.Rollback()

            End If

            conexion.Close()
            resp = -1

            MsgBox("Ha ocurrido un error al ejecutar una consulta con comando a la base de datos.",
                   MsgBoxStyle.Critical)

            SalvarError($"ClassBD :: EjecutarComandoConTrasaccion{vbCrLf}{instSql}{vbCrLf}{ex.Message}")

        End Try

        Return resp

    End Function


    ''' <summary>
    ''' Ejecuta un comando a la base de datos a través de la conexión activa.
    ''' Si ocurre algún error, retorna -1.
    ''' </summary>
    Public Function NewEjecutarComandoConConexion(ByVal conTransaccion As Boolean, ByVal retornarIdInserccion As Boolean) As Integer

        ' Runs the public comandoSql and listaParametros on the existing conexion. It never
        ' commits, rolls back or closes, leaving that to CerrarConexion. It returns the identity
        ' or the affected row count, and 0 when no row changed.
        Dim resp As Integer = 0
        Dim result As Object = Nothing
        Dim cantidadFilasAfectadas As Integer = 0

        Try

            If conexion.State = ConnectionState.Closed Then

                conexion.Open()

            End If

            comando = New OleDbCommand(comandoSql, conexion)

            Using comando

                ' Se asocia la transacción existente.
                If conTransaccion Then

                    comando.Transaction = transaccion


                End If

                ' Se añaden los parámetros, si los hay.            
                If listaParametros IsNot Nothing Then

                    For Each kvp As KeyValuePair(Of String, Object) _
                    In listaParametros

                        comando.Parameters.AddWithValue(kvp.Key,
                                                        kvp.Value)
                    Next

                End If

                ' Se ejecuta el comando.
                cantidadFilasAfectadas = comando.ExecuteNonQuery()

                ' As in EjecutarComandoConTrasaccion, the identity is read only when at least one
                ' row was affected, so an INSERT that added nothing returns 0, not an old
                ' identity.
                If cantidadFilasAfectadas > 0 Then


                    If retornarIdInserccion Then

                        ' Comando que retorna el último ID insertado
                        comando = New OleDbCommand("SELECT @@IDENTITY;", conexion)

                        ' Se asocia la transacción existente.
                        Using comando

                            If conTransaccion Then

                                comando.Transaction = transaccion

                            End If

                            result = comando.ExecuteScalar()

                            If result IsNot Nothing Then

                                resp = CInt(result)

                            End If

                        End Using
                    Else

                        ' Devuelve el número de filas afectadas.
                        resp = cantidadFilasAfectadas

                    End If

                End If

            End Using

        Catch ex As Exception

            ' This error path does not roll back or close. After a -1, the caller ends the work
            ' with CerrarConexion and transaccionExitosa False.
            resp = -1

            MsgBox("Ha ocurrido un error al ejecutar una consulta con comando a la base de datos.",
                   MsgBoxStyle.Critical)

            SalvarError($"ClassBD :: NewEjecutarComandoConConexion{vbCrLf}{comandoSql}{vbCrLf}{ex.Message}")

        End Try

        Return resp

    End Function


    ''' <summary>
    ''' Guarda los cambios en la base de datos.
    ''' Devuelve Verdadero si la operación se ha ejecutado con éxito.
    ''' En caso de error, devuelve Falso.
    ''' </summary>
    Public Function GrabaConjuntoRegistros(ByVal tablaNombre As String,
                                           ByVal instSql As String,
                                           ByVal parametros As List(Of EntidadParametro),
                                           ByVal operacion As String,
                                           ByVal generarConexion As Boolean,
                                           ByVal cerrarConexion As Boolean,
                                           ByVal conTransaccion As Boolean,
                                           ByVal finTransaccion As Boolean,
                                           ByVal enCreaGestion As Boolean,
                                           Optional ByVal queDS As DataSet = Nothing) As Boolean

        ' instSql is not run directly: it becomes the adapter's SelectCommand, from which
        ' OleDbCommandBuilder derives the INSERT, UPDATE and DELETE commands for the changed rows
        ' of table tablaNombre. It must therefore select from a single table and include that
        ' table's primary key.
        Dim resp As Boolean = False
        Dim ccLanteVia As String = ModuleLanteVia.ccLanteVia

        If generarConexion Then

            ' A generated connection always uses ModuleLanteVia.ccLanteVia, and a failure to open
            ' it returns False with nothing written.
            If Not CrearConexion(ccLanteVia, True, conTransaccion) Then

                Return resp

            End If

        End If

        Try

            comando = New OleDbCommand()

            Using comando

                ' Se asigna la consulta preparada.                
                With comando
                    .CommandText = instSql
                    .Connection = conexion

                    If conTransaccion Then

                        ' Se asocia la transacción existente.
                        .Transaction = transaccion

                    End If

                    ' Se añaden los parámetros, si los hay.            
                    If parametros IsNot Nothing Then

                        For Each prm In parametros

                            parametro = New OleDbParameter()

                            With parametro
                                .ParameterName = prm.ParametroNombre
                                .Value = prm.ParametroValor
                                .DbType = prm.ParametroTipo

                                comando.Parameters.Add(parametro)

                            End With

                        Next
                    End If

                End With


                adaptador = New OleDbDataAdapter(comando)

                Using adaptador

                    constructor = New OleDbCommandBuilder(adaptador)

                    Using constructor

                        ' OverwriteChanges makes the generated UPDATE and DELETE match rows by
                        ' primary key only. The stored row is overwritten even if it changed after
                        ' it was read, instead of a concurrency error being raised.
                        constructor.ConflictOption =
                            ConflictOption.OverwriteChanges

                        If queDS IsNot Nothing Then

                            adaptador.Update(dsBD,
                                             tablaNombre)

                            ' AcceptChanges marks every row in every table of the DataSet as
                            ' unchanged, so these changes are not sent again. It also discards
                            ' pending changes in the DataSet's other tables.
                            dsBD.AcceptChanges()

                        Else

                            adaptador.Update(DScomun,
                                             tablaNombre)

                            DScomun.AcceptChanges()

                        End If

                        resp = True

                    End Using
                End Using
            End Using


            ' As in EjecutarComandoConTrasaccion, the commit waits for the call that passes
            ' finTransaccion True.
            If conTransaccion And finTransaccion Then

                transaccion.Commit()

            End If

            If cerrarConexion Then

                conexion.Close()

            End If

        Catch ex As Exception

            ' On failure, any transaction is rolled back and the connection is closed regardless
            ' of cerrarConexion, and False is returned.
            If conTransaccion Then

                transaccion.Rollback()

            End If

            conexion.Close()

            MsgBox("Ha ocurrido un error al grabar un conjunto de registros.",
                   MsgBoxStyle.Critical)

            SalvarError(ex.Message)

        End Try

        Return resp

    End Function


    ''' <summary>
    ''' Devuelve al controlador principal el registro obtenido en la
    ''' base de datos.
    ''' </summary>
    Public Function ObtenerRegistro(ByVal queBBDD As String,
                                    ByVal comandoSql As String,
                                    ByVal listaParametros As Dictionary(Of String, Object)) As DataRow

        ' queBBDD is a full connection string. The method returns the first row of the result,
        ' ignores any further rows, and returns Nothing when there are no rows or the query fails.
        Dim tRegistro As DataTable = Nothing
        Dim drRegistro As DataRow = Nothing

        ' The shared connection is replaced and disposed at the end of the block. It starts
        ' closed, so Fill opens and closes it for the read.
        Me.conexion = New OleDbConnection(queBBDD)

        Using Me.conexion

            Try

                Me.comando = New OleDbCommand(comandoSql, Me.conexion)

                Using comando

                    If listaParametros IsNot Nothing Then

                        For Each parametro As KeyValuePair(Of String, Object) In listaParametros

                            comando.Parameters.AddWithValue(parametro.Key, parametro.Value)

                        Next

                    End If

                    adaptador = New OleDbDataAdapter(comando)

                    Using adaptador

                        tRegistro = New DataTable()

                        adaptador.Fill(tRegistro)

                    End Using

                End Using

            Catch ex As Exception

                MsgBox("Ha ocurrido un error al obtener un registro desde la base de datos.", MsgBoxStyle.Critical)
                SalvarError($"ClassBD :: ObtenerRegistro{vbCrLf}{comandoSql}{vbCrLf}{ex.Message}")

            End Try

        End Using

        If tRegistro IsNot Nothing Then

            If tRegistro.Rows.Count > 0 Then

                ' The returned row still belongs to the DataTable filled here, so its columns
                ' follow the query's result schema.
                drRegistro = tRegistro.Rows(0)

            End If

        End If

        Return drRegistro

    End Function


    ''' <summary>
    ''' Reads comandoSql and listaParametros on the shared connection. With conTransaccion True the
    ''' read runs inside the current transaction, so it sees that transaction's uncommitted changes.
    ''' It returns the first row or Nothing.
    ''' </summary>
    Public Function ObtenerRegistroConConexion(ByVal conTransaccion As Boolean) As DataRow

        Dim tmpTabla As New DataTable()
        Dim drRegistro As DataRow = Nothing

        Try

            ' The connection is opened if needed and left open afterwards, so the transaction and
            ' later calls can continue on it.
            If conexion.State = ConnectionState.Closed Then

                conexion.Open()

            End If

            Me.comando = New OleDbCommand(comandoSql, Me.conexion)

            Using comando

                If conTransaccion Then

                    comando.Transaction = transaccion

                End If

                If listaParametros IsNot Nothing Then

                    For Each parametro As KeyValuePair(Of String, Object) In listaParametros

                        comando.Parameters.AddWithValue(parametro.Key, parametro.Value)

                    Next

                End If

                adaptador = New OleDbDataAdapter(comando)

                Using adaptador

                    adaptador.Fill(tmpTabla)

                End Using

            End Using

        Catch ex As Exception

            MsgBox("Ha ocurrido un error al obtener un registro desde la base de datos.",
                   MsgBoxStyle.Critical)

            SalvarError(ex.Message)

        End Try


        Using tmpTabla

            If tmpTabla IsNot Nothing Then

                If tmpTabla.Rows.Count > 0 Then

                    drRegistro = tmpTabla.Rows(0)

                End If

            End If

        End Using

        Return drRegistro

    End Function


    ''' <summary>
    ''' There are three outcomes. The method returns Nothing when the connection cannot be opened,
    ''' the string "ERROR" when the query fails, and otherwise ExecuteScalar's value, which is
    ''' Nothing for no rows and DBNull for a null first value.
    ''' </summary>
    Public Function EjecutarEscalar(ByVal queBBDD As String,
                                    ByVal instSql As String,
                                    ByVal lisPara As Dictionary(Of String, Object)) As Object

        Dim resp As Object = Nothing

        If Me.CrearConexion(queBBDD, True, False) Then

            ' Using disposes the connection that CrearConexion just created, so the shared
            ' connection cannot be used after this call.
            Using Me.conexion


                Try

                    Me.comando = New OleDbCommand(instSql, Me.conexion)

                    Using comando

                        If lisPara IsNot Nothing Then

                            For Each par In lisPara

                                comando.Parameters.AddWithValue(par.Key,
                                                                par.Value)

                            Next

                        End If

                        resp = comando.ExecuteScalar()

                    End Using

                    Return resp

                Catch ex As Exception

                    MsgBox("Se ha producido un error al ejecutar una consulta a la base de datos.",
                           MsgBoxStyle.Critical)

                    SalvarError($"ClassBD :: EjecutarEscalar{vbCrLf}{instSql}{vbCrLf}{ex.Message}")

                    Return "ERROR"

                End Try

            End Using

        End If

        Return resp

    End Function


    ''' <summary>
    ''' Ejecuta un comando, desde la conexión activa.
    ''' </summary>
    ''' <param name="listaParametros">Pares nombre del parameto - valor del parámetro</param>
    Public Function EjecutarEscalarConConexion(ByVal comandoSql As String,
                                               ByVal listaParametros As Dictionary(Of String, Object)) As Object

        ' resp keeps "ERROR" only when the command fails. The connection is not opened here, so it
        ' must already be open from CrearConexion.
        Dim resp As Object = "ERROR"

        Try

            Me.comando = New OleDbCommand(comandoSql, Me.conexion)

            Using Me.comando


                ' Se asocia la transacción existente.
                comando.Transaction = transaccion

                If listaParametros IsNot Nothing Then

                    For Each parametro As KeyValuePair(Of String, Object) In listaParametros

                        comando.Parameters.AddWithValue(parametro.Key, parametro.Value)

                    Next

                End If

                resp = comando.ExecuteScalar()

            End Using

        Catch ex As Exception

            ' The error path calls Rollback on transaccion, so a transaction must exist. The whole
            ' unit of work is undone and the connection closed.
            transaccion.Rollback()
            Me.conexion.Close()

            MsgBox("Se ha producido un error al ejecutar una consulta a la base de datos.",
                   MsgBoxStyle.Critical)

            SalvarError($"ClassBD :: EjecutarEscalarConConexion{vbCrLf}{comandoSql}{vbCrLf}{ex.Message}")

        End Try

        Return resp

    End Function


    ''' <summary>
    ''' Ejecuta un comando a la base de datos.
    ''' Este comando puede ser una inserción, actualización
    ''' o borrado de un registro existente.
    ''' Devuelve el número de filas afectadas por el comando.
    ''' Si ocurre algún error, retorna -1.
    ''' </summary>
    ''' <param name="queBBDD">Especifica la ubicación de la base de datos.</param>
    ''' <param name="comandoSql">Comando a ejecutar.</param>
    ''' <param name="listaParametros">Lista de parámetros y sus valores.</param>
    Public Function EjecutarComando(ByVal queBBDD As String,
                                    ByVal comandoSql As String,
                                    ByVal listaParametros As Dictionary(Of String, Object),
                                    ByVal retornaIdInserccion As Boolean) As Integer

        ' Runs on its own connection without a transaction. A failure to connect returns 0, and a
        ' failing command returns -1.
        Dim resp As Integer = 0

        If Me.CrearConexion(queBBDD, True, False) Then

            Using Me.conexion

                Try

                    Me.comando = New OleDbCommand(comandoSql, Me.conexion)

                    Using comando

                        ' Se añaden los parámetros, si los hay.            
                        If listaParametros IsNot Nothing Then

                            For Each parametro As KeyValuePair(Of String, Object) In listaParametros

                                comando.Parameters.AddWithValue(parametro.Key, parametro.Value)

                            Next

                        End If

                        ' Se ejecuta el comando.
                        resp = comando.ExecuteNonQuery()

                    End Using

                    ' With retornaIdInserccion set and at least one row affected, the row count is
                    ' replaced by @@Identity, read on the same still-open connection. An INSERT of
                    ' one row turns 1 into the new key, for example 57.
                    If retornaIdInserccion And (resp > 0) Then

                        Me.comando = New OleDbCommand("Select @@Identity", Me.conexion)

                        Using comando

                            ' Convert.ToInt32 gives 0 if ExecuteScalar returns Nothing.
                            resp = Convert.ToInt32(comando.ExecuteScalar())

                        End Using

                    End If

                Catch ex As Exception

                    MsgBox("Se ha producido un error al ejecutar el comando.",
                           MsgBoxStyle.Critical)

                    SalvarError(ex, comandoSql)
                    resp = -1

                End Try

            End Using

        End If

        Return resp

    End Function


    ''' <summary>
    ''' Opens and immediately disposes a connection to check the string. The result is "OK" on
    ''' success and "FALTA MOTOR" when the upper-cased error text contains ACE.OLEDB, as in a
    ''' "provider is not registered" message. Any other error gives an empty string after a message
    ''' box; the engine case shows no box and skips SalvarError.
    ''' </summary>
    Public Function ProbarConexion(ByVal queBBDD As String) As String

        Dim resp As String = ""

        Try

            Me.conexion = New OleDbConnection(queBBDD)

            Using Me.conexion

                Me.conexion.Open()

            End Using

            resp = "OK"

        Catch ex As Exception

            If InStr(ex.Message.ToUpper(), "ACE.OLEDB") > 0 Then

                resp = "FALTA MOTOR"

            Else

                MsgBox("Se ha producido un error al probar la conexión con la base de datos",
                       MsgBoxStyle.Critical)

                SalvarError($"ClassBD :: ProbarConexion{vbCrLf}{ex.Message}")

            End If

        End Try

        Return resp

    End Function


    ''' <summary>
    ''' Reads every row and column of queTabla. With guardarDS True, the old rows of DScomun's table
    ''' are cleared first, because Fill appends, and DScomun's own table is returned. With guardarDS
    ''' False, a standalone table is returned.
    ''' </summary>
    Public Function ObtenerTabla(ByVal queBBDD As String,
                                 ByVal queTabla As String,
                                 ByVal conPK As Boolean,
                                 ByVal guardarDS As Boolean) As DataTable

        Dim tmpTabla As New DataTable()
        ' The table name goes into the SQL text as given, so it must be valid as written. conPK
        ' adds the key schema so the table gets a PrimaryKey.
        Dim instSQL = $"SELECT * FROM {queTabla}"

        Me.conexion = New OleDbConnection(queBBDD)


        Using Me.conexion

            Try

                Me.adaptador = New OleDbDataAdapter(instSQL, Me.conexion)

                Using adaptador

                    If conPK Then

                        adaptador.MissingSchemaAction = MissingSchemaAction.AddWithKey

                    End If

                    If guardarDS Then

                        If DScomun.Tables(queTabla) IsNot Nothing Then

                            If DScomun.Tables(queTabla).Rows.Count > 0 Then

                                DScomun.Tables(queTabla).Clear()

                            End If

                        End If

                        adaptador.Fill(DScomun,
                                       queTabla)

                        ' Se asigna la tabla creada en el DataSet del módulo.
                        tmpTabla = DScomun.Tables(queTabla)

                    Else
                        adaptador.Fill(tmpTabla)

                    End If

                End Using

            Catch ex As Exception

                MsgBox($"Ha ocurrido un error al obtener la tabla <{queTabla}> desde la base de datos",
                       MsgBoxStyle.Critical)

                SalvarError($"ClassBD :: ObtenerTabla{vbCrLf}{instSQL}{vbCrLf}{ex.Message}")

            End Try

        End Using

        Return tmpTabla

    End Function


    ''' <summary>
    ''' Comprueba la estructura de la tabla.
    ''' Comprueba que el campo indicado está presente en la tabla.
    ''' </summary>
    Function ComprobarExistenciaTabla(ByVal nombreTabla As String,
                                      ByVal nombreCampo As String) As Boolean

        ' Returns True when SELECT TOP 1 on the field runs against the ccLanteVia database, which
        ' means both the table and the field exist. False covers a missing table or field and any
        ' other failure, such as an unreachable database. Errors go to SalvarError without a
        ' message box.
        Dim resp As Boolean = False

        ' This overwrites the public comandoSql, so a caller that prepared a ...ConConexion call
        ' must set comandoSql again afterwards.
        comandoSql = $"SELECT TOP 1 {nombreCampo} FROM {nombreTabla}"
        conexion = New OleDbConnection(ccLanteVia)

        Using conexion

            Try

                adaptador = New OleDbDataAdapter(comandoSql, conexion)

                Using adaptador

                    ' Se asigna la nueva tabla.
                    tResp = New DataTable()

                    ' The filled table is needed only to prove the query runs. It is disposed at
                    ' once, and only the Boolean is kept.
                    Using tResp
                        adaptador.Fill(tResp)

                    End Using

                    resp = True

                End Using

            Catch ex As Exception

                SalvarError($"ClassBD :: ComprobarExistenciaTabla{vbCrLf}{comandoSql}{vbCrLf}{ex.Message}")

            End Try

        End Using

        Return resp

    End Function


    ''' <summary>
    ''' Runs the public comandoSql with listaParametros on a connection made from cadenaConexion. It
    ''' returns a pair: the key "OK" with the table, or a key beginning "ERROR:" with Nothing.
    ''' aLocal stores the rows in DScomun under nombreTabla, replacing its earlier rows.
    ''' </summary>
    Public Function ObtenerRegistros(ByVal cadenaConexion As String,
                                     ByVal abrirConexion As Boolean,
                                     ByVal conTrasaccion As Boolean,
                                     ByVal conPk As Boolean,
                                     ByVal aLocal As Boolean,
                                     ByVal nombreTabla As String) As KeyValuePair(Of String, DataTable)

        Dim resp As New KeyValuePair(Of String, DataTable)("", Nothing)

        Try

            ' With abrirConexion False, the connection is created closed, and Fill then opens and
            ' closes it on its own.
            If Not Me.CrearConexion(cadenaConexion,
                                    abrirConexion,
                                    conTrasaccion) Then

                Return New KeyValuePair(Of String, DataTable)("ERROR: AL CREAR LA CONEXION A LA BASE DE DATOS",
                                                              Nothing)

            End If

            Me.comando = New OleDbCommand(comandoSql, conexion)

            Using comando

                If listaParametros IsNot Nothing Then

                    For Each parametro As KeyValuePair(Of String, Object) In listaParametros

                        comando.Parameters.AddWithValue(parametro.Key, parametro.Value)

                    Next

                End If

                adaptador = New OleDbDataAdapter(comando)

                Using adaptador

                    If conPk Then

                        adaptador.MissingSchemaAction = MissingSchemaAction.AddWithKey

                    End If

                    If aLocal Then

                        If DScomun.Tables(nombreTabla) IsNot Nothing Then

                            If DScomun.Tables(nombreTabla).Rows.Count > 0 Then

                                DScomun.Tables(nombreTabla).Clear()

                            End If

                        End If

                        adaptador.Fill(DScomun,
                                       nombreTabla)

                        tResp = DScomun.Tables(nombreTabla)

                    Else

                        tResp = New DataTable

                        adaptador.Fill(tResp)

                    End If

                End Using

                ' The connection is closed after reading even when a transaction was begun, and
                ' closing ends that transaction without a commit.
                If conexion.State = ConnectionState.Open Then

                    conexion.Close()

                End If

                resp = New KeyValuePair(Of String, DataTable)("OK",
                                                              tResp)

            End Using

        Catch ex As Exception

            If conTrasaccion Then

                transaccion.Rollback()

            End If

            If conexion.State = ConnectionState.Open Then

                conexion.Close()

            End If

            ' The error text lists the SQL and each parameter name and value, so the saved details
            ' show exactly what was sent.
            Dim msgError As String = "ClassBD::ObtenerRegistros"

            ' Concatenación parámetros y valores SQL.               
            msgError &= $"{vbCrLf}ComandoSQL: {comandoSql}"

            If listaParametros IsNot Nothing Then

                For Each parametro As KeyValuePair(Of String, Object) In listaParametros

                    msgError &= $"{vbCrLf}Parámetro: {parametro.Key} - Valor: {parametro.Value}"

                Next

            End If

            msgError &= $"{vbCrLf}Descripción del error: {ex.Message}"

            SalvarError(msgError)

            resp = New KeyValuePair(Of String, DataTable)("ERROR: AL INTENTAR RECUPERAR LOS REGISTROS DE LA BASE DE DATOS",
                                                          Nothing)

        End Try

        Return resp

    End Function


    Public Function GetConsulta(ByVal comandoTxtSql As String,
                                ByVal parametrosSql As Dictionary(Of String, Object),
                                ByVal enCreagestion As Boolean,
                                ByVal conPK As Boolean) As KeyValuePair(Of Boolean, DataTable)

        Dim resp As KeyValuePair(Of Boolean, DataTable)
        Dim ccBBDD As String = ""

        ' enCreagestion selects ModuleMain.ccMain instead of ModuleLanteVia.ccLanteVia. The
        ' result is True with the table on success, and False with Nothing on error.
        If enCreagestion Then

            ccBBDD = ModuleMain.ccMain

        Else

            ccBBDD = ModuleLanteVia.ccLanteVia

        End If

        ' The shared connection is replaced and disposed at the end. Fill opens and closes it, so
        ' no transaction is involved.
        Me.conexion = New OleDbConnection(ccBBDD)

        Using Me.conexion

            Try

                Me.comando = New OleDbCommand(comandoTxtSql, Me.conexion)

                Using comando

                    If parametrosSql IsNot Nothing Then

                        For Each parametro As KeyValuePair(Of String, Object) In parametrosSql

                            comando.Parameters.AddWithValue(parametro.Key,
                                                            parametro.Value)

                        Next

                    End If


                    Me.adaptador = New OleDbDataAdapter(comando)

                    Using adaptador

                        If conPK Then

                            adaptador.MissingSchemaAction = MissingSchemaAction.AddWithKey

                        End If

                        Dim tResp As New DataTable

                        Using tResp

                            adaptador.Fill(tResp)

                            resp = New KeyValuePair(Of Boolean, DataTable)(True,
                                                                           tResp)

                        End Using

                    End Using

                End Using

            Catch ex As Exception

                MsgBox("SE HA PRODUCIDO UN ERROR DE ACCESO A LA BASE DE DATOS", MsgBoxStyle.Critical)

                Dim msgError As String = $"ClassBD.GetConsulta{vbCrLf}{comandoTxtSql}{vbCrLf}{ex.Message}{vbCrLf}"

                If parametrosSql IsNot Nothing Then

                    For Each parametro As KeyValuePair(Of String, Object) In parametrosSql

                        msgError += $"Parametro: {parametro.Key.ToString()} - Valor: {parametro.Value.ToString()}{vbCrLf}"

                    Next

                End If

                SalvarError(msgError)

                resp = New KeyValuePair(Of Boolean, DataTable)(False, Nothing)

            End Try

        End Using

        Return resp

    End Function


    ''' <summary>
    ''' Works like EjecutarComandoConTrasaccion but takes the connection string directly. The
    ''' command always carries transaccion and any error calls Rollback, so a transaction must
    ''' exist: begin one on the first call with generarConexion and iniciarTransaccion True.
    ''' </summary>
    Public Function EjecutarComandoTransaccion(ByVal queBBDD As String,
                                               ByVal instSql As String,
                                               ByVal listaParametros As Dictionary(Of String, Object),
                                               ByVal retornaIdInserccion As Boolean,
                                               ByVal generarConexion As Boolean,
                                               ByVal cerrarConexion As Boolean,
                                               ByVal iniciarTransaccion As Boolean,
                                               ByVal finalizarTransaccion As Boolean) As Integer

        Dim resp As Integer = 0

        If generarConexion Then

            Me.CrearConexion(queBBDD, True, iniciarTransaccion)

        End If

        Try

            Me.comando = New OleDbCommand(instSql, conexion)

            Using comando

                ' Se asocia la transacción existente.
                comando.Transaction = transaccion

                If listaParametros IsNot Nothing Then

                    For Each kvp In listaParametros

                        comando.Parameters.AddWithValue(kvp.Key,
                                                        kvp.Value)

                    Next

                End If

                resp = comando.ExecuteNonQuery()

            End Using

            ' Example: an INSERT adding one row returns the new identity, read inside the same
            ' transaction, when retornaIdInserccion is True, and returns 1 when it is False.
            If retornaIdInserccion And (resp > 0) Then

                Me.comando = New OleDbCommand("SELECT @@Identity",
                                                Me.conexion)

                Using comando

                    ' Se asocia la transacción existente.
                    comando.Transaction = transaccion

                    resp = Convert.ToInt32(comando.ExecuteScalar())

                End Using

            End If

            ' finalizarTransaccion alone decides the commit. Intermediate calls pass False to keep
            ' the work pending for the last call.
            If finalizarTransaccion Then

                transaccion.Commit()

            End If

            ' Se cierra la conexión.
            If cerrarConexion Then

                Me.conexion.Close()

            End If

        Catch ex As Exception

            ' Any failure rolls back everything done since the transaction began, closes the
            ' connection if it is open, and leads to -1.
            transaccion.Rollback()

            If conexion.State = ConnectionState.Open Then

                conexion.Close()

            End If

            MsgBox("SE HA PRODUCIDO UN ERROR DE ACCESO A LA BASE DE DATOS", MsgBoxStyle.Critical)

            Dim msgError As String = $"ClassBBDD.EjecutarComandoTransaccion{vbCrLf}{instSql}{vbCrLf}{ex.Message}{vbCrLf}"

            If listaParametros IsNot Nothing Then

                For Each parametro As KeyValuePair(Of String, Object) In listaParametros

                    msgError += $"Parametro: {parametro.Key.ToString()} - Valor: {parametro.Value.ToString()}{vbCrLf}"

                Next

            End If

            SalvarError(msgError)

            resp = -1

        End Try

        Return resp

    End Function

End Class
