''' <summary>
''' Ventana de carga que se muestra mientras se inicia el programa (Sub Main).
''' </summary>
Public Class FormCarga
    Private Sub FormCarga_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = My.Settings.ColorFormPrincipal
        LabelCargando.ForeColor = My.Settings.ColorLabelPrincipal
        LabelCargando.Text = String.Format("Cargando {0}...", nombreApp)
    End Sub
End Class
