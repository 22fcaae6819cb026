''' <summary>
''' Manages user accounts in the Usuarios table through the ClassBD helpers, using the eUsuario
''' entity as the single source and target for every read and write. Adding a user never creates a
''' row: it claims a pre-existing slot named "LIBRE" whose Id is within LimiteUsuarios and
''' overwrites it with an UPDATE. After a successful insert or update, a Recetator folder may be
''' prepared for the user, and the user is mirrored into GesFacProMini when creaGestionPresente is
''' set. The shared comandoSql, listaParametros, respEscalar, respComando and drRegistro fields are
''' overwritten on every call, so calls must not be interleaved.
''' </summary>
Public Class ClassUsuario : Inherits ClassBD
    ''' <summary>
    ''' Callers fill this entity before InsertarUsuario, ActualizarUsuario, ComprobarExistencia or
    ''' ActualizarClave; ObtenerUsuario replaces it with a fresh instance.
    ''' </summary>
    Public eUsuario As New ClassEntidadUsuario
    Public desdeMain As Boolean = False

    Private ReadOnly campos As String = "Nombre, NombreCorto, Iniciales, Clave, EjecutarPrograma, EsMedico, NumColegiado, EsAdministrador, TieneAgenda, Genero, Activo, Tratamientos, AccesoFotos, IdSiguientePaciente, EsATS, FichaId, Notas, Recetator, RecetatorEnPrograma, EspecialidadId"
    Private ReadOnly valores As String = "@Nombre, @NombreCorto, @Iniciales, @Clave, @EjecutarPrograma, @EsMedico, @NumColegiado, @EsAdministrador, @TieneAgenda, @Genero, @Activo, @Tratamientos, @AccesoFotos, @IdSiguientePaciente, @EsATS, @FichaId, @Notas, @Recetator, @RecetatorEnPrograma, @EspecialidadId"
    ''' <summary>
    ''' The SET list used by both insert and update; it does not include IdSiguientePaciente, so
    ''' saving a user never changes that column.
    ''' </summary>
    Private ReadOnly camposValores As String = "Nombre=@Nombre, NombreCorto=@NombreCorto, Iniciales=@Iniciales, Clave=@Clave, EjecutarPrograma=@EjecutarPrograma, EsMedico=@EsMedico, NumColegiado=@NumColegiado, EsAdministrador=@EsAdministrador, TieneAgenda=@TieneAgenda, Genero=@Genero, Activo=@Activo, Tratamientos=@Tratamientos, AccesoFotos=@AccesoFotos, EsATS=@EsATS, FichaId=@FichaId, Notas=@Notas, Recetator=@Recetator, RecetatorEnPrograma=@RecetatorEnPrograma, EspecialidadId=@EspecialidadId"

    ''' <summary>
    ''' Returns True once the slot row is updated, even if the later Recetator folder setup or the
    ''' GesFacProMini sync fails, because those failures only show a message.
    ''' </summary>
    Public Function InsertarUsuario() As Boolean
        Dim r As Boolean = False
        Dim idUsuario As Integer = 0

        'Primero obtenemos el siguiente código que debemos usar
        comandoSql = "SELECT Id FROM Usuarios WHERE (Nombre=@p1) AND (Id<=@p2)"
        ' Only rows still named "LIBRE" with Id up to LimiteUsuarios qualify. With a limit of 5
        ' and free rows 3 and 7, only 3 matches, and row 7 is never handed out. The query has no
        ' ORDER BY, so when several rows match, the database decides which one is returned.
        listaParametros = New Dictionary(Of String, Object) From {{"@p1", "LIBRE"}, {"@p2", LimiteUsuarios}}

        respEscalar = EjecutarEscalar(ccLanteVia, comandoSql, listaParametros)
        ' No matching row means no free slot within the licence limit, and the user is told to
        ' extend the licence.
        If respEscalar Is Nothing Then
            MsgBox("No es posible añadir el usuario porque ha superado el número de usuarios disponibles de la aplicación." & vbNewLine & "Contacte con el servicio técnico para ampliar su licencia.", vbCritical)
            Return False
        Else
            ' A string result of "ERROR" from EjecutarEscalar is treated as a failed query and
            ' gives False without a message.
            If CStr(respEscalar) = "ERROR" Then
                Return False
            Else
                If Not IsNumeric(respEscalar) Then
                    Return False
                Else
                    idUsuario = CInt(respEscalar)
                    ' An Id of 0 is read as exhausted slots and returns False silently, unlike the
                    ' Nothing case above.
                    If idUsuario = 0 Then
                        'Damos por hecho que se ha superado el número de usuarios disponibles en la aplicación
                        Return False
                    Else
                        'Ahora hacemos la inserción con el código obtenido
                        comandoSql = String.Format("UPDATE Usuarios SET {0} WHERE Id=@Id", camposValores)
                        ' Overwriting Nombre moves the row out of the "LIBRE" pool, so the same
                        ' slot cannot be handed out again.
                        listaParametros = New Dictionary(Of String, Object)

                        With listaParametros
                            .Add("@Nombre", eUsuario.Nombre)
                            .Add("@NombreCorto", eUsuario.NombreCorto)
                            .Add("@Iniciales", eUsuario.Iniciales)
                            .Add("@Clave", eUsuario.Clave)
                            .Add("@EjecutarPrograma", eUsuario.EjecutarPrograma)
                            .Add("@EsMedico", eUsuario.EsMedico)
                            .Add("@NumColegiado", eUsuario.NumColegiado)
                            .Add("@EsAdministrador", eUsuario.EsAdministrador)
                            .Add("@TieneAgenda", eUsuario.TieneAgenda)
                            .Add("@Genero", eUsuario.Genero)
                            .Add("@Activo", eUsuario.Activo)
                            .Add("@Tratamientos", eUsuario.Tratamientos)
                            .Add("@AccesoFotos", eUsuario.AccesoFotos)
                            .Add("@EsATS", eUsuario.EsATS)
                            .Add("@FichaId", eUsuario.FichaId)
                            .Add("@Notas", eUsuario.Notas)
                            .Add("@Recetator", eUsuario.Recetator)
                            .Add("@RecetatorEnPrograma", eUsuario.RecetatorEnPrograma)
                            .Add("@EspecialidadId", eUsuario.EspecialidadId)
                            ' The Id comes from the claimed slot, not from eUsuario.Id, which is
                            ' set only after the update succeeds.
                            .Add("@Id", idUsuario)
                        End With

                        ' If no row is affected, for example because the slot was claimed between
                        ' the SELECT and the UPDATE, r stays False and eUsuario.Id is left
                        ' unchanged.
                        respComando = EjecutarComando(ccLanteVia, comandoSql, listaParametros, False)
                        If respComando > 0 Then
                            eUsuario.Id = idUsuario

                            ' The folder is prepared only when all three flags are set; clearing
                            ' any one of them skips it and leaves existing folders untouched.
                            If eUsuario.EsMedico And eUsuario.Recetator And eUsuario.RecetatorEnPrograma Then
                                'Si es médico puede usar Recetator en el programa y va a usar Recetator a través de USB, buscamos crear el directorio para sus fichas
                                Try
                                    'Buscamos carpeta
                                    Dim carpetaRecetator = carpetaDatosLanteVia & "RecetatorUSB\" & eUsuario.Id & "\"
                                    ' For user Id 12 the folder is carpetaDatosLanteVia &
                                    ' "RecetatorUSB\12\"; a new folder is always filled from Base,
                                    ' while an existing one is filled only if the user agrees.
                                    Dim copiar As Boolean = False
                                    If My.Computer.FileSystem.DirectoryExists(carpetaRecetator) = False Then
                                        My.Computer.FileSystem.CreateDirectory(carpetaRecetator)
                                        copiar = True
                                    Else
                                        ' Answering No keeps the existing folder contents as they
                                        ' are.
                                        If MessageBox.Show("Ya existe la carpeta para el Recetator de este médico." & vbNewLine & "¿Desea sobreescribirla?", "Actualizando carpeta Recetator", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                            copiar = True
                                        End If
                                    End If
                                    If copiar Then
                                        'Copiamos los archivos base a la carpeta personalizada
                                        My.Computer.FileSystem.CopyDirectory(carpetaDatosLanteVia & "RecetatorUSB\Base", carpetaRecetator, True)
                                    End If
                                Catch ex As Exception
                                    ' Folder errors are reported and logged, but the insert still
                                    ' counts as successful.
                                    MsgBox("Se ha producido un error al crear el directorio de Recetator del nuevo usuario.", vbCritical)
                                    SalvarError("ClassUsuario :: InsertarUsuario :: Al crear los directorios de Recetator" & vbNewLine & ex.Message)
                                End Try
                            End If

                            ' The mirror reuses the same Id for both Id and IdUsuarioAppVinculada,
                            ' so the GesFacProMini record stays tied to this user.
                            If creaGestionPresente Then
                                'Si en la misma carpeta se encuentra una conexión de GesFacProMini, lo volcamos en él
                                Dim eu As New GesFacProMini.ClassEntidadUsuario() : With eu
                                    .Id = eUsuario.Id
                                    .Nombre = eUsuario.NombreCorto
                                    If eUsuario.EsAdministrador Then
                                        ' Administrators map to level 0 and everyone else to level
                                        ' 1.
                                        .Nivel = 0
                                    Else
                                        .Nivel = 1
                                    End If
                                    .Clave = eUsuario.Clave
                                    .Acceso = eUsuario.EjecutarPrograma
                                    .Activo = eUsuario.Activo
                                    .IdUsuarioAppVinculada = eUsuario.Id
                                End With
                                ' A failed sync only warns the user and does not undo the database
                                ' update.
                                If Not GesFacProMini.ModuleMain.ActualizarUsuario(eu) Then
                                    MsgBox(String.Format("No se ha podido actualizar el usuario en {0}", GesFacProMini.ModuleMain.nombreApp), vbCritical)
                                End If
                            End If

                            r = True
                        End If

                        Return r
                    End If
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Writes every field in camposValores back to the row with eUsuario.Id, then repeats the
    ''' Recetator folder and GesFacProMini steps from InsertarUsuario. It returns True whenever at
    ''' least one row was updated.
    ''' </summary>
    Public Function ActualizarUsuario() As Boolean
        Dim r As Boolean = False

        comandoSql = String.Format("UPDATE Usuarios SET {0} WHERE Id=@Id", camposValores)
        listaParametros = New Dictionary(Of String, Object)

        With listaParametros
            .Add("@Nombre", eUsuario.Nombre)
            .Add("@NombreCorto", eUsuario.NombreCorto)
            .Add("@Iniciales", eUsuario.Iniciales)
            .Add("@Clave", eUsuario.Clave)
            .Add("@EjecutarPrograma", eUsuario.EjecutarPrograma)
            .Add("@EsMedico", eUsuario.EsMedico)
            .Add("@NumColegiado", eUsuario.NumColegiado)
            .Add("@EsAdministrador", eUsuario.EsAdministrador)
            .Add("@TieneAgenda", eUsuario.TieneAgenda)
            .Add("@Genero", eUsuario.Genero)
            .Add("@Activo", eUsuario.Activo)
            .Add("@Tratamientos", eUsuario.Tratamientos)
            .Add("@AccesoFotos", eUsuario.AccesoFotos)
            .Add("@EsATS", eUsuario.EsATS)
            .Add("@FichaId", eUsuario.FichaId)
            .Add("@Notas", eUsuario.Notas)
            .Add("@Recetator", eUsuario.Recetator)
            .Add("@RecetatorEnPrograma", eUsuario.RecetatorEnPrograma)
            .Add("@EspecialidadId", eUsuario.EspecialidadId)
            .Add("@Id", eUsuario.Id)
        End With

        respComando = EjecutarComando(ccLanteVia, comandoSql, listaParametros, False)
        ' A missing Id updates no rows, so the function returns False and skips the folder and
        ' sync steps.
        If respComando > 0 Then
            If eUsuario.EsMedico And eUsuario.Recetator And eUsuario.RecetatorEnPrograma Then
                'Si es médico puede usar Recetator en el programa y va a usar Recetator a través de USB, buscamos crear el directorio para sus fichas
                Try
                    'Buscamos carpeta
                    Dim carpetaRecetator = carpetaDatosLanteVia & "RecetatorUSB\" & eUsuario.Id & "\"
                    Dim copiar As Boolean = False
                    If My.Computer.FileSystem.DirectoryExists(carpetaRecetator) = False Then
                        My.Computer.FileSystem.CreateDirectory(carpetaRecetator)
                        copiar = True
                    Else
                        If MessageBox.Show("Ya existe la carpeta para el Recetator de este médico." & vbNewLine & "¿Desea sobreescribirla?", "Actualizando carpeta Recetator", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            copiar = True
                        End If
                    End If
                    If copiar Then
                        'Copiamos los archivos base a la carpeta personalizada
                        My.Computer.FileSystem.CopyDirectory(carpetaDatosLanteVia & "RecetatorUSB\Base", carpetaRecetator, True)
                    End If
                Catch ex As Exception
                    ' Folder errors are logged under ActualizarUsuario, and the method still
                    ' returns True.
                    MsgBox("Se ha producido un error al crear el directorio de Recetator del usuario.", vbCritical)
                    SalvarError("ClassUsuario :: ActualizarUsuario :: Al crear los directorios de Recetator" & vbNewLine & ex.Message)
                End Try
            End If

            If creaGestionPresente Then
                'Si en la misma carpeta se encuentra una conexión de GesFacProMini, lo volcamos en él
                Dim eu As New GesFacProMini.ClassEntidadUsuario() : With eu
                    .Id = eUsuario.Id
                    .Nombre = eUsuario.NombreCorto
                    If eUsuario.EsAdministrador Then
                        .Nivel = 0
                    Else
                        .Nivel = 1
                    End If
                    .Clave = eUsuario.Clave
                    .Acceso = eUsuario.EjecutarPrograma
                    .Activo = eUsuario.Activo
                    .IdUsuarioAppVinculada = eUsuario.Id
                End With
                ' The same GesFacProMini call serves both insert and update, and it receives the
                ' same mapped fields in both cases.
                If Not GesFacProMini.ModuleMain.ActualizarUsuario(eu) Then
                    MsgBox(String.Format("No se ha podido actualizar el usuario en {0}", GesFacProMini.ModuleMain.nombreApp), vbCritical)
                End If
            End If

            r = True
        End If

        Return r
    End Function

    ''' <summary>
    ''' Returns True when another row shares the name, short name or initials. With
    ''' evitarPropioRegistro set, the user's own row is excluded, which is needed when an existing
    ''' user is being edited.
    ''' </summary>
    Public Function ComprobarExistencia(evitarPropioRegistro As Boolean) As Boolean
        Dim r As Boolean = True

        comandoSql = "SELECT COUNT(Id) FROM Usuarios WHERE "
        ' The opening parenthesis here and the closing one below make the Id exclusion apply to
        ' all three OR conditions. Without them, a match on Iniciales would ignore the Id filter.
        If evitarPropioRegistro Then comandoSql += "(Id<>@Id) AND ("
        comandoSql += "(Nombre=@Nombre) OR (NombreCorto=@NombreCorto) OR (Iniciales=@Iniciales)"
        If evitarPropioRegistro Then comandoSql += ")"

        listaParametros = New Dictionary(Of String, Object)
        With listaParametros
            ' @Id is added only when the query references it, so the parameter list always matches
            ' the SQL.
            If evitarPropioRegistro Then .Add("@Id", eUsuario.Id)
            .Add("@Nombre", eUsuario.Nombre)
            .Add("@NombreCorto", eUsuario.NombreCorto)
            .Add("@Iniciales", eUsuario.Iniciales)
        End With

        respEscalar = EjecutarEscalar(ccLanteVia, comandoSql, listaParametros)
        ' A Nothing result leaves r as True, so a failed count is treated as a duplicate and
        ' blocks the save.
        If respEscalar IsNot Nothing Then
            If CInt(respEscalar) = 0 Then r = False
        End If

        Return r
    End Function

    ''' <summary>
    ''' Returns True if any administrator exists other than the user with Id idEvitar. Passing 0
    ''' counts every administrator whose Id is not 0.
    ''' </summary>
    Public Function ComprobarExistenciaAdministrador(ByVal idEvitar As Integer) As Boolean
        comandoSql = "SELECT COUNT(Id) FROM Usuarios WHERE (EsAdministrador=@p1) AND (Id<>@p2)"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@p1", True)
        listaParametros.Add("@p2", idEvitar)

        respEscalar = EjecutarEscalar(ccLanteVia, comandoSql, listaParametros)
        If respEscalar IsNot Nothing Then
            ' A Nothing result and a count of 0 both give False.
            If CInt(respEscalar) > 0 Then Return True
        End If

        Return False
    End Function

    Public Function CargarGrupos() As KeyValuePair(Of Boolean, DataTable)
        comandoSql = "SELECT * FROM Operarios_Grupos"
        ' The group query takes no parameters, so Nothing is passed; the pair returned by
        ' GetConsulta is handed back as is.
        Return GetConsulta(comandoSql, Nothing, False, False)
    End Function

    ''' <summary>
    ''' Lee el usuario de la tabla USUARIOS en eUsuario. False si no existe o si falla la consulta.
    ''' </summary>
    Public Function ObtenerUsuario(ByVal idUsuario As Integer) As Boolean
        comandoSql = "SELECT * FROM Usuarios WHERE Id=@Id"
        listaParametros = New Dictionary(Of String, Object) From {{"@Id", idUsuario}}

        ' A Nothing row covers both a missing Id and a failed query, and in either case eUsuario
        ' keeps its previous contents.
        drRegistro = ObtenerRegistro(ccLanteVia, comandoSql, listaParametros)
        If drRegistro Is Nothing Then Return False

        ' A new entity is created so that no field from a previously loaded user survives into
        ' this one.
        eUsuario = New ClassEntidadUsuario
        With eUsuario
            .Id = CInt(drRegistro("Id"))
            .Nombre = drRegistro("Nombre").ToString
            .NombreCorto = drRegistro("NombreCorto").ToString
            .Iniciales = drRegistro("Iniciales").ToString
            .Clave = drRegistro("Clave").ToString
            ' Boolean columns go through ValorSiNo, so database nulls become False instead of
            ' failing in CBool.
            .EjecutarPrograma = ValorSiNo(drRegistro("EjecutarPrograma"))
            .EsMedico = ValorSiNo(drRegistro("EsMedico"))
            .NumColegiado = drRegistro("NumColegiado").ToString
            .EsAdministrador = ValorSiNo(drRegistro("EsAdministrador"))
            .TieneAgenda = ValorSiNo(drRegistro("TieneAgenda"))
            .Genero = ValorSiNo(drRegistro("Genero"))
            .Activo = ValorSiNo(drRegistro("Activo"))
            .Tratamientos = drRegistro("Tratamientos").ToString
            .AccesoFotos = ValorSiNo(drRegistro("AccesoFotos"))
            .EsATS = ValorSiNo(drRegistro("EsATS"))
            ' FichaId and EspecialidadId are copied only when numeric, so a null leaves the new
            ' entity's default value.
            If IsNumeric(drRegistro("FichaId")) Then .FichaId = CInt(drRegistro("FichaId"))
            .Notas = drRegistro("Notas").ToString
            .Recetator = ValorSiNo(drRegistro("Recetator"))
            .RecetatorEnPrograma = ValorSiNo(drRegistro("RecetatorEnPrograma"))
            If IsNumeric(drRegistro("EspecialidadId")) Then .EspecialidadId = CInt(drRegistro("EspecialidadId"))
            'Descripción de la especialidad, de la tabla cargada al iniciar
            If .EspecialidadId > 0 AndAlso DScomun IsNot Nothing AndAlso DScomun.Tables("Especialidades") IsNot Nothing Then
                ' The description comes from the Especialidades table in DScomun, not from the
                ' database, so it reflects whatever that DataSet currently holds; if several rows
                ' share the Id, the last one wins.
                For Each filaEspecialidad As DataRow In DScomun.Tables("Especialidades").Select(String.Format("Id={0}", .EspecialidadId))
                    .Especialidad = filaEspecialidad("Descripcion").ToString
                Next
            End If
        End With

        Return True
    End Function

    ''' <summary>
    ''' Converts a database value to Boolean, mapping DBNull to False.
    ''' </summary>
    Private Function ValorSiNo(ByVal valor As Object) As Boolean
        If IsDBNull(valor) Then Return False
        ' CBool accepts numbers and Boolean strings, so 0 gives False, 1 or -1 gives True, and
        ' "True" gives True.
        Return CBool(valor)
    End Function

    ''' <summary>
    ''' Graba sólo la contraseña (eUsuario.Clave) del usuario eUsuario.Id.
    ''' </summary>
    Public Function ActualizarClave() As Boolean
        ' Only Clave is written, so any other unsaved changes in eUsuario are not saved here.
        comandoSql = "UPDATE Usuarios SET Clave=@Clave WHERE Id=@Id"
        listaParametros = New Dictionary(Of String, Object) From {{"@Clave", eUsuario.Clave}, {"@Id", eUsuario.Id}}

        respComando = EjecutarComando(ccLanteVia, comandoSql, listaParametros, False)
        ' An unknown Id affects no rows and therefore returns False.
        Return respComando > 0
    End Function
End Class
