''' <summary>
''' Shows one patient's clinical history for one specialty. The caller fills the public patient and
''' specialty fields before the form is shown; Load then queries the processes and their visits and
''' rebuilds PanelGranContenedor as a vertical stack of panels, one per process. Each panel holds a
''' one-row grid for the process and, when visits exist, a second grid with the visits. Clicking any
''' grid stores the process id in procesoSeleccionadoId, which double-click and ButtonEditar use to
''' open FormProceso. The other buttons open related MDI children and bring an already open one
''' forward when its form name matches. The alert label blinks through TimerAlertas.
''' </summary>
Public Class FormProcesos
    ''' <summary>
    ''' The patient and specialty fields are set from outside before Show, and they are copied as
    ''' they are into every FormProceso and FormAntecedentes this form opens.
    ''' </summary>
    Public especialidadId As Integer = 0
    Public especialidad As String = ""
    Public pacienteId As Integer = 0
    Public pacienteNombre As String = ""
    Public pacienteEdad As String = ""
    Public pacienteAlertas As Hashtable = Nothing
    Public pacienteDNI As String = ""
    Public pacienteAnyoNacimiento As String = ""

    ''' <summary>
    ''' Load passes this value to CargarRegistros, and ActualizarListado passes False.
    ''' </summary>
    Public cargarPaciente As Boolean = False
    ''' <summary>
    ''' Its DataSet dsBD carries the "Procesos" and "ProcesosVisitas" tables from CargarRegistros to
    ''' PresentaDatos, so the queries must run before the panels are drawn.
    ''' </summary>
    Dim claseBD As New ClassBD

    'A la siguiente lista metemos los DataGridView que luego recorreremos para eliminar sus selecciones
    Dim listaDgvProcesos As List(Of DataGridView) = Nothing
    ''' <summary>
    ''' Zero means no process is selected, and EditarProceso refuses to continue in that case.
    ''' Click_DGV_Procesos sets it and it keeps its value until another grid is clicked.
    ''' </summary>
    Dim procesoSeleccionadoId As Integer = 0

    'Para el sistema de scroll del que dispone el formulario
    Dim PanelGranContenedorTop As Integer = 0
    'Punto de altura máxima ocupada por el PanelGranContenedor. 
    'Lo asignamos una vez tengamos todos los controles creados
    Dim PanelGranContenedorHeight As Integer = 0

    ''' <summary>
    ''' Counts blink ticks so that TimerAlertas_Tick can stop the blinking after a fixed number of
    ''' toggles.
    ''' </summary>
    Dim contadorParaAlertas As Integer = 0


    ''' <summary>
    ''' Rereads both tables and rebuilds every panel, so any earlier selection's grids are replaced.
    ''' </summary>
    Public Sub ActualizarListado()
        CargarRegistros(False)
    End Sub

    Private Sub CargarRegistros(ByVal cargarPaciente As Boolean)
        ' Only this patient's processes for the current specialty are loaded, newest first, so the
        ' top panel is the most recent process.
        claseBD.comandoSql = "SELECT * FROM V_PROCESOS WHERE (EspecialidadId=@p1) AND (PacienteId=@p2) ORDER BY FechaAlta DESC"
        claseBD.listaParametros = New Dictionary(Of String, Object)
        claseBD.listaParametros.Add("@p1", especialidadId)
        claseBD.listaParametros.Add("@p2", pacienteId)
        claseBD.tResp = claseBD.EjecutarConsulta(claseBD.dsBD, claseBD.comandoSql, "Procesos", claseBD.listaParametros, False, False)

        ' The visits are fetched for all of the patient's processes, not only the ones in this
        ' specialty. PresentaDatos later picks out each process's visits with DataTable.Select, so
        ' visits whose process is not shown are simply never displayed.
        claseBD.comandoSql = "SELECT * FROM ProcesosVisitas WHERE ProcesoId IN (SELECT Id FROM Procesos WHERE PacienteId=@p1) " & _
                             "ORDER BY FechaVisita DESC"
        claseBD.listaParametros = New Dictionary(Of String, Object)
        claseBD.listaParametros.Add("@p1", pacienteId)
        claseBD.tResp = claseBD.EjecutarConsulta(claseBD.dsBD, claseBD.comandoSql, "ProcesosVisitas", claseBD.listaParametros, False, False)


        ' Drawing always comes after both queries, because PresentaDatos reads the two tables from
        ' dsBD.
        PresentaDatos()

    End Sub
    ''' <summary>
    ''' Elimina todas las referencias existentes en un control, para evitar que creen conflicto
    ''' cuando debemos regeneralar el listado de nuevo
    ''' </summary>
    ''' <param name="queControl"></param>
    ''' <remarks></remarks>
    Private Sub RemoverPaneles(ByVal queControl As Control)
        ' Children are handled depth first, so nested grids lose their Click and DoubleClick
        ' handlers and are disposed before their container is.
        For Each c As Control In queControl.Controls
            If c.HasChildren Then
                RemoverPaneles(c)
            End If
            If TypeOf c Is DataGridView Then
                RemoveHandler c.Click, AddressOf Click_DGV_Procesos
                RemoveHandler c.DoubleClick, AddressOf DobleClick_DGV_Procesos
            End If
            ' Removing controls from the same collection the For Each is walking can leave some
            ' children in place. PresentaDatos repeats the call until Controls.Count is zero, so
            ' whatever one pass leaves behind is removed by a later pass.
            queControl.Controls.Remove(c)
            c.Dispose()
        Next
    End Sub
    Private Sub PresentaDatos()
        'Eliminamos todo lo que contenga el Panel, para restablecerlo de nuevo
        Do While PanelGranContenedor.Controls.Count <> 0
            RemoverPaneles(PanelGranContenedor)
        Loop
        ' LeftPanel is the 1 px margin around each process panel, and contenido is the 4 px inset
        ' of the grids inside a panel. AlturaY is the running top edge for the next panel.
        Dim LeftPanel As Integer = 1
        Dim contenido As Integer = 4
        Dim LeftDgv As Integer = 0

        Dim AlturaY As Integer = LeftPanel

        'Panel temporal
        Dim tPanel As Panel = Nothing
        'DataGridView temporal
        Dim dga As DataGridView = Nothing

        Dim tAlturaY As Integer = 0

        ' If the Procesos table does not exist, the container is left empty and its visibility is
        ' not changed.
        If claseBD.dsBD.Tables("Procesos") IsNot Nothing Then
            If claseBD.dsBD.Tables("Procesos").Rows.Count > 0 Then
                'Creamos el listado de los Dvg-Procesos
                listaDgvProcesos = New List(Of DataGridView)
                For Each F As DataRow In claseBD.dsBD.Tables("Procesos").Rows
                    ' tAlturaY collects the heights of this process's grids, which together give
                    ' the height of its panel.
                    tAlturaY = 0
                    'Creamos los Panel para los proceso
                    tPanel = New Panel
                    tPanel.BackColor = Color.DarkOliveGreen
                    tPanel.Left = LeftPanel
                    tPanel.Width = PanelGranContenedor.Width - LeftPanel * 2
                    tPanel.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
                    tPanel.Top = AlturaY
                    ' The panel name and both grid names carry the process Id. Click_DGV_Procesos
                    ' finds the process grid by rebuilding "DgvProceso" plus the Tag of the visits
                    ' grid, so these name prefixes and the Tag must stay in step.
                    tPanel.Name = "Proyecto" & CStr(F("Id"))
                    PanelGranContenedor.Controls.Add(tPanel)

                    'Creamos los nuevo DataGridView de Procesos y metemos ahi las Citas
                    dga = New DataGridView()
                    dga.Name = "DgvProceso" & CStr(F("Id"))
                    'Para esta lista necesitamos siempre al menos 1 registro
                    listaDgvProcesos.Add(dga)
                    AddHandler dga.Click, AddressOf Click_DGV_Procesos
                    AddHandler dga.DoubleClick, AddressOf DobleClick_DGV_Procesos
                    dga.Left = contenido
                    dga.Width = PanelGranContenedor.Width - LeftPanel * 2 - contenido * 2
                    dga.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
                    dga.Top = contenido
                    dga.AllowUserToAddRows = False
                    dga.AllowUserToDeleteRows = False
                    dga.AllowUserToOrderColumns = False
                    dga.AllowUserToResizeColumns = True
                    dga.AllowUserToResizeRows = False
                    dga.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
                    With dga
                        ' Each row is a fixed 100 px tall with wrapped text, and grid heights are
                        ' computed from this value instead of from the content.
                        .RowTemplate.Height = 100
                        .BorderStyle = BorderStyle.None
                        .BackgroundColor = Color.SteelBlue
                        .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
                        .ColumnHeadersDefaultCellStyle.Font = New Font("arial", 12, FontStyle.Bold)
                        .ColumnHeadersDefaultCellStyle.ForeColor = Color.White
                        .ColumnHeadersDefaultCellStyle.BackColor = Color.DimGray

                        'Formato de las Celdas
                        .DefaultCellStyle.WrapMode = DataGridViewTriState.True
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft
                        .DefaultCellStyle.SelectionBackColor = Color.FromArgb(255, 255, 192)
                        .DefaultCellStyle.SelectionForeColor = Color.Black
                        .DefaultCellStyle.BackColor = Color.MediumSeaGreen
                        .DefaultCellStyle.ForeColor = Color.White

                        .MultiSelect = False
                        .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                        .EnableHeadersVisualStyles = False
                        .RowHeadersVisible = False
                        ' The grids have no scrollbars of their own and are sized to fit all their
                        ' rows; all scrolling is done by moving PanelGranContenedor in
                        ' ScrollInterfaz.
                        .ScrollBars = ScrollBars.None
                        .ReadOnly = True
                        .Cursor = Cursors.Hand
                    End With

                    tPanel.Controls.Add(dga)

                    With dga.Columns
                        .Add("Id", "ID")
                        .Add("FechaAlta", "Fecha")
                        .Add("Motivo", "Motivo")
                        .Add("Exploracion", "Exploración")
                        .Add("Pruebas", "Pruebas")
                        .Add("Diagnostico", "Diagnóstico")
                        .Add("Tratamiento", "Tratamiento")
                        .Add("Medico", "Médico")
                    End With
                    dga.Columns("Id").Visible = False
                    dga.Columns("FechaAlta").Width = 100
                    dga.Columns("Medico").Width = 150
                    ' The five text columns share the width left after the fixed date and doctor
                    ' columns and the insets. With a 1000 px container, (1000 - 8 - 100 - 150) / 5
                    ' = 148.4, which becomes 148 when assigned to the Integer.
                    Dim tw As Integer = (PanelGranContenedor.Width - contenido * 2 - dga.Columns("FechaAlta").Width - dga.Columns("Medico").Width) / 5
                    dga.Columns("Motivo").Width = tw
                    dga.Columns("Exploracion").Width = tw
                    dga.Columns("Pruebas").Width = tw
                    dga.Columns("Diagnostico").Width = tw
                    dga.Columns("Tratamiento").Width = tw

                    dga.Columns("Motivo").SortMode = DataGridViewColumnSortMode.NotSortable
                    dga.Columns("Exploracion").SortMode = DataGridViewColumnSortMode.NotSortable
                    dga.Columns("Pruebas").SortMode = DataGridViewColumnSortMode.NotSortable
                    dga.Columns("Diagnostico").SortMode = DataGridViewColumnSortMode.NotSortable
                    dga.Columns("Tratamiento").SortMode = DataGridViewColumnSortMode.NotSortable
                    dga.Columns("Medico").SortMode = DataGridViewColumnSortMode.NotSortable

                    Try
                        ' The grid always gets exactly one row, the process itself.
                        ' Click_DGV_Procesos relies on this when it reads Rows(0).
                        dga.Rows.Add(CStr(F("Id")), CStr(F("FechaAlta")), CStr(F("Motivo")), CStr(F("Exploracion")), CStr(F("Pruebas")), CStr(F("Diagnostico")), CStr(F("Tratamiento")), CStr(F("Medico")))
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                    ' The height fits exactly one 100 px row plus the header. With a 25 px header
                    ' the grid is 125 px tall.
                    dga.Height = dga.RowTemplate.Height + dga.ColumnHeadersHeight
                    tAlturaY = dga.Height
                    dga.ClearSelection()

                    '############################################################
                    'Ahora vamos a mirar si existen visitas (Proceso)
                    '############################################################
                    Try
                        ' Any error here, including the ProcesosVisitas table being missing, is
                        ' caught below and shown as a message, and the panel then keeps only its
                        ' process grid.
                        Dim rws() As DataRow = claseBD.dsBD.Tables("ProcesosVisitas").Select("ProcesoId=" & CStr(F("Id")))
                        If rws IsNot Nothing Then
                            If rws.Count > 0 Then
                                Dim dgaEvolucion As New DataGridView()
                                dgaEvolucion.Name = "DgvEvolucion" & CStr(F("Id"))
                                ' The Tag holds the owning process Id, which is how a click on a
                                ' visits grid is turned back into the process to select.
                                dgaEvolucion.Tag = CStr(F("Id"))
                                'Para metes el listado
                                listaDgvProcesos.Add(dgaEvolucion)
                                AddHandler dgaEvolucion.Click, AddressOf Click_DGV_Procesos
                                AddHandler dgaEvolucion.DoubleClick, AddressOf DobleClick_DGV_Procesos
                                dgaEvolucion.Left = LeftDgv + contenido
                                dgaEvolucion.Width = PanelGranContenedor.Width - LeftDgv - LeftPanel * 2 - contenido * 2
                                dgaEvolucion.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
                                ' The visits grid sits directly under the process grid, inside the
                                ' same panel.
                                dgaEvolucion.Top = dga.Top + dga.Height
                                dgaEvolucion.AllowUserToAddRows = False
                                dgaEvolucion.AllowUserToDeleteRows = False
                                dgaEvolucion.AllowUserToOrderColumns = False
                                dgaEvolucion.AllowUserToResizeColumns = True
                                dgaEvolucion.AllowUserToResizeRows = False
                                dgaEvolucion.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
                                With dgaEvolucion
                                    .RowTemplate.Height = 100
                                    .BorderStyle = BorderStyle.None
                                    .BackgroundColor = Color.SteelBlue
                                    .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single

                                    'Formato de las Celdas
                                    .DefaultCellStyle.WrapMode = DataGridViewTriState.True
                                    .DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft
                                    .DefaultCellStyle.SelectionBackColor = Color.White
                                    .DefaultCellStyle.SelectionForeColor = Color.Black

                                    .MultiSelect = False
                                    .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                                    .EnableHeadersVisualStyles = False
                                    .RowHeadersVisible = False
                                    .ScrollBars = ScrollBars.None
                                    .ReadOnly = True
                                    .Cursor = Cursors.Hand
                                End With

                                tPanel.Controls.Add(dgaEvolucion)

                                With dgaEvolucion.Columns
                                    .Add("Id", "ID")
                                    .Add("ProcesoId", "Proceso ID")
                                    .Add("FechaVisita", "Fecha")
                                    .Add("Evolucion", "Evolución")
                                    .Add("Tratamiento", "Tratamiento")
                                End With
                                dgaEvolucion.Columns("Id").Visible = False
                                dgaEvolucion.Columns("ProcesoId").Visible = False

                                dgaEvolucion.Columns("FechaVisita").Width = 100
                                ' Evolution and treatment split the space left after the 100 px
                                ' date column. With a 1000 px container, (1000 - 0 - 8 - 100) / 2
                                ' = 446 px each.
                                tw = (PanelGranContenedor.Width - LeftDgv - contenido * 2 - dgaEvolucion.Columns("FechaVisita").Width) / 2
                                dgaEvolucion.Columns("Evolucion").Width = tw
                                dgaEvolucion.Columns("Tratamiento").Width = tw

                                dgaEvolucion.Columns("Evolucion").SortMode = DataGridViewColumnSortMode.NotSortable
                                dgaEvolucion.Columns("Tratamiento").SortMode = DataGridViewColumnSortMode.NotSortable

                                For Each P As DataRow In rws
                                    dgaEvolucion.Rows.Add(CStr(P("Id")), CStr(P("ProcesoId")), CStr(P("FechaVisita")), CStr(P("Evolucion")), CStr(P("Tratamiento")))
                                Next
                                ' The height fits every visit row. With three visits and a 25 px
                                ' header it is 3 × 100 + 25 = 325 px.
                                dgaEvolucion.Height = dgaEvolucion.RowTemplate.Height * dgaEvolucion.Rows.Count + dgaEvolucion.ColumnHeadersHeight

                                tAlturaY += dgaEvolucion.Height
                                dgaEvolucion.ClearSelection()
                            End If
                        End If
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try

                    ' The panel adds the top and bottom inset to its grids. With a process grid of
                    ' 125 px and a visits grid of 325 px, the panel is 458 px tall.
                    tAlturaY = tAlturaY + (contenido * 2)
                    tPanel.Height = tAlturaY

                    ' The next panel starts below this one plus a 2 px gap. In the example above
                    ' that is 460 px further down.
                    AlturaY += tAlturaY + (LeftPanel * 2)

                Next
                ' The final stack height is kept in PanelGranContenedorHeight, and ScrollInterfaz
                ' compares against the container's height to decide whether to scroll and when to
                ' stop.
                PanelGranContenedor.Height = AlturaY
                PanelGranContenedorHeight = AlturaY
                PanelGranContenedor.Visible = True
            Else
                ' With no processes, the empty container is hidden instead of being shown as a
                ' blank area.
                PanelGranContenedor.Visible = False
            End If
        End If
        ' Keeps the header panel above the container, which can move upward under it while
        ' scrolling.
        PanelUp.BringToFront()

    End Sub


    Private Sub FormProcesos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The form fills the main window's client height minus 80 px and is pinned to the top-left
        ' of the MDI area.
        Me.Height = FormMain.ClientSize.Height - 80
        Me.Top = 0
        Me.Left = 0

        Me.BackColor = My.Settings.ColorFormPrincipal

        For Each T As Control In Me.Controls
            If TypeOf T Is Label Then
                T.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        For Each T As Control In PanelUp.Controls
            If TypeOf T Is Label Then
                T.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        ' The container's resting top is directly under PanelUp. ScrollInterfaz treats this value
        ' as the upper limit when scrolling up.
        PanelGranContenedorTop = PanelUp.Top + PanelUp.Height
        PanelGranContenedor.Top = PanelGranContenedorTop

        PanelGranContenedor.Width = Me.ClientSize.Width

        ' The container width is set before loading, because PresentaDatos derives every panel,
        ' grid and column width from it.
        CargarRegistros(cargarPaciente)

        LabelPaciente.Text = pacienteNombre
        If Not String.IsNullOrEmpty(pacienteEdad) Then
            LabelPaciente.Text = String.Format(LabelPaciente.Text & " (" & pacienteEdad & " años)")
        End If

        Me.Text = String.Format("{0} - Historia Clínica: {1}", especialidad, pacienteNombre)
        LabelEspecialidad.Text = especialidad

        ' The first call is allowed to start the blink timer when alerts exist.
        PresentarAlertas(True)
    End Sub

    Private Sub ButtonNuevoProceso_Click(sender As Object, e As EventArgs) Handles ButtonNuevoProceso.Click
        Me.Cursor = Cursors.WaitCursor
        Dim foPro As FormProceso
        For Each f As Form In FormMain.MdiChildren
            ' The trailing "0" in the form name marks a new process, while EditarProceso puts the
            ' real process id there. An already open new-process form for this patient and
            ' specialty is brought forward instead of opening another one.
            If f.Name = String.Format("Proceso{0}{1}{2}", pacienteId.ToString, especialidadId.ToString, "0") Then
                f.WindowState = FormWindowState.Normal
                f.BringToFront()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Next

        foPro = New FormProceso
        foPro.Name = String.Format("Proceso{0}{1}{2}", pacienteId.ToString, especialidadId.ToString, "0")
        foPro.especialidadId = especialidadId
        foPro.especialidad = especialidad
        foPro.pacienteId = pacienteId
        foPro.pacienteNombre = pacienteNombre
        foPro.pacienteEdad = pacienteEdad
        foPro.pacienteAlertas = pacienteAlertas
        foPro.pacienteDNI = pacienteDNI
        foPro.pacienteAnyoNacimiento = pacienteAnyoNacimiento
        foPro.MdiParent = FormMain
        foPro.Show()
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' An alert counts as present as soon as one entry in pacienteAlertas has a non-empty value.
    ''' The temporizador flag decides whether this call also starts or stops the blink timer, so the
    ''' timer's own closing call passes False and does not restart it.
    ''' </summary>
    Private Sub PresentarAlertas(Optional ByRef temporizador As Boolean = True)
        Dim hayAlertas As Boolean = False
        For Each d As DictionaryEntry In pacienteAlertas
            If Not String.IsNullOrEmpty(d.Value) Then
                hayAlertas = True
                Exit For
            End If
        Next
        If hayAlertas Then
            LabAlertas.ForeColor = Color.Yellow
            LabAlertas.Text = "HAY ALERTAS"
            If temporizador Then TimerAlertas.Enabled = True
        Else
            LabAlertas.ForeColor = Color.LightSeaGreen
            LabAlertas.Text = "[SIN ALERTAS]"
            If temporizador Then TimerAlertas.Enabled = False
        End If
    End Sub

    Private Sub Click_DGV_Procesos(sender As Object, e As EventArgs)

        Dim dga As DataGridView = CType(sender, DataGridView)
        Dim tId As String = ""

        'Le quitamos la selección a todos los dgv's
        For Each d As DataGridView In listaDgvProcesos
            ' All grids are cleared first, so only one process row appears selected across the
            ' whole list.
            d.ClearSelection()
        Next
        ' The first 12 characters tell the two grid types apart. "DgvEvolucion" is exactly 12
        ' characters long, while process grids begin with "DgvProceso".
        If Mid(dga.Name, 1, 12) = "DgvEvolucion" Then
            tId = dga.Tag
            Dim nDga As DataGridView = Nothing

            'Obtenemos el DataGridView de los Procesos
            For Each d As DataGridView In listaDgvProcesos
                If d.Name = "DgvProceso" & tId Then
                    nDga = d
                    Exit For
                End If
            Next
            ' A click on a visits grid highlights the process row above it instead of a visit,
            ' because editing always works on the process.
            nDga.Rows(0).Selected = True

            procesoSeleccionadoId = tId

        Else
            ' A process grid always has its single process in Rows(0), so that row's hidden Id
            ' column gives the selected process.
            tId = dga.Rows(0).Cells("Id").Value

            procesoSeleccionadoId = dga.Rows(0).Cells("Id").Value

            dga.Rows(0).Selected = True
        End If

    End Sub
    Private Sub DobleClick_DGV_Procesos(sender As Object, e As EventArgs)
        EditarProceso()
    End Sub

    Private Sub ButtonEditar_Click(sender As Object, e As EventArgs) Handles ButtonEditar.Click

        EditarProceso()

    End Sub

    Private Sub EditarProceso()
        If procesoSeleccionadoId = 0 Then
            MessageBox.Show("No ha seleccionado proceso alguno.", "Editar proceso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        Dim foPro As FormProceso
        For Each f As Form In FormMain.MdiChildren
            ' The form name includes the process id, so each process opens at most one editor, and
            ' an editor that is already open is restored and brought forward.
            If f.Name = String.Format("Proceso{0}{1}{2}", pacienteId.ToString, especialidadId.ToString, procesoSeleccionadoId.ToString) Then
                f.WindowState = FormWindowState.Normal
                f.BringToFront()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Next

        foPro = New FormProceso
        foPro.Name = String.Format("Proceso{0}{1}{2}", pacienteId.ToString, especialidadId.ToString, procesoSeleccionadoId.ToString)
        foPro.especialidadId = especialidadId
        foPro.especialidad = especialidad
        foPro.pacienteId = pacienteId
        foPro.pacienteNombre = pacienteNombre
        foPro.pacienteEdad = pacienteEdad
        foPro.pacienteAlertas = pacienteAlertas
        foPro.pacienteDNI = pacienteDNI
        foPro.pacienteAnyoNacimiento = pacienteAnyoNacimiento
        ' Passing a non-zero procesoId is what separates editing an existing process from the "0"
        ' new-process case in ButtonNuevoProceso_Click.
        foPro.procesoId = procesoSeleccionadoId
        foPro.MdiParent = FormMain
        foPro.Show()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Scrolling only happens when the container is at least as tall as the client area below
    ''' PanelUp. Otherwise every panel is already visible and the wheel does nothing.
    ''' </summary>
    Private Sub ScrollInterfaz(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PanelGranContenedor.MouseWheel, Me.MouseWheel

        'Si PanelGranContenedor.Height es superior a la altura libre del formulario DEBEMOS poder hacer el Scroll
        If PanelGranContenedor.Height >= (Me.ClientSize.Height - PanelUp.Height) Then
            'El valor de e.Delta se suele quedar por debajo de 120
            If e.Delta > 0 Then
                'No traspasamos la variable Top de PanelGranContenedor ni por arriba ni por abajo
                If PanelGranContenedor.Top = PanelGranContenedorTop Then
                    Beep()
                    Exit Sub
                End If
            End If

            ' Stops downward travel once the container's bottom would rise about half a client
            ' height. With a 2000 px container, an 800 px client area, Top = -1560 and Delta =
            ' -120, |-1560 - 60| + 400 = 2020, which is over 2000, so it beeps and does not move.
            If ((Math.Abs(PanelGranContenedor.Top + (e.Delta / 2)) + (Me.ClientSize.Height / 2)) > PanelGranContenedor.Height) Then
                Beep()
                Exit Sub
            End If

            ' Each wheel notch moves the container by half its Delta. A Delta of -120 shifts it up
            ' by 60 px.
            PanelGranContenedor.Top = PanelGranContenedor.Top + (e.Delta / 2)
        Else
            Exit Sub
        End If


    End Sub

    Private Sub LabAlertas_Click(sender As Object, e As EventArgs) Handles LabAlertas.Click

        Dim foAlertas As New FormPacienteAlertas
        foAlertas.pacienteCp = pacienteId
        foAlertas.pacienteNombre = pacienteNombre
        ' The dialog receives the same pacienteAlertas object this form holds, and
        ' PresentarAlertas reads that object again after a save.
        foAlertas.htAlertas = pacienteAlertas
        foAlertas.modo = False

        foAlertas.ShowDialog()

        If foAlertas.seGrabo Then
            PresentarAlertas(True)
        End If

        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
        ' after its seGrabo flag has been read.
        foAlertas.Dispose()
    End Sub

    Private Sub TimerAlertas_Tick(sender As Object, e As EventArgs) Handles TimerAlertas.Tick
        ' The label toggles on ticks 1 to 11, while the counter rises to 11. On the 12th tick the
        ' timer stops, the counter resets, and PresentarAlertas(False) sets the steady color
        ' without restarting the timer.
        If contadorParaAlertas > 10 Then
            TimerAlertas.Enabled = False
            contadorParaAlertas = 0
            PresentarAlertas(False)
            Exit Sub
        End If
        If LabAlertas.ForeColor = Color.Yellow Then
            LabAlertas.ForeColor = Color.LightSeaGreen
        Else
            LabAlertas.ForeColor = Color.Yellow
        End If
        contadorParaAlertas += 1
    End Sub

    Private Sub ButtonFichaPaciente_Click(sender As Object, e As EventArgs) Handles ButtonFichaPaciente.Click
        For Each f As Form In FormMain.MdiChildren
            ' Only one patient card per patient is kept open, found by its "FormPaciente" name,
            ' and an open one is restored instead of being duplicated.
            If f.Name = "FormPaciente" & pacienteId.ToString Then
                f.WindowState = FormWindowState.Normal
                f.BringToFront()
                Exit Sub
            End If
        Next

        Dim foPac As New FormPaciente()
        foPac.Name = "FormPaciente" & pacienteId.ToString
        ' The card identifies its patient only through PacienteCp, which is set before Show.
        foPac.ClasePaciente.EntidadPaciente.PacienteCp = pacienteId
        foPac.MdiParent = FormMain
        foPac.Show()
    End Sub

    Private Sub ButtonAntecedentes_Click(sender As Object, e As EventArgs) Handles ButtonAntecedentes.Click
        Me.Cursor = Cursors.WaitCursor
        'Para evitar estar ejecutando varios al mismo tiempo compruebo si hay alguno ya ejecutándose
        For Each f As Form In FormMain.MdiChildren
            ' The same find-or-create pattern is used, keyed on "Antecedentes" plus the patient
            ' id.
            If f.Name = String.Format("Antecedentes{0}", pacienteId) Then
                f.WindowState = FormWindowState.Normal
                f.BringToFront()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Next

        Dim foAnt As FormAntecedentes
        foAnt = New FormAntecedentes()
        foAnt.Name = String.Format("Antecedentes{0}", pacienteId)
        foAnt.pacienteId = pacienteId
        foAnt.pacienteNombre = pacienteNombre
        foAnt.pacienteEdad = pacienteEdad
        foAnt.MdiParent = FormMain
        foAnt.Show()
        Me.Cursor = Cursors.Default
    End Sub

End Class
