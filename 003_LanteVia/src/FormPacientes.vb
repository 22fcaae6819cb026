''' <summary>
''' Searches active patients and lets the user open, create or pick one, either as a standalone MDI
''' child of FormMain or, when modoCaptura is set, as a picker whose choice is left in
''' ePacienteSeleccionado. A search flows from IniciarBusqueda, which cleans the text, to
''' BuscaPacientes, which builds a parameterised query in the shared comandoSQL and listaParametros
''' fields, to ObtenerRegistros, which runs it through ClassBD and binds the result to the grid.
''' Because the query is kept in those fields, ObtenerRegistros can later re-run the last search
''' without rebuilding it. The public fields must be set before the form loads, since the Load
''' handler reads modoCaptura, vieneDesde and cadenaBusqueda to shape the buttons and start a first
''' search.
''' </summary>
Public Class FormPacientes

#Region "Propiedades"
    ''' <summary>
    ''' When True the form acts as a picker: double-click and ButtonCaptura fill
    ''' ePacienteSeleccionado and close the form, and detail or new forms open modally.
    ''' </summary>
    Public modoCaptura As Boolean = False
    Public cadenaBusqueda As String = ""
    ''' <summary>
    ''' Caller tag compared against "FUSIONAR", "BIOPSIAS", "AGENDA" and "CITA" to change buttons
    ''' and what happens after a new patient is saved.
    ''' </summary>
    Public vieneDesde As String = ""
    ''' <summary>
    ''' If set, its surnames, name, phone and mobile prefill the form opened by NuevoPaciente.
    ''' </summary>
    Public ePaciente As ClassEntidadPaciente = Nothing
    Public ePacienteSeleccionado As ClassEntidadPaciente = Nothing

    Public pacienteMenor As ClassEntidadPaciente
    ''' <summary>
    ''' Passed on to the new patient form, together with menor, only in capture mode.
    ''' </summary>
    Public nuevoTutorDesdeFichaMenor As Boolean = False
    Public menor As ClassEntidadPaciente
#End Region

    ''' <summary>
    ''' Set once FormateaGrid has run, so column hiding and widths are applied after the first fetch
    ''' only.
    ''' </summary>
    Private gridFormateada As Boolean = False
    Private claseBD As ClassBD = Nothing
    ''' <summary>
    ''' Holds the last query built by BuscaPacientes; ObtenerRegistros runs whatever is stored here
    ''' together with listaParametros.
    ''' </summary>
    Private comandoSQL As String = ""
    Private listaParametros As Dictionary(Of String, Object) = Nothing
    Private tRegistros As DataTable = Nothing
    ''' <summary>
    ''' Select list for the query; FormateaGrid relies on it returning every column it names, which
    ''' "*" provides.
    ''' </summary>
    Private campos As String = "*"
    Private busquedaApellidos As String = ""
    Private busquedaNombre As String = ""

#Region "MENSAJES"
    ''' <summary>
    ''' Red (Tomato) by default, green when Color is False. The timer is switched off before being
    ''' switched on again, so each new message gets the full interval instead of sharing the
    ''' previous one's.
    ''' </summary>
    Public Sub Mensajin(Mensaje As String, Optional Color As Boolean = True)
        TimerMensajin.Enabled = False
        LabelMensajin.Text = Mensaje
        If Color Then
            LabelMensajin.ForeColor = Drawing.Color.Tomato
        Else
            LabelMensajin.ForeColor = Drawing.Color.GreenYellow
        End If
        LabelMensajin.BringToFront()
        LabelMensajin.Visible = True
        TimerMensajin.Enabled = True
    End Sub

    ''' <summary>
    ''' Shared by the timer tick and a click on the label, so a message disappears on its own or
    ''' when clicked.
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
#End Region

    ''' <summary>
    ''' Re-runs the search from the current text with desdeDelegado True, so an empty box does
    ''' nothing instead of showing a warning and taking focus.
    ''' </summary>
    Public Sub ActualizarDatos()
        IniciarBusqueda(True)
    End Sub

    Private Sub FormPacientes_Load(sender As Object, e As EventArgs) Handles Me.Load
        'Colores
        Me.BackColor = My.Settings.ColorFormPrincipal
        ' Only direct children of the form, PanelUp and PanelDown are recoloured; labels or radio
        ' buttons nested deeper keep their designer colour.
        For Each control As Control In Me.Controls
            If TypeOf control Is Label Or TypeOf control Is RadioButton Then
                control.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        For Each control As Control In PanelUp.Controls
            If TypeOf control Is Label Or TypeOf control Is RadioButton Then
                control.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        For Each control As Control In PanelDown.Controls
            If TypeOf control Is Label Or TypeOf control Is RadioButton Then
                control.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        'Modo Captura
        ButtonCaptura.Visible = False
        ' FUSIONAR only disables creating patients; BIOPSIAS hides new and detail and moves the
        ' capture button into the freed slot of ButtonNuevo.
        If modoCaptura Then
            Select Case vieneDesde
                Case "FUSIONAR"
                    ButtonNuevo.Enabled = False
                Case "BIOPSIAS"
                    ButtonNuevo.Visible = False
                    ButtonDetalle.Visible = False
                    ButtonCaptura.Left = ButtonNuevo.Left
            End Select
            ButtonCaptura.Visible = True
            Me.MinimizeBox = False

        Else
            ' Outside capture mode the form sits at the top left and fills the height of
            ' FormMain's client area, less the menu, toolbar and status strip and two 3D border
            ' widths.
            Me.Location = New Point(0, 0)
            Me.Height = FormMain.ClientSize.Height - FormMain.MenuStrip1.Height _
                        - FormMain.ToolStrip1.Height - FormMain.StatusStrip1.Height _
                        - SystemInformation.Border3DSize.Width * 2
        End If

        'Buscamos
        claseBD = New ClassBD
        ' A caller-supplied pattern is copied into the surname box and searched at once, so the
        ' form opens already filled.
        If Not String.IsNullOrEmpty(cadenaBusqueda) Then
            TextBoxApellidos.Text = cadenaBusqueda
            IniciarBusqueda()
        End If
    End Sub

    Private Sub CajaTextoObtieneFoco(sender As Object, e As EventArgs) Handles TextBoxApellidos.GotFocus, TextBoxNombre.GotFocus
        DirectCast(sender, TextBox).BackColor = Color.Yellow
    End Sub

    Private Sub CajaTextoPierdeFoco(sender As Object, e As EventArgs) Handles TextBoxApellidos.LostFocus, TextBoxNombre.LostFocus
        DirectCast(sender, TextBox).BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Searches non-removed patients (Baja = False) where any of several columns contains the
    ''' pattern, always through parameters. A comma splits surnames from name: for "Pérez, Ana"
    ''' Apellidos is matched with "%Pérez%" and Nombre with "%Ana%", while cp, NIF, address, phones,
    ''' e-mail and notes are matched with the whole "%Pérez, Ana%".
    ''' </summary>
    Private Sub BuscaPacientes(patron As String)
        Me.Cursor = Cursors.WaitCursor

        'Seleccionamos los campos
        comandoSQL = String.Format("SELECT {0} FROM Paciente WHERE (", campos)
        comandoSQL &= "(Baja=@Baja)"
        listaParametros = New Dictionary(Of String, Object) From {
            {"@Baja", False}
        }

        ' Only the text before the first comma and between the first and second comma are used;
        ' anything after a second comma reaches only the whole-pattern filters.
        Dim aComas As Integer = InStr(patron, ",")
        If aComas > 0 Then
            Dim cadenas() As String = patron.Split(",")
            busquedaApellidos = cadenas(0).Trim
            busquedaNombre = cadenas(1).Trim
        Else
            busquedaApellidos = patron
            busquedaNombre = ""
        End If
        'Filtramos por Apellidos
        comandoSQL &= " AND ("
        comandoSQL &= " (Apellidos LIKE @Apellidos)"
        listaParametros.Add("@Apellidos", String.Format("%{0}%", busquedaApellidos))
        ' Without a comma the whole pattern is tried against Nombre too, so "Ana" finds patients
        ' by first name as well as by surname.
        If String.IsNullOrEmpty(busquedaNombre) Then
            'Filtramos por Nombre
            comandoSQL &= " OR (Nombre LIKE @Nombre)"
            listaParametros.Add("@Nombre", String.Format("%{0}%", patron))
        Else
            'Filtramos por Nombre
            comandoSQL &= " OR (Nombre LIKE @Nombre)"
            listaParametros.Add("@Nombre", String.Format("%{0}%", busquedaNombre))
        End If
        'Filtramos por cp
        comandoSQL &= " OR (cp LIKE @cp)"
        listaParametros.Add("@cp", String.Format("%{0}%", patron))
        'Filtramos por NIF
        comandoSQL &= " OR (NIF LIKE @NIF)"
        listaParametros.Add("@NIF", String.Format("%{0}%", patron))
        'Filtramos por Direccion
        comandoSQL &= " OR (Direccion LIKE @Direccion)"
        listaParametros.Add("@Direccion", String.Format("%{0}%", patron))
        'Filtramos por Telefono
        comandoSQL &= " OR (Telefono LIKE @Telefono)"
        listaParametros.Add("@Telefono", String.Format("%{0}%", patron))
        'Filtramos por CorreoE
        comandoSQL &= " OR (CorreoE LIKE @CorreoE)"
        listaParametros.Add("@CorreoE", String.Format("%{0}%", patron))
        'Filtramos por Notas
        comandoSQL &= " OR (Notas LIKE @Notas)"
        listaParametros.Add("@Notas", String.Format("%{0}%", patron))
        'Filtramos por Movil
        comandoSQL &= " OR (Movil LIKE @Movil)"
        listaParametros.Add("@Movil", String.Format("%{0}%", patron))
        ' The two closing brackets pair with the one opened after WHERE and the one opened before
        ' the surname filter, giving WHERE ((Baja=@Baja) AND (... OR ...)).
        comandoSQL &= ")" 'Cerramos lo metido en los OR
        comandoSQL &= ")" 'Cerramos el WHERE
        ObtenerRegistros()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Runs the stored query and binds it to the grid, updating the record count. With no rows, or
    ''' a Nothing result, a picker opened from AGENDA goes straight to creating a new patient; any
    ''' other caller gets a "no records" message. Returns True only when a table came back.
    ''' </summary>
    Private Function ObtenerRegistros() As Boolean
        Dim devolver As Boolean = False

        tRegistros = New DataTable
        tRegistros = claseBD.EjecutarConsulta(Nothing, comandoSQL, Nothing, listaParametros, False, False)
        Using tRegistros
            If Not tRegistros Is Nothing Then
                devolver = True
                Dgv.DataSource = tRegistros
                LabelNumRegistros.Text = "Nº Registros: " & tRegistros.Rows.Count.ToString
                If tRegistros.Rows.Count = 0 Then
                    If vieneDesde = "AGENDA" And modoCaptura Then
                        NuevoPaciente()
                    Else
                        Mensajin("NO SE HAN ENCONTRADO REGISTROS")
                    End If
                End If
            Else
                If vieneDesde = "AGENDA" And modoCaptura Then
                    NuevoPaciente()
                Else
                    Mensajin("NO SE HAN ENCONTRADO REGISTROS")
                    LabelNumRegistros.Text = "Nº Registros: 0"
                End If
            End If
        End Using
        ' Formatting runs after binding because the columns only exist once DataSource has been
        ' set.
        If Not gridFormateada Then
            FormateaGrid()
        End If
        Return devolver
    End Function

    ''' <summary>
    ''' Hides every column except the identifying and contact ones left visible and sets widths for
    ''' name, surnames and e-mail; a column name not in the result would throw here.
    ''' </summary>
    Private Sub FormateaGrid()
        Dgv.Columns("cp").Visible = False
        Dgv.Columns("HC").Visible = False
        Dgv.Columns("NIF").Visible = False
        Dgv.Columns("Direccion").Visible = False
        Dgv.Columns("CPostal").Visible = False
        Dgv.Columns("Localidad").Visible = False
        Dgv.Columns("Provincia").Visible = False
        Dgv.Columns("FechaN").Visible = False
        Dgv.Columns("Profesion").Visible = False
        Dgv.Columns("F_Ult_Act").Visible = False
        Dgv.Columns("Notas").Visible = False
        Dgv.Columns("Alerta1").Visible = False
        Dgv.Columns("Alerta2").Visible = False
        Dgv.Columns("Alerta3").Visible = False
        Dgv.Columns("Alerta4").Visible = False
        Dgv.Columns("Sexo").Visible = False
        Dgv.Columns("CorreoConsentimiento").Visible = False
        Dgv.Columns("AseguradoraId").Visible = False
        Dgv.Columns("MedicoId").Visible = False
        Dgv.Columns("TutorId").Visible = False
        Dgv.Columns("Antecedentes").Visible = False
        Dgv.Columns("Evolucion").Visible = False
        Dgv.Columns("CuentaId").Visible = False
        Dgv.Columns("Baja").Visible = False
        Dgv.Columns("Nombre").Width = 100
        Dgv.Columns("Apellidos").Width = 200
        Dgv.Columns("CorreoE").Width = 200
        gridFormateada = True
    End Sub

    Private Sub FormPacientes_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        TextBoxApellidos.Focus()
    End Sub

#Region "BUSCAR"
    ''' <summary>
    ''' The pattern always comes from TextBoxApellidos, trimmed and with every % removed so the user
    ''' cannot add wildcards: "  Pér%ez " becomes "Pérez". An empty result warns and refocuses the
    ''' box unless the call came from ActualizarDatos.
    ''' </summary>
    Private Sub IniciarBusqueda(Optional desdeDelegado As Boolean = False)
        Dim patronBusqueda As String = TextBoxApellidos.Text.Trim.Replace("%", "")
        If String.IsNullOrEmpty(patronBusqueda) Then
            If Not desdeDelegado Then
                Mensajin("NO HA INTRODUCIDO NADA QUE BUSCAR")
                TextBoxApellidos.Text = ""
                TextBoxApellidos.Focus()
                Exit Sub
            End If
        Else
            BuscaPacientes(patronBusqueda)
        End If
    End Sub

    Private Sub ButtonBuscar_Click(sender As Object, e As EventArgs) Handles ButtonBuscar.Click
        IniciarBusqueda()
    End Sub

    Private Sub TextBoxApellidos_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBoxApellidos.KeyUp
        If e.KeyCode = Keys.Enter Then
            IniciarBusqueda()
        End If
    End Sub

    ''' <summary>
    ''' Enter in the name box starts the same search, which still reads only the surname box.
    ''' </summary>
    Private Sub TextBoxNombre_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBoxNombre.KeyUp
        If e.KeyCode = Keys.Enter Then
            IniciarBusqueda()
        End If
    End Sub
#End Region

#Region "VER PACIENTE"
    Private Sub ButtonDetalle_Click(sender As Object, e As EventArgs) Handles ButtonDetalle.Click
        If Dgv.CurrentRow Is Nothing Then
            Mensajin("SELECCIONE REGISTRO")
            Exit Sub
        End If
        VerFicha()
    End Sub

    ''' <summary>
    ''' Opens the patient form for the current row's cp: modal and centred in capture mode,
    ''' otherwise as a non-modal MDI child of FormMain.
    ''' </summary>
    Private Sub VerFicha()
        Me.Cursor = Cursors.WaitCursor
        Dim MiFicha As New FormPaciente
        MiFicha.ClasePaciente.EntidadPaciente.PacienteCp = CInt(Dgv.CurrentRow.Cells("cp").Value)

        If modoCaptura Then
            MiFicha.ModoCaptura = True
            MiFicha.StartPosition = FormStartPosition.CenterScreen
            MiFicha.ShowDialog()
        Else
            MiFicha.MdiParent = FormMain
            MiFicha.Show()
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub Dgv_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles Dgv.CellDoubleClick
        ' RowIndex -1 is the header row, so double-clicking a column header does nothing.
        If e.RowIndex > -1 Then
            If modoCaptura Then
                Capturar()
            Else
                VerFicha()
            End If
        End If
    End Sub
#End Region

#Region "NUEVO PACIENTE"
    ''' <summary>
    ''' Opens an empty or prefilled patient form. In capture mode it waits for the dialog; if it was
    ''' saved and the caller is AGENDA or CITA, the new patient's entity becomes
    ''' ePacienteSeleccionado and this form closes, otherwise the last search is re-run so the grid
    ''' shows the new record.
    ''' </summary>
    Private Sub NuevoPaciente(Optional cerrarEsteForm As Boolean = False)
        Me.Cursor = Cursors.WaitCursor
        Dim FichaNueva As New FormPaciente

        If Not ePaciente Is Nothing Then
            FichaNueva.ClasePaciente.EntidadPaciente.PacienteApellidos = ePaciente.PacienteApellidos
            FichaNueva.ClasePaciente.EntidadPaciente.PacienteNombre = ePaciente.PacienteNombre
            FichaNueva.ClasePaciente.EntidadPaciente.PacienteTelefono = ePaciente.PacienteTelefono
            FichaNueva.ClasePaciente.EntidadPaciente.PacienteMovil = ePaciente.PacienteMovil
        End If

        If modoCaptura Then
            FichaNueva.ModoCaptura = True
            FichaNueva.StartPosition = FormStartPosition.CenterScreen
            If nuevoTutorDesdeFichaMenor Then
                FichaNueva.nuevoTutorDesdeFichaMenor = nuevoTutorDesdeFichaMenor
                FichaNueva.menor = menor
            End If
            FichaNueva.ShowDialog()
            If FichaNueva.SeGrabo Then
                Select Case vieneDesde
                    Case "AGENDA"
                        ePacienteSeleccionado = New ClassEntidadPaciente
                        ePacienteSeleccionado = FichaNueva.ClasePaciente.EntidadPaciente
                        FichaNueva.Dispose()
                        Me.Cursor = Cursors.Default
                        Me.Close()
                    Case "CITA"
                        ePacienteSeleccionado = New ClassEntidadPaciente
                        ePacienteSeleccionado = FichaNueva.ClasePaciente.EntidadPaciente
                        FichaNueva.Dispose()
                        Me.Cursor = Cursors.Default
                        Me.Close()
                    Case Else
                        ObtenerRegistros()
                End Select
            End If
            FichaNueva.Dispose()
        Else
            ' Outside capture mode the form is not awaited, so the grid is not refreshed here
            ' after a save.
            FichaNueva.MdiParent = FormMain
            FichaNueva.Show()
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ButtonNuevo_Click(sender As Object, e As EventArgs) Handles ButtonNuevo.Click
        NuevoPaciente()
    End Sub
#End Region

#Region "SELECCIONAR"
    ''' <summary>
    ''' Copies the current row into a new entity left in ePacienteSeleccionado, then closes the
    ''' form. Insurer and doctor ids are only copied when the cell holds a number, so a null cell
    ''' leaves the entity's default.
    ''' </summary>
    Private Sub Capturar()
        With Dgv
            If Not .CurrentRow Is Nothing Then
                ePacienteSeleccionado = New ClassEntidadPaciente
                With ePacienteSeleccionado
                    .PacienteCp = CInt(Dgv.CurrentRow.Cells("cp").Value)
                    .PacienteApellidos = CStr(Dgv.CurrentRow.Cells("Apellidos").Value)
                    .PacienteNombre = CStr(Dgv.CurrentRow.Cells("Nombre").Value)
                    .PacienteTelefono = CStr(Dgv.CurrentRow.Cells("Telefono").Value)
                    .PacienteMovil = CStr(Dgv.CurrentRow.Cells("Movil").Value)
                    If IsNumeric(Dgv.CurrentRow.Cells("AseguradoraId").Value) Then .PacienteAseguradoraId = CInt(Dgv.CurrentRow.Cells("AseguradoraId").Value)
                    If IsNumeric(Dgv.CurrentRow.Cells("MedicoId").Value) Then .PacienteMedicoId = CInt(Dgv.CurrentRow.Cells("MedicoId").Value)
                    If Not String.IsNullOrEmpty(CStr(Dgv.CurrentRow.Cells("Alerta1").Value)) Then _
                        .PacienteAleta1 = CStr(Dgv.CurrentRow.Cells("Alerta1").Value)
                    .PacienteCuentaId = CInt(Dgv.CurrentRow.Cells("CuentaId").Value)
                End With
                ' A non-empty Alerta1 is shown as a warning with the patient's name before the
                ' form closes, so the user sees it at selection time.
                If Not String.IsNullOrEmpty(ePacienteSeleccionado.PacienteAleta1) Then
                    MessageBox.Show(ePacienteSeleccionado.PacienteApellidos & ", " & ePacienteSeleccionado.PacienteNombre & vbNewLine _
                                    & ePacienteSeleccionado.PacienteAleta1, "ALERTA PACIENTE", MessageBoxButtons.OK,
                                    MessageBoxIcon.Warning)
                End If
                Me.Close()
            Else
                Mensajin("SELECCIONE PACIENTE")
            End If
        End With
    End Sub

    Private Sub ButtonCaptura_Click(sender As Object, e As EventArgs) Handles ButtonCaptura.Click
        Capturar()
    End Sub
#End Region

End Class
