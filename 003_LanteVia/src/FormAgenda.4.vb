' Builds and drives the appointment grid DGV of the agenda form. GeneraGridPorDefecto defines its
' columns: visible ones for time, patient, contact data, reason and icon buttons, and hidden ones
' that carry ids and flags for each row. It also sizes the form from the visible widths. The cell
' event handlers read those columns by name to decide which cells may be edited, which buttons are
' enabled, and whether a click deletes or a double-click opens the appointment detail, the patient
' record or a state picker. _BorrarCitaBaseDatos removes an appointment from Agenda_Citacion and
' hands a "- BAJA" record to ClaseAgenda.SalvarCitaTXT. Every handler depends on the column names
' added by GeneraGridPorDefecto, so that method has to run before rows are filled or clicked.
Partial Public Class FormAgenda
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Adds the columns in display order and sums the widths of the columns that start visible into
    ''' ancho, which sets the form width at the end. For example, with neither optional column and a
    ''' non-medical user: 48 + 250 + 75 + 75 + 160 + 30 + 30 + 30 = 698, plus 20 gives 718, so the
    ''' form is 780 wide. For a medical user the two phone columns drop out, giving 548 + 20 + 62 =
    ''' 630.
    ''' </summary>
    Private Sub GeneraGridPorDefecto()

        ' Bold font used only by the hora column, so times stand out from the other columns.
        Dim fuenteOriginal As New Font("arial", 10, FontStyle.Bold)

        Dim nuevaColumna As DataGridViewTextBoxColumn
        Dim ancho As Integer
        Dim anchoColumnaHora As Integer
        Dim anchoColumnaPaciente As Integer
        Dim anchoColumnaTelefono As Integer
        Dim anchoColumnaMovil As Integer
        Dim anchoColumnaMotivoConsulta As Integer
        Dim anchoColumnaEstado As Integer

        ancho = 0
        ' Fixes the grid layout: users cannot add, delete, reorder or resize anything. Full-row
        ' selection keeps CurrentRow on the clicked row, and the handlers below read that row.
        DGV.AllowUserToAddRows = False
        DGV.AllowUserToDeleteRows = False
        DGV.RowHeadersVisible = False
        DGV.BorderStyle = BorderStyle.None
        DGV.AllowUserToOrderColumns = False
        DGV.AllowUserToResizeColumns = False
        DGV.AllowUserToResizeRows = False
        DGV.SelectionMode = DataGridViewSelectionMode.FullRowSelect

        ' columna hora
        DGV.Columns.Add("hora", "Hora")
        DGV.Columns("hora").DefaultCellStyle.BackColor = System.Drawing.Color.LightBlue
        DGV.Columns("hora").ReadOnly = True
        DGV.Columns("hora").SortMode = DataGridViewColumnSortMode.NotSortable
        anchoColumnaHora = 48
        DGV.Columns("hora").Width = anchoColumnaHora
        DGV.Columns("hora").DefaultCellStyle.Font = fuenteOriginal
        ' ancho only grows for columns that are visible from the start. Columns created hidden are
        ' either left out or counted in anchoVentanaDeMas instead.
        ancho += anchoColumnaHora

        ' columna notas
        If crearColumnaNotas Then
            Dim nuevaColumnaImg As DataGridViewImageColumn
            nuevaColumnaImg = New DataGridViewImageColumn()
            nuevaColumnaImg.Image = My.Resources.transparente16x16
            nuevaColumnaImg.Name = "NotasCita"
            nuevaColumnaImg.HeaderText = "N"
            nuevaColumnaImg.Width = 24
            nuevaColumnaImg.SortMode = DataGridViewColumnSortMode.NotSortable
            nuevaColumnaImg.ToolTipText = "Notas de la cita"
            DGV.Columns.Add(nuevaColumnaImg)
            ancho += 24
        End If

        ' columna paciente
        nuevaColumna = New DataGridViewTextBoxColumn
        nuevaColumna.Name = "paciente"
        nuevaColumna.HeaderText = "Paciente"
        nuevaColumna.MaxInputLength = 50
        DGV.Columns.Add(nuevaColumna)
        DGV.Columns("paciente").SortMode = DataGridViewColumnSortMode.NotSortable
        anchoColumnaPaciente = 250
        DGV.Columns("paciente").Width = anchoColumnaPaciente
        ancho += anchoColumnaPaciente


        ' columna telefono
        nuevaColumna = New DataGridViewTextBoxColumn
        nuevaColumna.Name = "telefono"
        nuevaColumna.HeaderText = "Teléfono"
        nuevaColumna.MaxInputLength = 40
        DGV.Columns.Add(nuevaColumna)
        DGV.Columns("telefono").SortMode = DataGridViewColumnSortMode.NotSortable
        anchoColumnaTelefono = 75
        DGV.Columns("telefono").Width = anchoColumnaTelefono
        ' Medical users never see the phone and mobile columns, and their 75 pixels each are left
        ' out of the form width.
        If UsuarioApp.EsMedico Then
            DGV.Columns("telefono").Visible = False
        Else
            DGV.Columns("telefono").Visible = True
            ancho += anchoColumnaTelefono
        End If

        ' columna movil
        nuevaColumna = New DataGridViewTextBoxColumn
        nuevaColumna.Name = "movil"
        nuevaColumna.HeaderText = "Móvil"
        nuevaColumna.MaxInputLength = 15
        DGV.Columns.Add(nuevaColumna)
        DGV.Columns("movil").SortMode = DataGridViewColumnSortMode.NotSortable
        anchoColumnaMovil = 75
        DGV.Columns("movil").Width = 75
        If UsuarioApp.EsMedico Then
            DGV.Columns("movil").Visible = False
        Else
            DGV.Columns("movil").Visible = True
            ancho += anchoColumnaMovil
        End If

        ' columna motivoConsulta
        nuevaColumna = New DataGridViewTextBoxColumn
        nuevaColumna.Name = "motivoC"
        nuevaColumna.HeaderText = "Motivo Consulta"
        nuevaColumna.MaxInputLength = 25
        DGV.Columns.Add(nuevaColumna)
        anchoColumnaMotivoConsulta = 160
        DGV.Columns("motivoC").Width = anchoColumnaMotivoConsulta
        DGV.Columns("motivoC").SortMode = DataGridViewColumnSortMode.NotSortable
        ancho += anchoColumnaMotivoConsulta

        ' columna estado
        nuevaColumna = New DataGridViewTextBoxColumn
        nuevaColumna.Name = "estadoModoCitacion"
        nuevaColumna.HeaderText = "Estado cita"
        ' The appointment-state column starts hidden and read-only. A double-click on it opens a
        ' state picker instead of a text editor.
        DGV.Columns.Add(nuevaColumna)
        DGV.Columns("estadoModoCitacion").SortMode = DataGridViewColumnSortMode.NotSortable
        DGV.Columns("estadoModoCitacion").Visible = False
        anchoColumnaEstado = 135
        DGV.Columns("estadoModoCitacion").Width = anchoColumnaEstado
        DGV.Columns("estadoModoCitacion").ReadOnly = True
        ' Widths of columns created hidden go into the form-level anchoVentanaDeMas rather than
        ' ancho. It is added to here, not reset, so each call to this method increases it again.
        anchoVentanaDeMas += anchoColumnaEstado

        ' columna usuarioCita           06-02-2023
        DGV.Columns.Add("usuarioCita", "CT")
        DGV.Columns("usuarioCita").SortMode = DataGridViewColumnSortMode.NotSortable
        DGV.Columns("usuarioCita").Visible = False
        DGV.Columns("usuarioCita").Width = 40
        DGV.Columns("usuarioCita").ReadOnly = True
        DGV.Columns("usuarioCita").ToolTipText = "Usuario que crea la cita"
        anchoVentanaDeMas += 40

        ' columna usuarioConfirma       06-02-2023
        DGV.Columns.Add("usuarioConfirma", "CF")
        DGV.Columns("usuarioConfirma").SortMode = DataGridViewColumnSortMode.NotSortable
        DGV.Columns("usuarioConfirma").Visible = False
        DGV.Columns("usuarioConfirma").Width = 40
        DGV.Columns("usuarioConfirma").ReadOnly = True
        DGV.Columns("usuarioConfirma").ToolTipText = "Usuario que confirma la cita"
        anchoVentanaDeMas += 40

        ' columna usuarioUltimo        06-02-2023
        DGV.Columns.Add("usuarioUltimo", "UT")
        DGV.Columns("usuarioUltimo").SortMode = DataGridViewColumnSortMode.NotSortable
        DGV.Columns("usuarioUltimo").Visible = False
        DGV.Columns("usuarioUltimo").Width = 40
        DGV.Columns("usuarioUltimo").ReadOnly = True
        DGV.Columns("usuarioUltimo").ToolTipText = "Último usuario de la cita"
        anchoVentanaDeMas += 40

        ' Optional column under the flag crearColumnaNotasCortas. Its 100 pixels go into ancho
        ' even though the column is created hidden.
        If crearColumnaNotasCortas Then
            DGV.Columns.Add("notaCorta", "Importe")
            DGV.Columns("notaCorta").SortMode = DataGridViewColumnSortMode.NotSortable
            DGV.Columns("notaCorta").Visible = False
            DGV.Columns("notaCorta").Width = 100
            ancho += 100
        End If

        ' Three clickable icon columns: borrar, ColorLedBtn and llego. Like the notes column, they
        ' start with the transparent image. The CellClick handler recognises borrar by this Name.
        Dim nuevaColumnaBtnBorrar As DataGridViewImageColumn
        nuevaColumnaBtnBorrar = New DataGridViewImageColumn
        nuevaColumnaBtnBorrar.Image = My.Resources.transparente16x16
        nuevaColumnaBtnBorrar.HeaderText = "B" ' "Borrar"
        nuevaColumnaBtnBorrar.Name = "borrar"
        nuevaColumnaBtnBorrar.Width = 30
        nuevaColumnaBtnBorrar.SortMode = DataGridViewColumnSortMode.NotSortable
        nuevaColumnaBtnBorrar.ToolTipText = "Borrar la cita"
        DGV.Columns.Add(nuevaColumnaBtnBorrar)
        ancho += 30

        Dim nuevaColumnaBtnColor As DataGridViewImageColumn
        nuevaColumnaBtnColor = New DataGridViewImageColumn
        nuevaColumnaBtnColor.Image = My.Resources.transparente16x16
        nuevaColumnaBtnColor.HeaderText = "C" 'Color
        nuevaColumnaBtnColor.Name = "ColorLedBtn"
        nuevaColumnaBtnColor.Width = 30
        nuevaColumnaBtnColor.SortMode = DataGridViewColumnSortMode.NotSortable
        nuevaColumnaBtnColor.ToolTipText = "Color de la cita /acceso a Extras Cita"
        DGV.Columns.Add(nuevaColumnaBtnColor)
        ancho += 30

        Dim nuevaColumnaBtnEstado As DataGridViewImageColumn
        nuevaColumnaBtnEstado = New DataGridViewImageColumn
        nuevaColumnaBtnEstado.Image = My.Resources.transparente16x16
        nuevaColumnaBtnEstado.HeaderText = "E" ' "Estado"
        nuevaColumnaBtnEstado.Name = "llego"
        nuevaColumnaBtnEstado.Width = 30
        nuevaColumnaBtnEstado.SortMode = DataGridViewColumnSortMode.NotSortable
        nuevaColumnaBtnEstado.ToolTipText = "Estado de la Cita" + vbCrLf +
                "1: Sala de espera." + vbCrLf +
                "2: En consulta." + vbCrLf +
                "3: Pendiente de cobro." + vbCrLf +
                "4: Cobrado."
        DGV.Columns.Add(nuevaColumnaBtnEstado)
        ancho += 30

        ' From here on, the columns are always hidden and carry row data for the handlers. A
        ' non-numeric or zero idcita or cp means no appointment or no patient. estadoFinal "NOTA"
        ' marks note rows. A fila value above zero locks the row against editing. An id_documento
        ' above zero enables invoice printing.
        DGV.Columns.Add("idcita", "IDcita")
        DGV.Columns("idcita").Visible = False

        DGV.Columns.Add("cp", "cp")
        DGV.Columns("cp").Visible = False

        DGV.Columns.Add("estadoFinal", "estadoFinal")
        DGV.Columns("estadoFinal").Visible = False

        DGV.Columns.Add("tipoConsulta", "tipoConsulta")
        DGV.Columns("tipoConsulta").Visible = False

        DGV.Columns.Add("notas", "notas")
        DGV.Columns("notas").Visible = False

        DGV.Columns.Add("id_documento", "id_documento")
        DGV.Columns("id_documento").Visible = False

        DGV.Columns.Add("fila", "Fila")
        DGV.Columns("fila").Visible = False


        DGV.Columns.Add("AseguradoraId", "aseguradoraId")
        DGV.Columns("AseguradoraId").Visible = False
        DGV.Columns.Add("MedicoPreferidoId", "medicoPreferidoId")
        DGV.Columns("MedicoPreferidoId").Visible = False


        DGV.Columns.Add("PrimeraVez", "PrimeraVez")
        DGV.Columns("PrimeraVez").Visible = False
        DGV.Columns.Add("TutorId", "TutorId")
        DGV.Columns("TutorId").Visible = False

        ' Adds 20 pixels to the column total and then 62 more for the form frame. The height fills
        ' the parent form's client area minus 4, so ParentForm must not be Nothing here. The
        ' minimum size keeps this width and a height of 650, and anchoInicial records the starting
        ' width.
        ancho += (10 * 2)
        Me.Width = ancho + 62
        Me.Height = Me.ParentForm.ClientRectangle.Size.Height - 4
        Me.MinimumSize = New Size(Me.Width, 650)
        anchoInicial = Me.Width

    End Sub

    Public Function _BorrarCitaBaseDatos(ByVal fila As DataGridViewRow) As Boolean

        Dim esOK As Boolean
        esOK = False

        If IsNumeric(fila.Cells("idcita").Value) AndAlso CInt(fila.Cells("idcita").Value) > 0 Then
            Dim consulta As String
            Dim parametros As Dictionary(Of String, Object)

            consulta = ""
            parametros = Nothing

            consulta = "DELETE * FROM Agenda_Citacion WHERE IDcita=@IDcita"
            parametros = New Dictionary(Of String, Object)
            parametros.Add("@IDcita", CInt(fila.Cells("idcita").Value))

            If claseBD.EjecutarComando(ccLanteVia, consulta, parametros, False) > 0 Then
                ' A patient text of exactly two single quotes is treated as "no patient", and no
                ' removal record is saved for it.
                If CStr(fila.Cells("paciente").Value) <> "''" Then
                    Dim mClaseAgenda As ClaseAgenda
                    Dim unaCita As Collection
                    mClaseAgenda = New ClaseAgenda
                    unaCita = New Collection
                    ' Builds a Collection keyed "1" to "9": the selected date, id, hour, the
                    ' agenda holder's short name, patient, phone, mobile, reason, and the "- BAJA"
                    ' marker for a removed appointment.
                    unaCita.Add(_vFechaSel.ToShortDateString, "1")
                    unaCita.Add(fila.Cells("idcita").Value, "2")
                    unaCita.Add(fila.Cells("hora").Value, "3")
                    unaCita.Add(titularAgendaNombreCorto, "4")
                    unaCita.Add(fila.Cells("paciente").Value, "5")
                    unaCita.Add(fila.Cells("telefono").Value, "6")
                    unaCita.Add(fila.Cells("movil").Value, "7")
                    unaCita.Add(fila.Cells("motivoC").Value, "8")
                    unaCita.Add("- BAJA", "9")
                    mClaseAgenda.SalvarCitaTXT(unaCita)
                End If
                esOK = True
            End If
        End If

        Return esOK

    End Function

    ''' <summary>
    ''' Blocks editing in three cases. The whole row is locked when fila is above zero. paciente is
    ''' locked once a patient id (cp) is linked. The other data columns are locked when the row has
    ''' no appointment id. For example, a row with an empty idcita and cp allows typing a patient
    ''' but cancels an edit of motivoC. DGV.CurrentRow is used because editing starts on the current
    ''' cell.
    ''' </summary>
    Private Sub DGV_CellBeginEdit(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs) Handles DGV.CellBeginEdit

        Dim nombreColumna As String = ""
        Dim idCita As Integer = 0
        Dim cp As Integer = 0

        If IsNumeric(DGV.CurrentRow.Cells("fila").Value) AndAlso CInt(DGV.CurrentRow.Cells("fila").Value) > 0 Then
            e.Cancel = True
            Exit Sub
        End If

        If IsNumeric(DGV.CurrentRow.Cells("idcita").Value) Then
            idCita = CInt(DGV.CurrentRow.Cells("idcita").Value)
        End If
        If IsNumeric(DGV.CurrentRow.Cells("cp").Value) Then
            cp = CInt(DGV.CurrentRow.Cells("cp").Value)
        End If

        ' Columns are matched by Name, not by index, so the optional NotasCita column does not
        ' shift these checks.
        nombreColumna = CType(sender, DataGridView).Columns(e.ColumnIndex).Name.ToString()

        Select Case nombreColumna
            Case "paciente"
                If cp > 0 Then
                    e.Cancel = True
                End If
            Case "motivoC", "telefono", "movil", "estadoModoCitacion", "notaCorta"
                If idCita = 0 Then
                    e.Cancel = True
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Wired to CellClick despite its name, so it runs for every cell click, not only clicks on
    ''' content. Header clicks (RowIndex -1) are ignored. Each click refreshes the patient label and
    ''' buttons. The appointment is cancelled through MenAnularCita_Click only when the clicked
    ''' column is borrar, its cell has a non-empty Tag, and idcita is a positive number.
    ''' </summary>
    Private Sub DGV_CellContentClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DGV.CellClick

        If e.RowIndex >= 0 Then
            With DGV
                MostrarDatosPaciente()
                Dim nombreColumna As String = .Columns(e.ColumnIndex).Name
                If nombreColumna = "borrar" AndAlso Not String.IsNullOrEmpty(CStr(.CurrentCell.Tag)) AndAlso .CurrentRow.Cells("idcita").Value IsNot Nothing AndAlso IsNumeric(.CurrentRow.Cells("idcita").Value) AndAlso CInt(.CurrentRow.Cells("idcita").Value) > 0 Then
                    MenAnularCita_Click(sender, e)
                End If
            End With
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds LabPaciente and the enabled state of the action buttons from the current row.
    ''' Non-empty phone and mobile values are appended with single spaces, so a patient "X" with
    ''' phone "600" and no mobile shows as "X 600". A patient text that contains two single quotes
    ''' is treated as no patient.
    ''' </summary>
    Private Sub MostrarDatosPaciente()

        LabPaciente.Text = ""

        If Trim(CStr(DGV.CurrentRow.Cells("paciente").Value)) <> "" And InStr(CStr(DGV.CurrentRow.Cells("paciente").Value), "''") = 0 Then
            LabPaciente.Text = CStr(DGV.CurrentRow.Cells("paciente").Value)
            If CStr(DGV.CurrentRow.Cells("telefono").Value) <> "" Then
                LabPaciente.Text &= " " & CStr(DGV.CurrentRow.Cells("telefono").Value)
            End If
            If CStr(DGV.CurrentRow.Cells("movil").Value) <> "" Then
                LabPaciente.Text &= " " & CStr(DGV.CurrentRow.Cells("movil").Value)
            End If

            ' A numeric estadoFinal is what enables the patient actions. A row with a patient name
            ' but no numeric state gets every button disabled.
            If IsNumeric(DGV.CurrentRow.Cells("estadoFinal").Value) Then
                BtnProximoPaciente.Enabled = True
                ToolTip1.SetToolTip(BtnProximoPaciente, "Poner como próximo paciente: " & LabPaciente.Text)
                BtnPaciente.Enabled = True
                BtnBuscarPaciente.Enabled = True
                ' The invoice button is enabled only when id_documento is present, numeric and
                ' above zero. Any other value disables it.
                If Not String.IsNullOrEmpty(CStr(DGV.CurrentRow.Cells("id_documento").Value)) Then
                    If IsNumeric(DGV.CurrentRow.Cells("id_documento").Value) Then
                        If CInt(DGV.CurrentRow.Cells("id_documento").Value) > 0 Then
                            ButtonImprimirFactura.Enabled = True
                        Else
                            ButtonImprimirFactura.Enabled = False
                        End If
                    Else
                        ButtonImprimirFactura.Enabled = False
                    End If
                Else
                    ButtonImprimirFactura.Enabled = False
                End If
                ButtonDetalleCita.Enabled = True
            Else
                BtnProximoPaciente.Enabled = False
                ToolTip1.SetToolTip(BtnProximoPaciente, "")
                BtnPaciente.Enabled = False
                ButtonImprimirFactura.Enabled = False
                BtnBuscarPaciente.Enabled = False
                ButtonDetalleCita.Enabled = False
            End If
        Else
            BtnProximoPaciente.Enabled = False
            BtnPaciente.Enabled = False
            ButtonImprimirFactura.Enabled = False
            ' For rows without a patient, searching for a patient and opening the detail remain
            ' available, except on note rows.
            If CStr(DGV.CurrentRow.Cells("estadoFinal").Value) = "NOTA" Then
                BtnBuscarPaciente.Enabled = False
                ButtonDetalleCita.Enabled = False
            Else
                BtnBuscarPaciente.Enabled = True
                ButtonDetalleCita.Enabled = True
            End If
        End If

        ' Forces BtnPaciente to repaint after its Enabled state may have changed.
        BtnPaciente.Invalidate()

    End Sub

    ''' <summary>
    ''' Dispatches a double-click by column name. Time, notes, colour and reason open the
    ''' appointment detail. The patient and phone columns open the patient record when cp is above
    ''' zero. The state column opens a picker. The note check tests for DBNull first because CStr of
    ''' DBNull throws.
    ''' </summary>
    Private Sub DGV_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DGV.CellDoubleClick

        If e.RowIndex <> -1 Then
            Dim rejilla As DataGridView = CType(sender, DataGridView)
            Dim idCita As Integer = 0
            Dim esNota As Boolean = False

            If Not IsDBNull(rejilla.CurrentRow.Cells("estadoFinal").Value) AndAlso CStr(rejilla.CurrentRow.Cells("estadoFinal").Value) = "NOTA" Then
                esNota = True
            End If

            Select Case rejilla.Columns(e.ColumnIndex).Name
                Case "hora", "NotasCita", "ColorLedBtn", "motivoC"
                    DetalleCita()

                Case "paciente", "telefono", "movil"
                    If Not esNota AndAlso IsNumeric(rejilla.CurrentRow.Cells("cp").Value) Then
                        Dim cp As Integer = CInt(rejilla.CurrentRow.Cells("cp").Value)
                        If cp > 0 Then
                            AbrirFichaPaciente(cp)
                        End If
                    End If

                Case "estadoModoCitacion"
                    ' Note rows cannot change state. The wait cursor covers the picker's loading
                    ' and the database update.
                    If Not esNota Then
                        Me.Cursor = Cursors.WaitCursor
                        If Not IsNothing(rejilla.CurrentRow.Cells("idcita").Value) And IsNumeric(rejilla.CurrentRow.Cells("idcita").Value) Then
                            idCita = CInt(rejilla.CurrentRow.Cells("idcita").Value)
                        End If
                        If idCita > 0 Then
                            Dim seleccionador As New FormSeleccionador
                            seleccionador.queQuiero = "ESTADOSCITA"
                            seleccionador.campoId = "Id"
                            seleccionador.campo = "Leyenda"
                            seleccionador.ShowDialog()
                            ' The grid cell changes only after the user picks an id above zero and
                            ' ActualizarEstadoCitacion reports a result above zero. The cell then
                            ' shows the state text, and its Tag holds the id. CByte limits state
                            ' ids to 0–255; a larger id raises an overflow error.
                            If seleccionador.seleccionadoId > 0 AndAlso cAgenda.ActualizarEstadoCitacion(idCita, CByte(seleccionador.seleccionadoId)) > 0 Then
                                DGV.CurrentCell.Value = seleccionador.seleccionado
                                DGV.CurrentCell.Tag = seleccionador.seleccionadoId
                            End If
                            seleccionador.Dispose()
                        End If
                        Me.Cursor = Cursors.Default
                    End If
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Opens FormCita modally for the current row, but not for note rows. The form's EntidadCita is
    ''' filled from the hidden columns, the selected date and the row's hour. A non-numeric idcita
    ''' or cp is passed as 0. CInt turns an empty AseguradoraId or MedicoPreferidoId cell into 0.
    ''' </summary>
    Private Sub DetalleCita()

        With DGV
            If CStr(.CurrentRow.Cells("estadoFinal").Value) <> "NOTA" Then
                Dim idCita As Integer = 0
                If IsNumeric(.CurrentRow.Cells("idcita").Value) Then
                    idCita = CInt(.CurrentRow.Cells("idcita").Value)
                End If

                Dim formularioCita As New FormCita
                formularioCita.EntidadCita.Id = idCita
                If IsNumeric(.CurrentRow.Cells("cp").Value) Then
                    formularioCita.EntidadCita.Cp = CInt(.CurrentRow.Cells("cp").Value)
                Else
                    formularioCita.EntidadCita.Cp = 0
                End If
                formularioCita.titularAgendaNombre = titularAgendaNombreCorto
                formularioCita.EntidadCita.AseguradoraId = CInt(.CurrentRow.Cells("AseguradoraId").Value)
                formularioCita.EntidadCita.MedicoPreferidoId = CInt(.CurrentRow.Cells("MedicoPreferidoId").Value)
                formularioCita.EntidadCita.EsMedico = titularAgendaEsMedico
                formularioCita.EntidadCita.Medico = C_Medico
                formularioCita.EntidadCita.Fecha = _vFechaSel
                formularioCita.EntidadCita.Hora = CStr(.CurrentRow.Cells("hora").Value)
                formularioCita.Intervalo = claseAgenda2017.Intervalo
                formularioCita.ShowDialog()

                ' After a confirmed change, the agenda is reloaded and the same row index is
                ' selected and scrolled to the top. The index is read before RecargarAgenda and
                ' reused after it, so the reload must leave at least that many rows.
                If formularioCita.SeleccionOK Then
                    Dim filaActual As Integer = .CurrentRow.Index
                    RecargarAgenda()
                    .Rows(filaActual).Selected = True
                    .CurrentCell = .Rows(filaActual).Cells(0)
                    .FirstDisplayedScrollingRowIndex = filaActual
                End If
                formularioCita.Dispose()
            End If
        End With

    End Sub

End Class
