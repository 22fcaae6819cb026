''' <summary>
''' Access check shown before the main form: the key is the configuration access key
''' (CLAVE ACCESO CONFIGURACION) or the day's code, checked as FrmConfiguracion checks them.
''' </summary>
Public Class FrmControlAcceso

    Public ClaveOK As Boolean = False

    Private Sub FrmControlAcceso_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ClaveOK = False
        LabMensaje.Text = ""
        TexClave.Text = ""
    End Sub

    Private Sub BtnAceptar_Click(sender As Object, e As EventArgs) Handles BtnAceptar.Click
        Dim t As String = Now.ToShortDateString
        t = t.Replace("/", "")
        t = Mid(t, 1, 4) & Mid(t, 7)
        t = CodificaNumeroColegiado(t)

        Dim clave As String = CType(GetSettingMV("confi_vertical", "CLAVE ACCESO CONFIGURACION", True, "1234"), String)

        If TexClave.Text = clave Or Mid(t, 1, 6) = Mid(TexClave.Text.ToUpper, 1, 6) Then
            ClaveOK = True
            Me.Close()
        Else
            Beep()
            ClaveOK = False
            LabMensaje.Text = "Clave de acceso incorrecta."
            TexClave.Text = ""
            TexClave.Focus()
        End If
    End Sub

    Private Sub BtnCancelar_Click(sender As Object, e As EventArgs) Handles BtnCancelar.Click
        ClaveOK = False
        Me.Close()
    End Sub

End Class
