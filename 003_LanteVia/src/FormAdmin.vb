''' <summary>
''' Collects a new user's details in a dialog, checks them, and saves them through cUsuario.
''' Comprobaciones stops at the first blank name, short name, initials or password, or a password
''' that differs from its repeat. On failure it shows a red message and focuses the field, clearing
''' both password boxes on a mismatch. Asignaciones copies the fields into cUsuario.eUsuario, maps
''' "Hombre" to Genero True and anything else to False, and sets every permission flag True. After a
''' successful InsertarUsuario, seGrabo is True and the form closes, so the caller can read seGrabo
''' afterwards. Mensajin messages clear on the next timer tick or a click.
''' </summary>
Public Class FormAdmin
    Public Sub Mensajin(Mensaje As String, Optional Color As Boolean = True)
        TimerMensajin.Enabled = False
        LabelMensajin.Text = Mensaje
        If Color = True Then
            LabelMensajin.ForeColor = System.Drawing.Color.Red
        Else
            LabelMensajin.ForeColor = System.Drawing.Color.GreenYellow
        End If
        LabelMensajin.Visible = True
        TimerMensajin.Enabled = True
    End Sub
    Private Sub PararMensajin()
        TimerMensajin.Enabled = False
        LabelMensajin.Text = ""
        LabelMensajin.Visible = False
    End Sub
    Private Sub TimerMensajin_Tick(sender As Object, e As EventArgs) Handles TimerMensajin.Tick
        PararMensajin()
    End Sub
    Private Sub LabelMensajin_Click(sender As Object, e As EventArgs) Handles LabelMensajin.Click
        PararMensajin()
    End Sub

    Public cUsuario As New ClassUsuario
    Public seGrabo As Boolean = False
    Private Sub FormAdmin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = My.Settings.ColorFormPrincipal
        For Each objetos As Control In Me.Controls
            If TypeOf (objetos) Is Label Or TypeOf (objetos) Is CheckBox Then
                objetos.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        Dim Location As Rectangle = My.Computer.Screen.Bounds
        Dim Width1 As Integer = ((Location.Width - Me.Width) \ 2)
        Dim Height1 As Integer = ((Location.Height - Me.Height) \ 2)
        Me.Location = New Point(Width1, Height1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        ComboBoxGenero.SelectedIndex = 0
    End Sub
    Private Sub ButtonGrabar_Click(sender As Object, e As EventArgs) Handles ButtonGrabar.Click
        If Comprobaciones() Then
            Asignaciones()
            If cUsuario.InsertarUsuario() Then
                seGrabo = True
                Me.Close()
            Else
                Me.Mensajin("EL REGISTRO NO SE GRABÓ")
            End If
        End If
    End Sub
    Private Function Comprobaciones() As Boolean
        Dim Hecho As Boolean = False
        If TbNombre.Text.Trim.Length = 0 Then
            Me.Mensajin("NOMBRE USUARIO OBLIGATORIO")
            TbNombre.Focus()
            Return Hecho
        End If
        If TbNombreCorto.Text.Trim.Length = 0 Then
            Me.Mensajin("NOMBRE CORTO USUARIO OLIGATORIO")
            TbNombreCorto.Focus()
            Return Hecho
        End If
        If TbIniciales.Text.Trim.Length = 0 Then
            Me.Mensajin("INICIALES USUARIO OBLIGATORIO")
            TbIniciales.Focus()
            Return Hecho
        End If
        If TbClave.Text.Trim.Length = 0 Then
            Me.Mensajin("USAR CONTRASEÑA OBLIGATORIO")
            TbClave.Focus()
            Return Hecho
        End If
        If String.Compare(TbClave.Text, TbClaveRepita.Text) <> 0 Then
            Me.Mensajin("LAS CONTRASEÑAS NO COINCIDEN")
            TbClave.Text = ""
            TbClaveRepita.Text = ""
            TbClave.Focus()
            Return Hecho
        End If
        Hecho = True
        Return Hecho
    End Function
    Private Sub Asignaciones()
        cUsuario.eUsuario.Nombre = TbNombre.Text
        cUsuario.eUsuario.Iniciales = TbIniciales.Text
        cUsuario.eUsuario.NombreCorto = TbNombreCorto.Text
        cUsuario.eUsuario.Clave = TbClave.Text
        If CStr(ComboBoxGenero.SelectedItem) = "Hombre" Then
            cUsuario.eUsuario.Genero = True
        Else
            cUsuario.eUsuario.Genero = False
        End If
        cUsuario.eUsuario.EjecutarPrograma = True
        cUsuario.eUsuario.EsMedico = True
        cUsuario.eUsuario.EsAdministrador = True
        cUsuario.eUsuario.TieneAgenda = True
        cUsuario.eUsuario.Activo = True
        cUsuario.eUsuario.AccesoFotos = True
        cUsuario.eUsuario.Recetator = True
        cUsuario.eUsuario.RecetatorEnPrograma = True

    End Sub

End Class
