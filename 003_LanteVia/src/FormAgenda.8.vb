' Event handlers for the agenda grid DGV and its buttons and menus: cutting and pasting
' appointments, marking the next patient, opening the calendar or a patient record, deleting
' single or multi-hour entries, creating multi-hour appointments and printing the day. Cut and
' paste share the ppAgenda object as a clipboard: a cut copies the current row's cells into it and
' deletes the appointment, and a later paste writes those values into another row and calls
' NuevaCita. A paste empties the clipboard on success and undoes the row on failure. A pending cut
' is detected by Accion = "cortar" with cp > 0. Most handlers finish by calling RecargarAgenda or
' CalculaOcupacionYcoloreaCeldas so the grid matches the database again.
Imports System.Data.SqlClient
Imports GesFacProMini.ClaseGF
Imports GesFacProMini
Partial Public Class FormAgenda
    Inherits System.Windows.Forms.Form

#Region "Funciones auxiliares"
    ''' <summary>
    ''' Fills the current row from ppAgenda before NuevaCita runs, and reverts the row if NuevaCita
    ''' returns False. The row also gets idcita "0" instead of the cut row's id. Both the single-row
    ''' and general paste menus land here.
    ''' </summary>
    Private Sub PegarCita_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenPegarCita.Click, MenPegarCitaUno.Click
        Me.Cursor = Cursors.WaitCursor
        DGV.CurrentRow.Cells("cp").Value = ppAgenda.cp
        DGV.CurrentRow.Cells("id_documento").Value = ppAgenda.Id_documento
        ' The status dot colour comes from the pasted document id: for example, an Id_documento of
        ' 5 paints light green (128,255,128), and 0 paints light red (255,128,128).
        If (CInt(DGV.CurrentRow.Cells("id_documento").Value) > 0) Then
            DGV.CurrentRow.Cells("ColorLedBtn").Style.BackColor = Color.FromArgb(128, 255, 128)
        Else
            DGV.CurrentRow.Cells("ColorLedBtn").Style.BackColor = Color.FromArgb(255, 128, 128)
        End If
        DGV.CurrentRow.Cells("paciente").Value = ppAgenda.Paciente
        DGV.CurrentRow.Cells("motivoC").Value = ppAgenda.MotivoC
        DGV.CurrentRow.Cells("idcita").Value = "0"
        DGV.CurrentRow.Cells("notas").Value = ppAgenda.Notas

        DGV.CurrentRow.Cells("telefono").Value = ppAgenda.Telefono
        DGV.CurrentRow.Cells("movil").Value = ppAgenda.Movil
        DGV.CurrentRow.Cells("estadoFinal").Value = ppAgenda.EstadoFinal
        DGV.CurrentRow.Cells("ColorLedBtn").Tag = ppAgenda.ColorLed
        DGV.CurrentRow.Cells("tipoConsulta").Value = ppAgenda.TipoConsulta
        ' The notaCorta column exists only when crearColumnaNotasCortas is set, and indexing a
        ' missing column name on a DataGridView throws, so every access to it is guarded.
        If crearColumnaNotasCortas Then
            DGV.CurrentRow.Cells("notaCorta").Value = ppAgenda.NotaCorta
        End If
        DGV.CurrentRow.Cells("estadoModoCitacion").Value = ppAgenda.EstadoModoCitacion

        DGV.CurrentRow.Cells("AseguradoraId").Value = ppAgenda.AseguradoraId
        DGV.CurrentRow.Cells("MedicoPreferidoId").Value = ppAgenda.MedicoPreferidoId
        DGV.CurrentRow.Cells("PrimeraVez").Value = ppAgenda.PrimeraVez

        ' If the database was not updated, every cell written above is put back to its empty form:
        ' text cells become Nothing, the ids and the summons state become "0", and the dot turns
        ' white. The agenda is then reloaded from the database.
        If Not NuevaCita() Then 'No se actualizó la BD
            DGV.CurrentRow.Cells("cp").Value = Nothing
            DGV.CurrentRow.Cells("id_documento").Value = "0"
            DGV.CurrentRow.Cells("paciente").Value = Nothing
            DGV.CurrentRow.Cells("motivoC").Value = Nothing
            DGV.CurrentRow.Cells("idcita").Value = "0"
            DGV.CurrentRow.Cells("notas").Value = Nothing
            DGV.CurrentRow.Cells("telefono").Value = Nothing
            DGV.CurrentRow.Cells("movil").Value = Nothing
            DGV.CurrentRow.Cells("estadoFinal").Value = Nothing
            DGV.CurrentRow.Cells("ColorLedBtn").Tag = Nothing
            DGV.CurrentRow.Cells("tipoConsulta").Value = Nothing
            DGV.CurrentRow.Cells("ColorLedBtn").Style.BackColor = Color.White
            If crearColumnaNotasCortas Then
                DGV.CurrentRow.Cells("notaCorta").Value = Nothing
            End If
            DGV.CurrentRow.Cells("estadoModoCitacion").Value = "0"
            DGV.CurrentRow.Cells("AseguradoraId").Value = Nothing
            DGV.CurrentRow.Cells("MedicoPreferidoId").Value = Nothing
            DGV.CurrentRow.Cells("PrimeraVez").Value = Nothing
            'Recargar agenda porque hay un dato en la BD (idCita=0) que se ha modificado
            RecargarAgenda()

            ' The cursor has to be restored here because Exit Sub skips the reset at the end of
            ' the method.
            Me.Cursor = Cursors.Default

            Exit Sub
        End If

        ' After a successful paste the clipboard is emptied, and cp = 0 with Accion = "" means the
        ' cut-pending warning in MenCortarCita_Click no longer fires.
        ppAgenda.cp = 0
        ppAgenda.Id_documento = 0
        ppAgenda.Paciente = ""
        ppAgenda.MotivoC = ""
        ppAgenda.Notas = ""
        ppAgenda.Telefono = ""
        ppAgenda.Movil = ""
        ppAgenda.EstadoFinal = ""
        ppAgenda.ColorLed = 0
        ppAgenda.TipoConsulta = ""
        ppAgenda.Accion = ""
        ppAgenda.NotaCorta = ""
        ppAgenda.EstadoModoCitacion = 0
        ppAgenda.AseguradoraId = 0
        ppAgenda.MedicoPreferidoId = 0
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Copies the current appointment into ppAgenda and then deletes it from the database and the
    ''' grid, so it lives only in the clipboard until it is pasted.
    ''' </summary>
    Private Sub MenCortarCita_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenCortarCita.Click
        Dim limiteMulti As Boolean

        ' A new cut would overwrite an earlier cut that was never pasted, so the user must confirm
        ' before that appointment is lost.
        If ppAgenda.Accion = "cortar" Then
            If ppAgenda.cp > 0 Then
                If MessageBox.Show("Tiene una cita cortada previamente en el portapapeles pendiente de pegar." & vbCrLf & "¿Desea continuar y vaciar el portapapeles?",
                                       "Comprobaciones", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                    Exit Sub
                End If
            End If
        End If

        ' Cutting is allowed only when fila is numeric and exactly 0. For example, fila 2 is
        ' blocked, and an empty or non-numeric fila is blocked as well, because limiteMulti starts
        ' True.
        limiteMulti = True
        If IsNumeric(DGV.CurrentRow.Cells("fila").Value) Then
            If CInt(DGV.CurrentRow.Cells("fila").Value) = 0 Then
                limiteMulti = False
            End If
        End If

        If limiteMulti Then
            MessageBox.Show("No se permite la operación cortar cuando se trata de una multicita.",
                                            "Comprobaciones", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' The id is read before the row is deleted, while the cell still holds it.
        Dim idCita As Integer = CType(DGV.CurrentRow.Cells("idcita").Value, Integer)
        ppAgenda.cp = DGV.CurrentRow.Cells("cp").Value
        ppAgenda.Accion = "cortar"
        ppAgenda.Id_documento = DGV.CurrentRow.Cells("id_documento").Value
        ppAgenda.Paciente = CStr(DGV.CurrentRow.Cells("paciente").Value)
        ppAgenda.MotivoC = CStr(DGV.CurrentRow.Cells("motivoC").Value)
        ppAgenda.Notas = CStr(DGV.CurrentRow.Cells("notas").Value)

        ppAgenda.Telefono = CStr(DGV.CurrentRow.Cells("telefono").Value)
        ppAgenda.Movil = CStr(DGV.CurrentRow.Cells("movil").Value)
        ppAgenda.EstadoFinal = CStr(DGV.CurrentRow.Cells("estadoFinal").Value)
        ppAgenda.TipoConsulta = CStr(DGV.CurrentRow.Cells("tipoConsulta").Value)
        ppAgenda.ColorLed = DGV.CurrentRow.Cells("ColorLedBtn").Tag
        If crearColumnaNotasCortas Then
            ppAgenda.NotaCorta = CStr(DGV.CurrentRow.Cells("notaCorta").Value)
        Else
            ppAgenda.NotaCorta = ""
        End If
        ppAgenda.EstadoModoCitacion = DGV.CurrentRow.Cells("estadoModoCitacion").Tag

        ppAgenda.AseguradoraId = DGV.CurrentRow.Cells("AseguradoraId").Value
        ppAgenda.MedicoPreferidoId = DGV.CurrentRow.Cells("MedicoPreferidoId").Value
        ppAgenda.PrimeraVez = DGV.CurrentRow.Cells("PrimeraVez").Value

        ' The grid row is cleared only when the database delete succeeds, so a failed delete
        ' leaves the visible appointment in place.
        If _BorrarCitaBaseDatos(DGV.CurrentRow) Then
            _BorrarCitaDBG(DGV.CurrentRow)
        End If

        If limiteMulti Then
            If (New ClaseAgenda()).BorrarHorasSecundariasMulticita(idCita) Then
                BorrarCitasSecundariasGrid(idCita)
            End If
        End If

        ' Recolours occupancy with an empty argument, unlike the "SOLO FILAS SELECCIONADAS" call
        ' made after a multi-row delete.
        CalculaOcupacionYcoloreaCeldas("")
        DGV.Invalidate()

    End Sub

    ''' <summary>
    ''' Reuses an open MDI child named "Calendario" instead of opening a second one. The Name set on
    ''' the new form is what lets later clicks find it.
    ''' </summary>
    Private Sub BtnAlmanaque_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAlmanaque.Click
        Dim f As Form

        Me.Cursor = Cursors.WaitCursor
        For Each f In FormMain.MdiChildren
            If f.Name = "Calendario" Then
                f.WindowState = FormWindowState.Normal
                f.BringToFront()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Next

        Dim fCalendario As New FormCalendario With {
            .Name = "Calendario",
            .medicoId = C_Medico,
            .fecha = _vFechaSel.ToString,
            .MdiParent = FormMain
        }
        fCalendario.Show()
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub LabFecha_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabFecha.TextChanged
        ' "Hoy" is shown only when the selected date matches today's date in its short-date text
        ' form.
        If _vFechaSel = Now.ToShortDateString Then
            LabHoy.Visible = True
        Else
            LabHoy.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Sets the single selected row's patient as the one going in to the consultation. It refuses
    ''' rows with no patient record (cp 0) and beeps unless exactly one row is selected.
    ''' </summary>
    Private Sub PP()
        With DGV
            If .SelectedRows.Count <> 1 Then
                Beep()
                Exit Sub
            End If

            If IsNumeric(.CurrentRow.Cells("cp").Value) Then
                Dim ClasePaciente As New ClasePaciente
                Dim _CpPaciente As Integer = 0

                If CInt(.CurrentRow.Cells("cp").Value) = 0 Then
                    MessageBox.Show("Antes de asignar el siguiente paciente que pasa a consulta debe haber creado su ficha.",
                                    "Comprobaciones", MessageBoxButtons.OK, MessageBoxIcon.Information)

                Else
                    Me.Cursor = Cursors.WaitCursor
                    _CpPaciente = .CurrentRow.Cells("cp").Value
                    Dim _ActualizadoPP As Boolean = True

                    ' In single-patient mode the database pointer for the next patient is updated
                    ' first, and the row's state changes only if that update succeeds.
                    If unPacienteConsulta Then 'Solo si el mode Un paciente, actuali el PP

                        If Not cAgenda.ActualizarProximoPaciente(_CpPaciente, Me.C_Medico) Then
                            _ActualizadoPP = False
                        End If
                    End If

                    If _ActualizadoPP Then
                        If unPacienteConsulta Then 'Solo si el mode Un Paciente
                            nuevoEstadoPacienteConsulta()
                        End If

                        ' State 2 is the same value that BtnProximoPaciente_Click reads from the
                        ' llego Tag as "already next patient".
                        ActualizarEstado(CInt(.CurrentRow.Cells("idcita").Value), 2, True)
                    End If

                    Me.Cursor = Cursors.Default
                End If
            End If
        End With

    End Sub

    ''' <summary>
    ''' Guards come before PP: there must be a current row, it must not be a NOTA entry, and it must
    ''' have a llego Tag to decide from.
    ''' </summary>
    Private Sub BtnProximoPaceinte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnProximoPaciente.Click
        If DGV.CurrentRow Is Nothing Then
            Beep()
            Exit Sub
        End If

        If DGV.CurrentRow.Cells("estadoFinal").Value IsNot Nothing Then
            If DGV.CurrentRow.Cells("estadoFinal").Value.ToString = "NOTA" Then
                Beep()
                Exit Sub
            End If
        End If

        If DGV.CurrentRow.Cells("llego").Tag Is Nothing Then
            Beep()
            Exit Sub
        End If

        Dim estadoLlegoSinFacturar As String = DGV.CurrentRow.Cells("llego").Tag.ToString

        ' Tag values: "3" is pending invoicing and "4" is already invoiced, and both are refused.
        ' "2" is already the next patient and is refused only in single-patient mode; otherwise PP
        ' runs again. Any other value goes to PP.
        Select Case estadoLlegoSinFacturar
            Case "3"
                Beep()
                MsgBox("Un paciente pendiente de facturar no se puede poner como " &
                                 "próximo paciente.", MsgBoxStyle.Critical)

            Case "2"
                If unPacienteConsulta Then
                    Beep()
                    MsgBox("Este paciente ya está como próximo paciente.", MsgBoxStyle.Critical)
                Else
                    PP()
                End If

            Case "4"
                Beep()
                MsgBox("Un paciente ya facturado no se puede poner como " &
                                 "próximo paciente.", MsgBoxStyle.Critical)

            Case Else
                PP()

        End Select

    End Sub

    ''' <summary>
    ''' Opens the patient linked to the current appointment. It needs a numeric, non-zero idcita and
    ''' a non-empty patient name, and it skips NOTA rows. A cp of 0 opens patient selection instead
    ''' of a record.
    ''' </summary>
    Private Sub BtnPaciente_Click(sender As System.Object, e As System.EventArgs) Handles BtnPaciente.Click
        Dim idPaciente As Integer = 0
        Dim idCita As Integer = 0

        With DGV
            If IsNumeric(.CurrentRow.Cells("idcita").Value) Then
                idCita = .CurrentRow.Cells("idcita").Value
            End If

            If idCita = 0 Then
                Exit Sub
            End If

            If String.IsNullOrEmpty(.CurrentRow.Cells("paciente").Value.ToString) Then
                Exit Sub
            End If

            If .CurrentRow.Cells("estadoFinal").Value IsNot Nothing Then
                If .CurrentRow.Cells("estadoFinal").Value.ToString = "NOTA" Then
                    Beep()
                    Exit Sub
                End If
            End If

            If IsNumeric(.CurrentRow.Cells("cp").Value) Then
                idPaciente = .CurrentRow.Cells("cp").Value
            End If


            If idPaciente = 0 Then
                AbrirSeleccionDePaciente()
            Else
                AbrirFichaPaciente(idPaciente)

            End If
        End With
    End Sub

    ''' <summary>
    ''' Each call opens a new non-modal record window in the MDI parent, with capture mode off and "
    ''' (Agenda)" added to its title. Unlike the calendar button, it does not look for an existing
    ''' window.
    ''' </summary>
    Private Sub AbrirFichaPaciente(idFicha As Integer)
        Me.Cursor = Cursors.WaitCursor
        Dim f As New FormPaciente

        f.MdiParent = FormMain
        f.ClasePaciente.EntidadPaciente.PacienteCp = idFicha
        f.ModoCaptura = False
        f.TituloExtra = " (Agenda)"
        f.Show()

        Me.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Draws an 8x8 status dot in the button's top-left corner: lime with a green border when the
    ''' current row has a numeric cp above 0, red otherwise. Nothing is drawn when the button is
    ''' disabled or the grid has no rows.
    ''' </summary>
    Private Sub BtnPaciente_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles BtnPaciente.Paint
        ' This local variable hides the form's DGV field inside the method and points at the same
        ' grid.
        Dim DGV As DataGridView

        DGV = Me.DGV

        If BtnPaciente.Enabled Then
            If DGV.Rows.Count > 0 Then
                Dim idPaciente As Integer = 0
                If DGV.CurrentRow.Cells("cp").Value IsNot Nothing Then
                    If Not String.IsNullOrEmpty(DGV.CurrentRow.Cells("cp").Value) Then
                        If Not IsDBNull(DGV.CurrentRow.Cells("cp").Value) Then
                            If IsNumeric(DGV.CurrentRow.Cells("cp").Value) Then
                                idPaciente = DGV.CurrentRow.Cells("cp").Value
                            End If
                        End If
                    End If
                End If

                If idPaciente > 0 Then
                    e.Graphics.FillEllipse(Brushes.Lime, 0, 0, 8, 8)
                    e.Graphics.DrawEllipse(Pens.Green, 0, 0, 8, 8)
                Else
                    e.Graphics.FillEllipse(Brushes.Red, 0, 0, 8, 8)
                    e.Graphics.DrawEllipse(Pens.DarkRed, 0, 0, 8, 8)

                End If
            End If
        End If

    End Sub

    Private Sub BtnRefrescar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRefrescar.Click
        Dim boton As Button

        boton = CType(sender, Button)
        boton.Enabled = False
        ' Processing pending messages lets the disabled state paint before the reload starts, and
        ' the button is enabled again once the reload finishes.
        Application.DoEvents()
        RecargarAgenda()
        boton.Enabled = True

    End Sub

    Private Sub RecargarAgenda()
        Me.Cursor = Cursors.WaitCursor

        ' Citas are shown either way. The "Hoy" label text and colour are only updated when
        ' GenerarAgenda returns 0.
        If GenerarAgenda() = 0 Then
            PresentarCitas()

            If _vFechaSel = Now.ToShortDateString Then
                LabHoy.Text = "Hoy"
            Else
                LabHoy.Text = ""
                LabHoy.BackColor = Color.Teal
            End If
        Else
            PresentarCitas()
        End If

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub VerFiliacionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerFiliacionToolStripMenuItem.Click
        BtnPaciente.PerformClick()
    End Sub

    Private Sub BtnVerPP_Click(sender As Object, e As EventArgs) Handles BtnVerPP.Click
        FormMain.LevantarPP()
    End Sub

    Private Sub BtnCancelarMulti_Click(sender As Object, e As EventArgs) Handles BtnCancelarMarcarComo.Click
        PanMarcarComo.Visible = False
        DGV.ClearSelection()
    End Sub

    ''' <summary>
    ''' "Marcar como" text is required, but the reason field may be left blank.
    ''' </summary>
    Private Sub BtnAceptarMulti_Click(sender As Object, e As EventArgs) Handles BtnAceptarMarcarComo.Click
        If Trim(TexMarcarComo.Text) = "" Then
            MsgBox("Hay que especificar <Marcar Como>", MsgBoxStyle.Critical, "Datos incompletos")
            Exit Sub
        End If

        MarcarComo(TexMarcarComo.Text, TexMarcarComoMotivo.Text)
        PanMarcarComo.Visible = False
    End Sub

    Private Sub MenMarcarComoMulti_Click(sender As Object, e As EventArgs) Handles MenMarcarComoMulti.Click
        TexMarcarComo.Text = ""
        TexMarcarComoMotivo.Text = ""
        ' The panel's Tag records which menu opened it: "MULTI" here and "UNO" from
        ' MenMarcarUno_Click.
        PanMarcarComo.Tag = "MULTI"
        PanMarcarComo.Visible = True
    End Sub

    ''' <summary>
    ''' Deletes the selected hours in two checks. First the grid is checked for real appointments
    ''' (idcita &gt; 0 and not NOTA). Then the database is asked about the same time range, which
    ''' catches appointments the grid does not show yet. Deletion happens only after both checks
    ''' pass and the user confirms.
    ''' </summary>
    Private Sub MenBorrarMulti_Click(sender As Object, e As EventArgs) Handles MenBorrarMulti.Click
        Dim _Dgvr As DataGridViewRow
        Dim msg As String = ""
        Dim _Hora As String = ""
        Dim _HoraFin As String = ""
        Dim DGV As DataGridView

        DGV = Me.DGV
        Me.Cursor = Cursors.WaitCursor

        For Each _Dgvr In DGV.SelectedRows
            If IsNumeric(_Dgvr.Cells("idcita").Value) Then
                If CInt(_Dgvr.Cells("idcita").Value) > 0 And CStr(_Dgvr.Cells("estadoFinal").Value) <> "NOTA" Then
                    If DGV.SelectedRows.Count > 1 Then
                        msg = "No es posible borrar el intervalo seleccionado porque al menos una de las horas tiene asignada una cita."
                    Else
                        msg = "No es posible borrar la hora seleccionada porque tiene una cita asignada."
                    End If

                    Me.Cursor = Cursors.Default
                    Beep()
                    MsgBox(msg, MsgBoxStyle.Exclamation)
                    Exit Sub
                End If
            End If

        Next

        ' SelectedRows may list rows in the order they were picked, so the ends are swapped when
        ' needed. For example, a first "10:30" and a last "09:00" become the range 09:00 to 10:30.
        _Hora = DGV.SelectedRows.Item(0).Cells("hora").Value
        _HoraFin = _Hora

        If DGV.SelectedRows.Count > 1 Then
            _HoraFin = DGV.SelectedRows.Item(DGV.SelectedRows.Count - 1).Cells("hora").Value
            If _HoraFin < _Hora Then
                Dim _Aux As String = _HoraFin
                _HoraFin = _Hora
                _Hora = _Aux
            End If
        End If

        ' A positive count means the database already holds an appointment in the range, so the
        ' grid is out of date and is reloaded before the warning.
        If ModuleLanteVia.ComprobarHoraCitaLibre(Me._vFechaSel, _Hora, _HoraFin, Me.C_Medico, "1") > 0 Then
            If DGV.SelectedRows.Count > 1 Then
                msg = "No es posible borrar el intervalo seleccionado porque al menos una de las horas tiene asignada una cita."
            Else
                msg = "No es posible borrar la hora seleccionada porque tiene una cita asignada."
            End If

            RecargarAgenda()

            Me.Cursor = Cursors.Default
            MsgBox(msg, MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If MsgBox("¿Borrar el intervalo de " & _Hora & " a " & _HoraFin & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirmar borrado") = MsgBoxResult.No Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        ' Rows reaching this point with idcita > 0 can only be NOTA entries, because the first
        ' loop rejected every other stored appointment.
        For Each _Dgvr In DGV.SelectedRows
            If IsNumeric(_Dgvr.Cells("idcita").Value) Then
                If CInt(_Dgvr.Cells("idcita").Value) > 0 Then
                    _BorrarCitaBaseDatos(_Dgvr)
                    _BorrarCitaDBG(_Dgvr)
                End If
            End If
        Next

        ' Only the selected rows are recoloured, and then the selection is cleared.
        CalculaOcupacionYcoloreaCeldas("SOLO FILAS SELECCIONADAS")
        DGV.ClearSelection()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Opens an options window that fills TexMarcarComo; the button below does the same for the
    ''' reason field.
    ''' </summary>
    Private Sub BtnMarcarComo_Click(sender As Object, e As EventArgs) Handles BtnMarcarComo.Click
        MostarVentanaOpciones(TexMarcarComo, "Marcar como", Me, False, 70)
    End Sub

    Private Sub BtnMarcarTodoMotivo_Click(sender As Object, e As EventArgs) Handles BtnMarcarTodoMotivo.Click
        MostarVentanaOpciones(TexMarcarComoMotivo, "Motivo", Me, False, 25)
    End Sub

    Private Sub MenCitarUno_Click(sender As Object, e As EventArgs) Handles MenCitarUno.Click
        CitarUno(False)
    End Sub

    Private Sub MenMarcarUno_Click(sender As Object, e As EventArgs) Handles MenMarcarUno.Click
        TexMarcarComo.Text = ""
        TexMarcarComoMotivo.Text = ""
        PanMarcarComo.Tag = "UNO"
        PanMarcarComo.Visible = True
    End Sub

    Private Sub MenCitarMulti_Click(sender As Object, e As EventArgs) Handles MenCitarMulti.Click
        CrearMultiCita()
    End Sub

    ''' <summary>
    ''' Opens FormCita for a new appointment (Id 0, Cp 0) covering the selected hours. Start and end
    ''' come from the first and last selected rows, swapped when they are out of order. The agenda
    ''' is reloaded only when the dialog reports SeleccionOK.
    ''' </summary>
    Private Sub CrearMultiCita()
        Dim FechaHora As DateTime
        Dim FechaHoraF As DateTime
        Dim frmE As FormCita
        Dim row As DataGridViewRow
        Dim horasStrip As List(Of String)

        Me.Cursor = Cursors.WaitCursor

        FechaHora = DGV.SelectedRows(0).Cells("hora").Value
        FechaHoraF = DGV.SelectedRows(DGV.SelectedRows.Count - 1).Cells("hora").Value
        If FechaHoraF < FechaHora Then
            Dim aux As DateTime = FechaHoraF
            FechaHoraF = FechaHora
            FechaHora = aux
        End If

        ' Lists every selected hour in SelectedRows order, without sorting, so the dialog gets
        ' each hour of the block.
        horasStrip = New List(Of String)
        For Each row In DGV.SelectedRows
            horasStrip.Add(row.Cells("hora").Value.ToString)
        Next

        frmE = New FormCita

        frmE.EntidadCita.Id = 0
        frmE.EntidadCita.Cp = 0
        frmE.EntidadCita.Fecha = _vFechaSel
        frmE.EntidadCita.Hora = FormatDateTime(FechaHora, DateFormat.ShortTime)
        frmE.EntidadCita.HoraF = FormatDateTime(FechaHoraF, DateFormat.ShortTime)
        frmE.EntidadCita.Medico = C_Medico
        frmE.HorasStrip = horasStrip
        frmE.titularAgendaNombre = titularAgendaNombreCorto
        frmE.Intervalo = Me.claseAgenda2017.Intervalo

        frmE.ShowDialog()

        If frmE.SeleccionOK Then
            RecargarAgenda()
        End If

        frmE.Dispose()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Deletes one entry after user confirmation. The database delete comes first, and the grid row
    ''' is cleared only if it succeeds.
    ''' </summary>
    Private Sub MenBorrarUno_Click(sender As Object, e As EventArgs) Handles MenBorrarUno.Click

        If Not IsNumeric(DGV.CurrentRow.Cells("idcita").Value) Then
            MsgBox("No es posible borrar el registro ya que su identificador no es válido.", MsgBoxStyle.Information)
            Exit Sub
        End If
        Dim _IDcita As Long = CLng(DGV.CurrentRow.Cells("idcita").Value)

        ' A fila above 0 marks a later hour of a multi-hour appointment. Only the starting hour
        ' (fila 0), which removes the following hours along with it, may be deleted here.
        If IsNumeric(DGV.CurrentRow.Cells("fila").Value) Then
            Dim fila As Integer = CInt(DGV.CurrentRow.Cells("fila").Value)
            Dim _HoraInicio As String = DGV.CurrentRow.Cells("hora").Value.ToString
            If fila > 0 Then
                MsgBox("No es posible borrar el registro de las " & _HoraInicio & " debido a que forma parte de una multicita." & vbCrLf & "En su lugar elimine la hora de inicio del intervalo y se eliminarán las sucesivas.", MsgBoxStyle.Information)
                Exit Sub
            End If
        End If


        If MsgBox("¿Borrar nota: " & CStr(DGV.CurrentRow.Cells("paciente").Value) & vbCrLf & "A las " & CStr(DGV.CurrentRow.Cells("hora").Value) & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        If _BorrarCitaBaseDatos(DGV.CurrentRow) Then
            _BorrarCitaDBG(DGV.CurrentRow)
        End If

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub BtnImprimir_Click(sender As Object, e As EventArgs) Handles BtnImprimir.Click

        ' Margins and font size are set on the shared print class before each print. The grid is
        ' then printed with the date label as its title and the given column header text.
        ClasePrintDGV.MargenIzquierdo = 20
        ClasePrintDGV.MargenSuperior = 80
        ClasePrintDGV.MargenDerecho = 40
        ClasePrintDGV.MargenInferior = 20
        ClasePrintDGV.TamañoFuente = 9

        ClasePrintDGV.ImprimirDataGridView(DGV, LabFecha.Text, False,
                                           "Hora Paciente Motivo@Consulta Teléfono Móvil CT CF UT")


    End Sub

#End Region

End Class
