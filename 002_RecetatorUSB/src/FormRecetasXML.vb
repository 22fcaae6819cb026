''' <summary>
''' Binds the shared dtRecetas table to the grid and shows its row count.
''' </summary>
Public Class FormRecetasXML

    Private Sub FormRecetasXML_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        Dgv.DataSource = dtRecetas

        Label1.Text = dtRecetas.Rows.Count
    End Sub
End Class
