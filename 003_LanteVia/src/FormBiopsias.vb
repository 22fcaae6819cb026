''' <summary>
''' Lists biopsy records in a grid and switches between four queries: the default listing, one
''' record by id, one patient's records, or one doctor's records from a start date. Each query first
''' calls Limpiar to blank the other filter controls. It then binds the returned table to Dgv and
''' formats the columns only the first time, guarded by gridFormateada. Double-clicking a cell opens
''' a related window chosen by the column: document capture or opening, the patient window inside
''' FormMain, or a date-editing dialog that reloads the default listing after a save. Short status
''' messages appear in LabelMensajin until TimerMensajin hides them.
''' </summary>
Public Class FormBiopsias
    ''' <summary>
    ''' Set by FormatearGrid so that later rebinds of Dgv skip the column setup.
    ''' </summary>
    Private gridFormateada As Boolean = False
    Private Sub TimerMensajin_Tick(sender As Object, e As EventArgs) Handles TimerMensajin.Tick
        MensajinParar()
    End Sub
    ''' <summary>
    ''' Clears and hides the message and stops the timer. Both the timer tick and a click on the
    ''' label call it, so either one dismisses the message.
    ''' </summary>
    Private Sub MensajinParar()
        TimerMensajin.Enabled = False
        LabelMensajin.Text = ""
        LabelMensajin.Visible = False
    End Sub
    Private Sub LabelMensajin_Click(sender As Object, e As EventArgs) Handles LabelMensajin.Click
        MensajinParar()
    End Sub
    Private Sub Mensajin(mensaje As String, Optional color As Boolean = True)
        ' Disabling before re-enabling restarts the timer's interval, so each new message gets its
        ' full display time even if an earlier one was still showing.
        TimerMensajin.Enabled = False
        LabelMensajin.Text = mensaje
        ' The default True shows the text in Tomato; passing False shows it in GreenYellow.
        If color Then
            LabelMensajin.ForeColor = Drawing.Color.Tomato
        Else
            LabelMensajin.ForeColor = Drawing.Color.GreenYellow
        End If
        LabelMensajin.BringToFront()
        LabelMensajin.Visible = True
        TimerMensajin.Enabled = True
    End Sub

    Private Sub FormBiopsias_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Location = New Point(0, 0)

        ' Binding through a BindingSource makes each item a KeyValuePair: Value is displayed and
        ' Key is the doctor id read in SelectionChangeCommitted.
        ComboBoxMedicos.DataSource = New BindingSource(dicUsuariosMedicos, Nothing)
        ComboBoxMedicos.DisplayMember = "Value"
        ComboBoxMedicos.ValueMember = "Key"
        ' The patient and doctor queries use this start date; it defaults to one month before
        ' opening.
        DtpDesde.Value = Now.AddMonths(-1)
        CargarDatos()
    End Sub
    Private Sub CargarDatos()
        Me.Cursor = Cursors.WaitCursor
        Limpiar("PENDIENTES")
        ' If the query returns Nothing, the grid keeps showing whatever it was bound to before.
        Dim cLaboratorio As New ClaseLaboratorio
        Dim dt = cLaboratorio.DevolverListadoBiopsias()
        If dt IsNot Nothing Then
            Dgv.DataSource = dt
            If Not gridFormateada Then
                FormatearGrid()
            End If
        End If
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Expects the bound table to contain every column named here. The id and detail columns stay
    ''' hidden but are still read by the double-click handler.
    ''' </summary>
    Private Sub FormatearGrid()
        Dgv.Columns("PacienteId").Visible = False
        Dgv.Columns("MedicoId").Visible = False
        Dgv.Columns("LaboratorioId").Visible = False
        Dgv.Columns("Datos").Visible = False
        Dgv.Columns("Material").Visible = False
        Dgv.Columns("Observaciones").Visible = False
        Dgv.Columns("IdTipoPrueba").Visible = False

        Dgv.Columns("Id").Width = 50
        Dgv.Columns("Fecha").Width = 75
        Dgv.Columns("Envio").Width = 75
        Dgv.Columns("Resultado").Width = 75
        Dgv.Columns("Paciente").Width = 200
        Dgv.Columns("Medico").Width = 150
        Dgv.Columns("Laboratorio").Width = 150
        ' The Informado column is shown only when the current user has a NumColegiado.
        If String.IsNullOrEmpty(UsuarioApp.NumColegiado) Then
            Dgv.Columns("Informado").Visible = False
        Else
            Dgv.Columns("Informado").Width = 75
        End If

        gridFormateada = True
    End Sub

    Private Sub Dgv_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles Dgv.CellDoubleClick
        ' A double-click on the header row gives RowIndex -1 and is ignored.
        If e.RowIndex > -1 Then
            Dim columna As String = Dgv.Columns(e.ColumnIndex).Name.ToString
            Dim accion As String = ""
            ' The double-clicked cell has become the current cell, so CurrentRow is the clicked
            ' row. An IdDocumento of 0 means no document is linked yet.
            Dim id As Integer = Dgv.CurrentRow.Cells("Id").Value
            Dim paciente As String = Dgv.CurrentRow.Cells("Paciente").Value
            Dim iPaciente As Integer = Dgv.CurrentRow.Cells("PacienteId").Value
            Dim iDoc As Integer = Dgv.CurrentRow.Cells("IdDocumento").Value
            Select Case columna
                Case "Envio"
                    accion = "ENVIO"
                Case "Resultado"
                    accion = "RESULTADO"
                Case "Informado"
                    accion = "INFORMADO"
                Case "IdDocumento"
                    accion = "DOCUMENTO"
                Case "Paciente"
                    accion = "PACIENTE"
            End Select
            ' Columns without a mapped action do nothing.
            If String.IsNullOrEmpty(accion) Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            If accion = "DOCUMENTO" Then
                ' With no linked document, the document manager opens modally in capture mode. A
                ' DocumentoId above 0 after it closes means a document was chosen. The grid cell
                ' is updated only if ActualizarDocumento reports affected rows.
                If iDoc = 0 Then
                    Dim FormGD As New FormGestionDocumental With {
                        .Name = "FormGD" & iPaciente.ToString,
                        .pacienteId = iPaciente,
                        .pacienteNombre = paciente,
                        .ModoCaptura = True
                    }
                    FormGD.StartPosition = FormStartPosition.CenterScreen
                    FormGD.ShowDialog()
                    If FormGD.DocumentoId > 0 Then
                        Dim cLaboratorio As New ClaseLaboratorio
                        Dim nReg = cLaboratorio.ActualizarDocumento(id, FormGD.DocumentoId)
                        If nReg > 0 Then
                            ' CurrentCell is the IdDocumento cell that was clicked, so the new id
                            ' appears in place without a reload.
                            Dgv.CurrentCell.Value = FormGD.DocumentoId
                        End If
                    End If
                    FormGD.Dispose()
                Else
                    ' With a linked document, its stored name is resolved and the file is opened
                    ' with the shell's default application for that file type.
                    Dim cDocumento As New ClassGestorDocumental
                    Dim nombreDoc As String = cDocumento.ObtenerNombreDocumento(iDoc)
                    If Not String.IsNullOrEmpty(nombreDoc) Then
                        ' Linked documents are stored by name under the Documentos folder of
                        ' carpetaDatosLanteVia.
                        Dim rutaDoc = IO.Path.Combine(carpetaDatosLanteVia, "Documentos", nombreDoc)
                        Try
                            Process.Start(rutaDoc)
                        Catch ex As Exception
                            MsgBox("Se ha producido un error al intentar abrir el siguiente documento:" & vbNewLine & rutaDoc, vbOKOnly + vbCritical)
                            ' Opening errors are reported to the user and logged with the full
                            ' path.
                            SalvarError("FormBiopsias" & vbNewLine & ex.Message & vbNewLine & rutaDoc)
                        End Try
                    End If
                End If
            ElseIf accion = "PACIENTE" Then
                Me.Cursor = Cursors.WaitCursor
                ' Reuses an open MDI child named FormPaciente plus the patient id instead of
                ' opening a duplicate. The cursor is reset before Return because the final reset
                ' below is skipped.
                For Each formHijo As Form In FormMain.MdiChildren
                    If formHijo.Name = "FormPaciente" & iPaciente.ToString() Then
                        formHijo.WindowState = FormWindowState.Normal
                        formHijo.BringToFront()
                        Me.Cursor = Cursors.Default
                        Return
                    End If
                Next
                Dim FormPac As New FormPaciente With {
                    .Name = "FormPaciente" & iPaciente.ToString
                }
                ' The patient id is set on the form's entity before Show.
                FormPac.ClasePaciente.EntidadPaciente.PacienteCp = iPaciente
                FormPac.MdiParent = FormMain
                FormPac.Show()
                Me.Cursor = Cursors.Default
            ElseIf accion = "ENVIO" OrElse accion = "RESULTADO" OrElse accion = "INFORMADO" Then
                'Formulario para actualizar fechas
                Dim FormFechas As New FormBiopsiaFechas With {
                    .Tipo = accion,
                    .Id = id,
                    .Paciente = paciente
                }
                ' After a successful save, FormMain rechecks for updates and the default listing
                ' reloads, which replaces whatever filtered view was on screen.
                FormFechas.ShowDialog()
                If FormFechas.SeGrabo Then
                    FormMain.ForzarComprobarNovedades(False)
                    CargarDatos()
                End If
                FormFechas.Dispose()
            End If
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub ButtonBuscaId_Click(sender As Object, e As EventArgs) Handles ButtonBuscaId.Click
        ConsultaPorId()
    End Sub
    Private Sub ConsultaPorId()
        ' Non-numeric text such as "12a" is rejected with a message, and focus returns to the box.
        If Not IsNumeric(TextBoxId.Text) Then
            Mensajin("NO ES UN NÚMERO DE ID VÁLIDO")
            TextBoxId.Focus()
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        ' Limpiar("ID") keeps the typed id and blanks the patient label and the doctor selection.
        Limpiar("ID")
        Dim cLaboratorio As New ClaseLaboratorio
        Dim dt = cLaboratorio.DevolverPorId(CInt(TextBoxId.Text))
        If dt IsNot Nothing Then
            Dgv.DataSource = dt
            If Not gridFormateada Then
                FormatearGrid()
            End If
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub TextBoxId_GotFocus(sender As Object, e As EventArgs) Handles TextBoxId.GotFocus
        ' Highlights the id box while it has focus; LostFocus restores white.
        TextBoxId.BackColor = Drawing.Color.Yellow
    End Sub

    Private Sub TextBoxId_LostFocus(sender As Object, e As EventArgs) Handles TextBoxId.LostFocus
        TextBoxId.BackColor = Drawing.Color.White
    End Sub
    Private Sub ButtonPendientes_Click(sender As Object, e As EventArgs) Handles ButtonPendientes.Click
        CargarDatos()
    End Sub
    Private Sub ButtonSeleccionarPaciente_Click(sender As Object, e As EventArgs) Handles ButtonSeleccionarPaciente.Click
        SeleccionarPaciente()
    End Sub
    ''' <summary>
    ''' Opens the patient picker modally in capture mode. When no patient is selected,
    ''' ePacienteSeleccionado stays Nothing and the label and grid are left as they were.
    ''' </summary>
    Private Sub SeleccionarPaciente()
        Me.Cursor = Cursors.WaitCursor
        Dim frmPacientes As New FormPacientes
        frmPacientes.StartPosition = FormStartPosition.CenterScreen
        frmPacientes.modoCaptura = True
        frmPacientes.vieneDesde = "BIOPSIAS"
        frmPacientes.ShowDialog()
        If frmPacientes.ePacienteSeleccionado IsNot Nothing Then
            LabelPaciente.Text = frmPacientes.ePacienteSeleccionado.PacienteApellidos & ", " & frmPacientes.ePacienteSeleccionado.PacienteNombre
            ConsultaPorPaciente(frmPacientes.ePacienteSeleccionado.PacienteCp)
        End If
        frmPacientes.Dispose()
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub ConsultaPorPaciente(id As Integer)
        Me.Cursor = Cursors.WaitCursor
        Limpiar("PACIENTE")
        Dim cLaboratorio As New ClaseLaboratorio
        ' Converting to a short date string and back drops the time, so a picker value taken at
        ' 10:30 becomes midnight of the same day.
        Dim dt = cLaboratorio.DevolverPorPaciente(id, CDate(DtpDesde.Value.ToShortDateString))
        If dt IsNot Nothing Then
            Dgv.DataSource = dt
            If Not gridFormateada Then
                FormatearGrid()
            End If
        End If
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Blanks every filter control except the one named by excepto; an unrecognised value leaves
    ''' all of them unchanged. A SelectedIndex of -1 leaves the doctor combo with nothing selected.
    ''' </summary>
    Private Sub Limpiar(excepto As String)
        Select Case excepto
            Case "PENDIENTES"
                LabelPaciente.Text = ""
                TextBoxId.Text = ""
                ComboBoxMedicos.SelectedIndex = -1
            Case "ID"
                LabelPaciente.Text = ""
                ComboBoxMedicos.SelectedIndex = -1
            Case "PACIENTE"
                TextBoxId.Text = ""
                ComboBoxMedicos.SelectedIndex = -1
            Case "MEDICO"
                TextBoxId.Text = ""
                LabelPaciente.Text = ""
        End Select
    End Sub

    Private Sub TextBoxId_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBoxId.KeyDown
        ' Enter in the id box runs the same query as the search button.
        If e.KeyCode = Keys.Enter Then
            ConsultaPorId()
        End If
    End Sub

    Private Sub LabelPaciente_Click(sender As Object, e As EventArgs) Handles LabelPaciente.Click
        SeleccionarPaciente()
    End Sub

    Private Sub ComboBoxMedicos_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboBoxMedicos.SelectionChangeCommitted
        Me.Cursor = Cursors.WaitCursor
        Limpiar("MEDICO")
        ' SelectedItem is the KeyValuePair from the bound dictionary; its Key is the doctor id.
        ' The start date loses its time in the same way as in ConsultaPorPaciente.
        Dim medico = CType(ComboBoxMedicos.SelectedItem, KeyValuePair(Of Integer, String))
        Dim cLaboratorio As New ClaseLaboratorio
        Dim dt = cLaboratorio.DevolverPorMedico(medico.Key, CDate(DtpDesde.Value.ToShortDateString))
        If dt IsNot Nothing Then
            Dgv.DataSource = dt
            If Not gridFormateada Then
                FormatearGrid()
            End If
        End If
        Me.Cursor = Cursors.Default
    End Sub
End Class
