' Shows and edits one user record held in cUsuario.eUsuario. Load applies theme colours, binds the
' specialty list, then calls PreparaInterfaz and PresentaDatos to fill the controls from the
' entity. Saving runs Comprobaciones to validate the text boxes, then Asignaciones to copy the
' controls back into the entity, then inserts or updates through cUsuario depending on whether Id
' is 0. The change handlers share the iniciandoForm flag, so values set by code during loading, or
' when the password boxes are cleared, do not count as user edits. Status messages go through
' Mensajin and disappear on a timer or a click.
Imports System
Public Class FormUsuarioDetalle
    ''' <summary>
    ''' The entity wrapper read and written by every step. Its eUsuario.Id tells a new record (0)
    ''' from an existing one, so it must be set before the form loads.
    ''' </summary>
    Public cUsuario As ClassUsuario = New ClassUsuario
    ''' <summary>
    ''' Becomes True only after InsertarUsuario or ActualizarUsuario reports success, so code
    ''' holding the form can tell whether anything was stored.
    ''' </summary>
    Public seGrabo As Boolean = False
    Public titulo As String = "Usuario. Detalle"
    ''' <summary>
    ''' When True, the admin, execute and active boxes are locked and the record button is hidden.
    ''' Data is also shown for Id 0, the flag is passed to cUsuario on insert, and the form closes
    ''' after a successful insert.
    ''' </summary>
    Public desdeMain As Boolean = False
    ''' <summary>
    ''' True until Load finishes, and briefly while ButtonCambiarClave clears the password boxes.
    ''' The CheckedChanged and TextChanged handlers return early while it is set.
    ''' </summary>
    Dim iniciandoForm As Boolean = True
    ''' <summary>
    ''' Decides whether the password is validated and copied. It is True from the start for new
    ''' users; otherwise it is set when the user types in either password box.
    ''' </summary>
    Dim hayCambioClave As Boolean = False
    Dim esAdministrador As Boolean = False
    Dim lTratamientos As List(Of String)
    ''' <summary>
    ''' Shows a status text: Color True paints it tomato for errors, False paints it green-yellow
    ''' for success. Disabling the timer before enabling it restarts its interval, so each new
    ''' message gets the full display time.
    ''' </summary>
    Public Sub Mensajin(ByVal Mensaje As String, Optional ByVal Color As Boolean = True)
        TimerMensajin.Enabled = False
        LabelMensajin.Text = Mensaje
        If Color = True Then
            LabelMensajin.ForeColor = System.Drawing.Color.Tomato
        Else
            LabelMensajin.ForeColor = System.Drawing.Color.GreenYellow
        End If
        LabelMensajin.Visible = True
        TimerMensajin.Enabled = True
    End Sub
    ''' <summary>
    ''' Shared by the timer tick and a click on the label, so a message disappears on whichever
    ''' comes first.
    ''' </summary>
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
    ''' <summary>
    ''' Skipped during loading so the values set by PresentaDatos stand. When the user toggles the
    ''' box, the recetator box is cleared in both directions and both panels follow the new state.
    ''' </summary>
    Private Sub CheckBoxMedico_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxMedico.CheckedChanged
        If iniciandoForm = True Then
            Exit Sub
        End If
        If CType(sender, CheckBox).Checked = True Then
            PanelEsMedico.Enabled = True
            CheckBoxRecetator.Checked = False
            PanelRecetator.Enabled = True
        Else
            PanelEsMedico.Enabled = False
            CheckBoxRecetator.Checked = False
            PanelRecetator.Enabled = False
        End If
    End Sub
    Private Sub FormUsuarioDetalle_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Theme colours come from user settings. Only direct children of the form and of the two
        ' panels are recoloured, not controls nested deeper.
        Me.BackColor = My.Settings.ColorFormPrincipal
        For Each C As Control In Me.Controls
            If TypeOf C Is Label Or TypeOf C Is CheckBox Then
                C.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        For Each C As Control In PanelRecetator.Controls
            If TypeOf C Is Label Or TypeOf C Is CheckBox Or TypeOf C Is RadioButton Then
                C.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        For Each C As Control In PanelEsMedico.Controls
            If TypeOf C Is Label Then
                C.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        ' A modal form is centred on the screen using integer division and fixed as a dialog. For
        ' example, a 1920x1080 screen and an 800x600 form give (560, 240). A non-modal form sits
        ' at the top-left corner.
        If Me.Modal Then
            Dim pantalla As Rectangle = My.Computer.Screen.Bounds
            Dim MiAncho As Integer = (pantalla.Width - Me.Width) \ 2
            Dim MiAlto As Integer = (pantalla.Height - Me.Height) \ 2
            Me.Location = New Point(MiAncho, MiAlto)
            MaximizeBox = False
            Me.MinimizeBox = False
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        Else
            Me.Location = New Point(0, 0)
        End If
        If Not String.IsNullOrEmpty(Titulo) Then
            Me.Text = Titulo
        End If
        'especialidades
        Dim dtEspe As DataTable
        ' Binding must come before PresentaDatos, which picks an entry by SelectedValue (the Id
        ' column), and before Asignaciones, which reads the selected item as a DataRowView.
        dtEspe = DScomun.Tables("Especialidades")
        ComboBoxEspecialidad.DataSource = dtEspe
        ComboBoxEspecialidad.DisplayMember = "Descripcion"
        ComboBoxEspecialidad.ValueMember = "Id"

        PreparaInterfaz()

        ' Existing users are always shown. A new user (Id 0) is shown only when desdeMain is True,
        ' which also hides the record button.
        If cUsuario.eUsuario.Id > 0 Then
            PresentaDatos()
        ElseIf desdeMain Then
            ButtonVerFicha.Visible = False
            PresentaDatos()
        End If
        ' Cleared last so the change events raised while the controls were being filled are
        ' ignored.
        iniciandoForm = False
    End Sub
    ''' <summary>
    ''' Sets visibility by record state. A new user must enter a password and starts active and
    ''' allowed to run; an existing user keeps the password boxes hidden until ButtonCambiarClave is
    ''' pressed.
    ''' </summary>
    Private Sub PreparaInterfaz()
        'cambiar clave
        If cUsuario.eUsuario.Id = 0 Then
            TbClave.Visible = True
            TbClaveRepita.Visible = True
            ButtonCambiarClave.Visible = False
            hayCambioClave = True
            CheckBoxActivo.Checked = True ' nuevo usuario por defecto activo
            CheckBoxEjecutar.Checked = True ' por defecto ejecutar
        Else
            TbClave.Visible = False
            TbClaveRepita.Visible = False
            LabelClave.Visible = False
            LabelRepitaClave.Visible = False
            ButtonCambiarClave.Visible = True
            hayCambioClave = False
        End If

        ' The medical panels follow the stored flag, not the checkbox, because CheckBoxMedico has
        ' not been filled yet at this point.
        If cUsuario.eUsuario.EsMedico Then
            PanelRecetator.Enabled = True
            PanelEsMedico.Enabled = True
        Else
            PanelRecetator.Enabled = False
            PanelEsMedico.Enabled = False
        End If
        If desdeMain Then
            CheckBoxAdministrador.Enabled = False
            CheckBoxEjecutar.Enabled = False
            CheckBoxActivo.Enabled = False
        End If
        If cUsuario.eUsuario.Id = 0 Then
            ButtonVerFicha.Text = "Asociar ficha"
        End If

    End Sub
    ''' <summary>
    ''' Copies the entity into the controls. It runs while iniciandoForm is True, so filling the
    ''' password boxes does not mark a password change.
    ''' </summary>
    Private Sub PresentaDatos()
        TbNombre.Text = cUsuario.eUsuario.Nombre
        TbNombreCorto.Text = cUsuario.eUsuario.NombreCorto
        TbIniciales.Text = cUsuario.eUsuario.Iniciales
        TbClave.Text = cUsuario.eUsuario.Clave
        TbClaveRepita.Text = cUsuario.eUsuario.Clave
        ' Genero True maps to "Hombre" and anything else to "Mujer"; Asignaciones applies the
        ' reverse mapping.
        If cUsuario.eUsuario.Genero = True Then
            ComboBoxGenero.SelectedItem = "Hombre"
        Else
            ComboBoxGenero.SelectedItem = "Mujer"
        End If

        If cUsuario.eUsuario.EjecutarPrograma Then
            CheckBoxEjecutar.Checked = True
        Else
            CheckBoxEjecutar.Checked = False
        End If
        If cUsuario.eUsuario.EsMedico Then
            CheckBoxMedico.Checked = True
            PanelRecetator.Enabled = True
        Else
            CheckBoxMedico.Checked = False
            PanelRecetator.Enabled = False
        End If
        If cUsuario.eUsuario.EsAdministrador Then
            CheckBoxAdministrador.Checked = True
        Else
            CheckBoxAdministrador.Checked = False
        End If
        If cUsuario.eUsuario.TieneAgenda Then
            CheckBoxAgenda.Checked = True
        Else
            CheckBoxAgenda.Checked = False
        End If
        If cUsuario.eUsuario.Activo Then
            CheckBoxActivo.Checked = True
        Else
            CheckBoxActivo.Checked = False
        End If
        TbColegiado.Text = cUsuario.eUsuario.NumColegiado
        If cUsuario.eUsuario.AccesoFotos Then
            CheckBoxAccesoFotos.Checked = True
        Else
            CheckBoxAccesoFotos.Checked = False
        End If
        If cUsuario.eUsuario.EsATS Then
            CheckBoxATS.Checked = True
        Else
            CheckBoxATS.Checked = False
        End If
        TextBoxNotas.Text = cUsuario.eUsuario.Notas
        ' The button offers to link a record when the user is not saved yet or has no FichaId.
        If cUsuario.eUsuario.Id = 0 Then
            ButtonVerFicha.Text = "Asociar ficha"
        ElseIf cUsuario.eUsuario.FichaId = 0 Then
            ButtonVerFicha.Text = "Asociar ficha"
        Else
            ButtonVerFicha.Text = "Ver ficha"
        End If

        ' Recetator values are loaded only for medical users. For other users the checkbox and
        ' radio buttons keep their earlier state, and Asignaciones still copies them.
        If cUsuario.eUsuario.EsMedico Then
            If cUsuario.eUsuario.Recetator Then
                CheckBoxRecetator.Checked = True
            Else
                CheckBoxRecetator.Checked = False
            End If
            If cUsuario.eUsuario.RecetatorEnPrograma Then
                RbRecetatorEnServidor.Checked = True
                RbRecetatorEnPendrive.Checked = False
            Else
                RbRecetatorEnServidor.Checked = False
                RbRecetatorEnPendrive.Checked = True
            End If
        End If
        ' With no specialty (0 or less), the first row of the list is selected, which needs the
        ' bound table to hold at least one row.
        If cUsuario.eUsuario.EspecialidadId > 0 Then
            ComboBoxEspecialidad.SelectedValue = cUsuario.eUsuario.EspecialidadId
        Else
            ComboBoxEspecialidad.SelectedIndex = 0
        End If
        If cUsuario.eUsuario.EsAdministrador Then
            esAdministrador = True
        Else
            esAdministrador = False
        End If
    End Sub

    ''' <summary>
    ''' The order matters: validation, then copying controls into the entity, then the duplicate
    ''' check, then insert or update. A step that fails stops the save and leaves seGrabo unchanged.
    ''' </summary>
    Private Sub ButtonGrabar_Click(sender As Object, e As EventArgs) Handles ButtonGrabar.Click
        Dim rE = Comprobaciones()
        If Not rE Then
            Exit Sub
        End If
        Asignaciones()
        If cUsuario.eUsuario.Id = 0 Then


            ' A True result means another user shares the name, short name or initials, and the
            ' save stops.
            If cUsuario.ComprobarExistencia(False) Then
                Mensajin("EXISTE OTRO USUARIO CON MISMO NOMBRE, NOMBRE CORTO O INICIALES")
                Exit Sub
            Else
                If desdeMain Then
                    cUsuario.desdeMain = True
                End If
                If cUsuario.InsertarUsuario() Then
                    seGrabo = True
                    If desdeMain Then
                        Me.Close()
                    End If
                    Mensajin("OK. REINICIE EL PROGRAMA PARA APLICAR CAMBIOS", False)
                Else
                    Mensajin("EL REGISTRO NO SE GRABÓ")
                    Exit Sub
                End If
            End If
        Else
            If cUsuario.ComprobarExistencia(True) Then
                Mensajin("EXISTE OTRO USUARIO CON MISMO NOMBRE, NOMBRE CORTO O INICIALES")
                Exit Sub
            End If

            ' User 1 is forced to stay administrator, active and allowed to run, both in the
            ' entity and on screen, whatever was ticked.
            If cUsuario.eUsuario.Id = 1 Then
                ' nunca puede dejar de ser administrador el usuario 1
                cUsuario.eUsuario.EsAdministrador = True
                cUsuario.eUsuario.Activo = True
                cUsuario.eUsuario.EjecutarPrograma = True
                CheckBoxAdministrador.Checked = True
                CheckBoxEjecutar.Checked = True
                CheckBoxActivo.Checked = True
            End If
            If cUsuario.ActualizarUsuario() Then
                seGrabo = True
                Mensajin("OK. REINICIE EL PROGRAMA PARA APLICAR CAMBIOS", False)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns True only when name, short name and initials are non-blank after trimming. If a
    ''' password change is pending, the password must also be non-blank and both boxes must match.
    ''' It stops at the first problem, shows a message, focuses that box and returns False.
    ''' </summary>
    Private Function Comprobaciones() As Boolean
        Comprobaciones = False
        If TbNombre.Text.Trim.Length = 0 Then
            Mensajin("NOMBRE USUARIO OBLIGATORIO")
            TbNombre.Focus()
            Exit Function
        End If
        If TbNombreCorto.Text.Trim.Length = 0 Then
            Mensajin("NOMBRE CORTO USUARIO OLIGATORIO")
            TbNombreCorto.Focus()
            Exit Function
        End If
        If TbIniciales.Text.Trim.Length = 0 Then
            Mensajin("INICIALES USUARIO OBLIGATORIO")
            TbIniciales.Focus()
            Exit Function
        End If
        If hayCambioClave Then
            If TbClave.Text.Trim.Length = 0 Then
                Mensajin("USAR CONTRASEÑA OBLIGATORIO")
                TbClave.Focus()
                Exit Function
            End If
            ' The comparison is case-sensitive and uses the untrimmed text, so " abc" and "abc"
            ' differ. On a mismatch both boxes are emptied.
            If String.Compare(TbClave.Text, TbClaveRepita.Text) <> 0 Then
                Mensajin("LAS CONTRASEÑAS NO COINCIDEN")
                TbClave.Text = ""
                TbClaveRepita.Text = ""
                TbClave.Focus()
                Exit Function
            End If
        End If

        Comprobaciones = True

    End Function
    ''' <summary>
    ''' Copies the controls into the entity. The password is copied only when a change is pending,
    ''' so an unchanged stored password is kept.
    ''' </summary>
    Private Sub Asignaciones()

        cUsuario.eUsuario.Nombre = TbNombre.Text
        cUsuario.eUsuario.Iniciales = TbIniciales.Text
        cUsuario.eUsuario.NombreCorto = TbNombreCorto.Text
        If hayCambioClave Then
            cUsuario.eUsuario.Clave = TbClave.Text
        End If
        If CStr(ComboBoxGenero.SelectedItem) = "Hombre" Then
            cUsuario.eUsuario.Genero = True
        Else
            cUsuario.eUsuario.Genero = False
        End If
        If CheckBoxEjecutar.Checked = True Then
            cUsuario.eUsuario.EjecutarPrograma = True
        Else
            cUsuario.eUsuario.EjecutarPrograma = False
        End If
        ' Non-medical users get an empty collegiate number and specialty 0. Medical users take the
        ' Id of the selected specialty row.
        If CheckBoxMedico.Checked = True Then
            Dim rowEspecialidad As DataRowView = CType(ComboBoxEspecialidad.SelectedItem, DataRowView)
            cUsuario.eUsuario.EsMedico = True
            cUsuario.eUsuario.NumColegiado = TbColegiado.Text
            cUsuario.eUsuario.EspecialidadId = CInt(rowEspecialidad("Id"))
        Else
            cUsuario.eUsuario.EsMedico = False
            cUsuario.eUsuario.NumColegiado = ""
            cUsuario.eUsuario.EspecialidadId = 0
        End If
        If CheckBoxAdministrador.Checked = True Then
            cUsuario.eUsuario.EsAdministrador = True
        Else
            cUsuario.eUsuario.EsAdministrador = False
        End If
        If CheckBoxAgenda.Checked = True Then
            cUsuario.eUsuario.TieneAgenda = True
        Else
            cUsuario.eUsuario.TieneAgenda = False
        End If
        If CheckBoxActivo.Checked = True Then
            cUsuario.eUsuario.Activo = True
        Else
            cUsuario.eUsuario.Activo = False
        End If
        If CheckBoxAccesoFotos.Checked Then
            cUsuario.eUsuario.AccesoFotos = True
        Else
            cUsuario.eUsuario.AccesoFotos = False
        End If
        If CheckBoxATS.Checked Then

            cUsuario.eUsuario.EsATS = True
        Else
            cUsuario.eUsuario.EsATS = False
        End If
        cUsuario.eUsuario.Notas = TextBoxNotas.Text
        If CheckBoxRecetator.Checked Then
            cUsuario.eUsuario.Recetator = True
        Else
            cUsuario.eUsuario.Recetator = False
        End If
        ' RecetatorEnPrograma mirrors the server radio button, so any state other than server
        ' checked stores False, matching the pendrive choice in PresentaDatos.
        If RbRecetatorEnServidor.Checked Then
            cUsuario.eUsuario.RecetatorEnPrograma = True
        Else
            cUsuario.eUsuario.RecetatorEnPrograma = False
        End If
    End Sub
    ''' <summary>
    ''' iniciandoForm is raised around the clearing so the emptied boxes do not count as a change.
    ''' hayCambioClave is set only once the user types.
    ''' </summary>
    Private Sub ButtonCambiarClave_Click(sender As Object, e As EventArgs) Handles ButtonCambiarClave.Click
        LabelClave.Visible = True
        LabelRepitaClave.Visible = True
        TbClave.Visible = True
        TbClaveRepita.Visible = True
        iniciandoForm = True
        TbClave.Text = ""
        TbClaveRepita.Text = ""
        iniciandoForm = False
        TbClave.Focus()
    End Sub
    Private Sub TbClave_TextChanged(sender As Object, e As EventArgs) Handles TbClave.TextChanged
        If iniciandoForm = True Then
            Exit Sub
        End If
        hayCambioClave = True
    End Sub
    Private Sub TbClaveRepita_TextChanged(sender As Object, e As EventArgs) Handles TbClaveRepita.TextChanged
        If iniciandoForm = True Then
            Exit Sub
        End If
        hayCambioClave = True
    End Sub
    Private Sub ButtonVerFicha_Click(sender As Object, e As EventArgs) Handles ButtonVerFicha.Click
        ' With no linked record, a patient picker opens in capture mode and the chosen PacienteCp
        ' becomes FichaId; cancelling leaves it at 0. This method stores the link only in the
        ' in-memory entity. Otherwise the linked record opens in capture mode.
        If cUsuario.eUsuario.FichaId = 0 Then
            Me.Cursor = Cursors.WaitCursor
            Dim FP = New FormPacientes
            FP.modoCaptura = True
            FP.ShowDialog()
            If Not FP.ePacienteSeleccionado Is Nothing Then
                cUsuario.eUsuario.FichaId = FP.ePacienteSeleccionado.PacienteCp
                ButtonVerFicha.Text = "Ver ficha"
            End If
            FP.Dispose()
            Me.Cursor = Cursors.Default
        Else
            Dim FP = New FormPaciente
            FP.ClasePaciente.EntidadPaciente.PacienteCp = cUsuario.eUsuario.FichaId
            FP.ModoCaptura = True
            FP.ShowDialog()
            FP.Dispose()
        End If

    End Sub
    ''' <summary>
    ''' Turns the focused text box yellow, and CajaPierdeFoco turns it white again. The cast works
    ''' because only TextBox events are wired to these handlers.
    ''' </summary>
    Private Sub CajaObtieneFoco(ByVal sender As Object, ByVal e As EventArgs) Handles TbNombre.GotFocus, TbNombreCorto.GotFocus, TbIniciales.GotFocus _
    , TbClave.GotFocus, TbColegiado.GotFocus, TbClaveRepita.GotFocus, TextBoxNotas.GotFocus
        CType(sender, TextBox).BackColor = Color.Yellow
    End Sub

    Private Sub CajaPierdeFoco(ByVal sender As Object, ByVal e As EventArgs) Handles TbNombre.LostFocus, TbNombreCorto.LostFocus, TbIniciales.LostFocus _
  , TbClave.LostFocus, TbColegiado.LostFocus, TbClaveRepita.LostFocus, TextBoxNotas.LostFocus
        ' Resets the background colour on leaving, so only one box is highlighted at a time.
        CType(sender, TextBox).BackColor = Color.White
    End Sub
End Class
