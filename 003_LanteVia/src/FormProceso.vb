' Edits one clinical process for a patient within a specialty: its reason for consultation,
' examination, tests, diagnosis and treatment, together with its list of evolution visits. The
' caller sets the public fields before showing the form. On load, procesoId decides the mode: an
' existing process is read into the text boxes and grid, while a new one starts blank with the
' evolution tab removed and the photo and report buttons disabled. The five text boxes raise
' hayCambios. GrabarProceso reads it, from the Save button and from the closing handler, to insert
' or update the Procesos row, and any successful persistence sets seGrabo so the matching process
' list window is refreshed on close. Other buttons open related windows with the patient's data,
' add text from pick lists and prescriptions, and produce a Word report from a template or a PDF
' report built with iTextSharp.
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Public Class FormProceso

#Region "Atributos"
    ''' <summary>
    ''' Set by the opening window before Show. procesoId 0 means a new process; a value above 0 is
    ''' the Id of an existing Procesos row to edit.
    ''' </summary>
    Public especialidadId As Integer = 0
    Public especialidad As String = ""
    Public pacienteId As Integer = 0
    Public pacienteNombre As String = ""
    Public pacienteEdad As String = ""
    ''' <summary>
    ''' PresentarAlertas iterates this table during Load, so the caller must assign it. Any entry
    ''' whose value is a non-empty string counts as an alert. The same object is handed to
    ''' FormPacienteAlertas.
    ''' </summary>
    Public pacienteAlertas As Hashtable = Nothing
    Public pacienteDNI As String = ""
    Public pacienteAnyoNacimiento As String = ""
    ''' <summary>
    ''' Changes from 0 to the new row's Id after the first successful insert, so a later save in the
    ''' same window becomes an UPDATE instead of a second INSERT.
    ''' </summary>
    Public procesoId As Integer = 0

    ''' <summary>
    ''' Holds state shared between methods. CargarDatos leaves the process row in drRegistro and
    ''' CargaEvoluciones leaves the visits table in tResp, and PresentaDatos reads both later. Each
    ''' query must therefore run before the presentation step that uses its result. comandoSql and
    ''' listaParametros are rebuilt before every call.
    ''' </summary>
    Private claseBD As New ClassBD
    Private entidadProceso As New ClassEntidadProceso
    ''' <summary>
    ''' Set by TextChanged on the five text boxes. It is cleared after PresentaDatos fills them and
    ''' after a successful save, so only real user edits trigger the save prompt on close.
    ''' </summary>
    Private hayCambios As Boolean = False
    ''' <summary>
    ''' Set when the process, a visit or a deletion is persisted. GrabarProceso clears it at its
    ''' start. FormClosing uses it to decide whether to refresh the process list window.
    ''' </summary>
    Private seGrabo As Boolean = False
    ''' <summary>
    ''' Counts colour flips of the alert label while TimerAlertas runs; it is reset to 0 when
    ''' blinking stops.
    ''' </summary>
    Private contadorParaAlertas As Integer = 0
    Private ReadOnly campos As String = "EspecialidadId,PacienteId,FechaAlta,Motivo,Exploracion,Pruebas,Diagnostico,Tratamiento,MedicoId,FechaModificacion,UltimoMedicoId"
    Private ReadOnly valores As String = "@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10,@p11"
    ''' <summary>
    ''' SET clause for updates. Only these seven columns change when editing, so EspecialidadId,
    ''' PacienteId, FechaAlta and MedicoId keep the values written by the insert.
    ''' </summary>
    Private ReadOnly camposValores As String = "Motivo=@p1,Exploracion=@p2,Pruebas=@p3,Diagnostico=@p4,Tratamiento=@p5,FechaModificacion=@p6,UltimoMedicoId=@p7"
    ''' <summary>
    ''' Makes FormatearGridEvolucion run only on the first binding of the grid, not on every reload
    ''' of visits.
    ''' </summary>
    Private gridEvolucionFormateada As Boolean = False
#End Region


    ' Mensajin
    Public Sub Mensajin(ByVal Mensaje As String, Optional ByVal Color As Boolean = True)
        ' Disabling and re-enabling the timer restarts its interval, so a new message gets the
        ' full display time even if an earlier one is still showing.
        TimerMensajin.Enabled = False
        LabelMensajin.Text = Mensaje
        ' The default True shows red text for warnings and errors; False shows green-yellow and is
        ' used for a successful save.
        If Color Then
            LabelMensajin.ForeColor = System.Drawing.Color.Red
        Else
            LabelMensajin.ForeColor = System.Drawing.Color.GreenYellow
        End If
        ' Brought to the front so the message is not hidden behind panels such as the report
        ' options panel.
        LabelMensajin.BringToFront()
        LabelMensajin.Visible = True
        TimerMensajin.Enabled = True
    End Sub
    ''' <summary>
    ''' Clears and hides the message; reached either from the timer tick or from a click on the
    ''' label.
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
    ''' Order matters here: colours and the patient header first, then the alert state, then either
    ''' loading the existing process or preparing a new one.
    ''' </summary>
    Private Sub FormProceso_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Width = 1025
        Me.Left = 0
        Me.Top = 0

        'Color del fondo
        Me.BackColor = My.Settings.ColorFormPrincipal

        'Color de las etiquetas
        For Each controlUp As Control In Me.Controls
            ' Only labels placed directly on the form are recoloured here; labels inside PanelUp
            ' and PanelInformeTXT are handled by the two loops below.
            If TypeOf controlUp Is Label Then
                controlUp.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        For Each controlPanelUp As Control In PanelUp.Controls
            If TypeOf controlPanelUp Is Label Then
                controlPanelUp.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        For Each controlTXT As Control In PanelInformeTXT.Controls
            ' In the report options panel the check boxes are recoloured as well as the labels.
            If TypeOf controlTXT Is CheckBox Or TypeOf controlTXT Is Label Then
                controlTXT.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        LabelPaciente.Text = pacienteNombre
        If Not String.IsNullOrEmpty(pacienteEdad) Then
            ' With pacienteEdad "34" the header becomes "NAME (34 años)"; an empty age leaves only
            ' the name.
            LabelPaciente.Text = String.Format(LabelPaciente.Text + " (" + pacienteEdad + " años)")
        End If

        'PresentarAlertas
        PresentarAlertas(True)

        ' An Id above 0 means the process exists and is loaded from the database.
        If procesoId > 0 Then
            'Se trata de una modificación
            CargarDatos()

            Me.Text = String.Format("{0} - Editando proceso", especialidad)
            ButtonBorrar.Visible = True
        Else
            ' For a new process, today's date and the current user are shown as both creator and
            ' last modifier, the same values Asignaciones will write on save.
            LabelFechaAlta.Text = Now.ToShortDateString
            LabelMedicoAlta.Text = UsuarioApp.NombreCorto
            LabelFechaModificacion.Text = Now.ToShortDateString
            LabelMedicoModificacion.Text = UsuarioApp.NombreCorto

            ' Visits need a stored process Id, so the evolution tab is removed for a new process.
            ' Nothing in this form adds it back after the first save.
            TabControlProceso.TabPages.Remove(TpEvolucion)

            ' Photos and the PDF report also depend on a stored process; GrabarProceso enables
            ' these buttons after a successful insert.
            BtnFotos.Enabled = False
            BtnFotosDoble.Enabled = False
            ButtonInformePDF.Enabled = False
            ButtonBorrar.Visible = False
            Me.Text = String.Format("{0} - Nuevo proceso", especialidad)
        End If

        ' ButtonGenerarPDF uses the selected index as the number of blank lines before the
        ' signature, so index 6 gives six empty paragraphs by default.
        ComboBoxLineasBlancoFirma.SelectedIndex = 6

    End Sub

#Region "Funciones Privadas"

    ''' <summary>
    ''' Reads the process row from V_PROCESOS into claseBD.drRegistro and then its visits. If no row
    ''' comes back, nothing is presented and FormProceso_Shown reports the failure. It is also
    ''' called again after a new visit is saved, which refills the text boxes from the database.
    ''' </summary>
    Private Sub CargarDatos()
        claseBD.comandoSql = "SELECT * FROM V_PROCESOS WHERE Id=@p1"
        claseBD.listaParametros = New Dictionary(Of String, Object)
        claseBD.listaParametros.Add("@p1", procesoId)
        claseBD.drRegistro = claseBD.ObtenerRegistro(ccLanteVia, claseBD.comandoSql, claseBD.listaParametros)

        If claseBD.drRegistro IsNot Nothing Then
            ' When the visits cannot be read, only the process fields are presented and the grid
            ' keeps whatever source it had before.
            If Not CargaEvoluciones() Then
                Me.Mensajin("NO SE HA PODIDO CARGAR LAS VISITAS DE EVOLUCIÓN")
                PresentaDatos("PROCESO")
            Else
                PresentaDatos("TODO")
            End If
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Loads the process's visits, newest FechaVisita first, into claseBD.tResp. It returns True
    ''' when a table came back, even if that table is empty.
    ''' </summary>
    Private Function CargaEvoluciones() As Boolean
        claseBD.comandoSql = "SELECT Id,ProcesoId,FechaVisita,Evolucion,Tratamiento,FechaModificacion,MedicoId,UltimoMedicoId,Medico,UltimoMedico FROM V_PROCESOSVISITAS WHERE ProcesoId=@p1 ORDER BY FechaVisita DESC"
        claseBD.listaParametros = New Dictionary(Of String, Object)
        claseBD.listaParametros.Add("@p1", procesoId)
        claseBD.tResp = claseBD.EjecutarConsulta(Nothing, claseBD.comandoSql, Nothing, claseBD.listaParametros, False, False)
        If claseBD.tResp IsNot Nothing Then
            Return True
        Else
            Return False
        End If
    End Function

    ' Presentación de datos
    Private Sub PresentaDatos(ByVal quePresenta As String)
        'TODO, PROCESO, EVOLUCION

        If quePresenta = "TODO" Or quePresenta = "PROCESO" Then
            TextBoxMotivoConsulta.Text = claseBD.drRegistro!Motivo
            TexExploracion.Text = claseBD.drRegistro!Exploracion
            TexPruebas.Text = claseBD.drRegistro!Pruebas
            TexDiagnostico.Text = claseBD.drRegistro!Diagnostico
            TexTratamiento.Text = claseBD.drRegistro!Tratamiento
            LabelFechaAlta.Text = claseBD.drRegistro!FechaAlta
            LabelMedicoAlta.Text = claseBD.drRegistro!Medico
            LabelFechaModificacion.Text = claseBD.drRegistro!FechaModificacion
            LabelMedicoModificacion.Text = claseBD.drRegistro!UltimoMedico
        End If
        If quePresenta = "TODO" Or quePresenta = "EVOLUCION" Then
            ' The grid shows the table left by the last CargaEvoluciones call.
            DgvEvolucion.DataSource = claseBD.tResp
            If Not gridEvolucionFormateada Then
                FormatearGridEvolucion()
            End If
        End If

        ' Setting the text boxes fires TextChanged, which sets hayCambios. Clearing it afterwards
        ' keeps a freshly loaded process from being treated as modified.
        hayCambios = False
    End Sub
    Private Sub FormatearGridEvolucion()
        ' These columns are hidden but stay in the data, because EditarVisita reads
        ' FechaModificacion and UltimoMedico from the current row's cells.
        DgvEvolucion.Columns("Id").Visible = False
        DgvEvolucion.Columns("ProcesoId").Visible = False
        DgvEvolucion.Columns("FechaModificacion").Visible = False
        DgvEvolucion.Columns("MedicoId").Visible = False
        DgvEvolucion.Columns("UltimoMedicoId").Visible = False
        DgvEvolucion.Columns("UltimoMedico").Visible = False

        ' Wide columns for the two free-text fields; the other visible columns keep their
        ' automatic width.
        DgvEvolucion.Columns("Evolucion").Width = 350
        DgvEvolucion.Columns("Tratamiento").Width = 350

        DgvEvolucion.Columns("FechaVisita").HeaderText = "Fecha"
        DgvEvolucion.Columns("Medico").HeaderText = "Médico"

        ' Once set, later rebindings after saving a visit skip this formatting.
        gridEvolucionFormateada = True
    End Sub

    ' Botones
    Private Sub ButtonFichaPaciente_Click(sender As Object, e As EventArgs) Handles ButtonFichaPaciente.Click
        ' The window name "FormPaciente" plus the patient Id identifies this patient's record
        ' among the MDI children. For patient 42 that is "FormPaciente42", so a second click
        ' restores and focuses the open window instead of opening a duplicate.
        Me.Cursor = Cursors.WaitCursor
        'Comprobamos que el formulario no esté ya abierto
        For Each fPac As Form In FormMain.MdiChildren
            If fPac.Name = "FormPaciente" + pacienteId.ToString Then
                fPac.WindowState = FormWindowState.Normal
                fPac.BringToFront()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Next
        Dim nFormPaciente As New FormPaciente
        nFormPaciente.Name = "FormPaciente" + pacienteId.ToString
        ' The patient record window gets only the patient Id and loads the rest itself.
        nFormPaciente.ClasePaciente.EntidadPaciente.PacienteCp = pacienteId
        nFormPaciente.MdiParent = FormMain
        nFormPaciente.Show()
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub ButtonAntecedentes_Click(sender As Object, e As EventArgs) Handles ButtonAntecedentes.Click
        Me.Cursor = Cursors.WaitCursor
        'Comprobamos que el formulario no esté ya abierto
        For Each fPac As Form In FormMain.MdiChildren
            ' The same reuse rule as the patient record, using "Antecedentes" plus the Id, for
            ' example "Antecedentes42".
            If fPac.Name = String.Format("Antecedentes{0}", pacienteId) Then
                fPac.WindowState = FormWindowState.Normal
                fPac.BringToFront()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Next
        Dim nFormAntecedentes As New FormAntecedentes
        nFormAntecedentes.Name = String.Format("Antecedentes{0}", pacienteId)
        nFormAntecedentes.pacienteId = pacienteId
        nFormAntecedentes.pacienteNombre = pacienteNombre
        nFormAntecedentes.pacienteEdad = pacienteEdad
        nFormAntecedentes.MdiParent = FormMain
        nFormAntecedentes.Show()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ButtonRecetar_Click(sender As Object, e As EventArgs) Handles ButtonRecetar.Click
        IniciarReceta()
    End Sub

    ' Ventana de predefinidos
    Private Sub MostrarVentanaPredefinidos(sender As Object, e As EventArgs) Handles BtnListaMotivo.Click, BtnListaExploracion.Click, BtnListaPruebas.Click, BtnListaTratamiento.Click, BtnListaDiagnostico.Click
        ' One handler serves the five list buttons. The button's Name selects the target text box
        ' and the Campo key that FormOpciones uses to offer predefined texts for that section.
        Dim unControlTexto As TextBox = Nothing
        Dim unBoton As Button = sender
        Dim nFormOpciones As New FormOpciones

        nFormOpciones.Ventana = "FormProceso"
        nFormOpciones.LimiteTexto = -1
        Select Case unBoton.Name
            Case "BtnListaMotivo"
                unControlTexto = TextBoxMotivoConsulta
                nFormOpciones.Titulo = "Proceso. Motivo"
                nFormOpciones.Campo = "ProcesoMotivo"
            Case "BtnListaExploracion"
                unControlTexto = TexExploracion
                nFormOpciones.Titulo = "Proceso. Exploración"
                nFormOpciones.Campo = "ProcesoExploracion"
            Case "BtnListaDiagnostico"
                unControlTexto = TexDiagnostico
                nFormOpciones.Titulo = "Proceso. Diagnóstico"
                nFormOpciones.Campo = "ProcesoDiagnostico"
            Case "BtnListaTratamiento"
                unControlTexto = TexTratamiento
                nFormOpciones.Titulo = "Proceso. Tratamiento"
                nFormOpciones.Campo = "ProcesoTratamiento"
            Case "BtnListaPruebas"
                unControlTexto = TexPruebas
                nFormOpciones.Titulo = "Proceso. Pruebas"
                nFormOpciones.Campo = "ProcesoPruebas"
        End Select
        nFormOpciones.ShowDialog()
        ' An empty return means nothing was chosen; the text box is left as it was but still gets
        ' focus.
        If Not String.IsNullOrEmpty(nFormOpciones.ValorRetornado) Then
            ' A box holding only whitespace is replaced by the chosen text; otherwise the choice
            ' goes on a new line. Either way TextChanged fires, so hayCambios becomes True.
            If unControlTexto.Text.Trim.Length = 0 Then
                unControlTexto.Text = nFormOpciones.ValorRetornado
            Else
                unControlTexto.AppendText(vbNewLine + nFormOpciones.ValorRetornado)
            End If
            ' Moves the caret to the end so typing continues after the inserted text.
            unControlTexto.SelectionStart = unControlTexto.Text.Length + 1
        End If
        nFormOpciones.Dispose()
        unControlTexto.Focus()
    End Sub

    ' Alertas
    Private Sub LabAlertas_Click(sender As Object, e As EventArgs) Handles LabAlertas.Click
        ' Opens the alerts dialog for this patient as a modal window. If it reports a save, the
        ' label state is worked out again from pacienteAlertas, the same Hashtable passed to the
        ' dialog.
        Dim nFormAlerta As New FormPacienteAlertas

        nFormAlerta.pacienteCp = pacienteId
        nFormAlerta.pacienteNombre = pacienteNombre
        nFormAlerta.htAlertas = pacienteAlertas
        nFormAlerta.modo = False
        nFormAlerta.ShowDialog()
        If nFormAlerta.seGrabo Then
            PresentarAlertas(True)
        End If
        nFormAlerta.Dispose()
    End Sub
    ''' <summary>
    ''' Sets the label from pacienteAlertas: yellow "HAY ALERTAS" when any value is non-empty, green
    ''' "[SIN ALERTAS]" otherwise. temporizador controls whether the blink timer is started or
    ''' stopped. The tick handler passes False so its final redraw does not start blinking again.
    ''' </summary>
    Private Sub PresentarAlertas(Optional ByRef temporizador As Boolean = True)
        Dim hayAlertas As Boolean = False
        Dim unEntrada As DictionaryEntry

        For Each unEntrada In pacienteAlertas
            ' DictionaryEntry.Value is an Object; Nothing and empty strings both count as no
            ' alert.
            If Not String.IsNullOrEmpty(unEntrada.Value) Then
                hayAlertas = True
                Exit For
            End If
        Next

        If hayAlertas Then
            LabAlertas.ForeColor = Color.Yellow
            LabAlertas.Text = "HAY ALERTAS"
            If temporizador Then
                TimerAlertas.Enabled = True
            End If
        Else
            LabAlertas.ForeColor = Color.LightSeaGreen
            LabAlertas.Text = "[SIN ALERTAS]"
            If temporizador Then
                TimerAlertas.Enabled = False
            End If
        End If
    End Sub
    Private Sub TimerAlertas_Tick(sender As Object, e As EventArgs) Handles TimerAlertas.Tick
        ' Blinking stops on the twelfth tick. Ticks 1 to 11 flip the colour while the counter goes
        ' from 0 to 11, then the check 11 > 10 stops the timer and redraws the steady state.
        If contadorParaAlertas > 10 Then
            TimerAlertas.Enabled = False
            contadorParaAlertas = 0
            PresentarAlertas(False)
        Else
            If LabAlertas.ForeColor = Color.Yellow Then
                LabAlertas.ForeColor = Color.LightSeaGreen
            Else
                LabAlertas.ForeColor = Color.Yellow
            End If
            contadorParaAlertas += 1
        End If
    End Sub

    ' Cambios
    Private Sub AsignarQueHayCambios(sender As Object, e As EventArgs) Handles TextBoxMotivoConsulta.TextChanged, TexExploracion.TextChanged, TexPruebas.TextChanged, TexDiagnostico.TextChanged, TexTratamiento.TextChanged
        ' Any edit of the five process texts, including text added by pick lists and
        ' prescriptions, marks the process as changed.
        hayCambios = True
    End Sub

    ' Validación correcta del cierre del formulario
    Private Sub FormProceso_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' With unsaved changes the user is asked whether to save. On Yes, a failed save cancels
        ' the close and shows the reason, while "OK" lets the window close. On No the changes are
        ' discarded.
        Me.Cursor = Cursors.WaitCursor
        If hayCambios Then
            If MessageBox.Show("Hay cambios en el proceso." + vbNewLine + "¿Desea grabar estos cambios?", "Actualizar datos del proceso", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                ' Both branches call GrabarProceso and handle its result the same way; the choice
                ' between insert and update is made inside GrabarProceso.
                If procesoId > 0 Then
                    '(ESTADO O NO)
                    Select Case GrabarProceso()
                        ' A failed licence check also clears hayCambios inside GrabarProceso, so a
                        ' second close attempt is not cancelled.
                        Case "NO_LICENCIA"
                            Me.Mensajin("LA LICENCIA DE LA APLICACIÓN NO ESTÁ EN VIGOR")
                            e.Cancel = True
                        Case "SIN_DATOS"
                            Me.Mensajin("DEBE CUMPLIMENTAR AL MENOS UNA DE LAS SOLAPAS")
                            e.Cancel = True
                        Case "NO_GRABADO"
                            Me.Mensajin("HA FALLADO EL PROCESO DE GRABACIÓN")
                            e.Cancel = True
                    End Select

                Else
                    Select Case GrabarProceso()
                        Case "NO_LICENCIA"
                            Me.Mensajin("LA LICENCIA DE LA APLICACIÓN NO ESTÁ EN VIGOR")
                            e.Cancel = True
                        Case "SIN_DATOS"
                            Me.Mensajin("DEBE CUMPLIMENTAR AL MENOS UNA DE LAS SOLAPAS")
                            e.Cancel = True
                        Case "NO_GRABADO"
                            Me.Mensajin("HA FALLADO EL PROCESO DE GRABACIÓN")
                            e.Cancel = True
                    End Select

                End If
            End If
        End If

        'Actualizamos el listado 
        If seGrabo Then
            ' The process list window is found by the name especialidadId + "FormProcesos" +
            ' pacienteId; specialty 3 and patient 42 give "3FormProcesos42". This runs even when
            ' the close was cancelled above, if seGrabo was set by an earlier save or visit.
            For Each fProc As Form In FormMain.MdiChildren
                If fProc.Name = String.Format("{0}FormProcesos{1}", especialidadId.ToString, pacienteId.ToString) Then
                    CType(fProc, FormProcesos).ActualizarListado()
                    Exit For
                End If
            Next
        End If

        Me.Cursor = Cursors.Default
    End Sub

    ' Grabación
    Private Function GrabarProceso() As String
        '(ESTADO O NO)
        Me.Cursor = Cursors.WaitCursor
        ' Returns one of "OK", "NO_LICENCIA", "SIN_DATOS" or "NO_GRABADO"; callers match these
        ' exact strings.
        Dim respuesta As String = ""
        seGrabo = False
        ' The licence is checked only when RegistradoOK is False. A failed check clears hayCambios
        ' and returns before anything is written.
        If Not RegistradoOK Then
            If Not ComprobarLicenciaUso() Then
                hayCambios = False
                Me.Cursor = Cursors.Default
                Return "NO_LICENCIA"
            End If
        End If

        ' Asignamos valores actuales a la entidad
        Asignaciones()

        ' A process is stored only when at least one of the five texts is non-empty. Motivo is
        ' trimmed in Asignaciones and the others are not, so a box holding only spaces in the
        ' other four still counts as data.
        If String.IsNullOrEmpty(entidadProceso.Motivo) And
            String.IsNullOrEmpty(entidadProceso.Exploracion) And
            String.IsNullOrEmpty(entidadProceso.Pruebas) And
            String.IsNullOrEmpty(entidadProceso.Diagnostico) And
            String.IsNullOrEmpty(entidadProceso.Tratamiento) Then

            Me.Cursor = Cursors.Default
            Return "SIN_DATOS"
        End If

        ' procesoId 0 means the row does not exist yet, so it is inserted; otherwise the existing
        ' row is updated.
        If procesoId = 0 Then
            ' INSERT
            claseBD.comandoSql = String.Format("INSERT INTO Procesos ({0}) VALUES ({1})", campos, valores)
            claseBD.listaParametros = New Dictionary(Of String, Object)
            claseBD.listaParametros.Add("@p1", entidadProceso.EspecialidadId)
            claseBD.listaParametros.Add("@p2", entidadProceso.PacienteId)
            claseBD.listaParametros.Add("@p3", entidadProceso.FechaAlta)
            claseBD.listaParametros.Add("@p4", entidadProceso.Motivo)
            claseBD.listaParametros.Add("@p5", entidadProceso.Exploracion)
            claseBD.listaParametros.Add("@p6", entidadProceso.Pruebas)
            claseBD.listaParametros.Add("@p7", entidadProceso.Diagnostico)
            claseBD.listaParametros.Add("@p8", entidadProceso.Tratamiento)
            claseBD.listaParametros.Add("@p9", entidadProceso.MedicoId)
            claseBD.listaParametros.Add("@p10", entidadProceso.FechaModificacion)
            claseBD.listaParametros.Add("@p11", entidadProceso.UltimoMedicoId)
            ' For the insert the last argument is True, and a result above 0 is taken as the new
            ' row's Id.
            claseBD.respComando = claseBD.EjecutarComando(ccLanteVia, claseBD.comandoSql, claseBD.listaParametros, True)
            If claseBD.respComando > 0 Then
                entidadProceso.Id = claseBD.respComando
                hayCambios = False
                seGrabo = True
                procesoId = entidadProceso.Id

                ' These actions need a stored process Id, so they become available only now.
                BtnFotos.Enabled = True
                BtnFotosDoble.Enabled = True
                ButtonInformePDF.Enabled = True
                ButtonBorrar.Visible = True

                ' The window is renamed "Proceso" + pacienteId + especialidadId + Id; patient 42,
                ' specialty 3 and new Id 17 give "Proceso42317".
                Me.Name = String.Format("Proceso{0}{1}{2}", pacienteId.ToString, especialidadId.ToString, entidadProceso.Id.ToString)
                respuesta = "OK"
            Else
                respuesta = "NO_GRABADO"
            End If
        Else
            ' UPDATE
            claseBD.comandoSql = String.Format("UPDATE Procesos SET {0} WHERE Id=@pId", camposValores)
            claseBD.listaParametros = New Dictionary(Of String, Object)
            claseBD.listaParametros.Add("@p1", entidadProceso.Motivo)
            claseBD.listaParametros.Add("@p2", entidadProceso.Exploracion)
            claseBD.listaParametros.Add("@p3", entidadProceso.Pruebas)
            claseBD.listaParametros.Add("@p4", entidadProceso.Diagnostico)
            claseBD.listaParametros.Add("@p5", entidadProceso.Tratamiento)
            claseBD.listaParametros.Add("@p6", entidadProceso.FechaModificacion)
            claseBD.listaParametros.Add("@p7", entidadProceso.UltimoMedicoId)
            claseBD.listaParametros.Add("@pId", entidadProceso.Id)
            ' A result above 0 counts as a stored update; 0 or less is reported as "NO_GRABADO"
            ' and hayCambios stays set.
            claseBD.respComando = claseBD.EjecutarComando(ccLanteVia, claseBD.comandoSql, claseBD.listaParametros, False)
            If claseBD.respComando > 0 Then
                hayCambios = False
                seGrabo = True
                respuesta = "OK"
            Else
                respuesta = "NO_GRABADO"
            End If
        End If

        Me.Cursor = Cursors.Default
        Return respuesta
    End Function
    ''' <summary>
    ''' Copies the form state into entidadProceso. FechaAlta and MedicoId are set to today and the
    ''' current user on every save, but only the INSERT uses them.
    ''' </summary>
    Private Sub Asignaciones()
        'ÚNICA FUENTE PARA ASIGNACIONES DE LA ENTIDAD
        entidadProceso.Id = procesoId
        entidadProceso.EspecialidadId = especialidadId
        entidadProceso.PacienteId = pacienteId
        ' Converting the short date string back with CDate drops the time, so the stored value is
        ' today at midnight. Both steps use the current culture.
        entidadProceso.FechaAlta = CDate(Now.ToShortDateString)
        entidadProceso.Motivo = TextBoxMotivoConsulta.Text.Trim
        entidadProceso.Exploracion = TexExploracion.Text
        entidadProceso.Pruebas = TexPruebas.Text
        entidadProceso.Diagnostico = TexDiagnostico.Text
        entidadProceso.Tratamiento = TexTratamiento.Text
        entidadProceso.MedicoId = UsuarioApp.Id
        entidadProceso.FechaModificacion = CDate(Now.ToShortDateString)
        entidadProceso.UltimoMedicoId = UsuarioApp.Id
    End Sub

#End Region

    Private Sub FormProceso_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Shown fires after Load has finished. When editing, a missing drRegistro means the
        ' process row was not loaded, and the message appears once the window is visible.
        If procesoId > 0 And claseBD.drRegistro Is Nothing Then
            Me.Mensajin("LOS DATOS DEL PROCESO NO SE HAN PODIDO CARGAR")
        End If
    End Sub

    ' Botones de Evolución
    Private Sub ButtonNuevaVisita_Click(sender As Object, e As EventArgs) Handles ButtonNuevaVisita.Click
        ' Opens a modal window for a new visit, defaulting its date and doctor to today and the
        ' current user. After a save the whole process is reloaded with CargarDatos, which also
        ' refills the text boxes from the database and clears hayCambios.
        Me.Cursor = Cursors.WaitCursor
        Dim fVisitaEvolucion As New FormVisitaEvolucion
        fVisitaEvolucion.especialidadId = especialidadId
        fVisitaEvolucion.especialidad = especialidad
        fVisitaEvolucion.pacienteId = pacienteId
        fVisitaEvolucion.pacienteNombre = pacienteNombre
        fVisitaEvolucion.pacienteEdad = pacienteEdad
        fVisitaEvolucion.pacienteDNI = pacienteDNI
        fVisitaEvolucion.pacienteAnyoNacimiento = pacienteAnyoNacimiento
        fVisitaEvolucion.visitaId = 0
        fVisitaEvolucion.procesoId = procesoId
        fVisitaEvolucion.visitaFecha = Now.ToShortDateString
        fVisitaEvolucion.visitaMedico = UsuarioApp.NombreCorto
        fVisitaEvolucion.visitaFechaModificacion = Now.ToShortDateString
        fVisitaEvolucion.visitaUltimoMedico = UsuarioApp.NombreCorto
        fVisitaEvolucion.ShowDialog()
        If fVisitaEvolucion.seGrabo Then
            'Recargamos los datos
            CargarDatos()
            seGrabo = True
        End If
        fVisitaEvolucion.Dispose()
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub ButtonEditarVisita_Click(sender As Object, e As EventArgs) Handles ButtonEditarVisita.Click
        EditarVisita()
    End Sub
    ''' <summary>
    ''' Edits the visit in the current grid row. It needs a current row whose Id cell holds a value,
    ''' and it copies the cell values into the visit window. After a save only the visits are
    ''' reloaded, so text typed in the process boxes is kept.
    ''' </summary>
    Private Sub EditarVisita()
        Dim visitaId As Integer = 0
        Me.Cursor = Cursors.WaitCursor
        If DgvEvolucion.CurrentRow Is Nothing Then
            Me.Mensajin("NO HA SELECCIONADO VISITA ALGUNA")
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        If DgvEvolucion.CurrentRow.Cells("Id").Value Is Nothing Then
            Me.Mensajin("NO HA SELECCIONADO VISITA ALGUNA")
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        visitaId = DgvEvolucion.CurrentRow.Cells("Id").Value
        Dim fVisitaEvolucion As New FormVisitaEvolucion
        ' The window is named "FormVisitaEvolucion" plus the visit Id, for example
        ' "FormVisitaEvolucion8".
        fVisitaEvolucion.Name = "FormVisitaEvolucion" + visitaId.ToString
        fVisitaEvolucion.especialidadId = especialidadId
        fVisitaEvolucion.especialidad = especialidad
        fVisitaEvolucion.pacienteId = pacienteId
        fVisitaEvolucion.pacienteNombre = pacienteNombre
        fVisitaEvolucion.pacienteEdad = pacienteEdad
        fVisitaEvolucion.pacienteDNI = pacienteDNI
        fVisitaEvolucion.pacienteAnyoNacimiento = pacienteAnyoNacimiento
        fVisitaEvolucion.visitaId = visitaId
        fVisitaEvolucion.procesoId = procesoId
        fVisitaEvolucion.visitaFecha = DgvEvolucion.CurrentRow.Cells("FechaVisita").Value
        fVisitaEvolucion.visitaMedico = DgvEvolucion.CurrentRow.Cells("Medico").Value
        fVisitaEvolucion.visitaFechaModificacion = DgvEvolucion.CurrentRow.Cells("FechaModificacion").Value
        fVisitaEvolucion.visitaUltimoMedico = DgvEvolucion.CurrentRow.Cells("UltimoMedico").Value
        fVisitaEvolucion.visitaEvolucion = DgvEvolucion.CurrentRow.Cells("Evolucion").Value
        fVisitaEvolucion.visitaTratamiento = DgvEvolucion.CurrentRow.Cells("Tratamiento").Value

        fVisitaEvolucion.ShowDialog()
        If fVisitaEvolucion.seGrabo Then
            If CargaEvoluciones() Then
                PresentaDatos("EVOLUCION")
                seGrabo = True
            Else
                Me.Mensajin("NO SE HA PODIDO CARGAR LAS VISITAS DE EVOLUCIÓN")
            End If
        End If
        fVisitaEvolucion.Dispose()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ButtonGrabar_Click(sender As Object, e As EventArgs) Handles ButtonGrabar.Click
        ' The save runs only when something changed; otherwise "NO HAY CAMBIOS" is shown and
        ' nothing is written. Only "OK" uses the green message style.
        If hayCambios Then
            '(ESTADO O NO)
            Select Case GrabarProceso()
                Case "OK"
                    Me.Mensajin("GRABACIÓN SATISFACTORIA", False)
                Case "NO_LICENCIA"
                    Me.Mensajin("LA LICENCIA DE LA APLICACIÓN NO ESTÁ EN VIGOR")
                Case "SIN_DATOS"
                    Me.Mensajin("DEBE CUMPLIMENTAR AL MENOS UNA DE LAS SOLAPAS")
                Case "NO_GRABADO"
                    Me.Mensajin("HA FALLADO EL PROCESO DE GRABACIÓN")
            End Select
        Else
            Me.Mensajin("NO HAY CAMBIOS")
        End If
    End Sub
    Private Sub DgvEvolucion_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DgvEvolucion.CellDoubleClick
        ' A double-click opens the visit in the current row, the same as the edit button.
        EditarVisita()
    End Sub

    ' Informe PDF
    Private Sub ButtonInformePDF_Click(sender As Object, e As EventArgs) Handles ButtonInformePDF.Click
        ' Centres the PDF options panel in the form. The PDF itself is built later from
        ' ButtonGenerarPDF using the check boxes in this panel.
        PanelInformeTXT.Location = New Point((Me.Width - PanelInformeTXT.Width) / 2, (Me.Height - PanelInformeTXT.Height) / 2)
        PanelInformeTXT.BringToFront()
        PanelInformeTXT.Visible = True
    End Sub
    ''' <summary>
    ''' Builds a Word report. The patient row is read first, then a Hashtable of template values is
    ''' filled (PACIENTE, RECONOCIMIENTO, DIAGNOSTICO, TRATAMIENTO, MEDICO and FECHA), and
    ''' msWord.GenerarWord fills "_plantilla_visita.dot" with it. Exceptions inside the Try are
    ''' shown in a message box; the patient query runs before the Try.
    ''' </summary>
    Private Sub BtnInforme_Click(sender As Object, e As EventArgs) Handles BtnInforme.Click
        Me.Cursor = Cursors.WaitCursor
        Dim claseP As New ClasePaciente
        claseP.EntidadPaciente.PacienteCp = pacienteId
        Dim drPac As DataRow = Nothing
        drPac = claseP.ObtenerDatosPaciente()

        Try
            Dim nombreDoc As String
            Dim ht As Hashtable

            Me.Cursor = Cursors.WaitCursor

            ht = New Hashtable

            Dim sCuerpo As String = ""
            ' Spaces are removed to build the file name part, so Apellidos "A B" and Nombre "C"
            ' give "ABC".
            Dim pacienteTitulo As String = drPac("Apellidos") + drPac("Nombre")
            pacienteTitulo = pacienteTitulo.Replace(" ", "")
            ' Sexo "H" gives the title "D. "; any other value gives "Dña. ".
            If drPac("Sexo") = "H" Then
                sCuerpo = "D. "
            Else
                sCuerpo = "Dña. "
            End If
            sCuerpo = sCuerpo + drPac("Nombre") + " " + drPac("Apellidos") + "."
            ' The age comes from the stored birth date FechaN through CalculaEdad, not from
            ' pacienteEdad, and is placed on a second line as "EDAD: n años.".
            Dim edadCal As Integer = CalculaEdad(drPac("FechaN"))
            sCuerpo = sCuerpo + vbNewLine + "EDAD: " + edadCal.ToString + " años."

            ht.Add("PACIENTE", sCuerpo)
            ' Semicolons in the three texts are changed to commas before they go into the
            ' template.
            ht.Add("RECONOCIMIENTO", TexExploracion.Text.Replace(";", ","))
            ht.Add("DIAGNOSTICO", TexDiagnostico.Text.Replace(";", ","))
            ht.Add("TRATAMIENTO", TexTratamiento.Text.Replace(";", ","))

            Dim cadMedico As String = ""
            ' UsuarioApp.Genero True gives "DR. D. ", False gives "DRA. DÑA. ". The collegiate
            ' number line is added only when it is present.
            If UsuarioApp.Genero Then
                cadMedico += "DR. D. "
            Else
                cadMedico += "DRA. DÑA. "
            End If
            cadMedico += UCase(UsuarioApp.Nombre)
            If Not String.IsNullOrEmpty(UsuarioApp.NumColegiado) Then
                cadMedico += vbNewLine + "NÚMERO COLEGIADO: " + UsuarioApp.NumColegiado
            End If
            ht.Add("MEDICO", cadMedico)

            Dim strLugar As String = ""
            ' The optional locality from configuration prefixes the date, giving "En <locality> a,
            ' 5 de <month> de <year>"; the month name follows the current culture.
            Dim lugar As String = pConfiguracion.Vertical("LOCALIDAD", False)
            If Not String.IsNullOrEmpty(lugar) Then
                strLugar += "En " + lugar + " a, "
            End If
            strLugar += String.Format("{0} de {1} de {2}", Now.Day.ToString, Format(Now, "MMMM"), Now.Year.ToString)
            ht.Add("FECHA", strLugar)

            ' The time stamp is the short date without "/" followed by the short time without ":".
            ' With dd/MM/yyyy and HH:mm formats it has the form ddMMyyyyHHmm, which keeps file
            ' names apart down to the minute.
            Dim nombreDate As String = Now.ToShortDateString.Replace("/", "") + Now.ToShortTimeString.Replace(":", "")
            nombreDoc = String.Concat("INFORME_", pacienteTitulo, "_", nombreDate, ".doc")
            msWord.GenerarWord("_plantilla_visita.dot", nombreDoc, ht)

        Catch ex As Exception
            MsgBox("Error. " + ex.Message)
        End Try

        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Opens a non-modal image window for this process, passing procesoId as its visitaId, the last
    ''' modification date, table "Procesos" and an empty Lado.
    ''' </summary>
    Private Sub BtnFotos_Click(sender As Object, e As EventArgs) Handles BtnFotos.Click
        Me.Cursor = Cursors.WaitCursor

        Dim nFormImagen As New FormImagenes
        nFormImagen.visitaId = procesoId
        nFormImagen.visitaFecha = LabelFechaModificacion.Text
        nFormImagen.TablaDescripcion = "Historia Clínica"
        nFormImagen.Lado = ""
        nFormImagen.pacienteCp = pacienteId
        nFormImagen.pacienteNombre = pacienteNombre
        nFormImagen.TABLA = "Procesos"
        nFormImagen.especialidadId = especialidadId
        nFormImagen.especialidad = especialidad
        nFormImagen.Show()
        nFormImagen.BringToFront()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Opens two non-modal image windows side by side, one with Lado "I" and one with "D". Unlike
    ''' BtnFotos, no visitaId or date is passed.
    ''' </summary>
    Private Sub BtnFotosDoble_Click(sender As Object, e As EventArgs) Handles BtnFotosDoble.Click
        Me.Cursor = Cursors.WaitCursor

        Dim nFormImagenI As New FormImagenes
        nFormImagenI.Lado = "I"
        nFormImagenI.pacienteCp = pacienteId
        nFormImagenI.pacienteNombre = pacienteNombre
        nFormImagenI.TABLA = "Procesos"
        nFormImagenI.especialidadId = especialidadId
        nFormImagenI.especialidad = especialidad
        nFormImagenI.Show()
        nFormImagenI.BringToFront()

        Dim nFormImagenD As New FormImagenes
        nFormImagenD.Lado = "D"
        nFormImagenD.pacienteCp = pacienteId
        nFormImagenD.pacienteNombre = pacienteNombre
        nFormImagenD.TABLA = "Procesos"
        nFormImagenD.especialidadId = especialidadId
        nFormImagenD.especialidad = especialidad
        nFormImagenD.Show()
        nFormImagenD.BringToFront()

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Hides the options panel without generating anything.
    ''' </summary>
    Private Sub ButtonCancelarPDF_Click(sender As Object, e As EventArgs) Handles ButtonCancelarPDF.Click
        PanelInformeTXT.Visible = False
    End Sub

    ''' <summary>
    ''' Builds an A4 PDF report with iTextSharp. The parts are, in order: an optional letterhead,
    ''' configurable blank lines, the title, the patient, each ticked non-empty section, the
    ''' signature and the place and date. The file is written to the Informes folder and then
    ''' opened.
    ''' </summary>
    Private Sub ButtonGenerarPDF_Click(sender As Object, e As EventArgs) Handles ButtonGenerarPDF.Click
        Me.Cursor = Cursors.WaitCursor
        Dim claseP As New ClasePaciente

        'Datos del paciente
        claseP.EntidadPaciente.PacienteCp = pacienteId
        Dim drPac As DataRow = Nothing
        ' Same time stamp rule as the Word report, so the PDF file name has the form
        ' INFORME_<surnames+name>_<stamp>.pdf.
        Dim finFecha As String = Now.ToShortDateString.Replace("/", "") + Now.ToShortTimeString.Replace(":", "")
        Dim sCuerpo As String = ""
        drPac = claseP.ObtenerDatosPaciente()
        Dim pacienteTitulo As String = drPac("Apellidos") + drPac("Nombre")
        pacienteTitulo = pacienteTitulo.Replace(" ", "")
        If drPac("Sexo") = "H" Then
            sCuerpo = "D. "
        Else
            sCuerpo = "Dña. "
        End If
        sCuerpo = sCuerpo + drPac("Nombre") + " " + drPac("Apellidos") + "."
        Dim edadCal As Integer = CalculaEdad(drPac("FechaN"))
        sCuerpo = sCuerpo + vbNewLine + "EDAD: " + edadCal.ToString + " años."

        'Nombre del informe
        Dim nombreInforme As String = String.Concat("INFORME_", pacienteTitulo, "_", finFecha, ".pdf")

        ' A4 page with 50-point left and right margins and 25-point top and bottom margins.
        Dim doc As New Document(PageSize.A4, 50, 50, 25, 25)

        'Comprobamos que el fichero se puede abrir
        Try
            ' Creating the writer also creates the file. If that fails, for example because the
            ' file is open elsewhere, the error is shown and the method returns before the
            ' document is opened.
            PdfWriter.GetInstance(doc, New FileStream(carpetaDatosLanteVia + "Informes\" + nombreInforme, FileMode.Create))
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Exit Sub
        End Try

        doc.Open()

        Dim p As Paragraph = New Paragraph()

        'MEMBRETE
        Dim despl As String = ""
        If CheckBoxMembrete.Checked Then
            'Encabezado
            Dim alturaFinal As Integer = 810
            ' alturaFinal is the y coordinate of the logo's top edge, measured from the bottom of
            ' the page as iTextSharp does. It stays at 810 unless the configuration holds a
            ' numeric value.
            despl = pConfiguracion.Vertical("DESPLAZAMIENTO Y LOGO", False)
            If Not String.IsNullOrEmpty(despl) Then 'Y condicional para ver si es numérico
                If IsNumeric(despl) Then
                    alturaFinal = despl
                End If
            End If

            'Logo
            Dim unLogo As String = QueLogoCargar()
            ' The logo is drawn only when QueLogoCargar returns something non-empty.
            If Not String.IsNullOrEmpty(unLogo) Then
                Dim jpg As Image = Image.GetInstance(ConvertiImagenBytes(unLogo))
                Dim updown As Single = 100
                ' The logo is scaled to 100 points high while keeping its aspect ratio: width =
                ' (10000 / h * w) / 100 = 100 * w / h, so a 400 × 200 image becomes 200 × 100
                ' points.
                Dim leftright As Single = (10000 / jpg.Height * jpg.Width) / 100
                jpg.ScaleAbsolute(leftright, updown)
                ' Placed 25 points from the left with its bottom at alturaFinal - 100, so its top
                ' edge sits at alturaFinal. Absolute positioning does not move the flowing text
                ' below.
                jpg.SetAbsolutePosition(25, alturaFinal - updown)
                doc.Add(jpg)
            End If

            'Datos centro
            Dim unaEmpresa As DataRow() = pConfiguracion.VerticalGrupo("DATOS EMPRESA", False)
            If unaEmpresa IsNot Nothing Then
                If unaEmpresa.Count > 0 Then
                    Dim contEmpresa As Integer = 0
                    For i = 0 To unaEmpresa.Length - 1
                        ' Each non-null, non-empty valor1 in the "DATOS EMPRESA" group becomes a
                        ' right-aligned 12-point line, kept in the group's order.
                        If Not IsDBNull(unaEmpresa(i)("valor1")) Then
                            If Not String.IsNullOrEmpty(unaEmpresa(i)("valor1")) Then
                                p = New Paragraph()
                                p.Alignment = Element.ALIGN_RIGHT
                                p.Font = FontFactory.GetFont("Times", 12)
                                p.Add(New Chunk(Trim(unaEmpresa(i)("valor1"))))
                                doc.Add(p)
                                contEmpresa += 1
                            End If
                        End If
                    Next
                End If
            End If
        End If

        'Saltos 
        Dim saltos As Integer = 3
        ' Blank lines between the header and the title default to 3 and are replaced when the
        ' configured value is numeric. The count applies even when the letterhead is off.
        despl = pConfiguracion.Vertical("SALTOS DESPUES DE CABECERA PDF", False)
        If IsNumeric(despl) Then
            saltos = despl
        End If
        For i = 1 To saltos
            doc.Add(New Paragraph(Chunk.NEWLINE))
        Next

        'Titulo
        p = New Paragraph()
        ' The title is centred in 20-point Times with bold and underline styles.
        p.Alignment = Element.ALIGN_CENTER
        p.Font = FontFactory.GetFont("Times", 20)
        p.Font().SetStyle("Bold")
        p.Font().SetStyle("Underline")
        p.Add(New Chunk("INFORME MÉDICO"))
        doc.Add(p)

        For i = 1 To 1
            doc.Add(New Paragraph(Chunk.NEWLINE))
        Next

        'Paciente
        p = New Paragraph()
        p.Alignment = Element.ALIGN_LEFT
        p.Font = FontFactory.GetFont("Times", 12)
        ' The patient block reuses sCuerpo, so it matches the Word report: the title, name and
        ' surnames, then the age line.
        p.Add(New Chunk(String.Format("PACIENTE: {0}", sCuerpo)))
        doc.Add(p)

        For i = 1 To 1
            doc.Add(New Paragraph(Chunk.NEWLINE))
        Next

        'MOTIVO
        If CheckBoxMotivo.Checked And Not String.IsNullOrEmpty(TextBoxMotivoConsulta.Text.Trim) Then
            'Para el título
            If CheckBoxLeyendaMotivo.Checked Then
                ' Every section follows the same pattern. It appears only when its check box is
                ' ticked and its text is not blank. Its Leyenda box adds a 14-point bold heading
                ' and a blank line. The body is justified 12-point text followed by a blank line.
                p = New Paragraph()
                p.Alignment = Element.ALIGN_LEFT
                p.Font = FontFactory.GetFont("Times", 14)
                p.Font().SetStyle("Bold")
                p.Add(New Chunk("Motivo de la consulta"))
                doc.Add(p)
                For i = 1 To 1
                    doc.Add(New Paragraph(Chunk.NEWLINE))
                Next
            End If
            'Para el texto
            p = New Paragraph()
            p.Alignment = Element.ALIGN_JUSTIFIED
            p.Font = FontFactory.GetFont("Times", 12)
            p.Add(New Chunk(TextBoxMotivoConsulta.Text))
            doc.Add(p)

            For i = 1 To 1
                doc.Add(New Paragraph(Chunk.NEWLINE))
            Next
        End If

        'EXPLORACION FISICA
        If CheckBoxReconocimiento.Checked And Not String.IsNullOrEmpty(TexExploracion.Text.Trim) Then
            'Para el título
            If CheckBoxLeyendaReconocimiento.Checked Then
                ' The exploration section is headed "Reconocimiento", the same key the Word report
                ' uses for this text.
                p = New Paragraph()
                p.Alignment = Element.ALIGN_LEFT
                p.Font = FontFactory.GetFont("Times", 14)
                p.Font().SetStyle("Bold")
                p.Add(New Chunk("Reconocimiento"))
                doc.Add(p)
                For i = 1 To 1
                    doc.Add(New Paragraph(Chunk.NEWLINE))
                Next
            End If
            'Para el texto
            p = New Paragraph()
            p.Alignment = Element.ALIGN_JUSTIFIED
            p.Font = FontFactory.GetFont("Times", 12)
            p.Add(New Chunk(TexExploracion.Text))
            doc.Add(p)

            For i = 1 To 1
                doc.Add(New Paragraph(Chunk.NEWLINE))
            Next
        End If

        'PRUEBAS COMPLEMENTARIAS
        If CheckBoxPruebas.Checked And Not String.IsNullOrEmpty(TexPruebas.Text.Trim) Then
            'Para el título
            If CheckBoxLeyendaPruebas.Checked Then
                ' Tests section, shown under the heading "Pruebas complementarias".
                p = New Paragraph()
                p.Alignment = Element.ALIGN_LEFT
                p.Font = FontFactory.GetFont("Times", 14)
                p.Font().SetStyle("Bold")
                p.Add(New Chunk("Pruebas complementarias"))
                doc.Add(p)
                For i = 1 To 1
                    doc.Add(New Paragraph(Chunk.NEWLINE))
                Next
            End If
            'Para el texto
            p = New Paragraph()
            p.Alignment = Element.ALIGN_JUSTIFIED
            p.Font = FontFactory.GetFont("Times", 12)
            p.Add(New Chunk(TexPruebas.Text))
            doc.Add(p)

            For i = 1 To 1
                doc.Add(New Paragraph(Chunk.NEWLINE))
            Next
        End If

        'DIAGNOSTICO 
        If CheckBoxDiagnostico.Checked And Not String.IsNullOrEmpty(TexDiagnostico.Text.Trim) Then
            'Para el título
            If CheckBoxLeyendaDiagnostico.Checked Then
                ' Diagnosis section; the text is copied as typed, semicolons included, unlike in
                ' the Word report.
                p = New Paragraph()
                p.Alignment = Element.ALIGN_LEFT
                p.Font = FontFactory.GetFont("Times", 14)
                p.Font().SetStyle("Bold")
                p.Add(New Chunk("Diagnóstico"))
                doc.Add(p)
                For i = 1 To 1
                    doc.Add(New Paragraph(Chunk.NEWLINE))
                Next
            End If
            'Para el texto
            p = New Paragraph()
            p.Alignment = Element.ALIGN_JUSTIFIED
            p.Font = FontFactory.GetFont("Times", 12)
            p.Add(New Chunk(TexDiagnostico.Text))
            doc.Add(p)

            For i = 1 To 1
                doc.Add(New Paragraph(Chunk.NEWLINE))
            Next
        End If

        'TRATAMIENTO 
        If CheckBoxTratamiento.Checked And Not String.IsNullOrEmpty(TexTratamiento.Text.Trim) Then
            'Para el título
            If CheckBoxLeyendaTratamiento.Checked Then
                ' The treatment section also carries any "MEDICACIÓN:" lines added through
                ' IniciarReceta.
                p = New Paragraph()
                p.Alignment = Element.ALIGN_LEFT
                p.Font = FontFactory.GetFont("Times", 14)
                p.Font().SetStyle("Bold")
                p.Add(New Chunk("Tratamiento"))
                doc.Add(p)
                For i = 1 To 1
                    doc.Add(New Paragraph(Chunk.NEWLINE))
                Next
            End If
            'Para el texto
            p = New Paragraph()
            p.Alignment = Element.ALIGN_JUSTIFIED
            p.Font = FontFactory.GetFont("Times", 12)
            p.Add(New Chunk(TexTratamiento.Text))
            doc.Add(p)

            For i = 1 To 1
                doc.Add(New Paragraph(Chunk.NEWLINE))
            Next
        End If

        ' Medico firmante
        Dim cadMedico As String = ""
        ' The signer is built the same way as in the Word report, from the current user and not
        ' from the process's doctor.
        If UsuarioApp.Genero Then
            cadMedico += "DR. D. "
        Else
            cadMedico += "DRA. DÑA. "
        End If
        cadMedico += UCase(UsuarioApp.Nombre)
        If Not String.IsNullOrEmpty(UsuarioApp.NumColegiado) Then
            cadMedico += vbNewLine + "NÚMERO COLEGIADO: " + UsuarioApp.NumColegiado
        End If

        'Saltos antes de Firma. Importado Combo
        For i = 1 To ComboBoxLineasBlancoFirma.SelectedIndex
            ' Selected index n adds n blank lines before the signature; index 0 adds none.
            doc.Add(New Paragraph(Chunk.NEWLINE))
        Next
        p = New Paragraph()
        p.Alignment = Element.ALIGN_CENTER
        p.Font = FontFactory.GetFont("Times", 12)
        p.Add(New Chunk(String.Format("Fdo.: {0}", cadMedico)))
        doc.Add(p)

        ' Fecha y lugar
        Dim cadFecha As String = ""
        Dim lugar As String = pConfiguracion.Vertical("LOCALIDAD", False)
        If Not String.IsNullOrEmpty(lugar) Then
            ' Place and date use the same format as in the Word report and are centred under the
            ' signature after one blank line.
            cadFecha += "En " + lugar + " a, "
        End If
        cadFecha += String.Format("{0} de {1} de {2}", Now.Day.ToString, Format(Now, "MMMM"), Now.Year.ToString)
        For i = 1 To 1
            doc.Add(New Paragraph(Chunk.NEWLINE))
        Next
        p = New Paragraph()
        p.Alignment = Element.ALIGN_CENTER
        p.Font = FontFactory.GetFont("Times", 12)
        p.Add(New Chunk(cadFecha))
        doc.Add(p)

        ' Closing the document finishes writing the file, which must happen before Process.Start
        ' opens it.
        doc.Close()

        ' Opens the finished PDF with the program associated with .pdf files.
        Process.Start(carpetaDatosLanteVia + "Informes\" + nombreInforme)

        doc.Dispose()
        PanelInformeTXT.Visible = False

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub BtnRecetas_Click(sender As Object, e As EventArgs) Handles BtnRecetas.Click
        IniciarReceta()
    End Sub
    ''' <summary>
    ''' Shows the prescription window as a modal dialog. Returned medicines are joined onto one line
    ''' and appended to the treatment text, so "A" and "B" on two lines become "MEDICACIÓN: A | B".
    ''' The append fires TextChanged and marks the process as changed.
    ''' </summary>
    Private Sub IniciarReceta()

        Dim nFormReceta As New FormReceta

        nFormReceta.pacienteNombre = pacienteNombre
        nFormReceta.pacienteDni = pacienteDNI
        nFormReceta.pacienteAnyoNacimiento = pacienteAnyoNacimiento

        nFormReceta.ShowDialog()
        If Not String.IsNullOrEmpty(nFormReceta.RetortoMedicamentos) Then
            ' An empty treatment box gets the line directly; otherwise it starts on a new line.
            If TexTratamiento.Text.Length = 0 Then
                TexTratamiento.AppendText("MEDICACIÓN: " + Replace(nFormReceta.RetortoMedicamentos, vbNewLine, " | "))
            Else
                TexTratamiento.AppendText(vbNewLine + "MEDICACIÓN: " + Replace(nFormReceta.RetortoMedicamentos, vbNewLine, " | "))
            End If
            TexTratamiento.SelectionStart = TexTratamiento.Text.Length + 1
            TexTratamiento.Focus()
        End If
    End Sub

    ' Botón de borrado del proceso y sus visitas a él ligadas
    Private Sub ButtonBorrar_Click(sender As Object, e As EventArgs) Handles ButtonBorrar.Click
        ' After confirmation, the process row is deleted first. Its visits are deleted only when
        ' that first command reports affected rows.
        If procesoId > 0 Then
            If MessageBox.Show("¿Desea borrar este proceso y todas sus visitas de evolución?", "Confirmar borrado", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                Me.Cursor = Cursors.WaitCursor

                'Primero borramos el proceso
                claseBD.comandoSql = "DELETE * FROM Procesos WHERE Id=@pId"
                claseBD.listaParametros = New Dictionary(Of String, Object)
                claseBD.listaParametros.Add("@pId", procesoId)
                claseBD.respComando = claseBD.EjecutarComandoConTrasaccion(claseBD.comandoSql, False, claseBD.listaParametros, True, False, True, False, False)
                If claseBD.respComando > 0 Then
                    claseBD.comandoSql = "DELETE * FROM ProcesosVisitas WHERE ProcesoId=@pId"
                    claseBD.listaParametros = New Dictionary(Of String, Object)
                    claseBD.listaParametros.Add("@pId", procesoId)
                    claseBD.respComando = claseBD.EjecutarComandoConTrasaccion(claseBD.comandoSql, False, claseBD.listaParametros, False, True, True, True, False)

                    ' seGrabo is set before Close so that FormClosing refreshes the process list
                    ' window.
                    seGrabo = True
                    Me.Cursor = Cursors.Default
                    Me.Close()
                Else
                    ' When the process row cannot be deleted, its visits are not touched and the
                    ' window stays open.
                    Me.Mensajin("El proceso no se ha podido borrar")
                End If
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub
    ' Iniciar Solicitud de Biopsia
    Private Sub ButtonBiopsia_Click(sender As Object, e As EventArgs) Handles ButtonBiopsia.Click
        ' Opens the biopsy request window as a modal dialog with patient data and a doctor line
        ' such as "Nombre. Colegiado nº 123", where the collegiate number is added only when
        ' present.
        Me.Cursor = Cursors.WaitCursor
        Dim nFormB As New FormBiopsia
        nFormB.PacienteId = pacienteId
        nFormB.PacienteNombre = pacienteNombre
        nFormB.PacienteNacimiento = pacienteAnyoNacimiento
        nFormB.Medico = UsuarioApp.Nombre
        If Not String.IsNullOrEmpty(UsuarioApp.NumColegiado) Then
            nFormB.Medico += String.Format(". Colegiado nº {0}", UsuarioApp.NumColegiado)
        End If
        nFormB.MedicoId = UsuarioApp.Id

        nFormB.ShowDialog()
        nFormB.BringToFront()
        nFormB.Dispose()

        Me.Cursor = Cursors.Default
    End Sub
    ' Solicitud de prueba
    Private Sub ButtonSolicitudPrueba_Click(sender As Object, e As EventArgs) Handles ButtonSolicitudPrueba.Click
        ' Test request window, filled the same way as the biopsy request: patient data, a doctor
        ' line with the optional collegiate number, and the doctor's Id.
        Me.Cursor = Cursors.WaitCursor
        Dim nFormP As New FormSolicitudPrueba
        nFormP.PacienteId = pacienteId
        nFormP.PacienteNombre = pacienteNombre
        nFormP.PacienteNacimiento = pacienteAnyoNacimiento
        nFormP.Medico = UsuarioApp.Nombre
        If Not String.IsNullOrEmpty(UsuarioApp.NumColegiado) Then
            nFormP.Medico += String.Format(". Colegiado nº {0}", UsuarioApp.NumColegiado)
        End If
        nFormP.MedicoId = UsuarioApp.Id

        nFormP.ShowDialog()
        nFormP.BringToFront()
        nFormP.Dispose()

        Me.Cursor = Cursors.Default
    End Sub
End Class
