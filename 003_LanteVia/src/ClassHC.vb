''' <summary>
''' Loads, creates and updates a patient's record in table HC, one row per patient and specialty.
''' ObtenerHC copies a found row into the shared EntidadHC object, and ActualizarHC writes
''' Reconocimiento and Tratamiento back from that same object, so callers load or set it first.
''' Writes take the specialty and user id from UsuarioApp and stamp the current time. Each method
''' rebuilds the inherited comandoSql and listaParametros fields, and the write methods return True
''' only when EjecutarComando returns a positive value.
''' </summary>
Public Class ClassHC
    Inherits ClassBD


    Public Class EHC
        Public Property PacienteId As Integer = 0
        ''' <summary>
        ''' Specialty defaults to 1 and the date to the moment the object is created, until
        ''' ObtenerHC overwrites them.
        ''' </summary>
        Public Property EspecialidadId As Integer = 1
        Public Property Reconocimiento As String = ""
        Public Property Tratamiento As String = ""
        Public Property FechaUltimoAcceso As Date = Now
        Public Property IdUltimoUsuario As Integer = 0
    End Class


    ''' <summary>
    ''' Created once per ClassHC instance and reused, so when ObtenerHC finds no row it returns
    ''' False and EntidadHC keeps whatever values it held before.
    ''' </summary>
    Public Property EntidadHC As New EHC

    Public Function ObtenerHC(pacienteId As Integer, especialidadId As Integer) As Boolean

        comandoSql = "SELECT * FROM HC WHERE (PacienteId=@PacienteId) AND (EspecialidadId=@pEspecialidadId)"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@PacienteId", pacienteId)
        listaParametros.Add("@pEspecialidadId", especialidadId)
        drRegistro = ObtenerRegistro(ccLanteVia, comandoSql, listaParametros)

        If drRegistro IsNot Nothing Then
            EntidadHC.PacienteId = CInt(drRegistro("PacienteId"))
            EntidadHC.EspecialidadId = CInt(drRegistro("EspecialidadId"))
            EntidadHC.Reconocimiento = CStr(drRegistro("Reconocimiento"))
            EntidadHC.Tratamiento = CStr(drRegistro("Tratamiento"))
            EntidadHC.FechaUltimoAcceso = CDate(drRegistro("FechaUltimoAcceso"))
            EntidadHC.IdUltimoUsuario = CInt(drRegistro("IdUltimoUsuario"))
            Return True
        End If
        Return False
    End Function

    Public Function CrearHC(pacienteId As Integer) As Boolean

        comandoSql = "INSERT INTO HC (PacienteId, EspecialidadId,Reconocimiento,Tratamiento,FechaUltimoAcceso,IdUltimoUsuario) VALUES (@pPacienteId, @pEspecialidadId,@pReconocimiento,@pTratamiento,@pFechaUltimoAcceso,@pIdUltimoUsuario)"

        listaParametros = New Dictionary(Of String, Object)

        listaParametros.Add("@pPacienteId", pacienteId)
        ' The new row takes UsuarioApp's specialty rather than one passed by the caller, and
        ' starts with empty Reconocimiento and Tratamiento.
        listaParametros.Add("@pEspecialidadId", UsuarioApp.EspecialidadId)
        listaParametros.Add("@pReconocimiento", "")
        listaParametros.Add("@pTratamiento", "")
        ' The timestamp is sent as text in the current culture's short date and short time
        ' patterns, which normally omit seconds, so 14:05:37 is stored as 14:05.
        listaParametros.Add("@pFechaUltimoAcceso", Now.ToShortDateString & " " & Now.ToShortTimeString)
        listaParametros.Add("@pIdUltimoUsuario", UsuarioApp.Id)

        respComando = EjecutarComando(ccLanteVia, comandoSql, listaParametros, False)

        ' Zero or a negative result from EjecutarComando gives False.
        If respComando > 0 Then
            Return True
        End If

        Return False

    End Function

    Public Function ActualizarHC(pacienteId As Integer) As Boolean

        Dim camposParaActualizar As String = "Reconocimiento=@pReconocimiento,Tratamiento=@pTratamiento,FechaUltimoAcceso=@pFechaUltimoAcceso,IdUltimoUsuario=@pIdUltimoUsuario"
        comandoSql = $"UPDATE HC SET {camposParaActualizar} WHERE (PacienteId=@PacienteId) AND (EspecialidadId=@pEspecilidadId)"

        listaParametros = New Dictionary(Of String, Object)
        ' Values come from EntidadHC as it stands, not from the database, so anything not set or
        ' loaded beforehand is written as empty.
        listaParametros.Add("@pReconocimiento", EntidadHC.Reconocimiento)
        listaParametros.Add("@pTratamiento", EntidadHC.Tratamiento)
        listaParametros.Add("@pFechaUltimoAcceso", Now.ToShortDateString & " " & Now.ToShortTimeString)
        listaParametros.Add("@pIdUltimoUsuario", UsuarioApp.Id)
        listaParametros.Add("@PacienteId", pacienteId)
        listaParametros.Add("@EspecialidadId", UsuarioApp.EspecialidadId)

        respComando = EjecutarComando(ccLanteVia, comandoSql, listaParametros, False)

        If respComando > 0 Then
            Return True
        End If

        Return False

    End Function

    ''' <summary>
    ''' Changes only the access stamp and user, leaving Reconocimiento and Tratamiento untouched.
    ''' </summary>
    Public Function ActualizarAcceso(pacienteId As Integer) As Boolean

        Dim camposParaActualizar As String = "FechaUltimoAcceso=@pFechaUltimoAcceso,IdUltimoUsuario=@pIdUltimoUsuario"
        comandoSql = $"UPDATE HC SET {camposParaActualizar} WHERE (PacienteId=@PacienteId) AND (EspecialidadId=@pEspecilidadId)"

        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pFechaUltimoAcceso", Now.ToShortDateString & " " & Now.ToShortTimeString)
        listaParametros.Add("@pIdUltimoUsuario", UsuarioApp.Id)
        listaParametros.Add("@PacienteId", pacienteId)
        listaParametros.Add("@EspecialidadId", UsuarioApp.EspecialidadId)

        respComando = EjecutarComando(ccLanteVia, comandoSql, listaParametros, False)

        If respComando > 0 Then
            Return True
        End If

        Return False

    End Function

End Class
