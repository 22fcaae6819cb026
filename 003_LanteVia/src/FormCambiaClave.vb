''' <summary>
''' Mi usuario › Cambiar contraseña: el usuario del programa cambia su propia contraseña, dando
''' antes la actual.
''' </summary>
Public Class FormCambiaClave
    ''' <summary>
    ''' Set to True only after the new password has been written to the database, so a caller can
    ''' read it once the form closes to know whether the change took effect.
    ''' </summary>
    Public claveCambiada As Boolean = False

    Private Sub FormCambiaClave_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = My.Settings.ColorFormPrincipal
        For Each ctl As Control In Me.Controls
            ' LabelMensaje is skipped because its colour is set for each message: red for errors
            ' and green on success.
            If TypeOf ctl Is Label AndAlso ctl.Name <> "LabelMensaje" Then ctl.ForeColor = My.Settings.ColorLabelPrincipal
        Next
        LabelUsuario.Text = "Usuario: " & UsuarioApp.NombreCorto
        LabelMensaje.Text = ""
    End Sub

    Private Sub ButtonAceptar_Click(sender As Object, e As EventArgs) Handles ButtonAceptar.Click
        Dim cUsuario As New ClassUsuario
        LabelMensaje.ForeColor = Color.Red

        ' The user is read again by UsuarioApp.Id, so the current password is checked against the
        ' stored value rather than the copy held in UsuarioApp.
        If Not cUsuario.ObtenerUsuario(UsuarioApp.Id) Then
            LabelMensaje.Text = "NO SE HA PODIDO LEER EL USUARIO"
            Exit Sub
        End If
        ' String.Compare without an ignore-case argument is case-sensitive, so "Abc" and "abc"
        ' count as different passwords.
        If String.Compare(cUsuario.eUsuario.Clave, TextBoxClaveActual.Text) <> 0 Then
            LabelMensaje.Text = "LA CONTRASEÑA ACTUAL NO ES CORRECTA"
            TextBoxClaveActual.Text = ""
            TextBoxClaveActual.Focus()
            Exit Sub
        End If
        ' Trim is used only for this emptiness check. The new password is saved as typed, so
        ' leading and trailing spaces are kept.
        If TextBoxClaveNueva.Text.Trim.Length = 0 Then
            LabelMensaje.Text = "USAR CONTRASEÑA OBLIGATORIO"
            TextBoxClaveNueva.Focus()
            Exit Sub
        End If
        If String.Compare(TextBoxClaveNueva.Text, TextBoxClaveRepita.Text) <> 0 Then
            LabelMensaje.Text = "LAS CONTRASEÑAS NO COINCIDEN"
            TextBoxClaveNueva.Text = ""
            TextBoxClaveRepita.Text = ""
            TextBoxClaveNueva.Focus()
            Exit Sub
        End If

        cUsuario.eUsuario.Clave = TextBoxClaveNueva.Text
        If cUsuario.ActualizarClave() Then
            UsuarioApp.Clave = cUsuario.eUsuario.Clave
            'La tabla de usuarios cargada también lleva la contraseña (FormUsuarios la vuelve a grabar)
            Dim filaUsuario As DataRow = Nothing
            ' Both null checks let this step be skipped when the shared DataSet or its USUARIOS
            ' table isn't loaded. Rows.Find looks the row up by the table's primary key.
            If DScomun IsNot Nothing AndAlso DScomun.Tables("USUARIOS") IsNot Nothing Then filaUsuario = DScomun.Tables("USUARIOS").Rows.Find(UsuarioApp.Id)
            If filaUsuario IsNot Nothing Then
                filaUsuario("Clave") = cUsuario.eUsuario.Clave
                ' AcceptChanges marks the edited row as unchanged, so the new password doesn't
                ' count as a pending change in that table.
                filaUsuario.AcceptChanges()
            End If
            claveCambiada = True
            LabelMensaje.ForeColor = Color.Green
            LabelMensaje.Text = "CONTRASEÑA CAMBIADA"
            ' Disabling Aceptar after a successful change stops a second change from the same
            ' form.
            ButtonAceptar.Enabled = False
        Else
            LabelMensaje.Text = "LA CONTRASEÑA NO SE GRABÓ"
        End If
    End Sub

    Private Sub ButtonCerrar_Click(sender As Object, e As EventArgs) Handles ButtonCerrar.Click
        Me.Close()
    End Sub
End Class
