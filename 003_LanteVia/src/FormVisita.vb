' Shows and edits one visit record from the VisitasG table, or the patient's single running
' clinical history when historiaClinicaUnica is set, and saves it back through ClassBD. The caller
' sets visitaId, pacienteCp, the patient fields and htPacienteAlertas before showing the form.
' Load fills the screen through CargarConsulta and PresentaDatos. Edits raise HayCambios, and the
' save button, Escape or closing then run Asignaciones and SalvarConsulta. Shown records the
' starting sizes that Resize and PosicionarCajas scale, and each panel's Tag keeps its
' "top-height" for expand and collapse. The form also opens related patient windows and builds
' Word and PDF reports from the four text boxes.
Imports GesFacProMini

Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.IO


Public Class FormVisita
    Public visitaId As Integer = 0 'El C_VG de la cita mostrada.  Se establece al invocar esta ventana.
    Public pacienteCp As Integer = 0 'Paciete de la visita que se va a gestionar en esta ventana.
    Public pacienteNombre As String = "" 'Nombre completo del paciente
    Public pacienteDni As String = "" 'Dni del paciente
    Public pacienteAnyoNacimiento As String = "" 'Año de nacimiento del paciente
    Public htPacienteAlertas As Hashtable = Nothing 'alertas del paciente.  Se establece al invocar esta ventana.
    Private ReadOnly campos As String = "cp, fechaC, TA, Peso, MotivoC, Reconocimiento, Diagnostico, Tratamiento, Ult_Rev, C_Medico"
    Private ReadOnly valores As String = "@cp, @fechaC, @TA, @Peso, @MotivoC, @Reconocimiento, @Diagnostico, @Tratamiento, @Ult_Rev, @C_Medico"
    Private ReadOnly camposValores As String = "cp=@cp, fechaC=@fechaC, TA=@TA, Peso=@Peso, MotivoC=@MotivoC, Reconocimiento=@Reconocimiento, Diagnostico=@Diagnostico, Tratamiento=@Tratamiento, Ult_Rev=@Ult_Rev, C_Medico=@C_Medico"
    Private claseBD As New ClassBD
    Private EntidadVisita As New ClassEntidadVisita
    ''' <summary>
    ''' Set by every TextChanged handler and cleared after a load or a successful save. FormClosing,
    ''' Escape and ButtonSalvar only try to save when it is True.
    ''' </summary>
    Private HayCambios As Boolean
    ''' <summary>
    ''' Starting heights captured in FormVisita_Shown. HeightI is the form's client height, and the
    ''' others are the heights of the four text boxes, which later serve as the unscaled heights of
    ''' their panels.
    ''' </summary>
    Private HeightI, HeightImotivoC, HeightIreconocimiento, HeightIdiagnostico, HeightItratamiento, HeightImotivo As Integer
    ''' <summary>
    ''' Ratio of the current client height to HeightI, recomputed on every resize after the form is
    ''' shown.
    ''' </summary>
    Private FactorI As Single
    ''' <summary>
    ''' Top of PanelMotivo at start. The stacked layout begins here, and an expanded panel is moved
    ''' here.
    ''' </summary>
    Private TopI As Integer
    Private visitaMedicoId As Integer = 0 'Id del médico de la visita que se va a presentar.
    Private visitaMedicoNombre As String = "" 'Nombre completo del médico de la visita que se va a presentar.
    ''' <summary>
    ''' True only after the last SalvarConsulta call actually wrote a row. FormClosing reads it to
    ''' decide whether closing may go on.
    ''' </summary>
    Private seGrabo As Boolean = False
    ''' <summary>
    ''' Stays True until FormVisita_Shown has captured the baseline sizes. Resize and the letterhead
    ''' checkbox do nothing while it is set, so layout code never runs on zero baselines.
    ''' </summary>
    Private iniciandoForm As Boolean = True

    ''' <summary>
    ''' One handler serves all four "today" buttons. Passing Nothing as the box makes
    ''' InsertarFechaMedicoConsulta pick the box from the button's name.
    ''' </summary>
    Private Sub BtnHoy_Click(sender As Object, e As EventArgs) Handles BtnHoyTratamiento.Click, BtnHoyReconocimiento.Click, BtnHoyMotivo.Click, BtnHoyDiagnostico.Click
        'GRABA LA FECHA DE HOY EN LA CAJA RELACIONADA
        InsertarFechaMedicoConsulta(sender, Nothing)
    End Sub

    ''' <summary>
    ''' Adds a "&lt;short date&gt;: &lt;user short name&gt;: " prefix to the given box, or to the
    ''' box matched by the button name, and leaves the caret after it. It is called either with a
    ''' button (mouse) or with a box (Ctrl+F / F2).
    ''' </summary>
    Private Sub InsertarFechaMedicoConsulta(boton As Button, Caja As TextBox)
        ' Works only in single-history mode. In per-visit mode the buttons are hidden and the
        ' shortcut keys do nothing.
        If historiaClinicaUnica Then
            If Caja Is Nothing Then
                'Está vacio, luego es un click. Si la caja viene informada es una tecla de acceso directo, luego ya conocemos la caja
                Select Case boton.Name
                    Case "BtnHoyReconocimiento"
                        Caja = TexReconocimiento
                    Case "BtnHoyTratamiento"
                        Caja = TexTratamiento
                    Case "BtnHoyDiagnostico"
                        Caja = TexDiagnostico
                    Case "BtnHoyMotivo"
                        Caja = TextBoxMotivoConsulta
                End Select
            End If
            ' An empty box gets the prefix as its whole text. A box with text gets it on a new
            ' line, so each entry in the running history starts on its own line.
            If Caja.Text.Length = 0 Then
                Caja.Text = Now.ToShortDateString & ": " & UsuarioApp.NombreCorto & ": "
            Else
                Caja.AppendText(vbNewLine & Now.ToShortDateString & ": " & UsuarioApp.NombreCorto & ": ")
            End If
            ' Moves the caret to the end so typing continues right after the inserted prefix.
            Caja.SelectionStart = Caja.Text.Length + 1
            Caja.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Shared KeyUp logic for the four text boxes. Ctrl+F or F2 inserts the date prefix, F1 opens
    ''' the option list, and F4 toggles the box's panel between stacked and expanded. Each handled
    ''' key sets SuppressKeyPress.
    ''' </summary>
    Private Sub TratarTecla(sender As Object, e As KeyEventArgs)
        Dim Caja As TextBox = DirectCast(sender, TextBox)
        Select Case e.KeyCode
            ' e.Control is a Boolean, so the And turns it into a number. True becomes -1 (all bits
            ' set) and keeps Keys.F, while False gives 0. Pressing F therefore matches only while
            ' Ctrl is held.
            Case Keys.F And e.Control, Keys.F2
                InsertarFechaMedicoConsulta(Nothing, DirectCast(sender, TextBox))
                e.SuppressKeyPress = True
            Case Keys.F1
                AbrirFormularioOpciones(sender)
                e.SuppressKeyPress = True
            ' F4 goes through the same path as the expand buttons, so the panel is found from the
            ' button name in AmpliarReducirPanel.
            Case Keys.F4
                Select Case Caja.Name
                    Case "TexReconocimiento"
                        AmpliarReducirPanel(BtnAmpliaReconocimiento)
                    Case "TexDiagnostico"
                        AmpliarReducirPanel(BtnAmpliaDiagnostico)
                    Case "TexTratamiento"
                        AmpliarReducirPanel(BtnAmpliaTratamiento)
                    Case "TextBoxMotivoConsulta"
                        AmpliarReducirPanel(BtnAmpliaMotivo)
                End Select
                e.SuppressKeyPress = True
        End Select
    End Sub

    ''' <summary>
    ''' Opens FormOpciones as a modal dialog for the box. The box's Tag is passed as both the title
    ''' and the field, so the list shown depends on what the designer put in that Tag.
    ''' </summary>
    Private Sub AbrirFormularioOpciones(sender As Object)
        Dim CajaTexto As TextBox = DirectCast(sender, TextBox)
        Dim F As New FormOpciones

        F.Ventana = Me.Name
        F.Titulo = CajaTexto.Tag
        F.Campo = CajaTexto.Tag
        ' ShowDialog blocks here, so ValorRetornado is read only after the user closes the options
        ' window.
        F.ShowDialog()

        ' A null or empty return leaves the box unchanged. Otherwise the value replaces a blank
        ' box or is added on a new line after existing text.
        If Not String.IsNullOrEmpty(F.ValorRetornado) Then
            If CajaTexto.Text.Trim.Length = 0 Then
                CajaTexto.Text = F.ValorRetornado
            Else
                CajaTexto.AppendText(vbNewLine & F.ValorRetornado)
            End If
            CajaTexto.SelectionStart = CajaTexto.Text.Length + 1
        End If
        F.Dispose()
        CajaTexto.Focus()
    End Sub

    ''' <summary>
    ''' The GotFocus handlers keep new typing at the end of the accumulated text instead of where
    ''' the click landed.
    ''' </summary>
    Private Sub TexDiagnostico_GotFocus(sender As Object, e As EventArgs) Handles TexDiagnostico.GotFocus
        'El cursor se pone al final del texto existente
        TexDiagnostico.SelectionStart = TexDiagnostico.Text.Length + 1
    End Sub

    Private Sub TexDiagnostico_KeyUp(sender As Object, e As KeyEventArgs) Handles TexDiagnostico.KeyUp
        TratarTecla(sender, e)
    End Sub

    Private Sub TexReconocimiento_GotFocus(sender As Object, e As EventArgs) Handles TexReconocimiento.GotFocus
        'El cursor se pone al final del texto existente
        TexReconocimiento.SelectionStart = TexReconocimiento.Text.Length + 1
    End Sub

    Private Sub TexReconocimiento_KeyUp(sender As Object, e As KeyEventArgs) Handles TexReconocimiento.KeyUp
        TratarTecla(sender, e)
    End Sub

    Private Sub TexTratamiento_GotFocus(sender As Object, e As EventArgs) Handles TexTratamiento.GotFocus
        'El cursor se pone al final del texto existente
        TexTratamiento.SelectionStart = TexTratamiento.Text.Length + 1
    End Sub

    Private Sub TexTratamiento_KeyUp(sender As Object, e As KeyEventArgs) Handles TexTratamiento.KeyUp
        TratarTecla(sender, e)
    End Sub

    ''' <summary>
    ''' Runs before the window is destroyed, so the save finishes before the caller redraws its
    ''' visit list. A failed save sets e.Cancel and keeps the form open with the unsaved text.
    ''' </summary>
    Private Sub FormVisita_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        'Esta actividad se realizará en el FormClosing para que se grabe antes de dibujar el historico que hay en FormPaciente, sino no mostraría esta última visita y al enfocar el programador tendría dos visitas iguales, en principio correcto
        Me.Cursor = Cursors.WaitCursor
        ' With no pending changes the form closes without any database call.
        If HayCambios Then
            ' An existing visit asks before saving. Answering No closes the form and drops the
            ' edits.
            If Me.visitaId > 0 Then
                If MessageBox.Show("Hay cambios en la visita." & vbNewLine & "¿Desea grabar estos cambios?",
                                                        "Actualizar visita", MessageBoxButtons.YesNo,
                                                        MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    SalvarConsulta()
                    If Not seGrabo Then
                        MessageBox.Show("La visita no se ha grabado", "Respuesta grabar visita", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        e.Cancel = True 'Si no se ha grabado la visita, cancelo el cierre del FormVisita pues es una actividad crítica
                    End If
                End If
            Else
                'Si es una nueva visita, también actualizo en automático el listado de visitas en FormPaciente
                SalvarConsulta()
                ' A new visit is saved without asking. If SalvarConsulta wrote nothing, closing is
                ' cancelled. In demo mode SalvarConsulta clears HayCambios, so a second close
                ' attempt goes through.
                If Not seGrabo Then
                    MessageBox.Show("La visita no se ha grabado", "Respuesta grabar visita", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    e.Cancel = True 'Si no se ha grabado la visita, cancelo el cierre del FormVisita pues es una actividad crítica
                End If
            End If
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Form-level shortcuts: F5 reloads from the database and drops edits, F3 opens the patient
    ''' record, F8 opens the prescription form, and Escape closes.
    ''' </summary>
    Private Sub FormVisita_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.F5
                CargarConsulta()
            Case Keys.F3
                BtnAntecedentes.PerformClick()
            Case Keys.F8
                BtnRecetas.PerformClick()
            ' Escape asks once and saves on Yes. It then clears HayCambios so FormClosing does not
            ' ask again or block the close, even when the save failed.
            Case Keys.Escape ' cerrar el formulario
                If HayCambios Then
                    If MessageBox.Show("Hay cambios en la visita." & vbNewLine & "¿Desea grabar estos cambios?",
                          "Actualizar visita", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        SalvarConsulta()
                    End If
                End If
                HayCambios = False 'Si quiero salir siempre salgo
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' Opens a non-modal image window tied to this visit's C_VG. The button stays disabled for a
    ''' new visit until the first insert gives it an id.
    ''' </summary>
    Private Sub BtnFotos_Click(sender As Object, e As EventArgs) Handles BtnFotos.Click
        Dim VenImagenes As New FormImagenes With {.visitaId = Me.visitaId,
                                                  .visitaFecha = Me.EntidadVisita.FechaC.ToShortDateString,
                                                  .TablaDescripcion = "Historia Clínica",
                                                  .Lado = "",
                                                  .pacienteCp = Me.pacienteCp,
                                                  .pacienteNombre = Me.pacienteNombre,
                                                  .TABLA = "VisitasG"
                                                 }
        VenImagenes.Show()
        VenImagenes.BringToFront()
    End Sub

    ''' <summary>
    ''' Opens two image windows side by side for the patient, one with Lado "I" and one with Lado
    ''' "D". Neither receives a visit id.
    ''' </summary>
    Private Sub BtnFotosDoble_Click(sender As Object, e As EventArgs) Handles BtnFotosDoble.Click

        Dim VenDoblesFotos As New FormImagenes With {.Lado = "I",
                                                     .pacienteCp = Me.pacienteCp,
                                                     .pacienteNombre = Me.pacienteNombre,
                                                     .TABLA = "VisitasG"
                                                    }
        VenDoblesFotos.Show()
        VenDoblesFotos.BringToFront()

        ' The variable is reused, so the first window is no longer referenced here. It stays open
        ' because Show already displayed it.
        VenDoblesFotos = New FormImagenes With {.Lado = "D",
                                                .pacienteCp = Me.pacienteCp,
                                                .pacienteNombre = Me.pacienteNombre,
                                                .TABLA = "VisitasG"
                                               }
        VenDoblesFotos.Show()
        VenDoblesFotos.BringToFront()
    End Sub

    ''' <summary>
    ''' Applies the theme colours, assigns the current user as the visit's doctor, loads the record
    ''' or sets up a blank one, shows the alert state and switches the layout by history mode.
    ''' </summary>
    Private Sub FormVisita_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.BackColor = My.Settings.ColorFormPrincipal
        For Each c As Control In Me.Controls
            If TypeOf c Is Label Then
                c.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        For Each c As Control In PanelInformeTXT.Controls
            If TypeOf c Is CheckBox Or TypeOf c Is Label Then
                c.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        Me.Location = New Point(0, 0)

        'El ID del médico asignado a esta visita
        visitaMedicoId = UsuarioApp.Id
        ' For a loaded visit, PresentaDatos overwrites this name with the long name of the doctor
        ' stored in the record.
        visitaMedicoNombre = UsuarioApp.NombreCorto

        'Id de visita distinto de cero, obtenemos datos
        If visitaId > 0 Then
            ' Only existing visits are read at load. A new visit starts with empty boxes, and its
            ' image buttons stay off until it is saved.
            CargarConsulta()
        Else
            'Estableciento datos para nueva visita
            BtnFotos.Enabled = False
            BtnFotosDoble.Enabled = False
            LabPaciente.Text = "Paciente: " & pacienteNombre
            LabelMedico.Text = "Médico: " & visitaMedicoNombre
        End If

        'Presentamos las alertas del paciente
        PresentarAlertas()

        ' Single-history mode shows the "today" buttons and hides the visit date and doctor,
        ' because entries carry their own date prefixes. Per-visit mode does the opposite.
        If historiaClinicaUnica Then
            BtnHoyReconocimiento.Visible = True
            BtnHoyDiagnostico.Visible = True
            BtnHoyTratamiento.Visible = True
            BtnHoyMotivo.Visible = True
            LabelMedico.Visible = False
            LabelFecha.Visible = False
            DTPfechaC.Visible = False
            Me.Text = "Historia clínica"
        Else
            BtnHoyReconocimiento.Visible = False
            BtnHoyDiagnostico.Visible = False
            BtnHoyTratamiento.Visible = False
            BtnHoyMotivo.Visible = False
            LabelMedico.Visible = True
            LabelFecha.Visible = True
            DTPfechaC.Visible = True
            Me.Text = "Detalle visita"
        End If

    End Sub

    ''' <summary>
    ''' Shows "HAY ALERTAS" in red if any entry in htPacienteAlertas has a non-empty value, and grey
    ''' "[Sin Alertas]" otherwise. The table must be set before Load, because the For Each needs a
    ''' non-null collection.
    ''' </summary>
    Private Sub PresentarAlertas()

        Dim Alerta As Boolean = False
        ' Stops at the first non-empty value. Entries whose value is Nothing or an empty string
        ' count as no alert.
        For Each Pair As DictionaryEntry In htPacienteAlertas
            If Not String.IsNullOrEmpty(Pair.Value) Then
                Alerta = True
                Exit For
            End If
        Next

        'Muestra si hay alertas en el paciente
        If Alerta Then
            LabAlertas.ForeColor = System.Drawing.Color.Red
            LabAlertas.Text = "HAY ALERTAS"
        Else
            LabAlertas.ForeColor = System.Drawing.Color.Gray
            LabAlertas.Text = "[Sin Alertas]"
        End If

    End Sub

    ''' <summary>
    ''' Lays out the four panels top to bottom from TopI with 4-pixel gaps, scaling their base
    ''' heights by the factor. Example: with HeightI 600 and a client height of 900, the factor is
    ''' 1.5 and a base height of 100 becomes 150.
    ''' </summary>
    Private Sub PosicionarCajas(ByVal FactorI As Single)

        'Estable el tamaño para ajustar los paneles al tamaño del formulario
        PanelMotivo.Height = HeightImotivo * FactorI
        ' Only the first three scaled heights last. The treatment panel's height is overwritten
        ' below, so it absorbs any rounding and fills the rest of the window.
        PanReconocimiento.Height = HeightIreconocimiento * FactorI
        PanDiagnostico.Height = HeightIdiagnostico * FactorI
        PanTratamiento.Height = HeightItratamiento * FactorI

        'Top de cada panel
        PanelMotivo.Top = TopI
        ' Each Top depends on the previous panel's final height, so the order of these three lines
        ' matters.
        PanReconocimiento.Top = PanelMotivo.Top + PanelMotivo.Height + 4
        PanDiagnostico.Top = PanReconocimiento.Top + PanReconocimiento.Height + 4
        PanTratamiento.Top = PanDiagnostico.Top + PanDiagnostico.Height + 4

        'Calculamos el Height del panel tratamiento de forma que rellene el panel hasta el final
        PanTratamiento.Height = Me.ClientSize.Height - PanTratamiento.Top - 4

        'Se establece en el Tag del Panel el Top y el Height en los que se posicionarán los Panel cuando estos se expandan
        PanelMotivo.Tag = PanelMotivo.Top & "-" & PanelMotivo.Height
        ' Records each panel's stacked position as "top-height" for AmpliarReducirPanel. It is
        ' rewritten on every resize, so collapsing always returns to the current layout.
        PanReconocimiento.Tag = PanReconocimiento.Top & "-" & PanReconocimiento.Height
        PanDiagnostico.Tag = PanDiagnostico.Top & "-" & PanDiagnostico.Height
        PanTratamiento.Tag = PanTratamiento.Top & "-" & PanTratamiento.Height

    End Sub

    ''' <summary>
    ''' Reads one VisitasG row, by patient in single-history mode or by C_VG otherwise, copies it
    ''' into EntidadVisita and shows it. When no row comes back, the screen and HayCambios are left
    ''' as they were.
    ''' </summary>
    Private Sub CargarConsulta()
        'Carga las datos de la consulta o nuevo
        If historiaClinicaUnica Then
            '1 historia clínica por paciente
            claseBD.comandoSql = "SELECT * FROM VisitasG WHERE cp=@cp"
            ' A fresh parameter dictionary is built each time because claseBD is shared with
            ' SalvarConsulta, which replaces it too.
            claseBD.listaParametros = New Dictionary(Of String, Object)
            claseBD.listaParametros.Add("@cp", Me.pacienteCp)
        Else
            claseBD.comandoSql = "SELECT * FROM VisitasG WHERE C_VG=@C_VG"
            claseBD.listaParametros = New Dictionary(Of String, Object)
            claseBD.listaParametros.Add("@C_VG", Me.visitaId)
        End If

        ' The result is taken as a single row or Nothing. Only Nothing is treated as "not found".
        claseBD.drRegistro = claseBD.ObtenerRegistro(ccLanteVia, claseBD.comandoSql, claseBD.listaParametros)

        If claseBD.drRegistro IsNot Nothing Then

            ' Fills every EntidadVisita field, including TA, Peso and Ult_Rev, which have no box
            ' on screen. Asignaciones leaves those three alone, so a later save writes them back
            ' unchanged.
            EntidadVisita.C_VG = claseBD.drRegistro("C_VG") 'Establece el id de la consulta
            EntidadVisita.Cp = claseBD.drRegistro("cp")
            EntidadVisita.FechaC = claseBD.drRegistro("fechaC")
            EntidadVisita.TA = claseBD.drRegistro("TA")
            EntidadVisita.Peso = claseBD.drRegistro("Peso")
            EntidadVisita.MotivoC = claseBD.drRegistro("MotivoC")
            EntidadVisita.Reconocimiento = claseBD.drRegistro("Reconocimiento")
            EntidadVisita.Diagnostico = claseBD.drRegistro("Diagnostico")
            EntidadVisita.Tratamiento = claseBD.drRegistro("Tratamiento")
            EntidadVisita.Ult_Rev = claseBD.drRegistro("Ult_Rev")
            EntidadVisita.C_Medico = claseBD.drRegistro("C_Medico")

            ' Filling the boxes fires their TextChanged handlers, which set HayCambios. It is
            ' cleared on the next line, after PresentaDatos, so a freshly loaded record does not
            ' count as modified.
            PresentaDatos()
            HayCambios = False

        End If

    End Sub

    ''' <summary>
    ''' Copies EntidadVisita into the date picker and the four text boxes, then refreshes the doctor
    ''' and patient labels.
    ''' </summary>
    Private Sub PresentaDatos()
        'Presenta los datos de la entidadVisita en el FormVisita
        DTPfechaC.Value = EntidadVisita.FechaC

        TexReconocimiento.Text = EntidadVisita.Reconocimiento
        TexDiagnostico.Text = EntidadVisita.Diagnostico
        TexTratamiento.Text = EntidadVisita.Tratamiento
        TextBoxMotivoConsulta.Text = EntidadVisita.MotivoC

        ' A C_Medico of 0 or less, or a name lookup that returns empty, leaves LabelMedico with
        ' its previous text.
        If EntidadVisita.C_Medico > 0 Then
            visitaMedicoNombre = pConfiguracion.DevolverNombreMedico(EntidadVisita.C_Medico, "LARGO")
            If Not String.IsNullOrEmpty(visitaMedicoNombre) Then
                LabelMedico.Text = "Médico: " & visitaMedicoNombre
            End If
        End If

        If Not String.IsNullOrEmpty(pacienteNombre) Then
            LabPaciente.Text = "Paciente: " & pacienteNombre
        End If

    End Sub

    ''' <summary>
    ''' Moves the on-screen values into EntidadVisita just before a save.
    ''' </summary>
    Private Sub Asignaciones()
        'Asigna a la variable EntidadVisita el valor de la visita que se va a insertar o cambiar en la BD
        EntidadVisita.Cp = pacienteCp
        ' ToShortDateString drops the time part, so the stored date is the picked day at midnight
        ' after conversion to the FechaC type.
        EntidadVisita.FechaC = DTPfechaC.Value.ToShortDateString
        EntidadVisita.MotivoC = TextBoxMotivoConsulta.Text
        EntidadVisita.Reconocimiento = TexReconocimiento.Text
        EntidadVisita.Diagnostico = TexDiagnostico.Text
        EntidadVisita.Tratamiento = TexTratamiento.Text
        ' The doctor saved is whoever is logged in at save time, not the doctor loaded with the
        ' record. Editing someone else's visit reassigns it.
        EntidadVisita.C_Medico = UsuarioApp.Id
    End Sub

    ''' <summary>
    ''' Inserts when visitaId is 0 and updates by C_VG otherwise. On success it clears HayCambios,
    ''' sets seGrabo and refreshes an open history window for the patient. Callers find out about
    ''' failure only through seGrabo.
    ''' </summary>
    Private Sub SalvarConsulta()
        ' Without registration and without a valid licence, the edits are dropped silently.
        ' HayCambios is cleared so the closing logic no longer asks, and seGrabo keeps its
        ' previous value.
        If Not RegistradoOK AndAlso Not ComprobarLicenciaUso() Then
            'el usuario no ha registrado las claves. Continua en demo.
            HayCambios = False
            Exit Sub
        End If

        ' Llena la variable EntidadVisita con datos de la visita a salvar
        Asignaciones()
        ' Reset before the write so a failed command leaves seGrabo False for FormClosing.
        seGrabo = False

        ' A positive insert result is stored as the new C_VG. Once visitaId takes it, later saves
        ' from this window become updates of that row.
        If Me.visitaId = 0 Then
            claseBD.comandoSql = String.Format("INSERT INTO VisitasG ({0}) VALUES ({1})", campos, valores)
            claseBD.listaParametros = New Dictionary(Of String, Object)

            claseBD.listaParametros.Add("@cp", Me.EntidadVisita.Cp)
            claseBD.listaParametros.Add("@fechaC", Me.EntidadVisita.FechaC)
            claseBD.listaParametros.Add("@TA", Me.EntidadVisita.TA)
            claseBD.listaParametros.Add("@Peso", Me.EntidadVisita.Peso)
            claseBD.listaParametros.Add("@MotivoC", Me.EntidadVisita.MotivoC)
            claseBD.listaParametros.Add("@Reconocimiento", Me.EntidadVisita.Reconocimiento)
            claseBD.listaParametros.Add("@Diagnostico", Me.EntidadVisita.Diagnostico)
            claseBD.listaParametros.Add("@Tratamiento", Me.EntidadVisita.Tratamiento)
            claseBD.listaParametros.Add("@Ult_Rev", Me.EntidadVisita.Ult_Rev)
            claseBD.listaParametros.Add("@C_Medico", Me.EntidadVisita.C_Medico)

            ' The True argument goes with the insert path, whose positive result the code uses as
            ' the new record id.
            claseBD.respComando = claseBD.EjecutarComando(ccLanteVia, claseBD.comandoSql, claseBD.listaParametros, True)

            ' A result of 0 or less leaves visitaId at 0, so the next save attempts another
            ' insert.
            If claseBD.respComando > 0 Then
                EntidadVisita.C_VG = claseBD.respComando
                HayCambios = False
                seGrabo = True
                visitaId = EntidadVisita.C_VG
                BtnFotos.Enabled = True
                BtnFotosDoble.Enabled = True
            End If

        Else
            ' Same ten parameters as the insert plus @C_VG for the WHERE. EntidadVisita.C_VG comes
            ' from CargarConsulta or from a previous insert.
            claseBD.comandoSql = String.Format("UPDATE VisitasG SET {0} WHERE C_VG=@C_VG", camposValores)
            claseBD.listaParametros = New Dictionary(Of String, Object)

            claseBD.listaParametros.Add("@cp", Me.EntidadVisita.Cp)
            claseBD.listaParametros.Add("@fechaC", Me.EntidadVisita.FechaC)
            claseBD.listaParametros.Add("@TA", Me.EntidadVisita.TA)
            claseBD.listaParametros.Add("@Peso", Me.EntidadVisita.Peso)
            claseBD.listaParametros.Add("@MotivoC", Me.EntidadVisita.MotivoC)
            claseBD.listaParametros.Add("@Reconocimiento", Me.EntidadVisita.Reconocimiento)
            claseBD.listaParametros.Add("@Diagnostico", Me.EntidadVisita.Diagnostico)
            claseBD.listaParametros.Add("@Tratamiento", Me.EntidadVisita.Tratamiento)
            claseBD.listaParametros.Add("@Ult_Rev", Me.EntidadVisita.Ult_Rev)
            claseBD.listaParametros.Add("@C_Medico", Me.EntidadVisita.C_Medico)
            claseBD.listaParametros.Add("@C_VG", Me.EntidadVisita.C_VG)

            ' A positive result counts as a successful update. Zero means no row matched and
            ' seGrabo stays False.
            claseBD.respComando = claseBD.EjecutarComando(ccLanteVia, claseBD.comandoSql, claseBD.listaParametros, False)

            ' Unlike the insert path, the image buttons are not touched here because they are
            ' already enabled for an existing visit.
            If claseBD.respComando > 0 Then
                HayCambios = False
                seGrabo = True
            End If

        End If

        'Actualizamos el Historial de visitas del Paciente en el FormPaciente
        If seGrabo And Not historiaClinicaUnica Then
            ' Looks for the MDI child named "FormHistoricoVisitas" followed by the patient code
            ' and calls its ActualizarHistorico, so the list shows the saved visit. Single-history
            ' mode skips this step.
            For Each F As Form In FormMain.MdiChildren
                If F.Name = "FormHistoricoVisitas" & Me.pacienteCp Then
                    Dim VenHistoricoVisitas As New FormHistoricoVisitas
                    CType(F, FormHistoricoVisitas).ActualizarHistorico()
                    Exit For
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Each of the four boxes marks the form as changed on any text change, including changes made
    ''' by code such as the date prefix or the options list.
    ''' </summary>
    Private Sub TexReconocimiento_TextChanged(sender As Object, e As EventArgs) Handles TexReconocimiento.TextChanged
        HayCambios = True
    End Sub

    Private Sub TexDiagnostico_TextChanged(sender As Object, e As EventArgs) Handles TexDiagnostico.TextChanged
        HayCambios = True
    End Sub

    Private Sub TexTratamiento_TextChanged(sender As Object, e As EventArgs) Handles TexTratamiento.TextChanged
        HayCambios = True
    End Sub

    ''' <summary>
    ''' Maps each list button to its box, focuses the box, then opens the same options dialog as F1.
    ''' </summary>
    Private Sub BtnListaX_Click(sender As Object, e As EventArgs) Handles BtnListaTratamiento.Click, BtnListaReconocimiento.Click, BtnListaMotivo.Click, BtnListaDiagnostico.Click
        Dim Btn As Button = sender
        Dim Caja As TextBox = Nothing
        Select Case Btn.Name
            Case "BtnListaMotivo"
                Caja = TextBoxMotivoConsulta
            Case "BtnListaReconocimiento"
                Caja = TexReconocimiento
            Case "BtnListaDiagnostico"
                Caja = TexDiagnostico
            Case "BtnListaTratamiento"
                Caja = TexTratamiento
        End Select
        ' Focus comes first so the box's GotFocus handler puts the caret at the end before the
        ' returned value is added.
        Caja.Focus()
        AbrirFormularioOpciones(Caja)
    End Sub

    ''' <summary>
    ''' Toggles a panel between its stacked place and a view covering the whole area below TopI. The
    ''' panel's Tag must hold "top-height" as written by PosicionarCajas, so this only works after
    ''' the form has been shown.
    ''' </summary>
    Private Sub AmpliarReducirPanel(sender As Object)
        Dim Pan As Panel = Nothing
        Select Case DirectCast(sender, Button).Name
            Case "BtnAmpliaReconocimiento"
                Pan = PanReconocimiento
            Case "BtnAmpliaDiagnostico"
                Pan = PanDiagnostico
            Case "BtnAmpliaTratamiento"
                Pan = PanTratamiento
            Case "BtnAmpliaMotivo"
                Pan = PanelMotivo
        End Select

        'Atributos necesarios: Tag del Panel = topPanel & "-" & heightPanel
        Dim Arr() As String = CStr(Pan.Tag).Split("-")
        ' Example: a Tag of "120-150" gives Top 120 and Height 150. Both parts are converted
        ' implicitly to Integer.
        Dim Top As Integer = Arr(0)
        Dim Height As Integer = Arr(1)

        ' A height equal to the stored one means the panel is stacked, so it expands. Any other
        ' height means it is expanded, so it returns to the stored Top and Height.
        If Height = Pan.Height Then
            'Está reducido hay qye ampliarlo
            Pan.BringToFront()
            ' BringToFront places the expanded panel over its neighbours, and the height runs to 4
            ' pixels above the bottom of the client area.
            Pan.Top = TopI
            Pan.Height = Me.ClientRectangle.Height - TopI - 4
        Else
            'El panel está ampliado hay que reducirlo
            Pan.Top = Top
            ' Restoring does not reorder the panels, but the stored positions do not overlap, so
            ' the stacked view looks as before.
            Pan.Height = Height
        End If
    End Sub

    ''' <summary>
    ''' Opens the patient's alerts modally. modo is False for an unsaved visit and True once it has
    ''' an id. The label is recomputed only when the alerts window reports a save.
    ''' </summary>
    Private Sub LabAlertas_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LabAlertas.Click

        Dim VenAlertas As New FormPacienteAlertas
        VenAlertas.pacienteCp = Me.pacienteCp
        VenAlertas.pacienteNombre = Me.pacienteNombre
        VenAlertas.htAlertas = Me.htPacienteAlertas
        ' visitaId is 0 until the first successful insert, so a new visit keeps modo False for as
        ' long as it is unsaved.
        If visitaId = 0 Then
            VenAlertas.modo = False
        Else
            VenAlertas.modo = True
        End If
        VenAlertas.ShowDialog()

        ' PresentarAlertas rereads htPacienteAlertas, the same table that was handed to the alerts
        ' window.
        If VenAlertas.seGrabo Then
            PresentarAlertas()
        End If

        VenAlertas.Dispose()

    End Sub

    ''' <summary>
    ''' Opens the prescription form modally. If it returns medication, the text is added to the
    ''' treatment box, with each line break turned into " | ". Example: "A" + newline + "B" becomes
    ''' "MEDICACIÓN: A | B".
    ''' </summary>
    Private Sub BtnRecetas_Click(sender As Object, e As EventArgs) Handles BtnRecetas.Click

        Dim VenRecetar As New FormReceta

        VenRecetar.pacienteNombre = Me.pacienteNombre
        VenRecetar.pacienteDni = Me.pacienteDni
        VenRecetar.pacienteAnyoNacimiento = Me.pacienteAnyoNacimiento
        VenRecetar.ShowDialog()

        ' A null or empty return means nothing was prescribed, and the treatment box is left
        ' unchanged.
        If Not String.IsNullOrEmpty(VenRecetar.RetortoMedicamentos) Then
            'Algún medicamento se ha recetado
            If historiaClinicaUnica Then

                ' In single-history mode the medication gets its own date and user prefix line,
                ' matching the manual "today" entries.
                If TexTratamiento.Text.Length = 0 Then
                    TexTratamiento.Text = Now.ToShortDateString & ": " & UsuarioApp.NombreCorto & ": "
                Else
                    TexTratamiento.AppendText(vbNewLine & Now.ToShortDateString & ": " & UsuarioApp.NombreCorto & ": ")
                End If
                ' The medication always goes on a new line after the prefix, so the prefix line
                ' stays empty apart from the date and user.
                TexTratamiento.AppendText(vbNewLine & "MEDICACIÓN: " & Replace(VenRecetar.RetortoMedicamentos, vbNewLine, " | "))
            Else
                If TexTratamiento.Text.Length = 0 Then
                    TexTratamiento.AppendText("MEDICACIÓN: " & Replace(VenRecetar.RetortoMedicamentos, vbNewLine, " | "))
                Else
                    TexTratamiento.AppendText(vbNewLine & "MEDICACIÓN: " & Replace(VenRecetar.RetortoMedicamentos, vbNewLine, " | "))
                End If
            End If
            TexTratamiento.SelectionStart = TexTratamiento.Text.Length + 1
            TexTratamiento.Focus()
        End If

        VenRecetar.Dispose()

    End Sub

    ''' <summary>
    ''' Re-scales the panels to the new client height once the form has been shown.
    ''' </summary>
    Private Sub FormVisita_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        'Ajusta los paneles del formulario al tamaño del mismo
        If Not iniciandoForm Then
            ' A zero baseline would divide by zero, so the factor falls back to 1 and the layout
            ' is not touched.
            If HeightI = 0 Then
                FactorI = 1
            Else
                ' Example: a baseline of 600 and a new client height of 450 give a factor of 0.75,
                ' so every base height shrinks by a quarter.
                FactorI = Me.ClientSize.Height / HeightI
                PosicionarCajas(FactorI)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sizes the window to fill the MDI parent, then records the starting layout that Resize and
    ''' the expand buttons rely on.
    ''' </summary>
    Private Sub FormVisita_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        'La ventana se hace maximizada al iniciarse.
        Try
            ' These size changes raise Resize, but iniciandoForm is still True, so the handler
            ' ignores them until the baseline is captured below.
            Me.Width = FormMain.ClientSize.Width - 16
            Me.Height = FormMain.ClientSize.Height - 80

            'Estado inicial del formulario
            HeightI = Me.ClientSize.Height
            ' The base heights come from the text boxes, not the panels, and are measured after
            ' the window reaches its final size.
            HeightImotivo = TextBoxMotivoConsulta.Height
            HeightIreconocimiento = TexReconocimiento.Height
            HeightIdiagnostico = TexDiagnostico.Height
            HeightItratamiento = TexTratamiento.Height
            TopI = PanelMotivo.Top

            ' A factor of 1 builds the stacked layout and writes each panel's Tag, which
            ' AmpliarReducirPanel needs before any expand.
            PosicionarCajas(1)

            ' Set only after the Tags exist. If any step above throws, the message is shown and
            ' Resize and the letterhead checkbox stay inactive.
            iniciandoForm = False

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Brings the patient window for this patient to the front if one is open, matched by the name
    ''' "FormPaciente" followed by the patient code. Otherwise it creates that window as an MDI
    ''' child with the same name, so a second click finds it.
    ''' </summary>
    Private Sub BtnAntecedentes_Click(sender As Object, e As EventArgs) Handles BtnAntecedentes.Click
        Dim F As Form
        ' A match restores a minimized window and returns before a duplicate can be created.
        For Each F In FormMain.MdiChildren
            If F.Name = "FormPaciente" & pacienteCp.ToString Then
                'La ventana ya está abierta, se trae al frente
                F.WindowState = FormWindowState.Normal
                F.BringToFront()
                Exit Sub
            End If
        Next F

        Dim NuevaVentana As New FormPaciente
        NuevaVentana.Name = "FormPaciente" & pacienteCp.ToString
        NuevaVentana.ClasePaciente.EntidadPaciente.pacienteCp = pacienteCp
        NuevaVentana.MdiParent = FormMain
        NuevaVentana.Show()
    End Sub

    ''' <summary>
    ''' One handler serves all four expand buttons, and the button identifies the panel.
    ''' </summary>
    Private Sub BtnAmpliaReconocimiento_Click(sender As Object, e As EventArgs) Handles BtnAmpliaReconocimiento.Click, BtnAmpliaTratamiento.Click, BtnAmpliaMotivo.Click, BtnAmpliaDiagnostico.Click
        AmpliarReducirPanel(sender)
    End Sub

    ''' <summary>
    ''' Clicking a panel's empty area clicks its expand button, so the toggle logic stays in one
    ''' place.
    ''' </summary>
    Private Sub PanReconocimiento_Click(sender As Object, e As EventArgs) Handles PanReconocimiento.Click, PanTratamiento.Click, PanelMotivo.Click, PanDiagnostico.Click
        'Poniendo la ventana en la vista ampliada del panel pulsado
        Select Case DirectCast(sender, Panel).Name
            Case "PanelMotivo"
                BtnAmpliaMotivo.PerformClick()
            Case "PanReconocimiento"
                BtnAmpliaReconocimiento.PerformClick()
            Case "PanDiagnostico"
                BtnAmpliaDiagnostico.PerformClick()
            Case "PanTratamiento"
                BtnAmpliaTratamiento.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' Builds a Word report from the template "_plantilla_visita.dot". A Hashtable maps the keys
    ''' PACIENTE, RECONOCIMIENTO, DIAGNOSTICO, TRATAMIENTO, MEDICO and FECHA to their text. Errors
    ''' inside the Try are shown in a message box.
    ''' </summary>
    Private Sub BtnInforme_Click(sender As Object, e As EventArgs) Handles BtnInforme.Click

        Me.Cursor = Cursors.WaitCursor

        'Imprime informe en WORD
        Dim Paciente As New ClasePaciente
        Paciente.EntidadPaciente.pacienteCp = Me.pacienteCp
        Dim datosPaciente As DataRow = Nothing
        ' The patient row is fetched before the Try, so a failure here is outside the error
        ' message below.
        datosPaciente = Paciente.ObtenerDatosPaciente
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim H As New Hashtable
            'Campos del documento WORD grabados en una Hashtable, cada campo con su valor.

            Dim IdPaciente As String = ""

            'Genera nombre del archivo
            Dim nomConsulta As String = datosPaciente.Item("Apellidos") & datosPaciente.Item("Nombre")
            ' Surname followed by name with all spaces removed becomes part of the file name.
            nomConsulta = nomConsulta.Replace(" ", "")

            'Gestión del Paciente
            If (datosPaciente.Item("Sexo") = "H") Then
                ' "H" gives "D. ". Any other value, including an empty one, gives "Dña. ".
                IdPaciente = "D. "
            Else
                IdPaciente = "Dña. "
            End If

            IdPaciente = IdPaciente & datosPaciente.Item("Nombre") & " " & datosPaciente.Item("Apellidos") & "."

            ' calculaEdad receives the FechaN column of the patient row.
            Dim edad As Integer = calculaEdad(datosPaciente.Item("FechaN"))

            IdPaciente = IdPaciente & vbNewLine & "EDAD: " & edad.ToString & " años."

            H.Add("PACIENTE", IdPaciente)

            ' Semicolons in the three text boxes are turned into commas before they reach the Word
            ' fields.
            H.Add("RECONOCIMIENTO", Me.TexReconocimiento.Text.Replace(";", ","))
            H.Add("DIAGNOSTICO", Me.TexDiagnostico.Text.Replace(";", ","))
            H.Add("TRATAMIENTO", Me.TexTratamiento.Text.Replace(";", ","))

            'Gestión del médico
            Dim infoMedico As String = ""
            ' UsuarioApp.Genero True gives "DR. D. " and False gives "DRA. DÑA. ". The
            ' registration number line is added only when NumColegiado is not empty.
            If UsuarioApp.Genero Then
                infoMedico = infoMedico & "DR. D. "
            Else
                infoMedico = infoMedico & "DRA. DÑA. "
            End If
            infoMedico = infoMedico & UCase(UsuarioApp.Nombre)
            If Not String.IsNullOrEmpty(UsuarioApp.NumColegiado) Then
                infoMedico = infoMedico & vbNewLine & "NÚMERO COLEGIADO: " & UsuarioApp.NumColegiado
            End If
            H.Add("MEDICO", infoMedico)

            'Generamos la fecha del documento.
            Dim infoLocalidad As String = ""
            ' Without a configured LOCALIDAD the line starts directly with the day. The month name
            ' comes from Format(Now, "MMMM") in the current culture.
            Dim empresaLocalidad As String = pConfiguracion.Vertical("LOCALIDAD", False)
            If Not String.IsNullOrEmpty(empresaLocalidad) Then infoLocalidad = infoLocalidad & "En " & empresaLocalidad & " a, "
            infoLocalidad = infoLocalidad & Now.Day.ToString & " de " & Format(Now, "MMMM") & " de " & Now.Year.ToString
            H.Add("FECHA", infoLocalidad)

            ' The short date without "/" and the short time without ":" form a stamp that changes
            ' once per minute, so two reports in the same minute get the same name.
            Dim FechaHora As String = Now.ToShortDateString.Replace("/", "") & Now.ToShortTimeString.Replace(":", "")
            Dim Fichero As String = "INFORME_" & nomConsulta & "_" & FechaHora & ".doc"

            ' Only the template name, the target file name and the field table are passed. The
            ' output folder is not chosen here.
            msWord.GenerarWord("_plantilla_visita.dot", Fichero, H)

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            MsgBox("Error. " & ex.Message)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Marks the form as changed on every edit of the consultation-reason box.
    ''' </summary>
    Private Sub TextBoxMotivoConsulta_TextChanged(sender As Object, e As EventArgs) Handles TextBoxMotivoConsulta.TextChanged
        HayCambios = True
    End Sub

    ''' <summary>
    ''' Saves only when there are pending changes, so pressing it again after a save does nothing.
    ''' </summary>
    Private Sub ButtonSalvar_Click(sender As Object, e As EventArgs) Handles ButtonSalvar.Click
        If HayCambios Then
            SalvarConsulta()
        End If
    End Sub

    Private Sub TextBoxMotivoConsulta_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBoxMotivoConsulta.KeyUp
        TratarTecla(sender, e)
    End Sub

    ''' <summary>
    ''' Opens or brings to the front the patient's evolution window, named "Evolucion" followed by
    ''' the patient code. The wait cursor is reset on both exit paths.
    ''' </summary>
    Private Sub ButtonEvolucion_Click(sender As Object, e As EventArgs) Handles ButtonEvolucion.Click
        Me.Cursor = Cursors.WaitCursor
        For Each F As Form In FormMain.MdiChildren
            If F.Name = String.Format("Evolucion{0}", pacienteCp) Then
                'La ventana ya está abierta, se trae al frente
                F.WindowState = FormWindowState.Normal
                F.BringToFront()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Next F

        Dim NuevaVentana As New FormEvolucion
        NuevaVentana.Name = String.Format("Evolucion{0}", pacienteCp)
        NuevaVentana.pacienteId = pacienteCp
        NuevaVentana.MdiParent = FormMain
        NuevaVentana.Show()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same pattern as ButtonEvolucion for the medical history window, named "Antecedentes"
    ''' followed by the patient code.
    ''' </summary>
    Private Sub ButtonAntecedentes_Click(sender As Object, e As EventArgs) Handles ButtonAntecedentes.Click
        Me.Cursor = Cursors.WaitCursor
        For Each F As Form In FormMain.MdiChildren
            If F.Name = String.Format("Antecedentes{0}", pacienteCp) Then
                'La ventana ya está abierta, se trae al frente
                F.WindowState = FormWindowState.Normal
                F.BringToFront()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Next F

        Dim NuevaVentana As New FormAntecedentes
        NuevaVentana.Name = String.Format("Antecedentes{0}", pacienteCp)
        NuevaVentana.pacienteId = pacienteCp
        NuevaVentana.MdiParent = FormMain
        NuevaVentana.Show()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Shows the PDF options panel centred on the form.
    ''' </summary>
    Private Sub ButtonInformePDF_Click(sender As Object, e As EventArgs) Handles ButtonInformePDF.Click
        ' Centring uses the outer Width and Height of the form. Example: a width of 1000 and a
        ' panel width of 400 place the panel at x = 300.
        PanelInformeTXT.Location = New Point(CInt(Me.Width / 2 - PanelInformeTXT.Width / 2), CInt(Me.Height / 2 - PanelInformeTXT.Height / 2))
        PanelInformeTXT.BringToFront()
        PanelInformeTXT.Visible = True
    End Sub

    ''' <summary>
    ''' Hides the options panel without generating anything.
    ''' </summary>
    Private Sub ButtonCancelarPDF_Click(sender As Object, e As EventArgs) Handles ButtonCancelarPDF.Click
        PanelInformeTXT.Visible = False
    End Sub

    ''' <summary>
    ''' The PDF is A4 with margins of 50 points left and right and 25 points top and bottom. It is
    ''' written to the Informes folder under carpetaDatosLanteVia. FileMode.Create overwrites a file
    ''' of the same name, and the name changes only once a minute. If the stream cannot be created,
    ''' the error is shown and nothing is written. Each section appears only when it is ticked and
    ''' its text is not blank after trimming.
    ''' </summary>
    Private Sub ButtonGenerarPDF_Click(sender As Object, e As EventArgs) Handles ButtonGenerarPDF.Click

        'A partir del texto con imágenes se crea el PDF
        Dim Paciente As New ClasePaciente
        Dim IdPaciente As String = ""
        Dim FechaHora As String
        Dim datosPaciente As DataRow
        Dim nomConsulta As String
        Dim edad As Integer
        Dim nomFichero As String
        Dim objDocument As Document
        Dim objParagraph As Paragraph
        Dim infoMedico As String
        Dim infoLocalidad As String
        Dim empresaLogo As String
        Dim empresaDatos As DataRow()
        Dim imagen As iTextSharp.text.Image

        ' Same per-minute stamp as the Word report. The patient row is fetched outside any Try,
        ' just before the file name is built.
        FechaHora = Now.ToShortDateString.Replace("/", "") & Now.ToShortTimeString.Replace(":", "")
        Paciente.EntidadPaciente.pacienteCp = pacienteCp

        datosPaciente = Nothing
        datosPaciente = Paciente.ObtenerDatosPaciente

        'Genera nombre del archivo
        nomConsulta = datosPaciente.Item("Apellidos") & datosPaciente.Item("Nombre")
        nomConsulta = nomConsulta.Replace(" ", "")

        'Gestión del Paciente
        If (datosPaciente.Item("Sexo") = "H") Then
            IdPaciente = "D. "
        Else
            IdPaciente = "Dña. "
        End If

        IdPaciente = IdPaciente & datosPaciente.Item("Nombre") & " " & datosPaciente.Item("Apellidos") & "."

        edad = calculaEdad(datosPaciente.Item("FechaN"))

        IdPaciente = IdPaciente & vbNewLine & "EDAD: " & edad.ToString & " años."

        ' The PDF file name is built the same way as the Word report's, but with a .pdf extension.
        nomFichero = "INFORME_" & nomConsulta & "_" & FechaHora & ".pdf"

        ' The four numbers are the left, right, top and bottom margins in points.
        objDocument = New Document(PageSize.A4, 50, 50, 25, 25)

        Try
            ' The FileStream is created inside the Try, so a missing folder or a locked file stops
            ' before the document is opened.
            PdfWriter.GetInstance(objDocument, New System.IO.FileStream(carpetaDatosLanteVia & "Informes\" & nomFichero, FileMode.Create))
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Exit Sub
        End Try

        ' Content may be added only after Open. From here on, every element goes to the stream.
        objDocument.Open()
        objParagraph = New Paragraph
        ' With a letterhead, the logo and company lines fill the top of the page. Without one, the
        ' blank-lines combo adds top spacing instead, so the two options never combine.
        If CheckBoxMembrete.Checked Then
            'Opcionalmente presentamos el membrete de la empresa incluyendo el logo.
            'Presentamos el logo
            empresaLogo = QueLogoCargar()
            If Not String.IsNullOrEmpty(empresaLogo) Then
                imagen = iTextSharp.text.Image.GetInstance(ConvertiImagenBytes(empresaLogo))
                ' iText measures from the bottom-left corner, so y = 710 on an A4 page 842 points
                ' high puts the logo near the top left. Company lines are right-aligned, so they
                ' sit beside it.
                imagen.SetAbsolutePosition(25, 710)
                objDocument.Add(imagen)
            End If

            'Presentamos los datos de la empresa
            empresaDatos = pConfiguracion.VerticalGrupo("DATOS EMPRESA", False)
            ' Only rows whose valor1 is neither DBNull nor empty produce a line, and three blank
            ' lines follow the block whenever the group has rows.
            If empresaDatos IsNot Nothing AndAlso empresaDatos.Count > 0 Then
                Dim contadorDatosEmpresa As Integer = 0
                For i As Integer = 0 To empresaDatos.Length - 1
                    ' Each company line is trimmed and written in Times 12, right-aligned.
                    If Not IsDBNull(empresaDatos(i).Item("valor1")) AndAlso Not String.IsNullOrEmpty(empresaDatos(i).Item("valor1")) Then
                        objParagraph = New Paragraph
                        objParagraph.Alignment = Element.ALIGN_RIGHT
                        objParagraph.Font = FontFactory.GetFont("Times", 12)
                        objParagraph.Add(New Chunk(Trim(empresaDatos(i).Item("valor1"))))
                        objDocument.Add(objParagraph)
                        contadorDatosEmpresa += 1
                    End If
                Next
                For w As Integer = 1 To 3
                    objDocument.Add(New Paragraph(Chunk.NEWLINE))
                Next
            End If
        Else
            'Si no presentamos el logo de la empresa pero queremos margen superior.
            Dim saltosContados As Integer = ComboBoxLineasBlanco.SelectedIndex
            ' SelectedIndex is used directly as the count. Example: index 3 adds three blank
            ' paragraphs, while 0 or -1 (nothing selected) adds none.
            If saltosContados > 0 Then
                For x As Integer = 1 To saltosContados
                    objDocument.Add(New Paragraph(Chunk.NEWLINE))
                Next
            End If
        End If


        ' Centred title in Times 20 bold and underlined, followed by the patient line with the
        ' name and age built above.
        objParagraph = New Paragraph
        objParagraph.Alignment = Element.ALIGN_CENTER
        objParagraph.Font = FontFactory.GetFont("Times", 20)
        objParagraph.Font.SetStyle("Bold")
        objParagraph.Font.SetStyle("Underline")
        objParagraph.Add(New Chunk("INFORME MÉDICO"))
        objDocument.Add(objParagraph)
        For w As Integer = 1 To 1
            objDocument.Add(New Paragraph(Chunk.NEWLINE))
        Next


        objParagraph = New Paragraph
        objParagraph.Alignment = Element.ALIGN_LEFT
        objParagraph.Font = FontFactory.GetFont("Times", 12)
        objParagraph.Add(New Chunk(String.Format("PACIENTE: {0}", IdPaciente)))
        objDocument.Add(objParagraph)
        For w As Integer = 1 To 1
            objDocument.Add(New Paragraph(Chunk.NEWLINE))
        Next

        ' Each of the four sections follows the same pattern: it is skipped when unticked or blank
        ' after trimming, has an optional bold Times 14 heading controlled by its own legend
        ' checkbox, then justified Times 12 text and one blank line.
        If CheckBoxMotivo.Checked And Not String.IsNullOrEmpty(TextBoxMotivoConsulta.Text.Trim) Then
            If CheckBoxLeyendaMotivo.Checked Then
                objParagraph = New Paragraph
                objParagraph.Alignment = Element.ALIGN_LEFT
                objParagraph.Font = FontFactory.GetFont("Times", 14)
                objParagraph.Font.SetStyle("Bold")
                objParagraph.Add(New Chunk("Motivo de la consulta"))
                objDocument.Add(objParagraph)
                For w As Integer = 1 To 1
                    objDocument.Add(New Paragraph(Chunk.NEWLINE))
                Next
            End If

            objParagraph = New Paragraph()
            objParagraph.Alignment = Element.ALIGN_JUSTIFIED
            objParagraph.Font = FontFactory.GetFont("Times", 12)
            objParagraph.Add(New Chunk(TextBoxMotivoConsulta.Text))
            objDocument.Add(objParagraph)

            For w As Integer = 1 To 1
                objDocument.Add(New Paragraph(Chunk.NEWLINE))
            Next
        End If

        ' The sections always appear in the order reason, examination, diagnosis and treatment,
        ' whatever order they are ticked in.
        If CheckBoxReconocimiento.Checked And Not String.IsNullOrEmpty(TexReconocimiento.Text.Trim) Then
            If CheckBoxLeyendaReconocimiento.Checked Then
                objParagraph = New Paragraph
                objParagraph.Alignment = Element.ALIGN_LEFT
                objParagraph.Font = FontFactory.GetFont("Times", 14)
                objParagraph.Font.SetStyle("Bold")
                objParagraph.Add(New Chunk("Reconocimiento"))
                objDocument.Add(objParagraph)
                For w As Integer = 1 To 1
                    objDocument.Add(New Paragraph(Chunk.NEWLINE))
                Next
            End If
            objParagraph = New Paragraph()
            objParagraph.Alignment = Element.ALIGN_JUSTIFIED
            objParagraph.Font = FontFactory.GetFont("Times", 12)
            objParagraph.Add(New Chunk(TexReconocimiento.Text))
            objDocument.Add(objParagraph)

            For w As Integer = 1 To 1
                objDocument.Add(New Paragraph(Chunk.NEWLINE))
            Next
        End If

        ' The box text goes in as one chunk, so its line breaks stay inside the paragraph.
        If CheckBoxDiagnostico.Checked And Not String.IsNullOrEmpty(TexDiagnostico.Text.Trim) Then
            If CheckBoxLeyendaDiagnostico.Checked Then
                objParagraph = New Paragraph
                objParagraph.Alignment = Element.ALIGN_LEFT
                objParagraph.Font = FontFactory.GetFont("Times", 14)
                objParagraph.Font.SetStyle("Bold")
                objParagraph.Add(New Chunk("Diagnóstico"))
                objDocument.Add(objParagraph)
                For w As Integer = 1 To 1
                    objDocument.Add(New Paragraph(Chunk.NEWLINE))
                Next
            End If

            objParagraph = New Paragraph()
            objParagraph.Alignment = Element.ALIGN_JUSTIFIED
            objParagraph.Font = FontFactory.GetFont("Times", 12)
            objParagraph.Add(New Chunk(TexDiagnostico.Text))
            objDocument.Add(objParagraph)

            For w As Integer = 1 To 1
                objDocument.Add(New Paragraph(Chunk.NEWLINE))
            Next
        End If

        ' Treatment is the last section before the signature block.
        If CheckBoxTratamiento.Checked And Not String.IsNullOrEmpty(TexTratamiento.Text.Trim) Then
            If CheckBoxLeyendaTratamiento.Checked Then
                objParagraph = New Paragraph
                objParagraph.Alignment = Element.ALIGN_LEFT
                objParagraph.Font = FontFactory.GetFont("Times", 14)
                objParagraph.Font.SetStyle("Bold")
                objParagraph.Add(New Chunk("Tratamiento"))
                objDocument.Add(objParagraph)
                For w As Integer = 1 To 1
                    objDocument.Add(New Paragraph(Chunk.NEWLINE))
                Next
            End If
            objParagraph = New Paragraph()
            objParagraph.Alignment = Element.ALIGN_JUSTIFIED
            objParagraph.Font = FontFactory.GetFont("Times", 12)
            objParagraph.Add(New Chunk(TexTratamiento.Text))
            objDocument.Add(objParagraph)

            For w As Integer = 1 To 1
                objDocument.Add(New Paragraph(Chunk.NEWLINE))
            Next
        End If

        'Gestión del médico
        infoMedico = ""
        If UsuarioApp.Genero Then
            infoMedico = infoMedico & "DR. D. "
        Else
            infoMedico = infoMedico & "DRA. DÑA. "
        End If
        infoMedico = infoMedico & UCase(UsuarioApp.Nombre)
        If Not String.IsNullOrEmpty(UsuarioApp.NumColegiado) Then
            infoMedico = infoMedico & vbNewLine & "NÚMERO COLEGIADO: " & UsuarioApp.NumColegiado
        End If

        ' Six blank lines leave room for a handwritten signature above the "Fdo.:" line, which
        ' uses the same doctor text as the Word report.
        For w As Integer = 1 To 6
            objDocument.Add(New Paragraph(Chunk.NEWLINE))
        Next

        objParagraph = New Paragraph
        objParagraph.Alignment = Element.ALIGN_CENTER
        objParagraph.Font = FontFactory.GetFont("Times", 12)
        objParagraph.Add(New Chunk(String.Format("Fdo.: {0}", infoMedico)))
        objDocument.Add(objParagraph)

        'Generamos la fecha del documento.
        infoLocalidad = ""
        ' Place and date line, built as in the Word report and centred below the signature.
        Dim empresaLocalidad As String = pConfiguracion.Vertical("LOCALIDAD", False)
        If Not String.IsNullOrEmpty(empresaLocalidad) Then infoLocalidad = infoLocalidad & "En " & empresaLocalidad & " a, "
        infoLocalidad = infoLocalidad & Now.Day.ToString & " de " & Format(Now, "MMMM") & " de " & Now.Year.ToString

        For w As Integer = 1 To 1
            objDocument.Add(New Paragraph(Chunk.NEWLINE))
        Next

        objParagraph = New Paragraph
        objParagraph.Alignment = Element.ALIGN_CENTER
        objParagraph.Font = FontFactory.GetFont("Times", 12)
        objParagraph.Add(New Chunk(infoLocalidad))
        objDocument.Add(objParagraph)


        ' Close writes out the document and closes its stream, so the file is complete before the
        ' default PDF viewer opens it. The options panel is hidden only after everything succeeds.
        objDocument.Close()

        'Invocamos el acroread o el programa PDF
        System.Diagnostics.Process.Start(carpetaDatosLanteVia & "Informes\" & nomFichero)

        objDocument.Dispose()
        PanelInformeTXT.Visible = False
    End Sub

    ''' <summary>
    ''' Ticking the letterhead hides the blank-lines choice and resets it to index 0, so no extra
    ''' top spacing is left selected. It is ignored until the form has been shown.
    ''' </summary>
    Private Sub CheckBoxMembrete_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxMembrete.CheckedChanged
        If Not iniciandoForm Then
            If CheckBoxMembrete.Checked Then
                LabelSaltosLinea.Visible = False
                ComboBoxLineasBlanco.Visible = False
                ComboBoxLineasBlanco.SelectedIndex = 0
            Else
                LabelSaltosLinea.Visible = True
                ComboBoxLineasBlanco.Visible = True
            End If
        End If
    End Sub

End Class
