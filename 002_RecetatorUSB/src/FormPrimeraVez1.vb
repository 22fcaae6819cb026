''' <summary>
''' First-run country choice: each country button stores its value in RecetatorPais and persists it
''' under "confi_vertical"/"PAIS". España then shows FormPrimeraVez2 modally and closes this form
''' once it returns. Otro leaves the form open.
''' </summary>
Public Class FormPrimeraVez1
   

    Private Sub ButtonEspana_Click(sender As System.Object, e As System.EventArgs) Handles ButtonEspana.Click

        Cursor = Cursors.WaitCursor

        RecetatorPais = "ESPAÑA"
        SaveSettingMV("confi_vertical", "PAIS", RecetatorPais)

        Dim MiFormPrimeraVez2 As New FormPrimeraVez2
        MiFormPrimeraVez2.ShowDialog()

        Me.Close()

        Cursor = Cursors.Default


    End Sub

    Private Sub ButtonOtro_Click(sender As System.Object, e As System.EventArgs) Handles ButtonOtro.Click
        RecetatorPais = "OTRO"
        SaveSettingMV("confi_vertical", "PAIS", RecetatorPais)

    End Sub

    Private Sub ButtonCancelar_Click(sender As System.Object, e As System.EventArgs) Handles ButtonCancelar.Click
        SalirCerrar()
    End Sub

    Private Sub SalirCerrar()
        ' End stops the whole process at once, not just this form.
        pConexion.Close()
        End
    End Sub

End Class
