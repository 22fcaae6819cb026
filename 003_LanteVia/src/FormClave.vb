''' <summary>
''' Entrada al programa y desbloqueo (Bloquear). Con ClaveOK = True, UsuarioApp es el usuario que
''' ha entrado. Al bloquear (cargando = False) la ventana no se cierra sin una contraseña válida.
''' </summary>
Public Class FormClave
    Public cargando As Boolean = True
    Public ClaveOK As Boolean = False

    Private Sub FormClave_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = My.Settings.ColorFormPrincipal
        For Each ctl As Control In Me.Controls
            If TypeOf ctl Is Label AndAlso ctl.Name <> "LabelMensaje" Then ctl.ForeColor = My.Settings.ColorLabelPrincipal
        Next
        LabelMensaje.Text = ""

        'Usuarios activos que pueden entrar al programa
        If dicUsuariosEjecucion IsNot Nothing AndAlso dicUsuariosEjecucion.Count > 0 Then
            ComboBoxUsuarios.DataSource = New BindingSource(dicUsuariosEjecucion, Nothing)
            ComboBoxUsuarios.DisplayMember = "Value"
            ComboBoxUsuarios.ValueMember = "Key"
            Dim idSeleccionar As Integer = usuarioDefecto
            If Not cargando Then idSeleccionar = UsuarioApp.Id
            If dicUsuariosEjecucion.ContainsKey(idSeleccionar) Then ComboBoxUsuarios.SelectedValue = idSeleccionar
        End If

        If cargando Then
            Me.Text = String.Format("{0}. Entrada", nombreApp)
            ButtonCancelar.Text = "Salir"
        Else
            Me.Text = String.Format("{0}. Programa bloqueado", nombreApp)
            ButtonCancelar.Visible = False
        End If
        Me.ActiveControl = TextBoxClave
    End Sub

    Private Sub ButtonAceptar_Click(sender As Object, e As EventArgs) Handles ButtonAceptar.Click
        If ComboBoxUsuarios.SelectedValue Is Nothing Then
            LabelMensaje.Text = "SELECCIONE UN USUARIO"
            Exit Sub
        End If

        If ComprobarClave(CInt(ComboBoxUsuarios.SelectedValue), TextBoxClave.Text) Then
            ClaveOK = True
            Me.Close()
        Else
            LabelMensaje.Text = "CONTRASEÑA INCORRECTA"
            TextBoxClave.Text = ""
            TextBoxClave.Focus()
        End If
    End Sub

    ''' <summary>
    ''' True si el usuario existe, está activo, puede ejecutar el programa y la contraseña coincide
    ''' (distingue mayúsculas). Entonces pasa a ser UsuarioApp.
    ''' </summary>
    Public Function ComprobarClave(ByVal idUsuario As Integer, ByVal clave As String) As Boolean
        Dim cUsuario As New ClassUsuario
        If Not cUsuario.ObtenerUsuario(idUsuario) Then Return False
        If Not (cUsuario.eUsuario.Activo And cUsuario.eUsuario.EjecutarPrograma) Then Return False
        If String.Compare(cUsuario.eUsuario.Clave, clave) <> 0 Then Return False

        UsuarioApp = cUsuario.eUsuario
        Return True
    End Function

    Private Sub ButtonCancelar_Click(sender As Object, e As EventArgs) Handles ButtonCancelar.Click
        ClaveOK = False
        Me.Close()
    End Sub

    Private Sub FormClave_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        'Programa bloqueado: sólo se sale con una contraseña válida
        If Not cargando AndAlso Not ClaveOK AndAlso e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
        End If
    End Sub
End Class
