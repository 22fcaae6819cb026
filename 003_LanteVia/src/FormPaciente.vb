' Shows and edits one patient record in a WinForms window. It either loads an existing patient by
' PacienteCp or captures a new one when PacienteCp is 0. Load binds the insurer and doctor combos
' and calls PreparaInterfaz; for an existing patient that runs CargarDatos, which copies a DataRow
' into ClasePaciente.EntidadPaciente, and PresentarDatos, which pushes it onto the controls.
' Saving runs the reverse path: Comprobaciones, then Asignaciones, then InsertarPaciente or
' ActualizarPaciente. The HayCambios flag is shared by most handlers: edits set it, a load or save
' clears it, and FormClosing reads it to decide whether to prompt. Toolbar buttons open related
' MDI child windows, reusing any open one whose Name embeds the same PacienteCp.
Imports GesFacProMini

Public Class FormPaciente

#Region "Propiedades"
    ''' <summary>
    ''' The record being edited. Callers set EntidadPaciente.PacienteCp before the form loads, and
    ''' that one value selects the existing-patient or new-patient branch in Load, PreparaInterfaz,
    ''' Shown, FormClosing and ProcedeGrabarFicha.
    ''' </summary>
    Public Property ClasePaciente As ClasePaciente = New ClasePaciente
    ''' <summary>
    ''' When True the form works as a modal picker-style dialog: it cannot be minimised, the toolbar
    ''' and photo button are disabled, and a successful save closes the form instead of showing the
    ''' green confirmation.
    ''' </summary>
    Public Property ModoCaptura As Boolean = False ' Para saber si se visualiza en modo captura (doble clic).
    ''' <summary>
    ''' Set to True after any successful insert or update, so a caller that opened this form can
    ''' tell afterwards whether the record was written.
    ''' </summary>
    Public Property SeGrabo As Boolean = False
    ''' <summary>
    ''' Set by the opener when this new patient is being created as a tutor for a minor.
    ''' PreparaInterfaz then prefills the blank form from menor instead of from ClasePaciente, and
    ''' Shown skips its own prefill.
    ''' </summary>
    Public nuevoTutorDesdeFichaMenor As Boolean = False
    ''' <summary>
    ''' Source of the address, phones, e-mail, consent, insurer and doctor copied into a new tutor's
    ''' form. It is read only when nuevoTutorDesdeFichaMenor is True, so it must be set whenever
    ''' that flag is.
    ''' </summary>
    Public menor As ClassEntidadPaciente
    Public TituloExtra As String = ""
    Public AndroidStr As String = ""
    ''' <summary>
    ''' When True a non-capture form opens at (50,50) instead of (0,0), so a tutor's form opened
    ''' from another patient's form does not sit exactly on top of it.
    ''' </summary>
    Public desplazaForm As Boolean = False
    ''' <summary>
    ''' Last text box that gained or lost focus; the focus handlers use it only to recolour that
    ''' box.
    ''' </summary>
    Private CajaTextoConFoco As TextBox
    Private SaleConEscape As Boolean = False
    ''' <summary>
    ''' Dirty flag. TextChanged, user combo changes and date changes set it. PresentarDatos,
    ''' successful saves, ButtonCancelar and ActualizaAlerta1 clear it. FormClosing prompts only
    ''' while it is True, and ProcedeGrabarFicha treats False as nothing to save.
    ''' </summary>
    Private HayCambios As Boolean = False
    ''' <summary>
    ''' Set by PreparaInterfaz when CargarDatos fails. FrmPaciente_Shown then closes and disposes
    ''' the form, because closing during Load would run FormClosing's prompts.
    ''' </summary>
    Dim ErrorAlCargarPaciente As Boolean = False
    Dim hacer As Boolean = True
    ''' <summary>
    ''' Raw text returned by pConfiguracion.Vertical. An empty value leaves the gated button hidden;
    ''' otherwise the text is read with CBool.
    ''' </summary>
    Dim respVertical As String = ""
    ''' <summary>
    ''' Age in years from CalculaEdad on the birth date. It is recomputed on date changes, in
    ''' PresentarDatos and in Comprobaciones, and passed as text to the antecedents, history and
    ''' process windows.
    ''' </summary>
    Dim edad As Integer = 0
    Dim _PacienteMenor As Boolean = False
    ''' <summary>
    ''' True when the last computed age was under 18. It gates the tutor fields, the copy of contact
    ''' data in SeleccionarTutor and the extra warning in LabelCC_DoubleClick.
    ''' </summary>
    Private Property PacienteMenor As Boolean
        Get
            Return _PacienteMenor
        End Get
        Set(value As Boolean)
            _PacienteMenor = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Copies EntidadPaciente onto the controls. Each of the three blocks checks InvokeRequired on
    ''' its own control and, when called off the UI thread, re-enters the whole method on the UI
    ''' thread through delPresenta. Setting the controls fires TextChanged and
    ''' DTPfechaN.ValueChanged, which set HayCambios. The final line that clears HayCambios must
    ''' therefore stay after all assignments, or a freshly loaded record would prompt to save on
    ''' close.
    ''' </summary>
    Private Sub PresentarDatos()
        If TexApellidos.InvokeRequired Then
            ' Aquí llamo al delegado.
            Dim d As New delPresenta(AddressOf PresentarDatos)
            Me.Invoke(d)
        Else
            TexNombre.Text = ClasePaciente.EntidadPaciente.PacienteNombre
            TexApellidos.Text = ClasePaciente.EntidadPaciente.PacienteApellidos
            TexNIF.Text = ClasePaciente.EntidadPaciente.PacienteNif
            ' Setting the picker's Text fires DTPfechaN_ValueChanged when the date differs, and
            ' that handler is what fills TexEdad; Comprobaciones refuses to save while TexEdad is
            ' empty.
            DTPfechaN.Text = ClasePaciente.EntidadPaciente.PacienteFechaN
            TexMovil.Text = ClasePaciente.EntidadPaciente.PacienteMovil
            TexTelefono.Text = ClasePaciente.EntidadPaciente.PacienteTelefono
            TexCorreoE.Text = ClasePaciente.EntidadPaciente.PacienteCorreoE
            Texdireccion.Text = ClasePaciente.EntidadPaciente.PacienteDireccion
            TexCpostal.Text = ClasePaciente.EntidadPaciente.PacienteCpostal
            TexLocalidad.Text = ClasePaciente.EntidadPaciente.PacienteLocalidad
            TexProvincia.Text = ClasePaciente.EntidadPaciente.PacienteProvincia
            TexProfesion.Text = ClasePaciente.EntidadPaciente.PacienteProfesion
            TexNotas.Text = ClasePaciente.EntidadPaciente.PacienteNotas
            TextBoxAlerta1.Text = ClasePaciente.EntidadPaciente.PacienteAleta1

            ' Example: a birth date for which CalculaEdad returns 17 takes the minor branch below;
            ' 18 or more takes the adult branch.
            edad = ModuleLanteVia.CalculaEdad(Me.DTPfechaN.Value)

            '--------- Menor de edad, atendido por tutor------
            If edad < 18 Then
                Me.PacienteMenor = True
                LabelLeyendaTutor.Visible = True
                ' Muestrame la parafernalia cuando sea menor
                TextBoxTutor.Visible = True
                ButtonSeleccionarTutor.Visible = True
                ' Si ya hay tutor entonces hago visibles los botones de seleccionar y ver ficha de tutor

                If ClasePaciente.EntidadPaciente.PacienteTutorId > 0 Then
                    TextBoxTutor.Text = ModuleLanteVia.ObtenerNombreTutor(ClasePaciente.EntidadPaciente.PacienteTutorId)
                    ButtonVerFichaTutor.Visible = True
                Else
                    TextBoxTutor.Text = ""
                    ButtonVerFichaTutor.Visible = False
                End If
            Else
                Me.PacienteMenor = False
                LabelLeyendaTutor.Visible = False
                'Si no es menor eficho la parafernalia
                TextBoxTutor.Visible = False
                ButtonSeleccionarTutor.Visible = False
                ButtonVerFichaTutor.Visible = False
                TextBoxTutor.Text = ""
            End If

            ' The history number box is filled only when the usoHC setting is on; otherwise TexHC
            ' keeps whatever it already held.
            If usoHC Then TexHC.Text = ClasePaciente.EntidadPaciente.PacienteHc.ToString
        End If

        If ComboBoxSexo.InvokeRequired Then
            Dim d As New delPresenta(AddressOf PresentarDatos)
            Me.Invoke(d)
        Else
            ' "M" maps to index 0 and "H" to index 1, the same mapping Asignaciones writes back.
            ' Any other stored value leaves the combo's current selection untouched.
            Select Case ClasePaciente.EntidadPaciente.PacienteSexo
                Case "M"
                    ComboBoxSexo.SelectedIndex = 0
                Case "H"
                    ComboBoxSexo.SelectedIndex = 1
            End Select
        End If

        If ComboBoxPublicidad.InvokeRequired Then
            Dim d As New delPresenta(AddressOf PresentarDatos)
            Me.Invoke(d)
        Else
            ' False shows index 0 and True shows index 1, matching how Asignaciones and
            ' SeleccionarTutor read the combo.
            Dim valor As Boolean = ClasePaciente.EntidadPaciente.PacienteCorreoConsentimiento
            Select Case valor
                Case Is = False
                    ComboBoxPublicidad.SelectedIndex = 0
                Case Is = True
                    ComboBoxPublicidad.SelectedIndex = 1
            End Select
        End If

        ' Load bound these combos with ValueMember "Key", so SelectedValue takes the insurer and
        ' doctor ids directly. If a dictionary was empty, its combo was never bound.
        ComboBoxAseguradoras.SelectedValue = ClasePaciente.EntidadPaciente.PacienteAseguradoraId
        ComboBoxMedicos.SelectedValue = ClasePaciente.EntidadPaciente.PacienteMedicoId
        ' Shows the stored account id, which is 0 when the patient has none.
        LabelCC.Text = ClasePaciente.EntidadPaciente.PacienteCuentaId.ToString
        HayCambios = False
    End Sub

    ''' <summary>
    ''' Runs on every date change, whether made by the user or by PresentarDatos. TexEdad is filled
    ''' by this handler, so it stays empty until the picker's value changes at least once.
    ''' </summary>
    Private Sub DTPfechaN_ValueChanged(sender As Object, e As EventArgs) Handles DTPfechaN.ValueChanged
        ' Quiero que calcule en todo momento la edad mientras se modifica la fecha
        edad = ModuleLanteVia.CalculaEdad(Me.DTPfechaN.Value)
        TexEdad.Text = edad.ToString

        '--------- Menor de edad, atendido por tutor------
        If edad < 18 Then
            Me.PacienteMenor = True
            LabelLeyendaTutor.Visible = True
            ' Muestrame la parafernalia cuando sea menor
            TextBoxTutor.Visible = True
            ButtonSeleccionarTutor.Visible = True
            ' Si ya hay tutor entonces hago visibles los botones de seleccionar y ver ficha de tutor

            If ClasePaciente.EntidadPaciente.PacienteTutorId = 0 Then
                ButtonVerFichaTutor.Visible = False
            Else
                ButtonVerFichaTutor.Visible = True
            End If

        Else
            Me.PacienteMenor = False
            LabelLeyendaTutor.Visible = False
            'Si no es menor eficho la parafernalia
            TextBoxTutor.Visible = False
            ButtonSeleccionarTutor.Visible = False
            ButtonVerFichaTutor.Visible = False
            ' Moving to an adult date drops the tutor link in the entity at once, before any save,
            ' so a later save writes TutorId 0.
            ClasePaciente.EntidadPaciente.PacienteTutorId = 0
            TextBoxTutor.Text = ""
        End If
        ' Marks the form dirty even when the change came from PresentarDatos; PresentarDatos
        ' clears the flag again when it finishes.
        HayCambios = True
    End Sub

    ''' <summary>
    ''' For an existing patient with pending changes, the user is offered a save. If the save fails,
    ''' the close is cancelled so the edits are not lost; answering No closes without saving. For a
    ''' new patient with pending changes, the user is asked whether to leave unsaved, and No cancels
    ''' the close. Without pending changes the form closes without asking.
    ''' </summary>
    Private Sub FrmPaciente_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        If ClasePaciente.EntidadPaciente.PacienteCp > 0 Then
            If HayCambios Then
                If MsgBox("Han habido cambios." & vbCrLf & "¿Desea guardar los cambios?", vbQuestion + vbYesNo, "Confirmar") = vbYes Then
                    If Not ProcedeGrabarFicha() Then
                        ' No he podido grabar los cambios. Lo advierto y cancelo cierre.
                        e.Cancel = True
                        Exit Sub
                    End If
                    ' Si me informa de que ha grabado los cambios debo dejarlos grabados.
                End If
            End If
        Else
            If HayCambios Then
                ' No actualizo. Consulto si no desea grabar y salir.
                If MsgBox("No ha grabado la ficha del nuevo paciente." & vbCrLf & "¿Desea salir sin grabar?", vbYesNo + vbQuestion, "Confirmar") = vbNo Then
                    e.Cancel = True
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies the user colour settings, places the form, binds the lookup combos and hands off to
    ''' PreparaInterfaz, which does the patient loading.
    ''' </summary>
    Private Sub FrmPaciente_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = My.Settings.ColorFormPrincipal

        Dim Control As Control
        ' Only direct children of the form are visited, so labels and check boxes inside panels or
        ' other containers keep their designer colour.
        For Each Control In Me.Controls
            If TypeOf Control Is Label Or TypeOf Control Is CheckBox Then Control.ForeColor = My.Settings.ColorLabelPrincipal
        Next

        If ModoCaptura Then
            Me.MinimizeBox = False
        Else
            If desplazaForm Then
                Me.Location = New Point(50, 50)
            Else
                ' Hay que posicionarla para que la parte superior salga siempre
                ' - Queremos que saqlga siempre lo pegado a la izquierda arriba.
                Me.Location = New Point(0, 0)
            End If
        End If

        ' The Name embeds PacienteCp, for example "FormPaciente57". ButtonVerFichaTutor_Click
        ' searches MDI children by this exact pattern to reuse an open window.
        Me.Name = "FormPaciente" & Me.ClasePaciente.EntidadPaciente.PacienteCp

        ' Each combo is bound through a BindingSource over a dictionary, showing Value and storing
        ' Key. Asignaciones and SeleccionarTutor later cast SelectedItem back to KeyValuePair(Of
        ' Integer, String) to read the id.
        If dicAseguradoras.Count > 0 Then
            Dim bs As New BindingSource(dicAseguradoras, Nothing)
            ComboBoxAseguradoras.DataSource = bs
            ComboBoxAseguradoras.DisplayMember = "Value"
            ComboBoxAseguradoras.ValueMember = "Key"
        End If

        If dicUsuariosMedicos.Count > 0 Then
            Dim bs As New BindingSource(dicUsuariosMedicos, Nothing)
            ComboBoxMedicos.DataSource = bs
            ComboBoxMedicos.DisplayMember = "Value"
            ComboBoxMedicos.ValueMember = "Key"
        End If

        PreparaInterfaz()

    End Sub

    ''' <summary>
    ''' Sets which panels and toolbar buttons are visible and fills or prefills the fields. The
    ''' existing-patient branch loads the record and the new-patient branch sets defaults.
    ''' ProcedeGrabarFicha calls it again after inserting a new patient, so the window takes the
    ''' existing-patient layout once PacienteCp has been set.
    ''' </summary>
    Private Sub PreparaInterfaz()
        ' Visibilidades
        PanelHC.Visible = False
        If usoHC Then PanelHC.Visible = True

        BtnFotos.Visible = False

        ' The photo panel starts parked to the left of BtnFotos with a 4-pixel gap. For example,
        ' BtnFotos.Left 600 and PanFotos.Width 150 give Left 446. BtnFotos_Click later moves the
        ' panel to the top-right corner.
        PanFotos.Top = BtnFotos.Top
        PanFotos.Left = BtnFotos.Left - PanFotos.Width - 4
        PanFotos.Visible = False

        TsbEnfermeria.Visible = False

        ' This greater-than-zero test is the single switch between loading an existing patient and
        ' capturing a new one.
        If Me.ClasePaciente.EntidadPaciente.PacienteCp > 0 Then
            ' Cargamos los datos del paciente
            If Not CargarDatos() Then
                ' Si ha habido problemas al cargar los datos, salgo sin preguntar pq si pregunto puede saltar el cerrar desde FormClosing.
                ErrorAlCargarPaciente = True
                Exit Sub
            End If

            ' Botonera con motivos de consulta: Recetar, Antecedentes, Documentos, procesos.
            BtnDinero.Visible = False ' De momento desactivado el acceso al cobro

            ToolStripButtonCI.Visible = False

            ' El acceso a los CI lo limito al Vertical correspondiente
            respVertical = pConfiguracion.Vertical("CONSIN", False)
            ' The button behind this setting appears only when the "CONSIN" vertical returns text
            ' that CBool reads as True; empty text keeps it hidden.
            If Not String.IsNullOrEmpty(respVertical) Then
                If CBool(respVertical) = True Then
                    ToolStripButtonCI.Visible = True
                End If
            End If

            'Hago siempre invisible la botonera
            TsbProcesos.Visible = False
            ' All three buttons are hidden first and shown again only for users marked EsMedico,
            ' so a non-medical user never sees them, even when PreparaInterfaz runs a second time.
            TsbAntecedentes.Visible = False
            TsbReceta.Visible = False


            'Y solo la visualizo si es un facultativo y el paciente ya existe
            If UsuarioApp.EsMedico Then
                TsbProcesos.Visible = True
                TsbAntecedentes.Visible = True
                TsbReceta.Visible = True
            End If

            ' Both conditions are evaluated with And: the nursing history button needs the EsATS
            ' role and the nuevoModuloEnfermeria setting together.
            If UsuarioApp.EsATS And nuevoModuloEnfermeria Then
                TsbEnfermeria.Visible = True
            End If

            If UsuarioApp.AccesoFotos Then
                BtnFotos.Visible = True
            End If

            ButtonTablet.Visible = False
            ToolStrip1.Visible = True
            ' Title format is "Paciente: <surname> <name>"; Shown sets the same title again.
            Me.Text = $"Paciente: {ClasePaciente.EntidadPaciente.PacienteApellidos} {ClasePaciente.EntidadPaciente.PacienteNombre}"

            ' Inside the loop, each dicTratamientos entry the user holds in TratamientosList gets
            ' a toolbar button, and each entry that is not skipped gets a photo button stacked
            ' under BtnImagenesDerma. For example, BtnImagenesDerma at Top 10 with Height 30 puts
            ' the first photo button at 44; with 30-pixel buttons the next goes to 78, and after
            ' two buttons the running top is 112.
            If Not UsuarioApp.TratamientosList Is Nothing Then
                If UsuarioApp.TratamientosList.Count > 0 Then
                    ' Muestro los tratamientos del usuario para el paciente seleccionado.
                    '-----------------------------------------------------------------------------------------------------------
                    ' El boton Fotos visualizará un panel allí donde se ha pulsado con una serie de botones debajo.
                    ' Cuando se pulsa uno de esos botones, abre un formulario.

                    Dim BtnTop As Integer
                    BtnTop = BtnImagenesDerma.Top
                    BtnTop = BtnTop + BtnImagenesDerma.Height + 4
                    For Each td In dicTratamientos
                        ' YA NO SE MUESTRAN FOTOS DE ENFERMERÍA DESDE AQUÍ SINO DESDE EL NUEVO MÓDULO
                        If td.Key = "T_ATS" AndAlso nuevoModuloEnfermeria Then Continue For

                        If UsuarioApp.TratamientosList.Contains(td.Key) Then
                            ' The Tag keeps the dicTratamientos key; Click_Tratamiento reads it to
                            ' pick the target table and window name.
                            Dim TSB As New ToolStripButton(td.Value, PicOculta.Image, AddressOf Click_Tratamiento)
                            TSB.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                            TSB.Tag = td.Key
                            ToolStrip1.Items.Add(TSB)
                        End If

                        ' Botones dinámicos para acceso a las imagenes
                        Dim cuantasFotos As String = td.Key

                        Dim BtnNuevo As New Button
                        PanFotos.Controls.Add(BtnNuevo)
                        ' The lambda forwards to Click_BotonFotos with the default specialty
                        ' arguments 0 and "".
                        AddHandler BtnNuevo.Click, Sub(sender As Object, e As EventArgs) Click_BotonFotos(sender, e)
                        BtnNuevo.Width = BtnCancelarFotos.Width
                        BtnNuevo.Height = BtnCancelarFotos.Height
                        BtnNuevo.Tag = cuantasFotos
                        BtnNuevo.Text = td.Value
                        BtnNuevo.Top = BtnTop
                        BtnNuevo.Left = BtnCancelarFotos.Left
                        BtnNuevo.BackColor = BtnCancelarFotos.BackColor
                        ' Each button adds its height plus 4 pixels to the running top, and the
                        ' panel grows to that height.
                        BtnTop = BtnTop + BtnNuevo.Height + 4
                        PanFotos.Height = BtnTop
                    Next
                    ' The cancel button sits below the last photo button, and 20 extra pixels are
                    ' left beneath it. With the running top at 112 and a 30-pixel cancel button,
                    ' the panel ends 162 pixels high.
                    BtnCancelarFotos.Top = BtnTop
                    BtnTop = BtnTop + BtnCancelarFotos.Height + 20
                    PanFotos.Height = BtnTop
                    PanFotos.BringToFront()
                End If
            End If

            '-----------------------------------------------------------------------------------------------------------
        Else
            ' New patient: no toolbar, title "Nuevo paciente", and both combos default to index 0,
            ' which Asignaciones saves as sex "M" and no mailing consent.
            ToolStrip1.Visible = False
            Me.Text = "Nuevo paciente"
            ComboBoxSexo.SelectedIndex = 0
            ComboBoxPublicidad.SelectedIndex = 0
            ButtonTablet.Visible = False

            ' El acceso a la tablet lo limito al Vertical correspondiente
            respVertical = pConfiguracion.Vertical("TABLET", False)
            ' The tablet button appears only when the "TABLET" vertical reads True; otherwise it
            ' stays hidden as set just above.
            If Not String.IsNullOrEmpty(respVertical) Then
                If CBool(respVertical) = True Then
                    ButtonTablet.Visible = True
                End If
            End If

            ' Prefills a new tutor with the minor's contact and address data taken from menor. The
            ' name, NIF and birth date fields are left blank.
            If Me.nuevoTutorDesdeFichaMenor Then
                Texdireccion.Text = menor.PacienteDireccion
                TexLocalidad.Text = menor.PacienteLocalidad
                TexCpostal.Text = menor.PacienteCpostal
                TexProvincia.Text = menor.PacienteProvincia
                TexTelefono.Text = menor.PacienteTelefono
                TexMovil.Text = menor.PacienteMovil
                TexCorreoE.Text = menor.PacienteCorreoE
                ComboBoxAseguradoras.SelectedValue = menor.PacienteAseguradoraId
                ComboBoxMedicos.SelectedValue = menor.PacienteMedicoId

                ' Same index mapping as PresentarDatos: False selects 0 and True selects 1.
                Select Case menor.PacienteCorreoConsentimiento
                    Case Is = False
                        ComboBoxPublicidad.SelectedIndex = 0
                    Case Is = True
                        ComboBoxPublicidad.SelectedIndex = 1
                End Select

                ComboBoxAseguradoras.SelectedValue = menor.PacienteAseguradoraId
                ComboBoxMedicos.SelectedValue = menor.PacienteMedicoId
            Else
                ' Otherwise only the name and phone values the opener preset are copied, and only
                ' when not empty, so missing values keep the boxes blank. Shown copies these same
                ' fields again without the emptiness check.
                If Not String.IsNullOrEmpty(ClasePaciente.EntidadPaciente.PacienteApellidos) Then TexApellidos.Text = ClasePaciente.EntidadPaciente.PacienteApellidos
                If Not String.IsNullOrEmpty(ClasePaciente.EntidadPaciente.PacienteNombre) Then TexNombre.Text = ClasePaciente.EntidadPaciente.PacienteNombre
                If Not String.IsNullOrEmpty(ClasePaciente.EntidadPaciente.PacienteTelefono) Then TexTelefono.Text = ClasePaciente.EntidadPaciente.PacienteTelefono
                If Not String.IsNullOrEmpty(ClasePaciente.EntidadPaciente.PacienteMovil) Then TexMovil.Text = ClasePaciente.EntidadPaciente.PacienteMovil
            End If


        End If

        ' Capture mode disables the toolbar and photo access even when they were made visible
        ' above.
        If ModoCaptura Then
            ToolStrip1.Enabled = False
            BtnFotos.Enabled = False
        End If

        PanelCC.Visible = False
        ' The accounting panel is shown only for an already saved patient and only when
        ' creaGestionPresente is on.
        If creaGestionPresente And Me.ClasePaciente.EntidadPaciente.PacienteCp > 0 Then
            PanelCC.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Reads the patient's DataRow through ClasePaciente, copies each column into EntidadPaciente
    ''' and then calls PresentarDatos. Returns False when no row comes back or when any conversion
    ''' throws; in the second case the error is shown and logged. Only TutorId is checked for
    ''' DBNull, so a DBNull in any other column makes its CStr, CInt, CDate or CBool raise, and the
    ''' whole load reports False.
    ''' </summary>
    Private Function CargarDatos() As Boolean

        ' Intento poblar la ficha
        Dim dr As DataRow = Me.ClasePaciente.ObtenerDatosPaciente

        If dr Is Nothing Then
            Return False
        Else
            Try
                Me.ClasePaciente.EntidadPaciente.PacienteCp = CInt(dr.Item("cp"))
                Me.ClasePaciente.EntidadPaciente.PacienteHc = CInt(dr.Item("HC"))
                Me.ClasePaciente.EntidadPaciente.PacienteNif = CStr(dr.Item("NIF"))
                Me.ClasePaciente.EntidadPaciente.PacienteNombre = CStr(dr.Item("Nombre"))
                Me.ClasePaciente.EntidadPaciente.PacienteApellidos = CStr(dr.Item("Apellidos"))
                Me.ClasePaciente.EntidadPaciente.PacienteDireccion = CStr(dr.Item("Direccion"))
                Me.ClasePaciente.EntidadPaciente.PacienteCpostal = CStr(dr.Item("CPostal"))
                Me.ClasePaciente.EntidadPaciente.PacienteLocalidad = CStr(dr.Item("Localidad"))
                Me.ClasePaciente.EntidadPaciente.PacienteProvincia = CStr(dr.Item("Provincia"))
                Me.ClasePaciente.EntidadPaciente.PacienteTelefono = CStr(dr.Item("Telefono"))
                Me.ClasePaciente.EntidadPaciente.PacienteCorreoE = CStr(dr.Item("CorreoE"))
                Me.ClasePaciente.EntidadPaciente.PacienteFechaN = CDate(dr.Item("FechaN"))
                Me.ClasePaciente.EntidadPaciente.PacienteProfesion = CStr(dr.Item("Profesion"))
                Me.ClasePaciente.EntidadPaciente.PacienteFultAct = CDate(dr.Item("F_Ult_Act"))
                Me.ClasePaciente.EntidadPaciente.PacienteNotas = CStr(dr.Item("Notas"))
                Me.ClasePaciente.EntidadPaciente.PacienteAleta1 = CStr(dr.Item("Alerta1"))
                Me.ClasePaciente.EntidadPaciente.PacienteAleta2 = CStr(dr.Item("Alerta2"))
                Me.ClasePaciente.EntidadPaciente.PacienteAleta3 = CStr(dr.Item("Alerta3"))
                Me.ClasePaciente.EntidadPaciente.PacienteAleta4 = CStr(dr.Item("Alerta4"))
                Me.ClasePaciente.EntidadPaciente.PacienteMovil = CStr(dr.Item("Movil"))
                Me.ClasePaciente.EntidadPaciente.PacienteSexo = CStr(dr.Item("Sexo"))
                Me.ClasePaciente.EntidadPaciente.PacienteCorreoConsentimiento = CBool(dr.Item("CorreoConsentimiento"))
                Me.ClasePaciente.EntidadPaciente.PacienteAseguradoraId = CInt(dr.Item("AseguradoraId"))
                Me.ClasePaciente.EntidadPaciente.PacienteMedicoId = CInt(dr.Item("MedicoId"))
                ' A DBNull TutorId leaves the entity's current tutor id unchanged rather than
                ' resetting it to 0.
                If Not IsDBNull(dr.Item("TutorId")) Then Me.ClasePaciente.EntidadPaciente.PacienteTutorId = CInt(dr.Item("TutorId"))
                Me.ClasePaciente.EntidadPaciente.PacienteCuentaId = CInt(dr.Item("CuentaId"))

                ' Muestro los datos en los distintos campos
                PresentarDatos()
                Return True
            Catch ex As Exception
                MsgBox("Error al asignar los datos del paciente", vbCritical)
                SalvarError("FormPaciente :: CargarDatos" & vbCrLf & ex.Message)
                Return False
            End Try
        End If

    End Function

    ''' <summary>
    ''' Runs after Load. For a new patient it copies any preset name, phones, insurer and doctor
    ''' into the controls, unless this form is for a new tutor, whose fields PreparaInterfaz already
    ''' filled from menor. For an existing patient whose load failed, it closes the form here.
    ''' </summary>
    Private Sub FrmPaciente_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        If ClasePaciente.EntidadPaciente.PacienteCp = 0 Then
            If Not nuevoTutorDesdeFichaMenor Then
                TexNombre.Text = ClasePaciente.EntidadPaciente.PacienteNombre
                TexApellidos.Text = ClasePaciente.EntidadPaciente.PacienteApellidos
                TexTelefono.Text = ClasePaciente.EntidadPaciente.PacienteTelefono
                TexMovil.Text = ClasePaciente.EntidadPaciente.PacienteMovil
                ComboBoxAseguradoras.SelectedValue = ClasePaciente.EntidadPaciente.PacienteAseguradoraId
                ComboBoxMedicos.SelectedValue = ClasePaciente.EntidadPaciente.PacienteMedicoId
            End If
        Else
            If ErrorAlCargarPaciente Then
                ' Algo ha fallado en la carga de datos. Cierro.
                Me.Close()
                Me.Dispose()
                Exit Sub
            Else
                Me.Text = $"Paciente: {ClasePaciente.EntidadPaciente.PacienteApellidos} {ClasePaciente.EntidadPaciente.PacienteNombre}"
            End If

        End If

        ' Restores the normal cursor, whatever cursor the form was shown with.
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Highlights the focused box with a fixed background colour and moves the caret after the
    ''' existing text, so typing appends rather than replacing a selection.
    ''' </summary>
    Private Sub CajaTextoObtenerFoco(sender As Object, e As EventArgs) Handles TexNIF.GotFocus, TexApellidos.GotFocus, Texdireccion.GotFocus, TexCpostal.GotFocus, TexLocalidad.GotFocus, TexProvincia.GotFocus, TexTelefono.GotFocus, TexMovil.GotFocus,
        TexAntecedentes.GotFocus, TexCorreoE.GotFocus, TexProfesion.GotFocus, TexNotas.GotFocus
        CajaTextoConFoco = CType(sender, TextBox)
        CajaTextoConFoco.BackColor = Color.FromArgb(255, 255, 128)
        CajaTextoConFoco.SelectionStart = CajaTextoConFoco.Text.Length + 1

    End Sub

    ''' <summary>
    ''' Empties the data boxes, resets TexApellidos.Tag to 0 and resets the birth-date picker.
    ''' </summary>
    Private Sub BorrarCajasTexto()
        TexHC.Text = ""
        TexNIF.Text = ""
        TexApellidos.Text = ""
        TexApellidos.Tag = 0
        Texdireccion.Text = ""
        TexCpostal.Text = ""
        TexLocalidad.Text = ""
        TexProvincia.Text = ""
        TexProfesion.Text = ""
        TexCorreoE.Text = ""
        TexTelefono.Text = ""
        TexMovil.Text = ""
        TexNotas.Text = ""
        TexAntecedentes.Text = ""
        DTPfechaN.Value = Now.ToShortTimeString

    End Sub

    ''' <summary>
    ''' Hides the PanCobrado panel.
    ''' </summary>
    Private Sub BtnAceptar_Click(sender As Object, e As EventArgs) Handles BtnAceptar.Click
        PanCobrado.Visible = False
    End Sub

    ''' <summary>
    ''' Restores the white background that CajaTextoObtenerFoco replaced.
    ''' </summary>
    Private Sub CajasTextoPerderFoco(sender As Object, e As EventArgs) Handles TexNIF.LostFocus, TexApellidos.LostFocus, Texdireccion.LostFocus, TexCpostal.LostFocus, TexLocalidad.LostFocus, TexProvincia.LostFocus, TexTelefono.LostFocus, TexMovil.LostFocus,
       TexAntecedentes.LostFocus, TexCorreoE.LostFocus, TexProfesion.LostFocus, TexNotas.LostFocus
        CajaTextoConFoco = CType(sender, TextBox)
        CajaTextoConFoco.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Any text change marks the form dirty, including changes made in code. Paths that fill boxes
    ''' without it counting as an edit, such as PresentarDatos and ActualizaAlerta1, clear
    ''' HayCambios afterwards. Choosing a tutor also counts, through TextBoxTutor.
    ''' </summary>
    Private Sub CajasTexto_TextChanged(sender As Object, e As EventArgs) Handles TexApellidos.TextChanged,
        TexNotas.TextChanged, TexNIF.TextChanged, TexNombre.TextChanged, TexTelefono.TextChanged, TexMovil.TextChanged,
        TexCorreoE.TextChanged, TexAntecedentes.TextChanged, TexProvincia.TextChanged, TexCpostal.TextChanged,
        TexProfesion.TextChanged, TexHC.TextChanged, TexLocalidad.TextChanged, Texdireccion.TextChanged, TextBoxAlerta1.TextChanged, TextBoxTutor.TextChanged
        HayCambios = True
    End Sub


    ''' <summary>
    ''' Reloads the record from the store and presents it again, discarding on-screen edits;
    ''' PresentarDatos then clears HayCambios.
    ''' </summary>
    Private Sub BtnDeshacer_Click(sender As Object, e As EventArgs)
        CargarDatos()
    End Sub


    ''' <summary>
    ''' Opens FormImagenes for this patient, using the clicked button's Tag as the table and its
    ''' Text as the description. The specialty arguments stay 0 and "" for the photo buttons and are
    ''' filled in by BtnImagenesDerma_Click. The photo panel is hidden once the window is shown.
    ''' </summary>
    Private Sub Click_BotonFotos(sender As Object, e As EventArgs, Optional ByVal especialidadId As Integer = 0, Optional ByVal especialidad As String = "")
        Dim boton As Button = CType(sender, Button)
        Me.Cursor = Cursors.WaitCursor

        Dim formNuevo As New FormImagenes With {
            .Lado = "",
            .pacienteCp = ClasePaciente.EntidadPaciente.PacienteCp,
            .pacienteNombre = ClasePaciente.EntidadPaciente.PacienteApellidos & ", " & ClasePaciente.EntidadPaciente.PacienteNombre,
            .TABLA = CStr(boton.Tag),
            .TablaDescripcion = boton.Text,
            .especialidadId = especialidadId,
            .especialidad = especialidad
        }
        formNuevo.Show()
        formNuevo.BringToFront()

        PanFotos.Visible = False
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub BtnCancelarFotos_Click(sender As Object, e As EventArgs) Handles BtnCancelarFotos.Click
        PanFotos.Visible = False
    End Sub

    ''' <summary>
    ''' Clearing HayCambios first makes FormClosing skip its prompts, so this button discards
    ''' unsaved edits without asking.
    ''' </summary>
    Private Sub ButtonCancelar_Click(sender As Object, e As EventArgs) Handles ButtonCancelar.Click
        HayCambios = False
        Me.Close()
    End Sub


    ''' <summary>
    ''' Hides the status message when the timer fires and stops the timer, so it fires once per
    ''' message.
    ''' </summary>
    Private Sub TimerMensajin_Tick(sender As Object, e As EventArgs) Handles TimerMensajin.Tick
        LabelMensajin.Text = ""
        LabelMensajin.Visible = False
        TimerMensajin.Enabled = False
    End Sub

    ''' <summary>
    ''' The result is ignored here; a failed save leaves its reason in the status label.
    ''' </summary>
    Private Sub ButtonGrabar_Click(sender As Object, e As EventArgs) Handles ButtonGrabar.Click
        ProcedeGrabarFicha()
    End Sub

    ''' <summary>
    ''' Returns True when there was nothing to save or the save succeeded, and False when validation
    ''' or the insert or update failed; FormClosing cancels the close only on False. The function
    ''' name doubles as the return variable. It is preset to False, so any path that ends without
    ''' success reports failure.
    ''' </summary>
    Private Function ProcedeGrabarFicha() As Boolean

        ' With no pending changes, the form is closed and success is reported; the single-line If
        ' applies to both statements.
        If HayCambios = False Then Me.Close() : Return True

        Me.Cursor = Cursors.WaitCursor

        ProcedeGrabarFicha = False

        ' Si no es correcta la comprobación de licencia de uso salgo sin permitir la grabación
        If RegistradoOK = False Then
            ' When the registration check fails, the save is skipped, HayCambios is cleared and
            ' True is returned, so a close started from FormClosing goes ahead without writing.
            If Not ComprobarLicenciaUso() Then
                HayCambios = False
                Me.Cursor = Cursors.Default
                Return True
            End If
        End If
        ' ---------------------------------------

        If Comprobaciones() Then
            ' Asignaciones runs only after Comprobaciones passes, so the entity never takes values
            ' the checks rejected.
            Asignaciones()
            ' PacienteCp 0 means insert; any other value updates the existing record.
            If ClasePaciente.EntidadPaciente.PacienteCp = 0 Then
                If Me.ClasePaciente.InsertarPaciente Then

                    If creaGestionPresente Then
                        ' Hay que crearle la cuenta contable
                        Dim creacion As String = Me.ClasePaciente.CrearCuentaContable()
                        If creacion = "OK" Then
                            LabelCC.Text = Me.ClasePaciente.EntidadPaciente.PacienteCuentaId.ToString
                        Else
                            ' Mensaje de error al intentar crear la cuenta contable
                            Mensajin(creacion)
                        End If
                    End If

                    ' The success flags are set before the close or refresh, so FormClosing sees
                    ' HayCambios False and does not prompt again.
                    SeGrabo = True
                    HayCambios = False
                    ProcedeGrabarFicha = True
                    If ModoCaptura Then
                        ' Cierro el form ya que ha grabado.
                        Me.Close()
                    Else
                        Mensajin("GRABACIÓN OK", False)
                        ' Running PreparaInterfaz again switches the window to the
                        ' existing-patient layout and reloads the record. ActualizarGridPacientes
                        ' then refreshes any open patient list.
                        PreparaInterfaz()
                        ActualizarGridPacientes()
                    End If
                End If
            Else
                ' Update path: the same success bookkeeping as the insert, without account
                ' creation or rebuilding the interface.
                If Me.ClasePaciente.ActualizarPaciente Then
                    SeGrabo = True
                    HayCambios = False
                    ProcedeGrabarFicha = True
                    If ModoCaptura Then
                        ' Cierro el form ya que ha grabado.
                        Me.Close()
                    Else ' Utilizo mensajín para informar al usuario.
                        Mensajin("GRABACIÓN OK", False)
                        ActualizarGridPacientes()
                    End If
                End If

            End If
        End If
        Me.Cursor = Cursors.Default

    End Function

    ''' <summary>
    ''' Finds the first open MDI child of type FormPacientes and asks it to reload; with none open,
    ''' nothing happens. A FormPacientes instance is created only to obtain the type for the
    ''' comparison. Failures are shown and logged rather than passed on, so ProcedeGrabarFicha keeps
    ''' its success result.
    ''' </summary>
    Private Sub ActualizarGridPacientes()
        ' Actualiza el grid de la ventana de pacientes.
        Try
            Dim ventanaPacientes As New FormPacientes
            Dim pac As FormPacientes = CType(FormMain.MdiChildren.FirstOrDefault(Function(x) x.GetType = ventanaPacientes.GetType), FormPacientes)
            If Not pac Is Nothing Then pac.ActualizarDatos()

        Catch ex As Exception
            MsgBox("Error al intentar actualizar los datos de la ventana de consulta de pacientes", vbCritical)
            SalvarError("FormPaciente :: ActualizarGridPacientes" & vbCrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Shows a status message that hides itself on the next TimerMensajin tick. Color True, the
    ''' default, paints it Tomato for errors; False paints it GreenYellow for confirmations. Calls
    ''' from other threads are marshalled to the UI thread through delMensajin.
    ''' </summary>
    Public Sub Mensajin(ByVal Mensaje As String, Optional ByVal Color As Boolean = True)
        If LabelMensajin.InvokeRequired Then
            ' Aquí llamo al delegado.
            Dim d As New delMensajin(AddressOf Mensajin)
            Me.Invoke(d, New Object() {Mensaje, Color})
        Else
            ' Disabling before re-enabling restarts the timer, so a new message gets a full
            ' interval even if an earlier one was still showing.
            TimerMensajin.Enabled = False
            LabelMensajin.Text = Mensaje
            If Color Then
                LabelMensajin.ForeColor = System.Drawing.Color.Tomato
            Else
                LabelMensajin.ForeColor = System.Drawing.Color.GreenYellow
            End If

            LabelMensajin.Visible = True
            TimerMensajin.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Validates the on-screen values before Asignaciones copies them, stopping at the first failed
    ''' rule with a red status message and False. The order is: NIF presence and uniqueness, e-mail
    ''' format, name, surname, birth date (through TexEdad), minor without tutor, history number
    ''' when usoHC is on, and at least one phone.
    ''' </summary>
    Private Function Comprobaciones() As Boolean

        Comprobaciones = False

        ' El DNI siempre que tenga valor  debe ser comprobado.
        ' El DNI cuando se requiera de obligatorio se comprueba que tenga valor
        ' Cuando NO sea obligatorio, igual no se ha tecleado DNI... No se comprueba.
        Dim CompruebeDNI As Boolean = False
        ' Example: with dniObligatorio off and a NIF of only spaces, trimming leaves length 0, so
        ' no uniqueness lookup runs; a non-blank NIF is looked up whether or not it is obligatory.
        If ModuleLanteVia.dniObligatorio Then
            ' Si no hay valor es que se ha omitido dato y salgo.
            If Trim(TexNIF.Text).Length = 0 Then
                Mensajin("ERROR. COMPROBAR DNI PACIENTE")
                Return False
            Else
                ' Si que hay valor, como es obligatorio, debe comprobar que es único.
                CompruebeDNI = True
            End If
        Else
            ' No era obligatorio, pero si que hay datos, debe validarse que es único.
            If Trim(TexNIF.Text).Length > 0 Then CompruebeDNI = True


        End If

        If CompruebeDNI Then
            ' El DNI debe ser único
            Dim dniExiste As Boolean = False
            ' A new patient passes -1 as the record to exclude and an existing one passes its own
            ' PacienteCp, so the patient's own stored NIF is not counted. Here a True result means
            ' another patient already has the NIF.
            If Me.ClasePaciente.EntidadPaciente.PacienteCp = 0 Then
                dniExiste = ClasePaciente.ComprobarPacienteUnicoPorDNI(TexNIF.Text, -1)
            Else
                dniExiste = ClasePaciente.ComprobarPacienteUnicoPorDNI(TexNIF.Text, ClasePaciente.EntidadPaciente.PacienteCp)
            End If
            If dniExiste Then
                Mensajin("YA EXISTE UN PACIENTE CON EL MISMO NÚMERO DE IDENTIDAD")
                Exit Function
            End If
        End If

        ' Compruebo que haya correo electrónico Válido
        If Trim(TexCorreoE.Text).Length > 0 Then
            ' E-mail is optional, but a non-blank address must pass ValidateEmail.
            If Not ValidateEmail(TexCorreoE.Text) Then
                Mensajin("ERROR. COMPROBAR CORREO ELECTRÓNICO")
                Exit Function
            End If
        End If
        ' Compruebo que haya Nombre y Apellidos y su edad, es decia, que haya fecha de nacimiento.
        If Trim(TexNombre.Text).Length = 0 Then
            Mensajin("ERROR. COMPROBAR NOMBRE PACIENTE")
            Exit Function
        End If
        If Trim(TexApellidos.Text).Length = 0 Then
            Mensajin("ERROR. COMPROBAR APELLIDOS PACIENTE")
            Exit Function
        End If
        ' TexEdad is filled by DTPfechaN_ValueChanged, so an empty box means the picker's value
        ' has not changed since the form opened.
        If TexEdad.TextLength = 0 Then
            Mensajin("ERROR. COMPROBAR FECHA NACIMIENTO")
            Exit Function
        End If

        ' Se permiten pacientes con Historia Clinica a cero (HC = 0). Cuando es así pues  no hay que comprobar si ya existe 
        ' Cuando es distinto de cero hay que buscar si ya existe y si es así advertir para que no se grabe.

        PacienteMenor = False
        ' Age and PacienteMenor are recomputed from the picker here rather than reusing earlier
        ' values.
        edad = ModuleLanteVia.CalculaEdad(Me.DTPfechaN.Value)

        '--------- Menor de edad, atendido por tutor------
        If edad < 18 Then
            PacienteMenor = True
            ' A minor with TutorId 0 needs an explicit Yes to continue; a minor with a tutor
            ' passes silently.
            If Me.ClasePaciente.EntidadPaciente.PacienteTutorId = 0 Then
                If MessageBox.Show("El paciente es menor de edad y no tiene un tutor asignado" & vbCrLf &
                                   "¿Desea continuar de todas formas?", "Menor sin tutor", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                    Exit Function
                End If
            End If
        End If

        ' --- Sólo si usoHC está activo se realizarán comprobaciones sobre esta especialidad --
        If usoHC Then

            ' With usoHC on, the history number is required and must be numeric. A value of 0 is
            ' accepted and skips the uniqueness lookup; any positive value must not belong to
            ' another patient.
            If TexHC.Text.Trim().Length = 0 Then
                Mensajin("ERROR. COMPROBAR NÚMERO DE HISTORIA CLÍNICA")
                Exit Function
            Else
                If Not IsNumeric(TexHC.Text) Then
                    Mensajin("ERROR. EL IDENTIFICADOR DE LA HISTORIA CLÍNICA NO ES NUMÉRICO")
                    Exit Function
                End If

                If CInt(TexHC.Text) > 0 Then
                    Dim HCUnico As Boolean = False
                    If Me.ClasePaciente.EntidadPaciente.PacienteCp = 0 Then
                        ' Same exclusion rule as the NIF lookup, but here True means unique, so
                        ' the test below is negated.
                        HCUnico = ClasePaciente.ComprobarNumeroHistoriaClinicaUnico(TexHC.Text, -1)
                    Else
                        HCUnico = ClasePaciente.ComprobarNumeroHistoriaClinicaUnico(TexHC.Text, Me.ClasePaciente.EntidadPaciente.PacienteCp)
                    End If
                    If Not HCUnico Then
                        Mensajin("YA EXISTE UN PACIENTE CON EL MISMO NÚMERO DE HISTORIA CLÍNICA")
                        Exit Function
                    End If
                End If
            End If
        End If
        ' --- FIN Sólo si usoHC está activo se realizarán comprobaciones sobre esta especialidad --

        If Trim(TexMovil.Text).Length = 0 Then
            ' At least one phone is required: an empty mobile is accepted only when the landline
            ' is filled.
            If Trim(TexTelefono.Text).Length = 0 Then
                Mensajin("ERROR. COMPROBAR TELÉFONOS")
                Exit Function
            End If
        End If

        ' Reached only when all the rules above passed.
        Comprobaciones = True

    End Function

    ''' <summary>
    ''' Clicking the message dismisses it early and stops the timer.
    ''' </summary>
    Private Sub LabelMensajin_Click(sender As Object, e As EventArgs) Handles LabelMensajin.Click
        LabelMensajin.Text = ""
        LabelMensajin.Visible = False
        TimerMensajin.Enabled = False
    End Sub

    ''' <summary>
    ''' Copies the controls into EntidadPaciente before the insert or update. Names, NIF, address,
    ''' locality, province, profession and notes are upper-cased; postal code, phones, e-mail and
    ''' the first alert are stored as typed.
    ''' </summary>
    Private Sub Asignaciones()

        If usoHC Then
            ' TexHC text is converted implicitly to the numeric field; when usoHC is on,
            ' Comprobaciones has already required it to be numeric.
            Me.ClasePaciente.EntidadPaciente.PacienteHc = TexHC.Text
        Else
            Me.ClasePaciente.EntidadPaciente.PacienteHc = 0
        End If

        Me.ClasePaciente.EntidadPaciente.PacienteNif = UCase(TexNIF.Text)
        Me.ClasePaciente.EntidadPaciente.PacienteNombre = UCase(TexNombre.Text)
        Me.ClasePaciente.EntidadPaciente.PacienteApellidos = UCase(TexApellidos.Text)
        ' Going through ToShortDateString drops the picker's time of day, so only the date is
        ' stored.
        Me.ClasePaciente.EntidadPaciente.PacienteFechaN = CDate(DTPfechaN.Value.ToShortDateString)

        ' Index 0 stores "M" and any other index stores "H", matching PresentarDatos.
        If ComboBoxSexo.SelectedIndex = 0 Then
            Me.ClasePaciente.EntidadPaciente.PacienteSexo = "M"
        Else
            Me.ClasePaciente.EntidadPaciente.PacienteSexo = "H" ' Varon/Hombre
        End If

        Me.ClasePaciente.EntidadPaciente.PacienteDireccion = UCase(Texdireccion.Text)
        Me.ClasePaciente.EntidadPaciente.PacienteLocalidad = UCase(TexLocalidad.Text)
        Me.ClasePaciente.EntidadPaciente.PacienteCpostal = TexCpostal.Text
        Me.ClasePaciente.EntidadPaciente.PacienteProvincia = UCase(TexProvincia.Text)
        Me.ClasePaciente.EntidadPaciente.PacienteTelefono = TexTelefono.Text
        Me.ClasePaciente.EntidadPaciente.PacienteMovil = TexMovil.Text
        Me.ClasePaciente.EntidadPaciente.PacienteCorreoE = TexCorreoE.Text
        ' With no e-mail, consent is forced to False whatever the combo shows; a blank address
        ' with index 1 selected still saves False.
        If Me.ClasePaciente.EntidadPaciente.PacienteCorreoE.Length = 0 Then
            Me.ClasePaciente.EntidadPaciente.PacienteCorreoConsentimiento = False
        Else
            If ComboBoxPublicidad.SelectedIndex = 0 Then
                Me.ClasePaciente.EntidadPaciente.PacienteCorreoConsentimiento = False ' No quiere publicidad
            Else
                Me.ClasePaciente.EntidadPaciente.PacienteCorreoConsentimiento = True ' Si quiere publicidad
            End If
        End If
        Me.ClasePaciente.EntidadPaciente.PacienteProfesion = UCase(TexProfesion.Text)
        Me.ClasePaciente.EntidadPaciente.PacienteNotas = UCase(TexNotas.Text)

        ' The combo items are the dictionary's KeyValuePair entries exposed through the
        ' BindingSource, so casting SelectedItem back gives the id in Key.
        Dim aseguradora = Me.ComboBoxAseguradoras.SelectedItem
        ' Aquí recupero la aseguradora: cast del object a la key/value del diccionario
        Dim DevaseguradoraSeleccionada = CType(aseguradora, KeyValuePair(Of Integer, String))
        ' Establezco el aseguradora Id
        Me.ClasePaciente.EntidadPaciente.PacienteAseguradoraId = DevaseguradoraSeleccionada.Key

        ' Aquí recupero el médico: cast del object a la key/value del diccionario
        Dim medico = Me.ComboBoxMedicos.SelectedItem
        Dim DeMedicoSeleccionado = CType(medico, KeyValuePair(Of Integer, String))
        ' Establezco el médico Id
        Me.ClasePaciente.EntidadPaciente.PacienteMedicoId = DeMedicoSeleccionado.Key
        ' Only the first alert is edited here; alerts 2 to 4 keep what CargarDatos loaded.
        Me.ClasePaciente.EntidadPaciente.PacienteAleta1 = TextBoxAlerta1.Text
    End Sub

    ''' <summary>
    ''' Stops the tablet timer and puts the button back to its idle text, which makes
    ''' ButtonTablet_Paint draw a red dot. It can be called from another thread through
    ''' delPararRecepcionFiliacion.
    ''' </summary>
    Public Sub pararRecepcionfiliacion()
        If ButtonTablet.InvokeRequired Then
            Dim d As New delPararRecepcionFiliacion(AddressOf pararRecepcionfiliacion)
            Me.Invoke(d)
        Else
            TimerConexionTablet.Enabled = False
            ButtonTablet.Text = "Obtener desde tablet"
        End If
    End Sub

    ''' <summary>
    ''' SelectionChangeCommitted fires only for user selections, so the combo values set in
    ''' PresentarDatos and PreparaInterfaz do not mark the form dirty.
    ''' </summary>
    Private Sub ComboBoxSexo_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboBoxSexo.SelectionChangeCommitted
        HayCambios = True
    End Sub

    Private Sub ComboBoxPublicidad_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboBoxPublicidad.SelectionChangeCommitted
        HayCambios = True
    End Sub

    ''' <summary>
    ''' Draws a 10-pixel status dot at (8,8) on the button: red while the text is the idle "Obtener
    ''' desde tablet", green for any other text.
    ''' </summary>
    Private Sub ButtonTablet_Paint(sender As Object, e As PaintEventArgs) Handles ButtonTablet.Paint
        If ButtonTablet.Text = "Obtener desde tablet" Then
            e.Graphics.FillEllipse(Brushes.Red, 8, 8, 10, 10)
            e.Graphics.DrawEllipse(Pens.Red, 8, 8, 10, 10)
        Else
            e.Graphics.FillEllipse(Brushes.Green, 8, 8, 10, 10)
            e.Graphics.DrawEllipse(Pens.Green, 8, 8, 10, 10)
        End If

    End Sub

    ''' <summary>
    ''' Maps the toolbar button's Tag to a window name, title and table for FormATS; table names
    ''' containing spaces are bracketed. If an MDI child with that name is already open, it is
    ''' restored and raised instead of creating another. An unknown Tag leaves Nombre empty and
    ''' opens nothing.
    ''' </summary>
    Private Sub Click_Tratamiento(sender As Object, e As EventArgs)
        Dim TSB As ToolStripButton = CType(sender, ToolStripButton)
        Dim Nombre As String = ""
        Dim CampoClave As String = "cp"
        Dim Titulo As String = ""
        Dim NombreTabla As String = ""
        Me.Cursor = Cursors.WaitCursor

        Select Case CStr(TSB.Tag)
            Case "T_ATS"
                Nombre = "FormEnfermeria" & Me.ClasePaciente.EntidadPaciente.PacienteCp.ToString
                Titulo = "Enfermería"
                NombreTabla = "T_ATS"
            Case "T_ESTETICA"
                ' Example: Tag "T_ESTETICA" for PacienteCp 57 gives the window name
                ' "FormEstetica57".
                Nombre = "FormEstetica" & Me.ClasePaciente.EntidadPaciente.PacienteCp.ToString
                Titulo = "Estética"
                NombreTabla = "T_ESTETICA"
            Case "T_ALEJANDRITA"
                Nombre = "FormAlejandrita" & Me.ClasePaciente.EntidadPaciente.PacienteCp.ToString
                Titulo = "Alejandrita"
                NombreTabla = "[T_LASER ALEJANDRITA]"
            Case "T_NEODIMIO"
                Nombre = "FormNeodimio" & Me.ClasePaciente.EntidadPaciente.PacienteCp.ToString
                Titulo = "Neodimio"
                NombreTabla = "[T_LASER NEODIMIO]"

        End Select

        If Not String.IsNullOrEmpty(Nombre) Then
            For Each f As Form In FormMain.MdiChildren
                If f.Name = Nombre Then
                    f.WindowState = FormWindowState.Normal
                    f.BringToFront()
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
            Next

            ' Si no está, se crea
            Dim F2 As New FormATS With {
                .Name = Nombre,
                .Paciente = ClasePaciente.EntidadPaciente.PacienteApellidos & " " & ClasePaciente.EntidadPaciente.PacienteNombre,
                .pacienteId = ClasePaciente.EntidadPaciente.PacienteCp,
                .NombreTabla = NombreTabla,
                .CampoClave = CampoClave,
                .Titulo = Titulo,
                .MdiParent = FormMain
            }
            F2.Show()
        End If

        Me.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Moves the photo panel to the top-right corner: Left is the form width minus the panel width,
    ''' for example 900 - 200 = 700.
    ''' </summary>
    Private Sub BtnFotos_Click(sender As Object, e As EventArgs) Handles BtnFotos.Click
        PanFotos.Top = 0
        PanFotos.Left = Me.Width - PanFotos.Width
        PanFotos.Visible = True
    End Sub

    ''' <summary>
    ''' Lets other windows push a new first alert into this form. HayCambios is cleared after the
    ''' TextChanged handler has set it, so an alert updated from outside does not trigger a save
    ''' prompt on close.
    ''' </summary>
    Public Sub ActualizaAlerta1(ByVal alerta1 As String)
        TextBoxAlerta1.Text = alerta1
        HayCambios = False ' Para evitar que salten las advertencias de cambios pendientes de guardar
    End Sub

    ''' <summary>
    ''' Selecciono las imágenes para las especialidades del Médico.
    ''' Ahora sólo habrá una.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub BtnImagenesDerma_Click(sender As Object, e As EventArgs) Handles BtnImagenesDerma.Click

        ' With exactly one specialty row, its Id and Descripcion go straight to Click_BotonFotos.
        ' Otherwise the user picks one in FormSeleccionador, and leaving without a choice
        ' (seleccionadoId 0) opens nothing.
        If ModuleLanteVia.DScomun.Tables("Especialidades").Rows.Count = 1 Then
            Click_BotonFotos(sender, e,
                             ModuleLanteVia.DScomun.Tables("Especialidades").Rows(0)("Id"),
                             ModuleLanteVia.DScomun.Tables("Especialidades").Rows(0)("Descripcion").ToString)
        Else
            Dim especialidadId As Integer = 0
            Dim especialidad As String = ""

            Dim FS As New FormSeleccionador
            FS.queQuiero = "ESPECIALIDADES"
            FS.campo = "Descripcion"
            FS.campoId = "Id"
            FS.ShowDialog()

            If FS.seleccionadoId > 0 Then
                especialidad = FS.seleccionado
                especialidadId = FS.seleccionadoId
                Click_BotonFotos(sender, e, especialidadId, especialidad)
            End If
            FS.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Seleccionamos un tutor para el menor.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ButtonSeleccionarTutor_Click(sender As Object, e As EventArgs) Handles ButtonSeleccionarTutor.Click
        SeleccionarTutor()
    End Sub

    ''' <summary>
    ''' Opens FormPacientes modally as a picker and stores the chosen patient as the tutor. For a
    ''' minor it also hands over the contact, address, consent, insurer and doctor values in menor,
    ''' with nuevoTutorDesdeFichaMenor set.
    ''' </summary>
    Private Sub SeleccionarTutor()
        Dim F As New FormPacientes
        If Me.PacienteMenor Then
            ' Podemos seleccionar un tutor o crear un paciente cuyos datos no cambiamos.
            ' Pero del menor tenemos que quedarnos con ellos porque, si es alguien nuevo. 
            F.nuevoTutorDesdeFichaMenor = True
            ' Nos llevamos sus datos. Cuando los de la izquierda sean vacios, los estamos cubriendo. 
            ' Si no están vacios, los usaremos para inicializar la ficha del Tutor.
            F.menor = New ClassEntidadPaciente

            With F.menor
                .PacienteDireccion = Texdireccion.Text
                .PacienteLocalidad = TexLocalidad.Text
                .PacienteCpostal = TexCpostal.Text
                .PacienteProvincia = TexProvincia.Text
                .PacienteTelefono = TexTelefono.Text
                .PacienteMovil = TexMovil.Text
                .PacienteCorreoE = TexCorreoE.Text
                ' Same index mapping as elsewhere: index 0 means no consent.
                If ComboBoxPublicidad.SelectedIndex = 0 Then
                    .PacienteCorreoConsentimiento = False
                Else
                    .PacienteCorreoConsentimiento = True
                End If

                ' Recuperamos la aseguradora
                Dim aseguradora = Me.ComboBoxAseguradoras.SelectedItem
                Dim DevaseguradoraSeleccionada = CType(aseguradora, KeyValuePair(Of Integer, String))
                .PacienteAseguradoraId = DevaseguradoraSeleccionada.Key

                ' Aquí recupero el médico: cast del object a la key/value del diccionario
                Dim medico = Me.ComboBoxMedicos.SelectedItem
                Dim DeMedicoSeleccionado = CType(medico, KeyValuePair(Of Integer, String))

                .PacienteMedicoId = DeMedicoSeleccionado.Key

            End With

        End If

        F.modoCaptura = True
        F.StartPosition = FormStartPosition.CenterScreen
        F.ShowDialog()

        ' Closing the picker with no selection leaves the tutor unchanged. Setting TextBoxTutor
        ' fires TextChanged, which marks the form dirty so the new TutorId gets saved or prompted
        ' on close.
        If Not F.ePacienteSeleccionado Is Nothing Then
            ClasePaciente.EntidadPaciente.PacienteTutorId = F.ePacienteSeleccionado.PacienteCp
            TextBoxTutor.Text = F.ePacienteSeleccionado.PacienteApellidos & ", " & F.ePacienteSeleccionado.PacienteNombre
            ' En este punto está seleccionado el Tutor. 
        End If
        F.Dispose()
    End Sub

    ''' <summary>
    ''' Clicking the tutor box opens the same picker as the select button.
    ''' </summary>
    Private Sub TextBoxTutor_Click(sender As Object, e As EventArgs) Handles TextBoxTutor.Click
        SeleccionarTutor()
    End Sub

    ''' <summary>
    ''' One window per patient: an open "Antecedentes&lt;PacienteCp&gt;" child is restored and
    ''' raised; otherwise a new FormAntecedentes is created with that name and the current age.
    ''' </summary>
    Private Sub TsbAntecedentes_Click(sender As Object, e As EventArgs) Handles TsbAntecedentes.Click
        Me.Cursor = Cursors.WaitCursor

        For Each f As Form In FormMain.MdiChildren
            If f.Name = $"Antecedentes{ClasePaciente.EntidadPaciente.PacienteCp}" Then
                f.WindowState = FormWindowState.Normal
                f.BringToFront()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Next

        Dim F2 As New FormAntecedentes With {
            .Name = $"Antecedentes{ClasePaciente.EntidadPaciente.PacienteCp}",
            .pacienteId = ClasePaciente.EntidadPaciente.PacienteCp,
            .pacienteNombre = ClasePaciente.EntidadPaciente.PacienteNombre & " " & ClasePaciente.EntidadPaciente.PacienteApellidos,
            .pacienteEdad = edad.ToString,
            .MdiParent = FormMain
        }
        F2.Show()

        Me.Cursor = Cursors.Default

    End Sub


    ''' <summary>
    ''' Opens a modal prescription form with the stored name, NIF and birth year, and sets
    ''' noGuardarEnHC to True.
    ''' </summary>
    Private Sub TsbReceta_Click(sender As Object, e As EventArgs) Handles TsbReceta.Click
        Dim F As New FormReceta
        F.pacienteNombre = ClasePaciente.EntidadPaciente.PacienteApellidos + " " + ClasePaciente.EntidadPaciente.PacienteNombre
        F.pacienteDni = ClasePaciente.EntidadPaciente.PacienteNif
        F.pacienteAnyoNacimiento = Year(ClasePaciente.EntidadPaciente.PacienteFechaN).ToString
        F.noGuardarEnHC = True
        F.ShowDialog()

        F.Dispose()

    End Sub

    ''' <summary>
    ''' Same reuse-by-name pattern, keyed "FormGD&lt;PacienteCp&gt;".
    ''' </summary>
    Private Sub TsbDocumentos_Click(sender As Object, e As EventArgs) Handles TsbDocumentos.Click
        Me.Cursor = Cursors.WaitCursor

        For Each f As Form In FormMain.MdiChildren
            If f.Name = "FormGD" & Me.ClasePaciente.EntidadPaciente.PacienteCp.ToString Then
                f.WindowState = FormWindowState.Normal
                f.BringToFront()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Next

        Dim f2 As New FormGestionDocumental With {
            .Name = "FormGD" & Me.ClasePaciente.EntidadPaciente.PacienteCp.ToString,
            .pacienteId = Me.ClasePaciente.EntidadPaciente.PacienteCp,
            .pacienteNombre = ClasePaciente.EntidadPaciente.PacienteApellidos & " " & ClasePaciente.EntidadPaciente.PacienteNombre,
            .MdiParent = FormMain
        }
        f2.Show()

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Name, NIF, age and sex come from the controls rather than the entity, so unsaved edits are
    ''' used; the tutor id comes from the entity.
    ''' </summary>
    Private Sub TsbConsentimientosTxt_Click(sender As Object, e As EventArgs) Handles TsbConsentimientosTxt.Click
        Dim formNuevo As New FormGenerarConsentimientoTxt With {
            .pacienteNombre = TexNombre.Text & " " & TexApellidos.Text,
            .pacienteNIF = TexNIF.Text,
            .pacienteEdad = TexEdad.Text,
            .pacienteSexo = ComboBoxSexo.Text,
            .tutorId = Me.ClasePaciente.EntidadPaciente.PacienteTutorId,
            .MdiParent = FormMain
        }
        formNuevo.Show()
    End Sub

    ''' <summary>
    ''' With historiaClinicaUnica on, opens or reuses one FormHCU per patient named
    ''' "FormHC&lt;PacienteCp&gt;" and passes alerts 1 to 4 in a Hashtable keyed 1 to 4. Otherwise
    ''' it looks up the user's specialty and opens one FormProcesos per specialty and patient.
    ''' </summary>
    Private Sub TsbProcesos_Click(sender As Object, e As EventArgs) Handles TsbProcesos.Click
        ' WEBAPI 
        If historiaClinicaUnica Then
            ' Historia Clìnica Única.
            Me.Cursor = Cursors.WaitCursor
            For Each frm As Form In FormMain.MdiChildren
                If frm.Name = "FormHC" & ClasePaciente.EntidadPaciente.PacienteCp.ToString Then
                    frm.WindowState = FormWindowState.Normal
                    frm.BringToFront()
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
            Next

            Dim frmHC As New FormHCU With {
                .Name = "FormHC" & ClasePaciente.EntidadPaciente.PacienteCp.ToString,
                .pacienteCp = ClasePaciente.EntidadPaciente.PacienteCp,
                .pacienteNombre = ClasePaciente.EntidadPaciente.PacienteApellidos & " " & ClasePaciente.EntidadPaciente.PacienteNombre,
                .pacienteEdad = edad.ToString,
                .pacienteDni = ClasePaciente.EntidadPaciente.PacienteNif,
                .pacienteAnyoNacimiento = ClasePaciente.EntidadPaciente.PacienteFechaN.Year.ToString
            }
            ' WEBAPI
            Dim Alertas As New Hashtable
            Alertas.Add(1, ClasePaciente.EntidadPaciente.PacienteAleta1)
            Alertas.Add(2, ClasePaciente.EntidadPaciente.PacienteAleta2)
            Alertas.Add(3, ClasePaciente.EntidadPaciente.PacienteAleta3)
            Alertas.Add(4, ClasePaciente.EntidadPaciente.PacienteAleta4)
            frmHC.pacienteAlertas = Alertas

            frmHC.MdiParent = FormMain
            frmHC.Show()
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        ' Pacientes según sus especialidades.

        Dim nId As Integer = 0
        Dim nTexto As String = ""
        Dim row As DataRow

        Me.Cursor = Cursors.WaitCursor
        Try
            ' Rows.Find searches by the Especialidades table's primary key, so that table needs a
            ' key on the id. When no row matches, the method stops with a message.
            nId = UsuarioApp.EspecialidadId
            ' Busco el texto en los datos comunes
            row = DScomun.Tables("Especialidades").Rows.Find(nId)
            If row Is Nothing Then
                Me.Cursor = Cursors.Default
                MsgBox("No se ha podido obtener la especialidad del médico", vbCritical)
                Exit Sub
            End If

            nTexto = row.Item("Descripcion")

        Catch ex As Exception
            MsgBox("Error al obtener la especialidad del médico", vbCritical)
            SalvarError("FormPaciente->TsbProcesos_Click" & vbCrLf & ex.Message)
        End Try

        ' The window name joins specialty id and patient; specialty 3 and PacienteCp 120 give
        ' "3FormProcesos120", so each specialty has its own window for the same patient.
        If nId > 0 Then
            For Each frm As Form In FormMain.MdiChildren
                If frm.Name = nId.ToString & "FormProcesos" & ClasePaciente.EntidadPaciente.PacienteCp.ToString Then
                    frm.WindowState = FormWindowState.Normal
                    frm.BringToFront()
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
            Next

            Dim F2 As New FormProcesos With {
                .especialidadId = nId,
                .especialidad = nTexto,
                .pacienteId = ClasePaciente.EntidadPaciente.PacienteCp,
                .pacienteNombre = ClasePaciente.EntidadPaciente.PacienteApellidos & " " & ClasePaciente.EntidadPaciente.PacienteNombre,
                .pacienteEdad = edad.ToString,
                .pacienteDNI = ClasePaciente.EntidadPaciente.PacienteNif,
                .pacienteAnyoNacimiento = ClasePaciente.EntidadPaciente.PacienteFechaN.Year.ToString
            }
            ' WEBAPI
            Dim Alertas As New Hashtable
            Try
                Alertas.Add(1, ClasePaciente.EntidadPaciente.PacienteAleta1)
                Alertas.Add(2, ClasePaciente.EntidadPaciente.PacienteAleta2)
                Alertas.Add(3, ClasePaciente.EntidadPaciente.PacienteAleta3)
                Alertas.Add(4, ClasePaciente.EntidadPaciente.PacienteAleta4)
            Catch ex As Exception
                ' A failure while filling the alert table is only shown; the window still opens
                ' with whatever entries were added.
                MsgBox(ex.Message)
            End Try

            F2.pacienteAlertas = Alertas
            F2.Name = nId.ToString & "FormProcesos" & ClasePaciente.EntidadPaciente.PacienteCp.ToString
            F2.MdiParent = FormMain
            F2.Show()
        End If
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub BtnNumero_Click(sender As Object, e As EventArgs) Handles BtnNumero.Click

        ' An existing positive number needs confirmation before it is replaced. The AndAlso chain
        ' keeps CInt from running on blank or non-numeric text.
        If TexHC.Text.Trim().Length > 0 AndAlso IsNumeric(TexHC.Text) AndAlso CInt(TexHC.Text) > 0 Then
            ' Comprobar si desea cambiar el número.
            If MessageBox.Show("El paciente ya tiene asignado un número de historia clínica." & vbCrLf & "¿Desea obtener uno nuevo?",
                               "Obtener número de historia clínica",
                               MessageBoxButtons.YesNo,
                               MessageBoxIcon.Question) =
                DialogResult.No Then Exit Sub
        End If

        Dim hc As Integer = 0
        Me.Cursor = Cursors.WaitCursor
        hc = Me.ClasePaciente.ObtenerNumeroHistoriaClinica()
        ' A result of -1 or less leaves the box unchanged. Any other value is written to TexHC,
        ' which marks the form dirty through TextChanged.
        If hc > -1 Then TexHC.Text = hc.ToString

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Opens the tutor's record. In capture mode it shows a modal FormPaciente, also in capture
    ''' mode. Otherwise it reuses an open MDI child named "FormPaciente&lt;TutorId&gt;" or creates a
    ''' new MDI FormPaciente placed at (50,50) through desplazaForm. In both cases PacienteCp is set
    ''' to the tutor id before showing, so the new form loads the tutor's record.
    ''' </summary>
    Private Sub ButtonVerFichaTutor_Click(sender As Object, e As EventArgs) Handles ButtonVerFichaTutor.Click
        If Me.ClasePaciente.EntidadPaciente.PacienteTutorId > 0 Then
            Me.Cursor = Cursors.WaitCursor
            If ModoCaptura Then
                ' Abro un formulario cerrado con la opcion de editarlo solamente.
                Dim frmMenor As New FormPaciente With {
                    .Name = "FormPaciente" & Me.ClasePaciente.EntidadPaciente.PacienteTutorId.ToString,
                    .ModoCaptura = True
                }
                frmMenor.ClasePaciente.EntidadPaciente.PacienteCp = Me.ClasePaciente.EntidadPaciente.PacienteTutorId

                frmMenor.ShowDialog()
                frmMenor.Dispose()

            Else
                For Each frmPac As Form In FormMain.MdiChildren
                    If frmPac.Name = "FormPaciente" & Me.ClasePaciente.EntidadPaciente.PacienteTutorId.ToString Then
                        frmPac.WindowState = FormWindowState.Normal
                        frmPac.BringToFront()
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                Next
                Dim NuevoFrmPaciente As New FormPaciente With {
                    .Name = "FormPaciente" & Me.ClasePaciente.EntidadPaciente.PacienteTutorId.ToString,
                    .MdiParent = FormMain,
                    .desplazaForm = True
                }
                NuevoFrmPaciente.ClasePaciente.EntidadPaciente.PacienteCp = Me.ClasePaciente.EntidadPaciente.PacienteTutorId
                NuevoFrmPaciente.Show()

            End If

            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub ComboBoxAseguradoras_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboBoxAseguradoras.SelectionChangeCommitted
        HayCambios = True
    End Sub


    Private Sub ComboBoxMedicos_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboBoxMedicos.SelectionChangeCommitted
        HayCambios = True
    End Sub

    ''' <summary>
    ''' Opens the account panel after up to two confirmations: one when the patient is a minor and
    ''' one when an account is already assigned.
    ''' </summary>
    Private Sub LabelCC_DoubleClick(sender As Object, e As EventArgs) Handles LabelCC.DoubleClick
        If PacienteMenor Then
            If MessageBox.Show("El paciente es menor de edad." & vbCrLf &
                                   "¿Desea continuar de todas formas?", "Confirmar", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                Exit Sub
            End If
        End If
        If Me.ClasePaciente.EntidadPaciente.PacienteCuentaId > 0 Then
            If MessageBox.Show("El paciente ya tiene asignada una cuenta contable." & vbCrLf &
                                   "¿Desea continuar de todas formas?", "Confirmar", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                Exit Sub
            End If
        End If
        ' Se abre el panel de selección para crear o seleccionar cuenta contable.
        Dim Px As Integer = PanelCC.Left
        ' The selection panel is centred vertically on the top edge of PanelCC; PanelCC.Top 300
        ' and a panel height of 120 give Y 240.
        Dim Py As Integer = CInt(PanelCC.Top - PanelCcSeleccionar.Height / 2)

        PanelCcSeleccionar.Location = New Point(Px, Py)
        PanelCcSeleccionar.BringToFront()
        PanelCcSeleccionar.Visible = True
        PanelCcSeleccionar.Show()

    End Sub

    Private Sub ButtonCcCancelar_Click(sender As Object, e As EventArgs) Handles ButtonCcCancelar.Click
        CancelarCc()
    End Sub

    Private Sub CancelarCc()
        PanelCcSeleccionar.Visible = False
    End Sub

    ''' <summary>
    ''' Creates a new account for this patient, after a warning when the stored NIF is empty. The
    ''' panel closes whether creation succeeds or not.
    ''' </summary>
    Private Sub ButtonCcNueva_Click(sender As Object, e As EventArgs) Handles ButtonCcNueva.Click
        ' Si todavía no tiene NIF vamos a avisar pues este campo pasará a ser obligatorio.
        If String.IsNullOrEmpty(Me.ClasePaciente.EntidadPaciente.PacienteNif) Then
            If MessageBox.Show("El paciente no tiene cumplimentado el NIF." & vbCrLf &
                                   "¿Desea continuar de todas formas?", "Confirmar", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                CancelarCc()
                Exit Sub
            End If
        End If

        ' The returned string is "OK" on success; any other text is shown as a red message.
        Dim creacion As String = Me.ClasePaciente.CrearCuentaContable()
        If creacion = "OK" Then
            LabelCC.Text = Me.ClasePaciente.EntidadPaciente.PacienteCuentaId.ToString
        Else
            ' Mensaje de error al intentar crear la cuenta contable
            Mensajin(creacion)
        End If
        CancelarCc()
    End Sub

    ''' <summary>
    ''' Lets the user pick an existing client in FormClientes and links its Id as the patient's
    ''' account. The link is written at once through ActualizarCuentaContablePaciente rather than
    ''' waiting for a save. On failure the panel stays open with a red message; with no selection
    ''' nothing changes.
    ''' </summary>
    Private Sub ButtonCcExistente_Click(sender As Object, e As EventArgs) Handles ButtonCcExistente.Click
        ' Aquí vamos a seleccionar un cliente existente en la ventana de selección
        Me.Cursor = Cursors.WaitCursor
        ' Cargamos ventana de selección de cliente.
        Dim F As New FormClientes
        F.modoCaptura = True
        F.StartPosition = FormStartPosition.CenterScreen
        F.ShowDialog()

        ' Si abandonan sin seleccionar no hay que hacaer nada.
        If Not F.clienteSeleccionado Is Nothing Then
            ' Obtenemos el id del cliente DataRowView
            Me.ClasePaciente.EntidadPaciente.PacienteCuentaId = CInt(F.clienteSeleccionado("Id"))

            ' Actualizamos la cuenta contable del paciente
            If Me.ClasePaciente.EntidadPaciente.PacienteCuentaId > 0 Then
                If Me.ClasePaciente.ActualizarCuentaContablePaciente() Then
                    ' Actualizo el label y oculto el panel de selección.
                    LabelCC.Text = Me.ClasePaciente.EntidadPaciente.PacienteCuentaId.ToString
                    CancelarCc()
                Else
                    Mensajin("ERROR AL ACTUALIZAR LA CUENTA CONTABLE EN LA FICHA DEL PACIENTE")
                End If

            End If
        End If
        F.Dispose()

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' One nursing history window per patient, keyed "FormEnfermeriaHistorico&lt;PacienteCp&gt;"
    ''' and titled with the patient's name and the age computed from the picker when clicked.
    ''' </summary>
    Private Sub TsbEnfermeria_Click(sender As Object, e As EventArgs) Handles TsbEnfermeria.Click
        Me.Cursor = Cursors.WaitCursor

        For Each f As Form In FormMain.MdiChildren
            If f.Name = $"FormEnfermeriaHistorico{ClasePaciente.EntidadPaciente.PacienteCp}" Then
                f.WindowState = FormWindowState.Normal
                f.BringToFront()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Next

        Dim F2 As New FormEnfermeriaHistorico With {
            .Name = $"FormEnfermeriaHistorico{ClasePaciente.EntidadPaciente.PacienteCp}",
            .paciente = $"{ClasePaciente.EntidadPaciente.PacienteApellidos} {ClasePaciente.EntidadPaciente.PacienteNombre} ({ModuleLanteVia.CalculaEdad(DTPfechaN.Value)} años)",
            .titulo = "Histórico de enfermería",
            .idPaciente = ClasePaciente.EntidadPaciente.PacienteCp,
            .MdiParent = FormMain
        }
        F2.Show()
        Me.Cursor = Cursors.Default
    End Sub

    Public Delegate Sub delLevantarFicheroFiliacion(ByVal nombreFichero As String)
    ''' <summary>
    ''' Matches Mensajin's parameters so it can be invoked across threads.
    ''' </summary>
    Public Delegate Sub delMensajin(ByVal mensaje As String, ByVal color As Boolean)
    ''' <summary>
    ''' Matches pararRecepcionfiliacion for cross-thread invocation.
    ''' </summary>
    Public Delegate Sub delPararRecepcionFiliacion()
    ''' <summary>
    ''' Matches PresentarDatos for cross-thread invocation.
    ''' </summary>
    Private Delegate Sub delPresenta()
End Class
