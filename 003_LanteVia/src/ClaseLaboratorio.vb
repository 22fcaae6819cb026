''' <summary>
''' Reads and writes biopsy laboratory records in the Biopsias table and the V_BIOPSIAS view. Each
''' method builds parameterized SQL and passes it to EjecutarComando, EjecutarConsulta or
''' EjecutarEscalar, which come from ClassBD. Writes and the count query use the ccLanteVia
''' connection, while view queries pass Nothing as the connection. NuevoRegistro creates a record,
''' and ActualizarFecha then stamps its Envio, Resultado and PacienteInformado dates. The listing
''' and check methods pick rows by which result and informed dates are still null.
''' </summary>
Public Class ClaseLaboratorio
    Inherits ClassBD
    Public Function NuevoRegistro(ByVal e As EntidadLaborario) As Integer
        Dim comandosql As String = "INSERT INTO Biopsias (PacienteId, MedicoId, Fecha, LaboratorioId, Datos, Material, Observaciones, IdTipoPrueba, IdDocumento) VALUES (@PacienteId, @MedicoId, @Fecha, @LaboratorioId, @Datos, @Material, @Observaciones, @IdTipoPrueba, @IdDocumento)"
        Dim parametros As New Dictionary(Of String, Object)
        parametros.Add("@PacienteId", e.PacienteId)
        parametros.Add("@MedicoId", e.MedicoId)
        parametros.Add("@Fecha", e.Fecha)
        parametros.Add("@LaboratorioId", e.LaboratorioId)
        parametros.Add("@Datos", e.Datos)
        parametros.Add("@Material", e.Material)
        parametros.Add("@Observaciones", e.Observaciones)
        parametros.Add("@IdTipoPrueba", e.IdTipoPrueba)
        parametros.Add("@IdDocumento", e.IdDocumento)
        ' Unlike the update methods in this class, this call passes True as the last argument to
        ' EjecutarComando, and its integer result goes straight back to the caller.
        Return EjecutarComando(ccLanteVia, comandosql, parametros, True)
    End Function

    Public Function ActualizarRegistro(ByVal e As EntidadLaborario) As Integer
        ' Only the laboratory and the free-text fields are editable here. Patient, doctor, date
        ' and test type stay as inserted, and IdDocumento has its own ActualizarDocumento.
        Dim comandosql As String = "UPDATE Biopsias SET LaboratorioId=@LaboratorioId, Datos=@Datos, Material=@Material, Observaciones=@Observaciones WHERE Id=@Id"
        Dim parametros As New Dictionary(Of String, Object)
        parametros.Add("@LaboratorioId", e.LaboratorioId)
        parametros.Add("@Datos", e.Datos)
        parametros.Add("@Material", e.Material)
        parametros.Add("@Observaciones", e.Observaciones)
        parametros.Add("@Id", e.Id)
        Return EjecutarComando(ccLanteVia, comandosql, parametros, False)
    End Function
    Public Function DevolverListadoBiopsias() As DataTable
        Dim comandosql As String
        Dim parametros As Dictionary(Of String, Object) = Nothing
        ' A user with no collegiate number gets every biopsy that still has no result. A user with
        ' one gets only their own biopsies that have a result but are not yet marked informed. The
        ' doctor filter compares against UsuarioApp.Id, not the collegiate number.
        If String.IsNullOrEmpty(UsuarioApp.NumColegiado) Then
            comandosql = "SELECT * FROM V_BIOPSIAS WHERE Resultado IS NULL"
        Else
            comandosql = "SELECT * FROM V_BIOPSIAS WHERE ((Resultado IS NOT NULL) AND (Informado IS NULL)) AND (MedicoId=@MedicoId)"
            parametros = New Dictionary(Of String, Object)
            parametros.Add("@MedicoId", UsuarioApp.Id)
        End If
        Return EjecutarConsulta(Nothing, comandosql, Nothing, parametros, False, False)
    End Function

    Public Function ActualizarFecha(ByVal tipo As String, ByVal fecha As DateTime, ByVal id As Integer) As Integer
        Dim comandosql As String = ""
        Dim parametros As New Dictionary(Of String, Object)
        ' The column name comes from a fixed set and is inserted with String.Format, because a
        ' column cannot be a SQL parameter. For example, tipo "INFORMADO" writes fecha into
        ' PacienteInformado.
        Select Case tipo
            Case "ENVIO"
                comandosql = String.Format("UPDATE Biopsias SET {0}=@Fecha WHERE Id=@Id", "Envio")
            Case "RESULTADO"
                comandosql = String.Format("UPDATE Biopsias SET {0}=@Fecha WHERE Id=@Id", "Resultado")
            Case "INFORMADO"
                comandosql = String.Format("UPDATE Biopsias SET {0}=@Fecha WHERE Id=@Id", "PacienteInformado")
        End Select
        parametros.Add("@Fecha", fecha)
        parametros.Add("@Id", id)
        Return EjecutarComando(ccLanteVia, comandosql, parametros, False)
    End Function

    Public Function DevolverPorId(ByVal id As Integer) As DataTable
        Dim comandosql As String = "SELECT * FROM V_BIOPSIAS WHERE Id=@Id"
        Dim parametros As New Dictionary(Of String, Object)
        parametros.Add("@Id", id)
        Return EjecutarConsulta(Nothing, comandosql, Nothing, parametros, False, False)
    End Function

    Public Function DevolverPorPaciente(ByVal id As Integer, ByVal fecha As Date) As DataTable
        ' Fecha is an inclusive lower bound, so the call returns that patient's biopsies from the
        ' given moment onward. DevolverPorMedico applies the same bound per doctor.
        Dim comandosql As String = "SELECT * FROM V_BIOPSIAS WHERE (PacienteId=@Id) AND (Fecha>=@Fecha)"
        Dim parametros As New Dictionary(Of String, Object)
        parametros.Add("@Id", id)
        parametros.Add("@Fecha", fecha)
        Return EjecutarConsulta(Nothing, comandosql, Nothing, parametros, False, False)
    End Function

    Public Function DevolverPorMedico(ByVal id As Integer, ByVal fecha As Date) As DataTable
        Dim comandosql As String = "SELECT * FROM V_BIOPSIAS WHERE (MedicoId=@Id) AND (Fecha>=@Fecha)"
        Dim parametros As New Dictionary(Of String, Object)
        parametros.Add("@Id", id)
        parametros.Add("@Fecha", fecha)
        Return EjecutarConsulta(Nothing, comandosql, Nothing, parametros, False, False)
    End Function

    Public Function ComprobarNovedadesMedico(ByVal idMedico As Integer) As Boolean
        Dim respuesta As Boolean
        Dim comandosql As String = "SELECT COUNT(Id) FROM Biopsias WHERE ((Resultado IS NOT NULL) AND (PacienteInformado IS NULL)) AND (MedicoId=@MedicoId)"
        Dim parametros As New Dictionary(Of String, Object)
        parametros.Add("@MedicoId", idMedico)
        Dim resp As Object = EjecutarEscalar(ccLanteVia, comandosql, parametros)
        ' EjecutarEscalar reports failure with the string "ERROR", so that check comes before the
        ' count is converted. A failed query and a zero count both return False.
        If Not (CType(resp, String) = "ERROR") Then
            If CType(resp, Integer) > 0 Then
                respuesta = True
            Else
                respuesta = False
            End If
        Else
            respuesta = False
        End If
        Return respuesta
    End Function

    Public Function ActualizarDocumento(ByVal id As Integer, ByVal idDocumento As Integer) As Integer
        Dim comandosql As String = "UPDATE Biopsias SET IdDocumento=@IdDocumento WHERE Id=@Id"
        Dim parametros As New Dictionary(Of String, Object)
        parametros.Add("@IdDocumento", idDocumento)
        parametros.Add("@Id", id)
        Return EjecutarComando(ccLanteVia, comandosql, parametros, False)
    End Function

End Class
