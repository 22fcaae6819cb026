' Handles the appointment grid DGV of the agenda form. A right-button press selects and sets up
' one of several context menus, and the handlers below delete or copy appointments. The menu
' depends on the current cell's column, on how many rows are selected, and on the row's idcita,
' estadoFinal, paciente, hora and fila cells. EsPosibleMultiSeleccion checks a multi-row selection
' and returns its hours for the multi-booking menu. The fila cell links rows: 0 marks a single-row
' root appointment, -1 a multi-slot parent, and a positive value the idcita of the parent that a
' secondary slot belongs to. Copying fills the shared ppAgenda buffer, and a non-empty
' ppAgenda.Paciente is what enables the paste items.
Imports System.ComponentModel
Imports GesMedXP
Imports System.Runtime.InteropServices
Imports GesFacProMini
Imports GesMedXP.ColorDialog
Partial Public Class FormAgenda
    Inherits System.Windows.Forms.Form

#Region "Cosas Generadas por Visual Studio y C#"


    ''' <summary>
    ''' Chooses the context menu before the grid shows it. Each path that suits the clicked row
    ''' assigns a menu and exits. Any other path leaves ContextMenuStrip as Nothing, so no menu
    ''' appears.
    ''' </summary>
    Private Sub DGV_MouseDown(sender As Object, e As MouseEventArgs) Handles DGV.MouseDown
        Dim grid As DataGridView = Nothing
        Dim idcita As Integer = 0

        grid = CType(sender, DataGridView)
        ' Cleared on every press, including left clicks, so a menu from an earlier right click
        ' never carries over to a row it was not set up for.
        grid.ContextMenuStrip = Nothing

        If e.Button = MouseButtons.Right Then
            ' A cell being edited gets a beep and no menu, so the menus never act on a value that
            ' has not been committed.
            If grid.IsCurrentCellInEditMode Then
                Beep()
                Exit Sub
            End If

            ' idcita stays 0 unless the cell holds a number. The LED and arrival cases below use
            ' it to require a saved appointment.
            If IsNumeric(grid.CurrentRow.Cells("idcita").Value) Then
                idcita = grid.CurrentRow.Cells("idcita").Value
            End If

            'Boton del menú contextual colorLed
            Const DgvColumnaColorLed As String = "ColorLedBtn"
            Const DgvColumnaLlega As String = "llego"

            ' The case comes from the name of the current cell's column, not from the mouse
            ' coordinates in e.
            Select Case grid.Columns(grid.CurrentCell.ColumnIndex).Name
                Case DgvColumnaColorLed
                    ' The LED menu needs exactly one selected row with a saved, non-note
                    ' appointment. Otherwise the Select ends with no menu.
                    If grid.SelectedRows.Count = 1 AndAlso (idcita > 0 And CStr(grid.CurrentRow.Cells("estadoFinal").Value) <> "NOTA") Then
                        grid.ContextMenuStrip = ContextMenuLed

                        Exit Sub
                    End If

                Case DgvColumnaLlega
                    ' Same rule as the LED column: the arrival menu is offered only for one saved
                    ' appointment that is not a note.
                    If grid.SelectedRows.Count = 1 AndAlso (idcita > 0 And CStr(grid.CurrentRow.Cells("estadoFinal").Value) <> "NOTA") Then
                        grid.ContextMenuStrip = ContextMenuStripLlego
                        Exit Sub
                    End If

                Case Else
                    ' Several selected rows go to the multi-booking menu. A single row falls to
                    ' the Else branch further down.
                    If grid.SelectedRows.Count > 1 Then
                        ' Returns Nothing or an empty string when the selection is refused. In
                        ' that case EsPosibleMultiSeleccion may already have shown a message and
                        ' cleared the selection, and no menu is assigned.
                        Dim txfilas As String = EsPosibleMultiSeleccion()
                        'txfilas=> es la concatenación de horas de filas seleccionadas
                        'que está vacia si no hay nada para la multicita
                        If Not String.IsNullOrEmpty(txfilas) Then
                            ' First and last come from SelectedRows order, which is not guaranteed
                            ' to match grid order. The swap below puts the earlier hour in
                            ' horaDesde.
                            Dim horaDesdeDGV As String = grid.SelectedRows(0).Cells("hora").Value
                            Dim horaHastaDGV As String = grid.SelectedRows(grid.SelectedRows.Count - 1).Cells("hora").Value
                            Dim horaDesde As Date = horaDesdeDGV
                            Dim horaHasta As Date = horaHastaDGV
                            If horaDesde > horaHasta Then
                                Dim y As Date
                                y = horaDesde
                                horaDesde = horaHasta
                                horaHasta = y
                            End If
                            Dim duracion As String = ""
                            'calcular duracion
                            If IsDate(horaDesde) And IsDate(horaHasta) Then
                                ' The duration runs between the start hours of the first and last
                                ' slot. Example: 09:00 to 10:30 gives 90 minutes, so dh = 1 and
                                ' the text is "1 horas 30 minutos". A remainder of 0 leaves "1
                                ' horas ".
                                Dim dura As Integer = DateDiff(DateInterval.Minute, horaDesde, horaHasta)
                                Dim dh As Integer = dura \ 60
                                If dh > 0 Then
                                    duracion = dh & " horas "
                                    dura = dura - dh * 60
                                    If dura > 0 Then duracion = duracion & dura & " minutos"
                                End If
                                ' Reached when the span is under an hour. Example: 09:00 to 09:45
                                ' gives dh = 0 and the text "45 minutos".
                                If duracion = "" Then duracion = dura & " minutos"
                            End If
                            If duracion = "" Then
                                ContextMenuCitarMulti.Items("MenCitarMulti").Text = "Citar de " & FormatDateTime(horaDesde, DateFormat.ShortTime) & " a " & FormatDateTime(horaHasta, DateFormat.ShortTime)
                                ContextMenuCitarMulti.Items("MenBorrarMulti").Text = "Borrar de " & FormatDateTime(horaDesde, DateFormat.ShortTime) & " a " & FormatDateTime(horaHasta, DateFormat.ShortTime)
                                ContextMenuCitarMulti.Items("MenNoCitar").Text = "No citar de " & FormatDateTime(horaDesde, DateFormat.ShortTime) & " a " & FormatDateTime(horaHasta, DateFormat.ShortTime)
                                ContextMenuCitarMulti.Items("MenMarcarComoMulti").Text = "Marcar como ... de " & FormatDateTime(horaDesde, DateFormat.ShortTime) & " a " & FormatDateTime(horaHasta, DateFormat.ShortTime)
                                ContextMenuCitarMulti.Items("MenCitarMulti").Enabled = False
                            Else
                                ContextMenuCitarMulti.Items("MenCitarMulti").Text = "Citar de " & FormatDateTime(horaDesde, DateFormat.ShortTime) & " a " & FormatDateTime(horaHasta, DateFormat.ShortTime) & " -> " & duracion
                                ' The trimmed, space-separated hour list is kept in the item's
                                ' Tag, so the booking item can tell which slots the selection
                                ' covered.
                                ContextMenuCitarMulti.Items("MenCitarMulti").Tag = Trim(txfilas)
                                ContextMenuCitarMulti.Items("MenBorrarMulti").Text = "Borrar de " & FormatDateTime(horaDesde, DateFormat.ShortTime) & " a " & FormatDateTime(horaHasta, DateFormat.ShortTime) & " -> " & duracion
                                ContextMenuCitarMulti.Items("MenNoCitar").Text = "No citar de " & FormatDateTime(horaDesde, DateFormat.ShortTime) & " a " & FormatDateTime(horaHasta, DateFormat.ShortTime) & " -> " & duracion
                                ContextMenuCitarMulti.Items("MenMarcarComoMulti").Text = "Marcar como ... de " & FormatDateTime(horaDesde, DateFormat.ShortTime) & " a " & FormatDateTime(horaHasta, DateFormat.ShortTime) & " -> " & duracion
                                ContextMenuCitarMulti.Items("MenCitarMulti").Enabled = True
                            End If
                            ' All four item texts show the same range and duration before the menu
                            ' is attached.
                            grid.ContextMenuStrip = Me.ContextMenuCitarMulti
                            Exit Sub
                        End If
                        'SI SELECCIONADAS -FILAS
                    Else
                        ' Single-row case. The menu is built from the patient text, the final
                        ' state and the hour of the current row.
                        Dim paciente As String = ""
                        Dim estadofinal As String = ""
                        Dim hora As String = ""

                        Dim filiacionNombreCompleto() As String
                        If Not grid.CurrentRow.Cells("paciente").Value Is Nothing Then paciente = Trim(grid.CurrentRow.Cells("paciente").Value.ToString)
                        If Not grid.CurrentRow.Cells("estadoFinal").Value Is Nothing Then estadofinal = grid.CurrentRow.Cells("estadoFinal").Value.ToString
                        If Not grid.CurrentRow.Cells("hora") Is Nothing Then hora = grid.CurrentRow.Cells("hora").Value.ToString

                        ' Splitting on commas gives exactly 2 parts only when the patient text has
                        ' one comma. The code takes this as surname and name being filled in, and
                        ' several patient items depend on it.
                        filiacionNombreCompleto = paciente.Split(",")

                        '     CITAR OTRA HORA: Si proviene de una cita ultrarrápida con multicitas no se puede.
                        'Si es normal o multicita se puede citar otra hora
                        If Mid(hora, 1, 1) = "U" Then
                            ' Hours that start with "U" cannot be booked at another hour from
                            ' either menu.
                            ContextMenuCitarUno.Items("TsmiCitarOtraHora").Enabled = False
                            ContextMenuYaCitado.Items("CitarOtraHoraToolStripMenuItem").Enabled = False
                        Else
                            ' Both "another hour" items start disabled and are enabled only when
                            ' fila is numeric and equals 0, which is the root appointment.
                            ContextMenuCitarUno.Items("TsmiCitarOtraHora").Enabled = False
                            ContextMenuYaCitado.Items("CitarOtraHoraToolStripMenuItem").Enabled = False

                            '1) citar a otra hora es para la cita raiz.
                            If IsNumeric(grid.CurrentRow.Cells("fila").Value) Then
                                If CInt(grid.CurrentRow.Cells("fila").Value) = 0 Then
                                    ContextMenuCitarUno.Items("TsmiCitarOtraHora").Enabled = True
                                    ContextMenuYaCitado.Items("CitarOtraHoraToolStripMenuItem").Enabled = True  '<--SI para citar otra hora una cita ya citada
                                End If
                            End If
                        End If

                        'se activa DetallesDeCita si la cita no es PARA MULTICITAR
                        ContextMenuYaCitado.Items("DetalleCitaToolStripMenuItem").Enabled = False
                        ' A slot counts as booked when the patient text is non-empty, the row is
                        ' not a NOTA, and the text is not the two-quote marker used for long text
                        ' notes.
                        If Not String.IsNullOrEmpty(paciente) And estadofinal <> "NOTA" And paciente <> "''" Then
                            'SI YA CITADO
                            If grid.IsCurrentCellInEditMode = False Then
                                If paciente <> "" And paciente <> "''" Then
                                    Dim paciId = 0
                                    ' A non-numeric cp is written back as "0", so later reads of
                                    ' the cell see a number.
                                    If Not IsNumeric(grid.CurrentRow.Cells("cp").Value) Then
                                        grid.CurrentRow.Cells("cp").Value = paciId.ToString
                                    Else
                                        paciId = CInt(grid.CurrentRow.Cells("cp").Value)
                                    End If

                                    ' A cp of 0 means no patient record is linked. The item then
                                    ' offers to create one instead of showing the record, and
                                    ' budgeting is disabled.
                                    If paciId = 0 Then
                                        ContextMenuYaCitado.Items("PresupuestarToolStripMenuItem").Enabled = False
                                        ContextMenuYaCitado.Items("VerFiliacionToolStripMenuItem").Text = "Crear Paciente"  'tiene que crear un paciente.
                                        ' Creating a patient is allowed only when the text has the
                                        ' two-part comma form checked above.
                                        If filiacionNombreCompleto.Length = 2 Then
                                            ContextMenuYaCitado.Items("VerFiliacionToolStripMenuItem").Enabled = True
                                        Else
                                            ContextMenuYaCitado.Items("VerFiliacionToolStripMenuItem").Enabled = False 'desactiva ver filiacion, hasta que no tenga apellidos y nombre en la cita
                                        End If
                                    Else
                                        ContextMenuYaCitado.Items("PresupuestarToolStripMenuItem").Enabled = True

                                        ContextMenuYaCitado.Items("VerFiliacionToolStripMenuItem").Text = "Ver Filiación"
                                        ContextMenuYaCitado.Items("VerFiliacionToolStripMenuItem").Enabled = True
                                    End If
                                    ContextMenuYaCitado.Items("DetalleCitaToolStripMenuItem").Enabled = True  'Si se activa el menu detalle de cita.

                                    If e.Button = Windows.Forms.MouseButtons.Right Then
                                        'se hace visible copiar, cortar, pegar
                                        ContextMenuYaCitado.Items("MenCopiarCita").Enabled = True
                                        ContextMenuYaCitado.Items("MenCortarCita").Enabled = True
                                        ' An occupied slot can be copied or cut but not pasted
                                        ' into.
                                        ContextMenuYaCitado.Items("MenPegarCita").Enabled = False
                                    End If

                                    ContextMenuYaCitado.Items("MenAnularCita").Enabled = True

                                Else
                                    'SI NO HAY YA NADA CITADO, EN LA CELDA QUE SE HA 
                                    'PULSADO BTDERECHO, DESACTIVAR LOS ITEMS
                                    'COPIAR,CORTAR YANULAR
                                    'Y ACTIVAR PEGAR SI HAY SOMETIDO (ppAgenda)
                                    ContextMenuYaCitado.Items("VerFiliacionToolStripMenuItem").Enabled = False
                                    ContextMenuYaCitado.Items("MenCopiarCita").Enabled = False
                                    ContextMenuYaCitado.Items("MenCortarCita").Enabled = False
                                    If ppAgenda.Paciente <> "" Then
                                        ContextMenuYaCitado.Items("MenPegarCita").Enabled = True
                                    Else
                                        ContextMenuYaCitado.Items("MenPegarCita").Enabled = False
                                    End If
                                    ContextMenuYaCitado.Items("MenAnularCita").Enabled = False
                                    ContextMenuYaCitado.Items("DetalleCitaToolStripMenuItem").Enabled = False
                                End If
                                ' The booked menu is attached and the handler ends, so the
                                ' empty-slot setup below never runs for booked rows.
                                grid.ContextMenuStrip = Me.ContextMenuYaCitado
                                Exit Sub
                            End If
                        Else
                            '------> CITAR
                            If estadofinal = "NOTA" Then 'si nota rapida rosa
                                ' Pink quick notes: booking, marking, pasting and "no citar" are
                                ' all disabled.
                                ContextMenuCitarUno.Items("MenCitarUno").Enabled = False 'desactiva citar en nota
                                If IsNumeric(grid.CurrentRow.Cells("fila").Value) Then
                                    ' A note in a secondary slot (fila > 0) cannot be deleted on
                                    ' its own. A fila of 0 or a non-numeric fila allows deletion.
                                    If CInt(grid.CurrentRow.Cells("fila").Value) > 0 Then
                                        ContextMenuCitarUno.Items("MenBorrarUno").Enabled = False 'desactiva borrar en una multicita
                                    Else
                                        ContextMenuCitarUno.Items("MenBorrarUno").Enabled = True 'activa borrar si primer nivel
                                    End If
                                Else
                                    ContextMenuCitarUno.Items("MenBorrarUno").Enabled = True 'activo borrar si no documento
                                End If
                                ContextMenuCitarUno.Items("MenMarcarUno").Enabled = False 'desactiva marcar 
                                ContextMenuCitarUno.Items("MenPegarCitaUno").Enabled = False 'desactiva pegar en nota
                                ContextMenuCitarUno.Items("MenNoCitarUno").Enabled = False 'desactiva no citar en nota

                                ' Converting a note into a patient needs the same two-part comma
                                ' form as creating a patient.
                                If filiacionNombreCompleto.Length = 2 Then
                                    ContextMenuCitarUno.Items("ConvertirEnPacienteToolStripMenuItem").Enabled = True
                                Else
                                    ContextMenuCitarUno.Items("ConvertirEnPacienteToolStripMenuItem").Enabled = False
                                End If

                            ElseIf paciente = "''" Then
                                'es una nota de texto largo
                                ContextMenuCitarUno.Items("MenCitarUno").Enabled = False 'desactiva citar en nota de texto largo
                                ContextMenuCitarUno.Items("MenBorrarUno").Enabled = True 'activo borrar
                                ContextMenuCitarUno.Items("MenMarcarUno").Enabled = False 'desactiva marcar 
                                ContextMenuCitarUno.Items("MenPegarCitaUno").Enabled = False 'desactiva pegar en nota
                                ContextMenuCitarUno.Items("MenNoCitarUno").Enabled = False 'desactiva no citar en nota de texto largo
                            Else
                                'SEGUN LA HORA
                                If Mid(hora, 1, 1) = "U" Then
                                    ' The item text follows the slot label. Example: "Citar en U…"
                                    ' for a "U" hour, or "Citar a las 09:30" for a normal one.
                                    ContextMenuCitarUno.Items("MenCitarUno").Text = $"Citar en {hora}"
                                Else
                                    ContextMenuCitarUno.Items("MenCitarUno").Text = $"Citar a las {hora}"
                                End If

                                ContextMenuCitarUno.Items("MenCitarUno").Enabled = True 'activo citar
                                ContextMenuCitarUno.Items("MenBorrarUno").Enabled = False 'desactiva borrar sin nada que borrar
                                ContextMenuCitarUno.Items("MenMarcarUno").Enabled = True 'activa marcar 
                                ' Pasting is offered only while ppAgenda holds a patient, as it
                                ' does after CopiarCita fills it.
                                If ppAgenda.Paciente <> "" Then
                                    ContextMenuCitarUno.Items("MenPegarCitaUno").Enabled = True 'activa pegar en cita
                                Else
                                    ContextMenuCitarUno.Items("MenPegarCitaUno").Enabled = False 'desactiva pegar en cita
                                End If

                                ContextMenuCitarUno.Items("MenNoCitarUno").Enabled = True 'activo no citar en cita
                            End If
                            grid.ContextMenuStrip = Me.ContextMenuCitarUno
                        End If
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Checks a multi-row selection. It returns the selected hours joined by spaces, or Nothing
    ''' when the rows cannot form one multi-booking.
    ''' </summary>
    Private Function EsPosibleMultiSeleccion() As String
        Dim horaDesde As String
        Dim horaHasta As String
        Dim grid As DataGridView = DGV

        horaDesde = grid.SelectedRows(0).Cells("hora").Value
        horaHasta = grid.SelectedRows(grid.SelectedRows.Count - 1).Cells("hora").Value
        '(***) COMPROBACION DE QUE LAS FILAS SELECCIONADAS TIENEN HORAS ASIGNADAS
        'SI NO SE ORDENA POR HORAS EN LA AGENDA DE D.G.V ESTO NO FUNCIONA
        If Not IsDate(horaDesde) Or Not IsDate(horaHasta) Then
            Beep()
            Return Nothing
        Else
            'ESTO PODRIA NO HACER FALTA SI EN LA AGENDA SIEMPRE MOSTRAR LAS CITAS
            'ORDENADAS POR HORA. SOLO PARA SUBRRAYAR :(SI ALGUIEN DESORDENA EL  DGV CON EL RATÓN)
            Dim v1 As Date = horaDesde
            Dim v2 As Date = horaHasta
            If v2 < v1 Then
                Dim aux As Date
                aux = v1
                v1 = v2
                v2 = aux
            End If
        End If

        'LAS FILAS SELECCIONADAS PUEDEN SER DESDE LA PRIMERA  A LA ÚLTIMA
        'vamos pasando las filas seleccionadas y documentando horas en txfilas
        Dim txfilas As String = ""
        ' Every selected row is checked. A rejection shows a message, clears the selection and
        ' removes the grid menu before returning Nothing.
        For Each fila As DataGridViewRow In grid.SelectedRows
            'UNA MULTICITA, O YA CITADA, ES UN PROBLEMA SI SE SELECCIONA PARA MULTICITAR
            If IsNumeric(fila.Cells("idcita").Value) Then
                ' Rows holding a saved appointment are rejected. Notes are accepted even when they
                ' have an idcita.
                If CInt(fila.Cells("idcita").Value) > 0 And CStr(fila.Cells("estadoFinal").Value) <> "NOTA" Then
                    MsgBox("La selección de filas incluye al menos una hora asignada.", vbCritical, "Error en la multiselección")
                    grid.ClearSelection()
                    grid.ContextMenuStrip = Nothing
                    Return Nothing
                End If
            End If
            ' Builds the list in SelectedRows order. Example: three selected slots give "09:00
            ' 09:15 09:30 " with a trailing space, which the caller trims.
            txfilas = txfilas & CStr(fila.Cells("hora").Value) & " "
            If IsNumeric(fila.Cells("fila").Value) Then
                ' A positive fila marks a secondary slot of an existing multi-booking, so the
                ' selection is refused.
                If CInt(fila.Cells("fila").Value) > 0 Then
                    MsgBox("En la selección de filas hay una multicita. No es posible continuar.", vbInformation) : grid.ClearSelection() : grid.ContextMenuStrip = Nothing : Return Nothing
                End If
            End If
        Next

        ' An all-accepted selection always returns at least one hour followed by a space, so the
        ' caller's empty check passes.
        Return txfilas

    End Function

#End Region

#Region "Borrar Cita Simple y Multicita"

    ''' <summary>
    ''' Resets a grid row to the values of an empty slot. It does not touch the database.
    ''' </summary>
    Private Sub _BorrarCitaDBG(Fila As DataGridViewRow)

        ' The row and the paciente and estadoModoCitacion cells are made writable again, so the
        ' freed slot can be edited.
        If Fila.ReadOnly Then Fila.ReadOnly = False

        If Fila.Cells("paciente").ReadOnly = True Then Fila.Cells("paciente").ReadOnly = False
        Fila.Cells("paciente").Value = ""
        Fila.Cells("motivoC").Value = ""
        ' idcita, id_documento, fila and estadoModoCitacion get "0" rather than an empty string,
        ' so the IsNumeric checks elsewhere read the slot as free and as a root row.
        Fila.Cells("idcita").Value = "0"
        Fila.Cells("cp").Value = ""
        Fila.Cells("estadoFinal").Value = ""
        Fila.Cells("telefono").Value = ""
        Fila.Cells("movil").Value = ""
        Fila.Cells("tipoConsulta").Value = ""
        Fila.Cells("notas").Value = ""
        Fila.Cells("id_documento").Value = "0"
        Fila.Cells("fila").Value = "0"
        If Fila.Cells("estadoModoCitacion").ReadOnly = True Then Fila.Cells("estadoModoCitacion").ReadOnly = False
        Fila.Cells("estadoModoCitacion").Value = "0"
        Fila.Cells("usuarioCita").Value = ""
        Fila.Cells("usuarioConfirma").Value = ""
        Fila.Cells("usuarioUltimo").Value = ""
        ' The notes columns are used by name only when their flags are set. Indexing a column the
        ' grid lacks would throw.
        If crearColumnaNotas Then
            Fila.Cells("NotasCita").Value = My.Resources.transparente16x16
            Fila.Cells("NotasCita").ToolTipText = ""
        End If

        If crearColumnaNotasCortas Then
            Fila.Cells("notaCorta").Value = ""
        End If

        'limpiar botones y color led en grid agendas
        Fila.Cells("borrar").Tag = ""
        ' The image cells are reset to the transparent icon and their tags to "0" or empty, which
        ' clears the delete, arrival and LED markers.
        Fila.Cells("borrar").Value = My.Resources.transparente16x16
        Fila.Cells("llego").Value = My.Resources.transparente16x16
        Fila.Cells("llego").Tag = "0"
        Fila.Cells("ColorLedBtn").Value = My.Resources.transparente16x16
        Fila.Cells("ColorLedBtn").Tag = "0"

    End Sub


    ''' <summary>
    ''' Deletes the current appointment or note after confirmation. The branch depends on whether
    ''' the row is a single appointment or the parent of a multi-booking.
    ''' </summary>
    Private Sub MenAnularCita_Click(sender As Object, e As EventArgs) Handles MenAnularCita.Click
        'pregunta si borrar cita en bd y dgv
        Dim strPaciente As String = ""
        Dim strHora As String = ""
        Dim sQue As String = ""

        strPaciente = DGV.CurrentRow.Cells("paciente").Value
        strHora = DGV.CurrentRow.Cells("hora").Value

        If CStr(DGV.CurrentRow.Cells("estadoFinal").Value) <> "NOTA" Then
            sQue = "cita"
        Else
            sQue = "nota"
        End If

        ' The wording switches between "cita" and "nota" from estadoFinal. Answering No leaves
        ' everything unchanged.
        If MsgBox("¿Borrar " & sQue & ": " & strPaciente & " de las " & strHora & "?", vbQuestion + vbYesNo, "Confirmar borrado de " & sQue) = vbNo Then Exit Sub

        'id de cita
        Dim idcita As Integer = 0

        ' Rows without a numeric idcita are refused before the wait cursor is set, so no early
        ' exit leaves it showing.
        If Not IsNumeric(DGV.CurrentRow.Cells("idcita").Value) Then
            MsgBox("No es posible borrar la " & sQue & " de las " & strHora & " ya que su identificador no es válido.", vbInformation)
            Exit Sub
        Else
            idcita = CInt(DGV.CurrentRow.Cells("idcita").Value)
        End If

        Cursor = Cursors.WaitCursor

        ' fila 0 is a single appointment. Only the occupancy and colouring of the selected rows
        ' are recalculated afterwards.
        If CInt(DGV.CurrentRow.Cells("fila").Value) = 0 Then
            'borrar cita padre
            _BorrarCitaBaseDatos(DGV.CurrentRow)

            ' The database call runs first and receives the row itself. The grid clear then
            ' overwrites idcita and the other cells of that row with empty values.
            _BorrarCitaDBG(DGV.CurrentRow)

            CalculaOcupacionYcoloreaCeldas("SOLO FILAS SELECCIONADAS")
        ElseIf CInt(DGV.CurrentRow.Cells("fila").Value) = -1 Then
            'cita padre
            _BorrarCitaBaseDatos(DGV.CurrentRow)

            _BorrarCitaDBG(DGV.CurrentRow)

            'si tuviere horas extra
            Dim ocupacionHoras As New ClaseAgenda

            ' Uses the idcita read before the row was blanked. Secondary rows are cleared in the
            ' grid only when the call returns True, but the agenda is reloaded either way.
            If ocupacionHoras.BorrarHorasSecundariasMulticita(idcita) Then
                'borra las citas secundarias en la DGV
                BorrarCitasSecundariasGrid(idcita)
            End If

            'recarga la agenda
            RecargarAgenda()
        End If
        ' Rows with a positive fila match neither branch, so nothing is deleted and only the
        ' cursor is restored.
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Clears, in the grid only, every row whose fila equals the parent's idcita, which are the
    ''' secondary slots of that multi-booking.
    ''' </summary>
    Private Sub BorrarCitasSecundariasGrid(citaId As Integer)

        For Each cita As DataGridViewRow In DGV.Rows()
            If IsNumeric(cita.Cells("fila").Value) Then
                If CInt(cita.Cells("fila").Value) = citaId Then
                    _BorrarCitaDBG(cita)
                End If
            End If
        Next

    End Sub

#End Region

#Region "Copiar Cita Seleccionada"


    ''' <summary>
    ''' Copies the current appointment into the shared ppAgenda buffer. The paste items in the menus
    ''' read from this buffer.
    ''' </summary>
    Private Sub CopiarCita(sender As Object, e As EventArgs) Handles MenCopiarCita.Click

        ' A cut appointment still waiting to be pasted would be overwritten, so the user must
        ' confirm first.
        If ppAgenda.Accion = "cortar" AndAlso ppAgenda.cp > 0 Then

            If MessageBox.Show("Tiene una cita cortada previamente en el portapapeles pendiente de pegar." & vbCrLf & "¿Desea continuar y vaciar el portapapeles?", "Comprobaciones", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub
        End If

        Dim noPrimeraFila As Boolean = True

        ' Only rows whose fila is numeric and equal to 0 may be copied. Multi-booking parents
        ' (-1), secondary slots and rows without a numeric fila are refused.
        If IsNumeric(DGV.CurrentRow.Cells("fila").Value) Then
            If CInt(DGV.CurrentRow.Cells("fila").Value) = 0 Then noPrimeraFila = False
        End If

        If noPrimeraFila Then

            MessageBox.Show("No se permite la operación copiar cuando se trata de una multicita.", "Comprobaciones", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub

        End If

        ' Patient, reason, contact, visit type, insurer, preferred doctor and first-visit values
        ' are taken from the row. The Accion value "copiar" tells a pending copy apart from a cut.
        ppAgenda.cp = DGV.CurrentRow.Cells("cp").Value
        ' The document, LED colour and citation-mode state are reset to 0 so the pasted copy
        ' starts clean.
        ppAgenda.Id_documento = 0  'no se copia también el documento,sería dejar un duplicado
        ppAgenda.Paciente = DGV.CurrentRow.Cells("paciente").Value
        ppAgenda.MotivoC = DGV.CurrentRow.Cells("motivoC").Value
        ppAgenda.Accion = "copiar"
        ppAgenda.Notas = DGV.CurrentRow.Cells("notas").Value
        ppAgenda.Telefono = DGV.CurrentRow.Cells("telefono").Value
        ppAgenda.Movil = DGV.CurrentRow.Cells("movil").Value
        ' The note marker is kept so a pasted note stays a note. Any other final state becomes
        ' "0".
        ppAgenda.EstadoFinal = If(CStr(DGV.CurrentRow.Cells("estadoFinal").Value) = "NOTA", "NOTA", "0")
        ppAgenda.ColorLed = 0  'no se copia el color del led
        ppAgenda.TipoConsulta = DGV.CurrentRow.Cells("tipoConsulta").Value

        ' The short note is read only when that column exists. Otherwise it is stored as empty.
        If crearColumnaNotasCortas Then ppAgenda.NotaCorta = DGV.CurrentRow.Cells("notaCorta").Value Else ppAgenda.NotaCorta = ""
        ppAgenda.EstadoModoCitacion = 0 'no se copia el estado del modo de citacion de la cita origen al de la copia
        ppAgenda.AseguradoraId = DGV.CurrentRow.Cells("AseguradoraId").Value
        ppAgenda.MedicoPreferidoId = DGV.CurrentRow.Cells("MedicoPreferidoId").Value
        ppAgenda.PrimeraVez = DGV.CurrentRow.Cells("PrimeraVez").Value

    End Sub

#End Region

End Class
