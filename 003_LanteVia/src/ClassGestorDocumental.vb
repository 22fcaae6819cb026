''' <summary>
''' Reads, names and deletes document records for patients by building parameterized SQL and passing
''' it to query helpers inherited from ClassBD. Each method overwrites the inherited comandoSql and
''' listaParametros fields just before its call, so calls on one instance must not interleave.
''' </summary>
Public Class ClassGestorDocumental
    Inherits ClassBD

    Public Sub New

    End Sub

    Public Function ObtenerDocumentos(pacienteId As Integer) As DataTable

        comandoSql = "SELECT * FROM V_GESTION_DOCUMENTAL WHERE PacienteId=@pPacienteId"

        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pPacienteId", pacienteId)

        Return EjecutarConsulta(Nothing, comandoSql, Nothing, listaParametros, False, False)

    End Function

    Public Function BorrarDocumento(idDocumento As Integer) As Integer

        comandoSql = "DELETE * FROM GESTION_DOCUMENTAL WHERE Id=@p1"

        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@p1", idDocumento)

        Return EjecutarComando(ccLanteVia, comandoSql, listaParametros, False)

    End Function

    Public Function ObtenerNombreDocumento(idDocumento As Integer) As String

        ' Stays empty when no row matches the id.
        Dim resp As String = ""

        comandoSql = "SELECT * FROM V_GESTION_DOCUMENTAL WHERE Id=@pId"

        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pId", idDocumento)

        Dim dr As DataRow = ObtenerRegistro(ccLanteVia, comandoSql, listaParametros)

        If dr IsNot Nothing Then
            ' Spaces are removed from Paciente and Extension is appended with no separator, so
            ' Paciente "A B", PacienteId 7, id 12 and Extension ".pdf" give doc_AB_7_12.pdf.
            resp = String.Format("doc_{0}_{1}_{2}{3}", CStr(dr("Paciente")).Replace(" ", ""), CStr(dr("PacienteId")), idDocumento.ToString, CStr(dr("Extension")))
        End If

        Return resp

    End Function

End Class
