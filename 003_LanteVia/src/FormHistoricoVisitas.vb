''' <summary>
''' Visits of a patient in VisitasG, newest first. FormVisita looks for it among the MDI children as
''' "FormHistoricoVisitas" &amp; cp and calls ActualizarHistorico after saving a visit.
''' </summary>
Public Class FormHistoricoVisitas
    Public pacienteCp As Integer = 0
    Private claseBD As New ClassBD

    Private Sub FormHistoricoVisitas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = My.Settings.ColorFormPrincipal
        Me.Name = "FormHistoricoVisitas" & pacienteCp.ToString
        ActualizarHistorico()
    End Sub

    Public Sub ActualizarHistorico()
        claseBD.comandoSql = "SELECT C_VG, fechaC, MotivoC, Diagnostico FROM VisitasG WHERE cp=@cp ORDER BY fechaC DESC"
        claseBD.listaParametros = New Dictionary(Of String, Object)
        claseBD.listaParametros.Add("@cp", pacienteCp)
        Dgv.DataSource = claseBD.EjecutarConsulta(Nothing, claseBD.comandoSql, "VisitasG", claseBD.listaParametros, False)
        If Dgv.Columns.Contains("C_VG") Then Dgv.Columns("C_VG").Visible = False
    End Sub
End Class
