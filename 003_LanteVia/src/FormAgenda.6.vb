' Saves in-place edits of the appointment grid DGV and keeps a text log of each change.
' CellValidating runs before the typed value is committed: it refuses an empty patient on a saved
' appointment and can write a "-" log record. CellValidated runs after the commit: it compares the
' cell with the matching old* field, writes the change through a cAgenda update method and then
' logs a "+" record through SalvarCitaTXT. The state combo works in two steps:
' EditingControlShowing puts the appointment id, current state and row into the combo's Tag, and
' _SelectionChangeCommitted reads them back to save the new state and refresh the shown legend.
' The handlers share the form fields _vFechaSel, titularAgendaNombreCorto, cAgenda and the old*
' values.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports iTextSharp.text
Imports System.Data
Imports System.Globalization.CultureInfo
Imports GesFacProMini.WinForm

Partial Public Class FormAgenda
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs after a cell of an editable row passes validation and branches on the column name. Each
    ''' branch compares the new text with its old* field, so an unchanged cell writes nothing. An
    ''' update method returning above zero counts as success and is followed by a log record,
    ''' otherwise the refresh warning is shown.
    ''' </summary>
    Private Sub DGV_CellValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellValidated
        'Añadir cita
        'Actualizar paciente
        'Actualizar motivo
        'Actualizar telefono
        'Actualizar Movil
        Dim dgvCell As DataGridView = CType(sender, DataGridView)

        '1)COMPROBAMOS QUE CELDA A CANVIADO
        If Not dgvCell.CurrentRow.ReadOnly Then
            ' Stays 0 when idcita is empty or not numeric; in the paciente branch that sends the
            ' row to NuevaCita instead of an update.
            Dim idCita As Integer = 0
            If Not IsNothing(dgvCell.CurrentRow.Cells("idcita").Value) And IsNumeric(dgvCell.CurrentRow.Cells("idcita").Value) Then
                idCita = CInt(dgvCell.CurrentRow.Cells("idcita").Value)
            End If
            Select Case dgvCell.Columns(e.ColumnIndex).Name
                Case "paciente"
                    If Not dgvCell.CurrentRow.Cells("fila").Value Is Nothing Then
                        If CInt(dgvCell.CurrentRow.Cells("fila").Value.ToString) > 0 Then
                            'Es un total
                            GoTo Salir
                        End If
                    End If
                    If dgvCell.CurrentRow.Cells("paciente").Value Is Nothing Then
                        ' La cita se ha eliminado del grupo
                        GoTo Salir
                    Else
                        ' The name is taken trimmed and upper-cased, so " ana " becomes "ANA"; a
                        ' blank or all-space entry leaves the appointment untouched.
                        Dim tt As String = UCase(Trim(dgvCell.CurrentRow.Cells("paciente").Value.ToString))
                        If tt.Length = 0 Then
                        Else
                            If idCita > 0 Then
                                ' Both quote characters in the cell text become spaces, e.g.
                                ' O'NEIL shows as O NEIL; the second Replace works on the already
                                ' changed cell value.
                                dgvCell.CurrentRow.Cells("paciente").Value = tt.Replace("'", " ")
                                dgvCell.CurrentRow.Cells("paciente").Value = dgvCell.CurrentRow.Cells("paciente").Value.ToString.Replace(ControlChars.Quote, " ")
                                ' Rows whose estadoFinal is "NOTA" are updated on every commit,
                                ' with no comparison against oldPaciente and no log record.
                                If dgvCell.CurrentRow.Cells("estadoFinal").Value.ToString = "NOTA" Then
                                    If cAgenda.actualizarPaciente(idCita, tt) < 1 Then
                                        MessageBox.Show("La cita no se ha podido actualizar. Refresque la agenda.", "Actualizando agenda...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    End If
                                Else
                                    If Not tt = oldPaciente Then
                                        If cAgenda.actualizarPaciente(idCita, tt) > 0 Then


                                            ' Log record: a Collection with string keys "1" to "9"
                                            ' holding date, id, hour, agenda holder short name,
                                            ' patient, phone, mobile, reason and the action label.
                                            ' A DBNull phone, mobile or reason becomes an empty
                                            ' string. Every call to SalvarCitaTXT in this class
                                            ' builds the same key layout.
                                            Dim mvColSalvarCita As New Collection
                                            ' ToShortDateString follows the current culture, so
                                            ' the logged date format depends on the machine's
                                            ' regional settings.
                                            mvColSalvarCita.Add(Me._vFechaSel.ToShortDateString, "1")
                                            mvColSalvarCita.Add(idCita, "2")
                                            mvColSalvarCita.Add(dgvCell.CurrentRow.Cells("hora").Value, "3")
                                            mvColSalvarCita.Add(Me.titularAgendaNombreCorto, "4")
                                            mvColSalvarCita.Add(tt, "5")
                                            If Not IsDBNull(dgvCell.CurrentRow.Cells("telefono").Value) Then
                                                Dim tmp As String = dgvCell.CurrentRow.Cells("telefono").Value
                                                mvColSalvarCita.Add(tmp, "6")
                                            Else
                                                mvColSalvarCita.Add(String.Empty, "6")
                                            End If
                                            If Not IsDBNull(dgvCell.CurrentRow.Cells("movil").Value) Then
                                                Dim tmp As String = dgvCell.CurrentRow.Cells("movil").Value
                                                mvColSalvarCita.Add(tmp, "7")
                                            Else
                                                mvColSalvarCita.Add(String.Empty, "7")
                                            End If
                                            If Not IsDBNull(dgvCell.CurrentRow.Cells("motivoC").Value) Then
                                                Dim tmp As String = dgvCell.CurrentRow.Cells("motivoC").Value
                                                mvColSalvarCita.Add(tmp, "8")
                                            Else
                                                mvColSalvarCita.Add(String.Empty, "8")
                                            End If
                                            ' The leading "+" marks the values after the change;
                                            ' CellValidating writes the "-" entry for the
                                            ' free-text patient case.
                                            mvColSalvarCita.Add("+ ACTUALIZACION PACIENTE", "9")
                                            cAgenda.SalvarCitaTXT(mvColSalvarCita)
                                        Else
                                            MessageBox.Show("La cita no se ha podido actualizar. Refresque la agenda.", "Actualizando agenda...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                        End If
                                    End If
                                End If
                            Else
                                'NUEVACITA ACTUALIZANDO PACIENTE
                                If NuevaCita() = False Then
                                    ' When NuevaCita returns False the patient cell is cleared, so
                                    ' the row does not look like a saved appointment.
                                    dgvCell.CurrentRow.Cells("paciente").Value = Nothing
                                End If
                            End If
                        End If
                    End If
                ' Cells("motivoC") elsewhere in this code reaches the same column, because
                ' DataGridView column lookup by name ignores case.
                Case "motivoC"
                    ' A Nothing cell becomes "", so a cleared reason is compared with oldMotivo as
                    ' an empty string and saved that way.
                    Dim tmp As String = ""
                    If Not dgvCell.CurrentRow.Cells("motivoC").Value Is Nothing Then tmp = dgvCell.CurrentRow.Cells("motivoC").Value.ToString
                    If tmp = oldMotivo Then GoTo Salir
                    ' idCita is passed as read, even 0; the return value alone decides between
                    ' logging and the warning.
                    If cAgenda.actualizarMotivo(idCita, tmp) > 0 Then
                        Dim mvColSalvarCita As New Collection
                        mvColSalvarCita.Add(Me._vFechaSel.ToShortDateString, "1")
                        mvColSalvarCita.Add(idCita, "2")
                        mvColSalvarCita.Add(dgvCell.CurrentRow.Cells("hora").Value, "3")
                        mvColSalvarCita.Add(Me.titularAgendaNombreCorto, "4")
                        ' The patient goes in as the raw cell value here, while the paciente
                        ' branch logs the trimmed upper-case tt.
                        mvColSalvarCita.Add(dgvCell.CurrentRow.Cells("paciente").Value, "5")
                        If Not IsDBNull(dgvCell.CurrentRow.Cells("telefono").Value) Then
                            Dim tmp2 As String = dgvCell.CurrentRow.Cells("telefono").Value
                            mvColSalvarCita.Add(tmp2, "6")
                        Else
                            mvColSalvarCita.Add(String.Empty, "6")
                        End If
                        If Not IsDBNull(dgvCell.CurrentRow.Cells("movil").Value) Then
                            Dim tmp2 As String = dgvCell.CurrentRow.Cells("movil").Value
                            mvColSalvarCita.Add(tmp2, "7")
                        Else
                            mvColSalvarCita.Add(String.Empty, "7")
                        End If
                        If Not IsDBNull(dgvCell.CurrentRow.Cells("motivoC").Value) Then
                            Dim tmp2 As String = dgvCell.CurrentRow.Cells("motivoC").Value
                            mvColSalvarCita.Add(tmp2, "8")
                        Else
                            mvColSalvarCita.Add(String.Empty, "8")
                        End If
                        mvColSalvarCita.Add("+ ACTUALIZACION MOTIVO", "9")
                        cAgenda.SalvarCitaTXT(mvColSalvarCita)
                    Else
                        MessageBox.Show("La cita no se ha podido actualizar. Refresque la agenda.", "Actualizando agenda...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                ' Same compare, update and log sequence as motivoC, checked against oldTelefono
                ' and saved through actualizarTelefono.
                Case "telefono"
                    Dim tmp As String = ""
                    If Not dgvCell.CurrentRow.Cells("telefono").Value Is Nothing Then tmp = dgvCell.CurrentRow.Cells("telefono").Value.ToString
                    If tmp = oldTelefono Then GoTo Salir
                    If cAgenda.actualizarTelefono(idCita, tmp) > 0 Then
                        Dim mvColSalvarCita As New Collection
                        mvColSalvarCita.Add(Me._vFechaSel.ToShortDateString, "1")
                        mvColSalvarCita.Add(idCita, "2")
                        mvColSalvarCita.Add(dgvCell.CurrentRow.Cells("hora").Value, "3")
                        mvColSalvarCita.Add(Me.titularAgendaNombreCorto, "4")
                        mvColSalvarCita.Add(dgvCell.CurrentRow.Cells("paciente").Value, "5")
                        If Not IsDBNull(dgvCell.CurrentRow.Cells("telefono").Value) Then
                            Dim tmp2 As String = dgvCell.CurrentRow.Cells("telefono").Value
                            mvColSalvarCita.Add(tmp2, "6")
                        Else
                            mvColSalvarCita.Add(String.Empty, "6")
                        End If
                        If Not IsDBNull(dgvCell.CurrentRow.Cells("movil").Value) Then
                            Dim tmp2 As String = dgvCell.CurrentRow.Cells("movil").Value
                            mvColSalvarCita.Add(tmp2, "7")
                        Else
                            mvColSalvarCita.Add(String.Empty, "7")
                        End If
                        If Not IsDBNull(dgvCell.CurrentRow.Cells("motivoC").Value) Then
                            Dim tmp2 As String = dgvCell.CurrentRow.Cells("motivoC").Value
                            mvColSalvarCita.Add(tmp2, "8")
                        Else
                            mvColSalvarCita.Add(String.Empty, "8")
                        End If
                        mvColSalvarCita.Add("+ ACTUALIZACION TELEFONO", "9")
                        cAgenda.SalvarCitaTXT(mvColSalvarCita)
                    Else
                        MessageBox.Show("La cita no se ha podido actualizar. Refresque la agenda.", "Actualizando agenda...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                ' Only this branch runs inside Try. Any exception from reading cells, updating or
                ' logging is written with SalvarError and shown to the user, and the event does
                ' not fail.
                Case "movil"
                    Try
                        Dim tmp As String = ""
                        If Not dgvCell.CurrentRow.Cells("movil").Value Is Nothing Then tmp = dgvCell.CurrentRow.Cells("movil").Value.ToString
                        ' GoTo Salir leaves the Try block normally; VB allows jumping out of a
                        ' Try, not into one.
                        If tmp = oldMovil Then GoTo Salir
                        If cAgenda.actualizarMovil(idCita, tmp) > 0 Then
                            Dim mvColSalvarCita As New Collection
                            mvColSalvarCita.Add(Me._vFechaSel.ToShortDateString, "1")
                            mvColSalvarCita.Add(idCita, "2")
                            mvColSalvarCita.Add(dgvCell.CurrentRow.Cells("hora").Value, "3")
                            mvColSalvarCita.Add(Me.titularAgendaNombreCorto, "4")
                            mvColSalvarCita.Add(dgvCell.CurrentRow.Cells("paciente").Value, "5")
                            If Not IsDBNull(dgvCell.CurrentRow.Cells("telefono").Value) Then
                                Dim tmp2 As String = dgvCell.CurrentRow.Cells("telefono").Value
                                mvColSalvarCita.Add(tmp2, "6")
                            Else
                                mvColSalvarCita.Add(String.Empty, "6")
                            End If
                            If Not IsDBNull(dgvCell.CurrentRow.Cells("movil").Value) Then
                                Dim tmp2 As String = dgvCell.CurrentRow.Cells("movil").Value
                                mvColSalvarCita.Add(tmp2, "7")
                            Else
                                mvColSalvarCita.Add(String.Empty, "7")
                            End If
                            If Not IsDBNull(dgvCell.CurrentRow.Cells("motivoC").Value) Then
                                Dim tmp2 As String = dgvCell.CurrentRow.Cells("motivoC").Value
                                mvColSalvarCita.Add(tmp2, "8")
                            Else
                                mvColSalvarCita.Add(String.Empty, "8")
                            End If
                            mvColSalvarCita.Add("+ ACTUALIZACION MOVIL", "9")
                            cAgenda.SalvarCitaTXT(mvColSalvarCita)
                        Else
                            MessageBox.Show("La cita no se ha podido actualizar. Refresque la agenda.", "Actualizando agenda...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                    Catch ex As Exception
                        Call SalvarError("FormAgenda :: DGV.CellValidated :: Móvil " & vbCrLf & ex.Message)
                        MsgBox("Se ha producido un error al actualizar el móvil de la cita")
                    End Try

                ' A changed short note is saved but not logged, and success needs no further
                ' action.
                Case "notaCorta"
                    Dim tmp As String = ""
                    If Not dgvCell.CurrentRow.Cells("notaCorta").Value Is Nothing Then tmp = dgvCell.CurrentRow.Cells("notaCorta").Value.ToString
                    If tmp = oldNotaCorta Then GoTo Salir
                    If cAgenda.ActualizarNotaCorta(idCita, tmp) > 0 Then
                    Else
                        MessageBox.Show("La cita no se ha podido actualizar. Refresque la agenda.", "Actualizando agenda...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If

            End Select
        End If
' Shared exit for total rows, removed appointments and unchanged values.
Salir:
    End Sub

    ''' <summary>
    ''' Runs before the typed text is committed, so CurrentCell.Value still holds the previous
    ''' patient and e.FormattedValue holds the new text. Setting e.Cancel keeps the user in the
    ''' cell.
    ''' </summary>
    Private Sub DGV_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles DGV.CellValidating
        'El nombre del paciente no puede estar vacio
        Dim dgvActual As DataGridView = CType(sender, DataGridView)
        If Not dgvActual.CurrentRow.ReadOnly Then
            ' Moving through cells without editing also raises validation; leaving here skips the
            ' checks and the value write at the end.
            If Not dgvActual.IsCurrentCellInEditMode Then Exit Sub


            Select Case dgvActual.Columns(e.ColumnIndex).Name
                Case "paciente"
                    Dim oValue As String = ""
                    Dim stValue As String = ""
                    If Not dgvActual.CurrentCell.Value Is Nothing Then oValue = dgvActual.CurrentCell.Value.ToString
                    If Not e.FormattedValue Is Nothing Then stValue = e.FormattedValue.ToString
                    ' Only saved appointments (idcita above zero) are checked, so a new row may be
                    ' left without a patient.
                    If IsNumeric(dgvActual.CurrentRow.Cells("idcita").Value) Then
                        If CInt(dgvActual.CurrentRow.Cells("idcita").Value) > 0 Then
                            'NO PUEDO DAR DE BAJA LA CITA DEL PCIENTE SI EXISTE O NO
                            If String.IsNullOrEmpty(stValue.ToString) Then
                                MsgBox("Debe cumplimentar la celda paciente" & vbCrLf & "Pulse la tecla Esc para recuperar el valor anterior de la celda.", vbCritical)
                                ' The cell gets its previous text back before cancelling, so an
                                ' empty name never reaches CellValidated.
                                dgvActual.CurrentCell.Value = oValue
                                e.Cancel = True
                            Else
                                'Ya existe el paciente en la BD?
                                Dim idPaciente As Integer = 0
                                ' A cp above zero is taken as a link to a patient record; 0, empty
                                ' or non-numeric counts as none.
                                If IsNumeric(dgvActual.CurrentRow.Cells("cp").Value) Then
                                    If CInt(dgvActual.CurrentRow.Cells("cp").Value) > 0 Then
                                        idPaciente = CInt(dgvActual.CurrentRow.Cells("cp").Value)
                                    End If
                                End If
                                ' Only free-text patients (no cp) on rows other than NOTA get a
                                ' "-" record here, and only if the text really changed.
                                If idPaciente = 0 And Not dgvActual.CurrentRow.Cells("estadoFinal").Value.ToString = "NOTA" Then
                                    'No existe el paciente
                                    'El paciente a sido modificado?
                                    If Not stValue.ToString = oValue Then
                                        'Se ha introducido un valor
                                        Dim cCita As New ClaseAgenda
                                        ' The entries come from the row before the commit, so key
                                        ' "5" holds the previous name. E.g. changing ANA to ANA
                                        ' LOPEZ logs ANA here with "-", and CellValidated later
                                        ' logs ANA LOPEZ with "+". Values go in through ToString,
                                        ' unlike the CellValidated records.
                                        Dim mvColSalvarCita As New Collection()
                                        mvColSalvarCita.Add(Me._vFechaSel.ToShortDateString, "1")
                                        mvColSalvarCita.Add(dgvActual.CurrentRow.Cells("idcita").Value.ToString, "2")
                                        mvColSalvarCita.Add(dgvActual.CurrentRow.Cells("hora").Value.ToString, "3")
                                        mvColSalvarCita.Add(Me.titularAgendaNombreCorto, "4")
                                        mvColSalvarCita.Add(dgvActual.CurrentRow.Cells("paciente").Value.ToString, "5")
                                        If Not IsDBNull(dgvActual.CurrentRow.Cells("telefono").Value) Then
                                            mvColSalvarCita.Add(dgvActual.CurrentRow.Cells("telefono").Value.ToString, "6")
                                        Else
                                            mvColSalvarCita.Add(String.Empty, "6")
                                        End If
                                        If Not IsDBNull(dgvActual.CurrentRow.Cells("movil").Value) Then
                                            mvColSalvarCita.Add(dgvActual.CurrentRow.Cells("movil").Value.ToString, "7")
                                        Else
                                            mvColSalvarCita.Add(String.Empty, "7")
                                        End If
                                        If Not IsDBNull(dgvActual.CurrentRow.Cells("motivoC").Value) Then
                                            mvColSalvarCita.Add(dgvActual.CurrentRow.Cells("motivoC").Value.ToString, "8")
                                        Else
                                            mvColSalvarCita.Add(String.Empty, "8")
                                        End If
                                        mvColSalvarCita.Add("- ACTUALIZACION PACIENTE", "9")
                                        ' The record is written through a new ClaseAgenda instance
                                        ' rather than the form's cAgenda.
                                        cCita.SalvarCitaTXT(mvColSalvarCita)
                                    End If
                                End If
                            End If
                        End If
                    End If
            End Select
            ' The typed value goes to the cell now, so CellValidated reads it on runtimes that commit the edit after
            ' CellValidated (Mono); where the commit comes first it stores the same value again.
            If Not e.Cancel Then dgvActual.CurrentCell.Value = e.FormattedValue
        End If
    End Sub

    ''' <summary>
    ''' Fires when a cell enters edit mode. For saved appointments in the estadoModoCitacion column
    ''' it prepares the combo, so _SelectionChangeCommitted knows the appointment and its previous
    ''' state.
    ''' </summary>
    Private Sub DGV_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DGV.EditingControlShowing
        'Establezco elnivel de confirmacion de poe ejemplo un paciente en esperata
        Dim dgvActual As DataGridView = CType(sender, DataGridView)
        Dim idCita As Integer = 0

        If IsNumeric(dgvActual.CurrentRow.Cells("idcita").Value) Then
            idCita = CInt(dgvActual.CurrentRow.Cells("idcita").Value)
        End If

        If idCita > 0 Then
            ' The handler is bound to DGV.EditingControlShowing, so DGV and sender are the same
            ' grid here.
            Dim posColumn As Integer = DGV.CurrentCell.ColumnIndex

            Select Case dgvActual.Columns(posColumn).Name
                Case "estadoModoCitacion"
                    ' Referencia al control ComboBox.
                    Dim comboControl As ComboBox = TryCast(e.Control, ComboBox)

                    ' For any other editing control type nothing is stored or wired.
                    If comboControl Is Nothing Then
                        Exit Sub
                    Else
                        'obtenemos y guardamos el valor seleccionado
                        'actualmente en el ComboBox
                        Dim selectedValue As DataRowView = CType(comboControl.SelectedItem, DataRowView)
                        'Remove the event handler to prevent it from firing
                        'multiple times if a combobox already has an event wired to it.
                        RemoveHandler comboControl.SelectionChangeCommitted, AddressOf _SelectionChangeCommitted

                        'Almacenamos el idCita en la propiedad Tag del combobox
                        Dim colTags As New Collection
                        colTags.Add(idCita)
                        ' The first column of the selected legend row is the state id, kept as the
                        ' old state for the later comparison.
                        colTags.Add(CInt(selectedValue(0)))
                        ' The row object itself is stored, so the handler can read its cells even
                        ' if the grid's current row changes.
                        colTags.Add(dgvActual.CurrentRow)
                        ' Collection indexes start at 1, and _SelectionChangeCommitted reads items
                        ' 1, 2 and 3 in this order.
                        comboControl.Tag = colTags

                        'Add the event handler.
                        AddHandler comboControl.SelectionChangeCommitted,
                            AddressOf _SelectionChangeCommitted

                    End If
            End Select

        End If

    End Sub

    ''' <summary>
    ''' Attached at run time to the grid's state combo. SelectionChangeCommitted is raised only when
    ''' the user commits a choice, not when code sets the selection.
    ''' </summary>
    Private Sub _SelectionChangeCommitted(sender As Object, e As EventArgs)
        Dim cmb As ComboBox = CType(sender, System.Windows.Forms.ComboBox)
        Dim mColltmp As New Collection
        mColltmp = CType(cmb.Tag, Collection)
        Dim idCita As Integer = CInt(mColltmp(1))
        Dim estadoCitaOld As Integer = CInt(mColltmp(2))
        Dim dgvr As DataGridViewRow = CType(mColltmp(3), DataGridViewRow)
        ' The new state id is the first column of the chosen legend row, read the same way as the
        ' old one.
        Dim estadoCitaNew As Integer = CInt(CType(cmb.SelectedItem, DataRowView)(0))

        ' Choosing the state the appointment already has saves and logs nothing.
        If Not estadoCitaOld = estadoCitaNew Then
            If cAgenda.ActualizarEstadoCitacion(idCita, estadoCitaNew) > 0 Then
                Dim cCita As New ClaseAgenda
                Dim mvColSalvarCita As New Collection()
                mvColSalvarCita.Add(Me._vFechaSel.ToShortDateString, "1")
                mvColSalvarCita.Add(idCita, "2")
                mvColSalvarCita.Add(dgvr.Cells("hora").Value, "3")
                mvColSalvarCita.Add(Me.titularAgendaNombreCorto, "4")
                mvColSalvarCita.Add(dgvr.Cells("paciente").Value, "5")
                ' Unlike the other log records, phone, mobile and reason go in as raw cell values,
                ' with no DBNull-to-empty conversion.
                mvColSalvarCita.Add(dgvr.Cells("telefono").Value, "6")
                mvColSalvarCita.Add(dgvr.Cells("movil").Value, "7")
                mvColSalvarCita.Add(dgvr.Cells("motivoC").Value, "8")
                mvColSalvarCita.Add("+ ACTUALIZACION ESTADO CITACION", "9")
                cCita.SalvarCitaTXT(mvColSalvarCita)

                ' The position is taken as the state id minus one, so the ids must follow the
                ' 1-based order of the legend rows. E.g. state 3 selects position 2, and the
                ' second column of that row becomes the cell text.
                BsLeyendasModoCitacion.Position = estadoCitaNew - 1
                DGV.CurrentRow.Cells("estadoModoCitacion").Value = CType(BsLeyendasModoCitacion.Current, DataRowView).Row(1)

                'Actualizar paciente --> Actualiza usuario confirma
                DGV.CurrentRow.Cells("usuarioConfirma").Value = ModuleLanteVia.UsuarioApp.Iniciales
                ' Both user columns get the current user's initials, so the grid shows the
                ' confirming and last user right after the change.
                DGV.CurrentRow.Cells("usuarioUltimo").Value = ModuleLanteVia.UsuarioApp.Iniciales
            Else
                'Todo fue mal
                BsLeyendasModoCitacion.Position = estadoCitaOld - 1
                ' After a failed save the binding source goes back to the old state and the cell
                ' shows its legend again, so the grid matches the stored state.
                DGV.CurrentRow.Cells("estadoModoCitacion").Value = CType(BsLeyendasModoCitacion.Current, DataRowView).Row(1)
            End If
        End If
    End Sub
End Class
