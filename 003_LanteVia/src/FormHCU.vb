' Edits a patient's clinical history in two text boxes, reconocimiento and tratamiento, and can
' print them as a PDF report. Load reads the record through ClassHC by patient and the user's
' specialty id, or creates one if none is found, then fills the boxes and sets the alert label.
' Shown records the baseline layout, positions both panels and clears the change flag that the
' fill raised. TextChanged handlers set HayCambios; SalvarConsulta clears it only after a
' successful ActualizarHC, and the Escape key and FormClosing both check it before offering to
' save. Each panel's Tag holds its normal top and height so that the expand/restore toggle can
' undo itself, and a timer blinks the alert label for a fixed number of ticks.
Imports System.Windows.Forms.Control
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Public Class FormHCU
    ''' <summary>
    ''' Patient data the caller assigns before showing the form. pacienteCp is the key passed to
    ''' every ClassHC call and the suffix used to name the MDI child forms this form opens.
    ''' </summary>
    Public pacienteCp As Integer = 0
    Public pacienteNombre As String = ""
    Public pacienteDni As String = ""
    Public pacienteAnyoNacimiento As String = ""
    Public pacienteEdad As String = ""
    ''' <summary>
    ''' Must be assigned before Load runs, because PresentarAlertas enumerates it directly. The same
    ''' Hashtable is handed to the alerts dialog.
    ''' </summary>
    Public pacienteAlertas As Hashtable = Nothing
    ''' <summary>
    ''' Owns EntidadHC, the record that the text boxes are filled from and copied back into before
    ''' ActualizarHC.
    ''' </summary>
    Dim cAsociada As New ClassHC
    Dim claseBD As New ClassBD
    Dim EntidadVisita As New ClassEntidadVisita
    ''' <summary>
    ''' True once either box is edited. It is reset at the end of Shown, after a save, and when
    ''' Escape discards the changes.
    ''' </summary>
    Dim HayCambios As Boolean
    ''' <summary>
    ''' HeightI and the two box heights are captured once in Shown. Resize scales panel heights by
    ''' the current client height divided by HeightI.
    ''' </summary>
    Dim HeightI, HeightImotivoC, HeightIreconocimiento, HeightIdiagnostico, HeightItratamiento, HeightImotivo As Integer
    Dim FactorI As Single
    ''' <summary>
    ''' Top of the reconocimiento panel at startup. An expanded panel is stretched from here down to
    ''' the bottom of the client area.
    ''' </summary>
    Dim TopI As Integer
    ''' <summary>
    ''' Set only by SalvarConsulta when ActualizarHC succeeds. FormClosing reads it to warn that the
    ''' save failed.
    ''' </summary>
    Dim seGrabo As Boolean = False
    ''' <summary>
    ''' Stays True until Shown has captured the baseline layout, so that Resize and the letterhead
    ''' checkbox handler do nothing before then.
    ''' </summary>
    Dim iniciandoForm As Boolean = True
    ''' <summary>
    ''' Set to False when creating the missing history fails; Shown then closes the form.
    ''' </summary>
    Private Property CargaExitosa As Boolean = True
    ''' <summary>
    ''' Counts blink ticks so that TimerAlertas can stop itself.
    ''' </summary>
    Dim contadorParaAlertas As Integer = 0
    Private Sub BtnHoy_Click(sender As Object, e As EventArgs) Handles BtnHoyTratamiento.Click, BtnHoyReconocimiento.Click
        ' The clicked button is passed and no box, so InsertarFechaMedicoConsulta picks the box
        ' from the button's name.
        InsertarFechaMedicoConsulta(sender, Nothing)
    End Sub
    ''' <summary>
    ''' Adds a stamp made of the short date and the user's short name, such as "&lt;date&gt;:
    ''' &lt;NombreCorto&gt;: ". Used when HistoriaClinicaUnica is True; otherwise it does nothing.
    ''' </summary>
    Private Sub InsertarFechaMedicoConsulta(boton As Button, Caja As TextBox)

        'Nos preparamos para saber en que caja insertar la fecha, si es 
        'que no viene en la variable 'Caja'
        If HistoriaClinicaUnica = False Then Exit Sub
        ' Keyboard calls pass the box itself, and button calls pass Nothing. A button whose name
        ' is not listed leaves Caja as Nothing.
        If Caja Is Nothing Then
            Select Case boton.Name
                Case "BtnHoyReconocimiento"
                    Caja = TexReconocimiento
                Case "BtnHoyTratamiento"
                    Caja = TexTratamiento
            End Select
        End If

        'Obtener el contenido que lleva
        If Caja.Text.Length = 0 Then
            ' An empty box gets the stamp as its first line. Otherwise the stamp starts a new
            ' line, so earlier entries are never overwritten.
            Caja.Text = Now.ToShortDateString & ": " & UsuarioApp.NombreCorto & ": "
        Else
            Caja.AppendText(vbNewLine & Now.ToShortDateString & ": " & UsuarioApp.NombreCorto & ": ")
        End If
        ' Puts the caret after the stamp so that typing continues the new entry.
        Caja.SelectionStart = Caja.Text.Length + 1
        Caja.Focus()

    End Sub
    ''' <summary>
    ''' Shared KeyUp handler for the editable boxes. Each shortcut that is handled suppresses the
    ''' key press so no character reaches the box.
    ''' </summary>
    Private Sub TratarTecla(sender As Object, e As KeyEventArgs)
        Dim cajaLocal As TextBox = DirectCast(sender, TextBox)
        Select Case e.KeyCode
            ' With Control held, Keys.F And e.Control evaluates to Keys.F, so Ctrl+F matches.
            ' Without Control it evaluates to zero, so a plain F never inserts the stamp. F2
            ' always inserts it.
            Case Keys.F And e.Control, Keys.F2
                InsertarFechaMedicoConsulta(Nothing, cajaLocal)
                e.SuppressKeyPress = True
            Case Keys.F1
                ' F1 opens the list of predefined texts for the box that has focus.
                AbrirFormularioOpciones(sender)
                e.SuppressKeyPress = True
            ' F4 toggles the panel that belongs to the focused box, the same as clicking its
            ' enlarge button.
            Case Keys.F4
                Select Case cajaLocal.Name
                    Case "TexReconocimiento"
                        AmpliarReducirPanel(BtnAmpliaReconocimiento)
                    Case "TexTratamiento"
                        AmpliarReducirPanel(BtnAmpliaTratamiento)
                End Select
                e.SuppressKeyPress = True
        End Select

    End Sub
    ''' <summary>
    ''' Opens FormOpciones modally for one box. The form name goes in Ventana, and the box's Tag is
    ''' used as both title and field key.
    ''' </summary>
    Private Sub AbrirFormularioOpciones(sender As Object)

        Dim cajaLocal As TextBox = DirectCast(sender, TextBox)
        Dim formularioOpciones As New FormOpciones
        formularioOpciones.Ventana = Name
        formularioOpciones.Titulo = cajaLocal.Tag
        formularioOpciones.Campo = cajaLocal.Tag
        formularioOpciones.ShowDialog()
        ' Nothing changes when the dialog returns an empty value, which includes closing it
        ' without choosing anything.
        If Not String.IsNullOrEmpty(formularioOpciones.ValorRetornado) Then
            'Como si se hubiera leido del fichero de configuracion
            If cajaLocal.Text.Trim.Length = 0 Then
                cajaLocal.Text = formularioOpciones.ValorRetornado
            Else
                cajaLocal.AppendText(vbNewLine & formularioOpciones.ValorRetornado)
            End If
            cajaLocal.SelectionStart = cajaLocal.Text.Length + 1
        End If
        ' Disposed explicitly because ShowDialog does not dispose the form, and ValorRetornado has
        ' already been read.
        formularioOpciones.Dispose()
        cajaLocal.Focus()

    End Sub
    Private Sub TexDiagnostico_KeyUp(sender As Object, e As KeyEventArgs)

        TratarTecla(sender, e)

    End Sub
    ''' <summary>
    ''' Moves the caret to the end on entry, so new notes are appended after the existing history.
    ''' </summary>
    Private Sub TexReconocimiento_GotFocus(sender As Object, e As EventArgs) Handles TexReconocimiento.GotFocus

        TexReconocimiento.SelectionStart = TexReconocimiento.Text.Length + 1

    End Sub
    Private Sub TexReconocimiento_KeyUp(sender As Object, e As KeyEventArgs) Handles TexReconocimiento.KeyUp

        TratarTecla(sender, e)

    End Sub
    Private Sub TexTratamiento_GotFocus(sender As Object, e As EventArgs) Handles TexTratamiento.GotFocus

        TexTratamiento.SelectionStart = TexTratamiento.Text.Length + 1

    End Sub
    Private Sub TexTratamiento_KeyUp(sender As Object, e As KeyEventArgs) Handles TexTratamiento.KeyUp

        TratarTecla(sender, e)

    End Sub
    ''' <summary>
    ''' Runs on every close, including Close() called from Escape and from Shown. The close is never
    ''' cancelled, whatever the answers are.
    ''' </summary>
    Private Sub FormVisita_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Cursor = Cursors.WaitCursor
        ' Pending edits prompt for a save. When that save does not succeed, the user is warned but
        ' the form still closes.
        If HayCambios = True Then
            If MessageBox.Show("Hay cambios en la historia clínica sin actualizar." & Chr(13) & Chr(10) & "¿Desea grabar al salir?", "Abandonar HC", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                SalvarConsulta()
                If seGrabo = False Then MessageBox.Show("La historia clínica no se ha podido grabar.", "Respuesta grabar historia", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Else
            ' ActualizarAcceso is called only when there were no pending changes. Answering No to
            ' the save prompt skips both the save and this call.
            cAsociada.ActualizarAcceso(pacienteCp)
        End If
        Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Form-level shortcuts: F3 opens the patient record, F8 opens prescriptions, and Escape
    ''' closes.
    ''' </summary>
    Private Sub FormVisita_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode
            Case Keys.F3 ' Abre ficha del Paciente
                BtnAntecedentes.PerformClick()
            Case Keys.F8 ' Abre form de recetar medicación
                BtnRecetas.PerformClick()
            Case Keys.Escape
                If HayCambios = True Then
                    If MessageBox.Show("Hay cambios en la visita." & Chr(13) & Chr(10) & "¿Desea grabar estos cambios?", "Actualizar visita", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        SalvarConsulta()
                    End If
                End If
                ' Cleared before Close so that FormClosing does not ask a second time. With the
                ' flag False, FormClosing calls ActualizarAcceso.
                HayCambios = False
                Close()
        End Select

    End Sub
    ''' <summary>
    ''' Opens a non-modal image viewer for the patient, filtered by the user's specialty and with
    ''' TABLA set to "TODAS".
    ''' </summary>
    Private Sub BtnFotos_Click(sender As Object, e As EventArgs) Handles BtnFotos.Click

        Cursor = Cursors.WaitCursor
        Dim formFotos = New FormImagenes With {.TablaDescripcion = "Historia Clínica", .Lado = "", .pacienteCp = pacienteCp, .pacienteNombre = pacienteNombre, .TABLA = "TODAS", .especialidadId = UsuarioApp.EspecialidadId, .especialidad = UsuarioApp.Especialidad}
        formFotos.Show()
        formFotos.BringToFront()
        Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Opens two independent viewers, one with Lado "I" and one with Lado "D", both non-modal and
    ''' both brought to the front.
    ''' </summary>
    Private Sub BtnFotosDoble_Click(sender As Object, e As EventArgs) Handles BtnFotosDoble.Click

        Cursor = Cursors.WaitCursor
        Dim formFotos = New FormImagenes With {.Lado = "I", .pacienteCp = pacienteCp, .pacienteNombre = pacienteNombre, .TABLA = "TODAS", .especialidadId = UsuarioApp.EspecialidadId, .especialidad = UsuarioApp.Especialidad}
        formFotos.Show()
        formFotos.BringToFront()
        Dim formFotos2 = New FormImagenes With {.Lado = "D", .pacienteCp = pacienteCp, .pacienteNombre = pacienteNombre, .TABLA = "TODAS", .especialidadId = UsuarioApp.EspecialidadId, .especialidad = UsuarioApp.Especialidad}
        formFotos2.Show()
        formFotos2.BringToFront()
        Cursor = Cursors.Default

    End Sub
    Private Sub FormVisita_Load(sender As Object, e As EventArgs) Handles Me.Load

        'Asginar los colores de la Configuracion
        BackColor = My.Settings.ColorFormPrincipal
        ' Only direct children of the form are recoloured; labels inside panels keep their
        ' designer colour, except those in PanelInformeTXT, which are handled next.
        For Each ctrl As Control In Controls
            If TypeOf ctrl Is Label Then
                ctrl.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        For Each ctrl2 As Control In PanelInformeTXT.Controls
            If TypeOf ctrl2 Is CheckBox Or TypeOf ctrl2 Is Label Then
                ctrl2.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        'Posicionar en la esquina superior izquierda
        Location = New Point(0, 0)

        'Leemos la Historia
        If cAsociada.ObtenerHC(pacienteCp, UsuarioApp.EspecialidadId) = True Then
            PresentaDatos()
        Else
            'Hay que crearla 
            If cAsociada.CrearHC(pacienteCp) = False Then CargaExitosa = False
        End If

        'Configurar titulos y botones
        ConfigurarInterfaz()
        'Comprobar si tiene alguna alerta el paciente
        PresentarAlertas()
        ' Window caption, such as "Historia clínica: <name>".
        Text = String.Format("Historia clínica: {0}", pacienteNombre)

    End Sub
    ''' <summary>
    ''' A PacienteId of 0 is treated as no saved history yet: photos and the PDF report are
    ''' disabled, and the last-access label shows the current time and user.
    ''' </summary>
    Private Sub ConfigurarInterfaz()

        'Titulos
        LabPaciente.Text = "Paciente: " & pacienteNombre
        LabelEspecialidad.Text = "Especialidad: " & UsuarioApp.Especialidad
        'Botones
        If cAsociada.EntidadHC.PacienteId = 0 Then
            BtnFotos.Enabled = False
            BtnFotosDoble.Enabled = False
            ButtonInformePDF.Enabled = False
            LabelUltimoAcceso.Text = Now.ToShortDateString & " " & Now.ToShortTimeString & " por " & UsuarioApp.Nombre
        Else
            BtnFotos.Enabled = True
            BtnFotosDoble.Enabled = True
            ButtonInformePDF.Enabled = True
        End If

    End Sub
    ''' <summary>
    ''' Sets the alert label from pacienteAlertas. Any entry with a non-empty value counts as an
    ''' alert. When temporizador is False, the label is recoloured without touching the timer, which
    ''' is how TimerAlertas restores the final state without restarting itself.
    ''' </summary>
    Private Sub PresentarAlertas(Optional ByRef temporizador As Boolean = True)

        'Miramos en la tabla que tengan algun texto ya que se guarda aqui exclusivamente
        Dim hayAlgunaAlerta As Boolean = False
        For Each alerta In pacienteAlertas
            Dim registro As DictionaryEntry = DirectCast(alerta, DictionaryEntry)
            If Not String.IsNullOrEmpty(registro.Value) Then
                hayAlgunaAlerta = True
                Exit For
            End If
        Next
        ' Yellow "HAY ALERTAS" with blinking enabled, or green "[SIN ALERTAS]" with blinking
        ' stopped.
        If hayAlgunaAlerta = True Then
            LabAlertas.ForeColor = Drawing.Color.Yellow
            LabAlertas.Text = "HAY ALERTAS"
            If temporizador = True Then
                TimerAlertas.Enabled = True
            End If
        Else
            LabAlertas.ForeColor = Drawing.Color.LightSeaGreen
            LabAlertas.Text = "[SIN ALERTAS]"
            If temporizador = True Then
                TimerAlertas.Enabled = False
            End If

        End If

    End Sub
    ''' <summary>
    ''' Lays out the two panels for a height factor. Example: HeightI 600 and a client height of 900
    ''' give a factor of 1.5. A reconocimiento baseline of 200 becomes 300; with TopI 50,
    ''' tratamiento starts at 354 and gets 900-354-4 = 542.
    ''' </summary>
    Private Sub PosicionarCajas(FactorI As Single)

        PanReconocimiento.Height = HeightIreconocimiento * FactorI
        PanTratamiento.Height = HeightItratamiento * FactorI
        'Trasladar Reconocimiento
        PanReconocimiento.Top = TopI
        'El inicio de Tratamiento depende del alto final de Reconocimiento
        PanTratamiento.Top = PanReconocimiento.Top + PanReconocimiento.Height + 4
        ' Overrides the scaled height set just above, so tratamiento always fills down to 4 pixels
        ' from the bottom of the client area.
        PanTratamiento.Height = Me.ClientSize.Height - PanTratamiento.Top - 4
        ' Stores "top-height", for example "50-300". AmpliarReducirPanel parses this to tell
        ' whether a panel is expanded and to restore it.
        PanReconocimiento.Tag = PanReconocimiento.Top & "-" & PanReconocimiento.Height
        PanTratamiento.Tag = PanTratamiento.Top & "-" & PanTratamiento.Height

    End Sub
    ''' <summary>
    ''' Called only after ObtenerHC succeeds. Setting the box text fires TextChanged, which is why
    ''' Shown resets HayCambios afterwards.
    ''' </summary>
    Private Sub PresentaDatos()

        'Localizar si hay HC
        TexReconocimiento.Text = cAsociada.EntidadHC.Reconocimiento
        TexTratamiento.Text = cAsociada.EntidadHC.Tratamiento
        ' Last-access line, built from the record's timestamp and the short name of the user who
        ' accessed it last.
        LabelUltimoAcceso.Text = String.Format("{0} {1} por {2}", cAsociada.EntidadHC.FechaUltimoAcceso.ToShortDateString, cAsociada.EntidadHC.FechaUltimoAcceso.ToShortTimeString, pConfiguracion.DevolverNombreMedico(cAsociada.EntidadHC.IdUltimoUsuario, "CORTO"))

    End Sub
    ''' <summary>
    ''' Copies both boxes into EntidadHC and saves through ActualizarHC.
    ''' </summary>
    Private Sub SalvarConsulta()

        ' When RegistradoOK is False, ComprobarLicenciaUso must pass; otherwise the edits are
        ' dropped by clearing HayCambios and nothing is written.
        If RegistradoOK = False Then
            'Lanzamos la comprobacion de la licencia
            If ComprobarLicenciaUso() = False Then
                HayCambios = False
                Exit Sub
            End If
        End If
        ' seGrabo is reset only after the licence check passes, and it becomes True only on a
        ' successful update, so FormClosing can report a failed save.
        seGrabo = False
        cAsociada.EntidadHC.Reconocimiento = TexReconocimiento.Text
        cAsociada.EntidadHC.Tratamiento = TexTratamiento.Text
        If cAsociada.ActualizarHC(pacienteCp) = True Then
            HayCambios = False
            seGrabo = True
        End If
    End Sub
    Private Sub TexReconocimiento_TextChanged(sender As Object, e As EventArgs) Handles TexReconocimiento.TextChanged
        HayCambios = True
    End Sub
    Private Sub TexDiagnostico_TextChanged(sender As Object, e As EventArgs)
        HayCambios = True
    End Sub
    Private Sub TexTratamiento_TextChanged(sender As Object, e As EventArgs) Handles TexTratamiento.TextChanged
        HayCambios = True
    End Sub
    ''' <summary>
    ''' Both list buttons open the predefined-text dialog for their box. The box is focused first so
    ''' that the caret returns to it.
    ''' </summary>
    Private Sub BtnListaX_Click(sender As Object, e As EventArgs) Handles BtnListaTratamiento.Click, BtnListaReconocimiento.Click

        Dim elBoton As Button = DirectCast(sender, Button)
        Dim Caja As TextBox = Nothing
        Select Case elBoton.Name
            Case "BtnListaReconocimiento"
                Caja = TexReconocimiento
            Case "BtnListaTratamiento"
                Caja = TexTratamiento
        End Select
        Caja.Focus()
        AbrirFormularioOpciones(Caja)

    End Sub
    ''' <summary>
    ''' Toggles one panel between its normal slot and full height. Example: with Tag "50-300" and a
    ''' current height of 300, the panel is brought to the front and stretched from TopI 50 to the
    ''' client height minus 54. The next call finds a height other than 300 and restores top 50 and
    ''' height 300.
    ''' </summary>
    Private Sub AmpliarReducirPanel(sender As Object)

        'Caja a ampliar
        Dim Caja As Panel = Nothing
        Dim elBoton As Button = DirectCast(sender, Button)
        Select Case elBoton.Name
            Case "BtnAmpliaReconocimiento"
                Caja = PanReconocimiento
            Case "BtnAmpliaTratamiento"
                Caja = PanTratamiento
        End Select
        'La cadena de guarda los valores top y height del panel
        Dim arrayAlto As String()
        ' The Tag is written by PosicionarCajas, so this relies on Shown having run first.
        Dim altoOriginal As String = Caja.Tag
        arrayAlto = altoOriginal.Split("-")
        Dim top As Integer = arrayAlto(0)
        Dim originalHeight As Integer = arrayAlto(1)
        'Amplia
        If originalHeight = Caja.Height Then
            Caja.BringToFront()
            Caja.Top = TopI
            Caja.Height = Me.ClientRectangle.Height - TopI - 4
        Else
            'Reduce
            Caja.Top = top
            Caja.Height = originalHeight
        End If

    End Sub
    ''' <summary>
    ''' Opens the alerts editor modally on the same Hashtable. The label and timer are re-evaluated
    ''' only when the editor reports a save.
    ''' </summary>
    Private Sub LabAlertas_Click(sender As Object, e As EventArgs) Handles LabAlertas.Click

        Dim frmAlertas = New FormPacienteAlertas With {.pacienteCp = pacienteCp, .pacienteNombre = pacienteNombre, .htAlertas = pacienteAlertas, .modo = True}
        frmAlertas.ShowDialog()
        If frmAlertas.seGrabo = True Then PresentarAlertas(True)
        frmAlertas.Dispose()

    End Sub
    ''' <summary>
    ''' Opens the prescription dialog with the patient's name, DNI and birth year. The returned
    ''' medication list is added to the tratamiento box on a single line.
    ''' </summary>
    Private Sub BtnRecetas_Click(sender As Object, e As EventArgs) Handles BtnRecetas.Click

        Dim formRecetar = New FormReceta With {.pacienteNombre = Me.pacienteNombre, .pacienteDni = Me.pacienteDni, .pacienteAnyoNacimiento = Me.pacienteAnyoNacimiento}
        formRecetar.ShowDialog()
        If Not String.IsNullOrEmpty(formRecetar.RetortoMedicamentos) Then
            ' When HistoriaClinicaUnica is True, a date and user stamp line is written before the
            ' medication line, as the F2 stamp does.
            If HistoriaClinicaUnica = True Then
                If TexTratamiento.Text.Length = 0 Then
                    TexTratamiento.Text = Now.ToShortDateString & ": " & UsuarioApp.NombreCorto & ": "
                Else
                    TexTratamiento.AppendText(vbNewLine & Now.ToShortDateString & ": " & UsuarioApp.NombreCorto & ": ")
                End If
                ' Line breaks in the returned list become " | ", so "A" and "B" on two lines end
                ' up as "MEDICACIÓN: A | B".
                TexTratamiento.AppendText(vbNewLine & "MEDICACIÓN: " & Replace(formRecetar.RetortoMedicamentos, vbNewLine, " | "))
            Else
                If TexTratamiento.Text.Length = 0 Then
                    TexTratamiento.AppendText("MEDICACIÓN: " & Replace(formRecetar.RetortoMedicamentos, vbNewLine, " | "))
                Else
                    TexTratamiento.AppendText(vbNewLine & "MEDICACIÓN: " & Replace(formRecetar.RetortoMedicamentos, vbNewLine, " | "))
                End If
            End If
            'Posicionar cursor al final del Tratamiento
            TexTratamiento.SelectionStart = TexTratamiento.Text.Length + 1
            TexTratamiento.Focus()
        End If

        formRecetar.Dispose()

    End Sub
    ''' <summary>
    ''' Ignored until Shown has captured the baseline. If HeightI is still 0, the factor is set to 1
    ''' and the panels are left as they are.
    ''' </summary>
    Private Sub FormVisita_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        If iniciandoForm = True Then Exit Sub
        If HeightI = 0 Then
            FactorI = 1
        Else
            FactorI = Me.ClientSize.Height / HeightI
            PosicionarCajas(FactorI)
        End If

    End Sub
    ''' <summary>
    ''' Runs after Load, once the form is laid out. If the history could not be created, the form
    ''' closes here.
    ''' </summary>
    Private Sub FormVisita_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        If CargaExitosa = False Then
            Me.Close()
            Exit Sub
        End If
        Try
            'Altura original del formulario
            HeightI = Me.ClientSize.Height
            'Altura de las cajas inicialmente
            HeightIreconocimiento = TexReconocimiento.Height
            HeightItratamiento = TexTratamiento.Height
            'Derminar donde empieza la caja reconocimiento
            TopI = PanReconocimiento.Top
            'Posicionar las cajas
            PosicionarCajas(1)
            ' Reached only if no exception occurred. After an error, Resize stays disabled and the
            ' panels keep their designer layout.
            iniciandoForm = False
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' Discards the change flag raised when Load filled the boxes, so simply opening a history
        ' never triggers the save prompt.
        HayCambios = False

    End Sub
    ''' <summary>
    ''' Reuses an open patient record named "FormPaciente" plus the patient key, for example
    ''' "FormPaciente42", restoring it from minimised; otherwise it creates one as an MDI child.
    ''' </summary>
    Private Sub BtnAntecedentes_Click(sender As Object, e As EventArgs) Handles BtnAntecedentes.Click

        'Invocar la ficha del Paciente
        For Each frm As Form In FormMain.MdiChildren
            If frm.Name = "FormPaciente" & pacienteCp.ToString Then
                frm.WindowState = FormWindowState.Normal
                frm.BringToFront()
                Exit Sub ' ya mostrado se evita crearlo
            End If
        Next
        Dim formular = New FormPaciente With {.Name = "FormPaciente" & pacienteCp.ToString, .MdiParent = FormMain}
        ' The record form is given only the patient key before Show.
        formular.ClasePaciente.EntidadPaciente.PacienteCp = pacienteCp
        formular.Show()

    End Sub
    Private Sub BtnAmpliaReconocimiento_Click(sender As Object, e As EventArgs) Handles BtnAmpliaReconocimiento.Click, BtnAmpliaTratamiento.Click

        'Amplia o reduce la caja del reconocimiento
        AmpliarReducirPanel(sender)

    End Sub
    ''' <summary>
    ''' Clicking the panel's own surface toggles it, by forwarding to the matching enlarge button.
    ''' </summary>
    Private Sub PanReconocimiento_Click(sender As Object, e As EventArgs) Handles PanReconocimiento.Click, PanTratamiento.Click

        Select Case CType(sender, Panel).Name
            Case "PanReconocimiento"
                BtnAmpliaReconocimiento.PerformClick()
            Case "PanTratamiento"
                BtnAmpliaTratamiento.PerformClick()
        End Select

    End Sub
    Private Sub TextBoxMotivoConsulta_TextChanged(sender As Object, e As EventArgs)

        HayCambios = True

    End Sub
    ''' <summary>
    ''' Saves only when something changed, so a click with no edits never calls ActualizarHC.
    ''' </summary>
    Private Sub ButtonSalvar_Click(sender As Object, e As EventArgs) Handles ButtonSalvar.Click

        If HayCambios = True Then
            SalvarConsulta()
        End If

    End Sub
    Private Sub TextBoxMotivoConsulta_KeyUp(sender As Object, e As KeyEventArgs)

        TratarTecla(sender, e)

    End Sub
    Private Sub ButtonEvolucion_Click(sender As Object, e As EventArgs)

        Cursor = Cursors.WaitCursor
        'Comprobar si ya hemos lanzado la evolución de este paciente
        For Each frm As Form In FormMain.MdiChildren
            If frm.Name = String.Format("Evolucion{0}", pacienteCp) Then
                'Monstramos y posicionamos el formulario que ya estaba creado.
                frm.WindowState = FormWindowState.Normal
                frm.BringToFront()
                Cursor = Cursors.Default
                Exit Sub
            End If
        Next
        'No lo tenemos abierto. Lo creamos.
        Dim formularioEvolucion = New FormEvolucion With {.Name = String.Format("Evolucion{0}", pacienteCp), .pacienteId = pacienteCp, .MdiParent = FormMain}
        formularioEvolucion.Show()
        Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Same reuse rule as the patient record, keyed by "Antecedentes" plus the patient key. A new
    ''' form also receives the name and age.
    ''' </summary>
    Private Sub ButtonAntecedentes_Click(sender As Object, e As EventArgs) Handles ButtonAntecedentes.Click

        Cursor = Cursors.WaitCursor
        'Comprobar si ya hemos lanzado los antecedentes de este paciente
        For Each frm As Form In FormMain.MdiChildren
            If frm.Name = String.Format("Antecedentes{0}", pacienteCp) Then
                'Mostramos y posicionamos el formulario que ya estaba creado.
                frm.WindowState = FormWindowState.Normal
                frm.BringToFront()
                Cursor = Cursors.Default
                Exit Sub
            End If
        Next
        'No lo tenemos abierto. Lo creamos.
        Dim formularioAntecedentes = New FormAntecedentes With {.Name = String.Format("Antecedentes{0}", pacienteCp), .pacienteId = pacienteCp, .pacienteNombre = pacienteNombre, .pacienteEdad = pacienteEdad, .MdiParent = FormMain}
        formularioAntecedentes.Show()
        Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Centres the report options panel using the form's outer size. Example: a form width of 1000
    ''' and a panel width of 400 put the left edge at 300.
    ''' </summary>
    Private Sub ButtonInformePDF_Click(sender As Object, e As EventArgs) Handles ButtonInformePDF.Click

        'Hacer visible el panel de configuracion
        PanelInformeTXT.Location = New System.Drawing.Point((Me.Width / 2) - (PanelInformeTXT.Width / 2), (Me.Height / 2) - (PanelInformeTXT.Height / 2))
        PanelInformeTXT.BringToFront()
        PanelInformeTXT.Visible = True

    End Sub
    Private Sub ButtonCancelarPDF_Click(sender As Object, e As EventArgs) Handles ButtonCancelarPDF.Click
        'Ocultar panel configuracion
        PanelInformeTXT.Visible = False
    End Sub
    ''' <summary>
    ''' Builds the PDF report from the options panel, saves it under the Informes subfolder of
    ''' carpetaDatosLanteVia and opens it with the default viewer.
    ''' </summary>
    Private Sub ButtonGenerarPDF_Click(sender As Object, e As EventArgs) Handles ButtonGenerarPDF.Click

        Dim clasePacienteInforme As New ClasePaciente
        Dim Nombre As String = ""
        ' Timestamp for the file name. Slashes are removed from the short date and colons from the
        ' short time, so 09:30 becomes 0930; the exact result depends on the culture's formats.
        Dim FechaMarca As String = Now.ToShortDateString.Replace("/", "") & Now.ToShortTimeString.Replace(":", "")
        'Localizar datos del paciente
        Dim drPaciente As DataRow
        clasePacienteInforme.EntidadPaciente.PacienteCp = pacienteCp
        drPaciente = clasePacienteInforme.ObtenerDatosPaciente
        Dim ApellidosNombrePaciente As String = drPaciente("Apellidos") & drPaciente("Nombre")
        ' Spaces are removed so the surname and name form one token in the file name.
        ApellidosNombrePaciente = ApellidosNombrePaciente.Replace(" ", "")
        ' A Sexo of "H" gives "D. "; any other value gives "Dña. ".
        If drPaciente("Sexo") = "H" Then
            Nombre = "D. "
        Else
            Nombre = "Dña. "
        End If
        Nombre &= drPaciente("Nombre") & " " & drPaciente("Apellidos") & "."
        Dim edadInteger As Integer = CalculaEdad(drPaciente("FechaN"))
        Nombre &= vbNewLine & "EDAD: " & edadInteger.ToString & " años."
        ' The name is unique only to the minute, and FileMode.Create replaces an existing file, so
        ' two reports for the same patient in the same minute share one file.
        Dim NombrePDF As String = "INFORME_" & ApellidosNombrePaciente & "_" & FechaMarca & ".pdf"

        'Creamos el documento
        Dim documentoPDF = New Document(PageSize.A4, 50, 50, 25, 25)
        Try
            ' If the file cannot be created, the message is shown and the method ends before the
            ' document is opened.
            PdfWriter.GetInstance(documentoPDF, New FileStream(carpetaDatosLanteVia & "Informes\" & NombrePDF, FileMode.Create))
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Exit Sub
        End Try
        documentoPDF.Open()

        'Inicio parrafos
        Dim Paragraph As New iTextSharp.text.Paragraph
        Dim i, x As Integer

        'Insertar los datos del membrete
        If CheckBoxMembrete.Checked = True Then

            ' The logo is added only when QueLogoCargar returns a path. It is placed at an
            ' absolute position near the top left of the page, so it does not move the text flow.
            Dim logoCargar As String = QueLogoCargar()
            If Not String.IsNullOrEmpty(logoCargar) Then
                'Insertar Logo del Profesional
                Dim LogoPaciente As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(ConvertiImagenBytes(logoCargar))
                LogoPaciente.SetAbsolutePosition(25, 710)
                documentoPDF.Add(LogoPaciente)
            End If

            'Comprobar que hay datos de la empresa y podemos imprimir
            Dim rowsCount As System.Data.DataRow() = pConfiguracion.VerticalGrupo("DATOS EMPRESA", False)
            Dim count As Integer = rowsCount.Count
            If count > 0 Then
                Dim cuenta_ = 0
                For i = 0 To rowsCount.Length - 1
                    If Not IsDBNull(rowsCount(i)("valor1")) Then
                        If Not String.IsNullOrEmpty(rowsCount(i)("valor1")) Then
                            Paragraph = New iTextSharp.text.Paragraph
                            Paragraph.Alignment = 2
                            Paragraph.Font = iTextSharp.text.FontFactory.GetFont("Times", 12)
                            Paragraph.Add(New Chunk(LTrim(rowsCount(i)("valor1"))))
                            documentoPDF.Add(Paragraph)
                            cuenta_ += 1
                        End If
                    End If
                Next
                For i = 1 To 3
                    documentoPDF.Add(New iTextSharp.text.Paragraph(Chunk.NEWLINE))
                Next
            End If
        Else
            ' Without the letterhead, the combo's selected index is the number of blank lines to
            ' leave; an index of 0 or -1 adds none.
            Dim numeroSaltos As Integer = ComboBoxLineasBlanco.SelectedIndex
            If numeroSaltos > 0 Then
                For i = 1 To numeroSaltos
                    documentoPDF.Add(New iTextSharp.text.Paragraph(Chunk.NEWLINE))
                Next
            End If
        End If

        'Titulo del Informe
        Paragraph = New iTextSharp.text.Paragraph
        ' Centred title in Times 20, bold and underlined.
        Paragraph.Alignment = 1
        Paragraph.Font = iTextSharp.text.FontFactory.GetFont("Times", 20)
        With Paragraph.Font
            .SetStyle("Bold")
            .SetStyle("Underline")
        End With
        Paragraph.Add(New Chunk("INFORME MÉDICO"))
        documentoPDF.Add(Paragraph)
        For i = 1 To 1
            documentoPDF.Add(New iTextSharp.text.Paragraph(Chunk.NEWLINE))
        Next

        'Nombre y apellidos del Paciente
        Paragraph = New iTextSharp.text.Paragraph
        Paragraph.Alignment = 0
        Paragraph.Font = iTextSharp.text.FontFactory.GetFont("Times", 12)
        Paragraph.Add(New Chunk(String.Format("PACIENTE: {0}", Nombre)))
        documentoPDF.Add(Paragraph)
        For i = 1 To 1
            documentoPDF.Add(New iTextSharp.text.Paragraph(Chunk.NEWLINE))
        Next

        'Reconocimiento
        If CheckBoxReconocimiento.Checked = True And Not String.IsNullOrEmpty(TexReconocimiento.Text.Trim) Then
            'Leyenda de la sección
            If CheckBoxLeyendaReconocimiento.Checked = True Then
                Paragraph = New iTextSharp.text.Paragraph
                Paragraph.Alignment = 0
                Paragraph.Font = iTextSharp.text.FontFactory.GetFont("Times", 14)
                Paragraph.Font.SetStyle("Bold")
                Paragraph.Add(New Chunk("Reconocimiento"))
                documentoPDF.Add(Paragraph)

                For i = 1 To 1
                    documentoPDF.Add(New iTextSharp.text.Paragraph(Chunk.NEWLINE))
                Next
            End If
            'Contenido de la sección
            Paragraph = New iTextSharp.text.Paragraph
            Paragraph.Alignment = 3
            Paragraph.Font = iTextSharp.text.FontFactory.GetFont("Times", 12)
            Paragraph.Add(New Chunk(TexReconocimiento.Text))
            documentoPDF.Add(Paragraph)
            For i = 1 To 1
                documentoPDF.Add(New iTextSharp.text.Paragraph(Chunk.NEWLINE))
            Next
        End If

        'Tratamiento
        If CheckBoxTratamiento.Checked = True And Not String.IsNullOrEmpty(TexTratamiento.Text.Trim) Then
            'Leyenda de la sección
            If CheckBoxLeyendaTratamiento.Checked = True Then
                Paragraph = New iTextSharp.text.Paragraph
                Paragraph.Alignment = 0
                Paragraph.Font = iTextSharp.text.FontFactory.GetFont("Times", 14)
                Paragraph.Font.SetStyle("Bold")
                Paragraph.Add(New Chunk("Tratamiento"))
                documentoPDF.Add(Paragraph)

                For i = 1 To 1
                    documentoPDF.Add(New iTextSharp.text.Paragraph(Chunk.NEWLINE))
                Next
            End If
            'Contenido de la sección
            Paragraph = New iTextSharp.text.Paragraph
            Paragraph.Alignment = 3
            Paragraph.Font = iTextSharp.text.FontFactory.GetFont("Times", 12)
            Paragraph.Add(New Chunk(TexTratamiento.Text))
            documentoPDF.Add(Paragraph)
            For i = 1 To 1
                documentoPDF.Add(New iTextSharp.text.Paragraph(Chunk.NEWLINE))
            Next
        End If

        'Saltos de linea con nombre y numero de colegiado del facultativo
        Dim NombreMedico As String = ""
        ' Genero True gives "DR. D. ", otherwise "DRA. DÑA. ". The collegiate number is added on a
        ' second line when present.
        If UsuarioApp.Genero Then
            NombreMedico &= "DR. D. "
        Else
            NombreMedico &= "DRA. DÑA. "
        End If
        NombreMedico &= UCase(UsuarioApp.Nombre)
        If Not String.IsNullOrEmpty(UsuarioApp.NumColegiado) Then
            NombreMedico &= vbNewLine & "NÚMERO COLEGIADO: " & UsuarioApp.NumColegiado
        End If
        ' Six blank lines leave room for a handwritten signature above the "Fdo.:" line.
        For i = 1 To 6
            documentoPDF.Add(New iTextSharp.text.Paragraph(Chunk.NEWLINE))
        Next

        'Firmado por...
        Paragraph = New iTextSharp.text.Paragraph
        Paragraph.Alignment = 1
        Paragraph.Font = iTextSharp.text.FontFactory.GetFont("Times", 12)
        Paragraph.Add(New Chunk(String.Format("Fdo.: {0}", NombreMedico)))
        documentoPDF.Add(Paragraph)

        'Linea con municipio y fecha
        Dim localidad As String = ""
        Dim llinea2 As String = ""
        ' The "En <localidad> a, " prefix is added only when LOCALIDAD is configured. The date
        ' always follows, with the month name in the current culture.
        localidad = pConfiguracion.Vertical("LOCALIDAD", False)
        If Not String.IsNullOrEmpty(localidad) Then
            llinea2 &= "En " & localidad & " a, "
        End If
        llinea2 &= Now.Day.ToString & " de " & Format(Now, "MMMM") & " de " & Now.Year.ToString
        For i = 1 To 1
            documentoPDF.Add(New iTextSharp.text.Paragraph(Chunk.NEWLINE))
        Next
        Paragraph = New iTextSharp.text.Paragraph
        Paragraph.Alignment = 1
        Paragraph.Font = iTextSharp.text.FontFactory.GetFont("Times", 12)
        Paragraph.Add(New Chunk(llinea2))
        documentoPDF.Add(Paragraph)

        'Cerramos el documento
        documentoPDF.Close()

        'Visualizar informe
        System.Diagnostics.Process.Start(carpetaDatosLanteVia & "Informes\" & NombrePDF)
        documentoPDF.Dispose()
        PanelInformeTXT.Visible = False

        Exit Sub

    End Sub
    ''' <summary>
    ''' Skipped while the form is initialising. With the letterhead, the blank-line choice is hidden
    ''' and reset to 0, so it starts at none when shown again.
    ''' </summary>
    Private Sub CheckBoxMembrete_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxMembrete.CheckedChanged

        If iniciandoForm = True Then Exit Sub
        If CheckBoxMembrete.Checked = True Then
            'Ocultar opciones saltos de línea
            LabelSaltosLinea.Visible = False
            ComboBoxLineasBlanco.Visible = False
            ComboBoxLineasBlanco.SelectedIndex = 0
        Else
            'Visualizar opciones saltos de línea
            LabelSaltosLinea.Visible = True
            ComboBoxLineasBlanco.Visible = True
        End If

    End Sub
    ''' <summary>
    ''' Blinks the alert label. Ticks 0 to 10 toggle its colour eleven times; on the twelfth tick
    ''' the timer stops, the counter resets, and PresentarAlertas(False) sets the final colour
    ''' without re-enabling the timer.
    ''' </summary>
    Private Sub TimerAlertas_Tick(sender As Object, e As EventArgs) Handles TimerAlertas.Tick

        'Controlar las vueltas dadas Alertas
        If contadorParaAlertas > 10 Then
            TimerAlertas.Enabled = False
            contadorParaAlertas = 0
            PresentarAlertas(False)
            Exit Sub
        End If
        'Cambiar color labelAlertas
        If LabAlertas.ForeColor = Drawing.Color.Yellow Then
            LabAlertas.ForeColor = Drawing.Color.LightSeaGreen
        Else
            LabAlertas.ForeColor = Drawing.Color.Yellow
        End If
        contadorParaAlertas += 1

    End Sub
End Class
