' Handles the agenda grid's per-row actions and the day-level observations and lock state. It
' covers changing an appointment's LED colour, turning an appointment into a note, and inserting a
' new appointment or note from the current row. Each row action reads DGV.CurrentRow, persists
' through a ClaseAgenda object (the form's cAgenda field or a fresh local instance), and on
' success writes the same state back into the row's cells and tags, so the grid matches the
' database without a reload. Rows whose estadoFinal is "NOTA" are notes and are kept out of colour
' changes and note conversion. PreparaInterfaz rebuilds buttons, grid and observations panel from
' cAgenda.AgendaDiaBloqueada and AgendaObservaciones, and ObservacionesHayCambios tracks unsaved
' edits to the observations text.
Imports System.Data.SqlClient

Partial Public Class FormAgenda
    Inherits System.Windows.Forms.Form

#Region "VAriables Propiedades"


    '--------------------------------------------------------
    '2020-10-24

#End Region

    ''' <summary>
    ''' Persists a colour code and shows the matching LED image: codes 1 to 8 each map to one image,
    ''' and any other code falls to Case Else. For example, color 5 is saved, stored in the Tag as
    ''' 5, read back with CInt and shown as the orange LED.
    ''' </summary>
    Private Sub cambiarColorLed(ByVal color As Byte)
        'presumiendo que no tiene más que un color Led asignado

        Dim cita As Integer = 0
        Dim bloqueada As Boolean = False

        ' A missing or non-numeric id leaves cita at 0, which blocks the update, so rows without a
        ' saved appointment are never sent to the database.
        If IsNumeric(DGV.CurrentRow.Cells("idcita").Value) Then
            cita = DGV.CurrentRow.Cells("idcita").Value
        End If

        ' CStr of an empty cell gives an empty string, so empty rows are not treated as notes;
        ' only rows marked "NOTA" are locked against colour changes.
        If CStr(DGV.CurrentRow.Cells("estadoFinal").Value) = "NOTA" Then
            bloqueada = True
        End If
        If cita > 0 And Not bloqueada Then


            ' A positive result counts as success and updates the cell. A result of 0 means the
            ' grid no longer matches the database, and the whole agenda is reloaded. Negative
            ' results leave the grid as it is.
            Dim v As Integer = cAgenda.ActualizarColorLed(cita, color)
            If v > 0 Then
                DGV.CurrentRow.Cells("ColorLedBtn").Tag = color
                '// actualizar dataGrid
                Select Case CInt(DGV.CurrentRow.Cells("ColorLedBtn").Tag)
                    Case 1 : DGV.CurrentRow.Cells("ColorLedBtn").Value = My.Resources.Led16amarillo
                    Case 2 : DGV.CurrentRow.Cells("ColorLedBtn").Value = My.Resources.Led16azul
                    Case 3 : DGV.CurrentRow.Cells("ColorLedBtn").Value = My.Resources.Led16azulFuerte
                    Case 4 : DGV.CurrentRow.Cells("ColorLedBtn").Value = My.Resources.Led16gris
                    Case 5 : DGV.CurrentRow.Cells("ColorLedBtn").Value = My.Resources.Led16naranja
                    Case 6 : DGV.CurrentRow.Cells("ColorLedBtn").Value = My.Resources.Led16rojo
                    Case 7 : DGV.CurrentRow.Cells("ColorLedBtn").Value = My.Resources.Led16verde
                    Case 8 : DGV.CurrentRow.Cells("ColorLedBtn").Value = My.Resources.Led16violeta
                    ' Code 0 and any value outside 1 to 8 land here, so a regular appointment
                    ' shows the pink LED for them.
                    Case Else
                        '// si es nota se deja transparente
                        '// lo mismo que por defecto 0
                        If CStr(DGV.CurrentRow.Cells("estadoFinal").Value) = "NOTA" Then
                            DGV.CurrentRow.Cells("ColorLedBtn").Value = My.Resources.transparente16x16
                        Else
                            '// pongo el Rosa.. 
                            DGV.CurrentRow.Cells("ColorLedBtn").Value = My.Resources.Led16rosa
                        End If
                End Select
            ElseIf v = 0 Then
                RecargarAgenda()

            End If
        End If
    End Sub

    ''' <summary>
    ''' Converts the current appointment into a note, both in the database and in the row, without
    ''' reloading the agenda.
    ''' </summary>
    Private Sub MenGuardarComoNota_Click(sender As System.Object, e As System.EventArgs) Handles MenGuardarComoNota.Click
        Dim idCita As Integer = 0
        If IsNumeric(DGV.CurrentRow.Cells("idcita").Value) Then
            idCita = DGV.CurrentRow.Cells("idcita").Value
        End If
        ' fila "0" marks a main row, and any other numeric value marks part of a
        ' multi-appointment, which is rejected before any database call. A non-numeric fila passes
        ' this check.
        If IsNumeric(DGV.CurrentRow.Cells("fila").Value) Then
            If CInt(DGV.CurrentRow.Cells("fila").Value) <> 0 Then
                MessageBox.Show("No es posible convertir en nota una multicita.", "Guardar como nota", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
        End If
        If idCita > 0 And CStr(DGV.CurrentRow.Cells("estadoFinal").Value) <> "NOTA" Then
            ' Declares a new local ClaseAgenda under the same name as the form's cAgenda field, so
            ' this handler uses its own instance and not the shared one.
            Dim cAgenda = New ClaseAgenda
            Dim v As Integer = cAgenda.GuardarCitaComo(idCita, "NOTA")
            If v > 0 Then
                ' These cell values mirror what NuevaCita writes for a freshly inserted note: Tag
                ' "0", transparent images, llego tagged "NOTA" and estadoModoCitacion "0". Rows
                ' then look the same however the note was made.
                DGV.CurrentRow.Cells("estadoFinal").Value = "NOTA"
                '// pongo el ModoCitacion No usar..
                DGV.CurrentRow.Cells("ColorLedBtn").Tag = "0"
                DGV.CurrentRow.Cells("ColorLedBtn").Value = My.Resources.transparente16x16
                DGV.CurrentRow.Cells("llego").Tag = "NOTA"
                DGV.CurrentRow.Cells("llego").Value = My.Resources.transparente16x16
                DGV.CurrentRow.Cells("estadoModoCitacion").Value = "0"
                CalculaOcupacionYcoloreaCeldas("SOLO FILAS SELECCIONADAS")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds EntidadCita from the current row, inserts it and updates the row in place. Returns
    ''' True only when InsertarCita gave a positive id and every row update finished. Validation
    ''' failures and exceptions are shown in message boxes and return False.
    ''' </summary>
    Private Function NuevaCita() As Boolean
        '--------------------------------------------------------------------------
        'Fecha: 13/Agosto/2013
        'Objetivo: Insertar una nueva cita
        '--------------------------------------------------------------------------

        If (Not RegistradoOK AndAlso Not ComprobarLicenciaUso()) Then Return False


        'Si se esta criticando cita y sale alguna cita para el mismo día y la misma hora,
        'no dejamos insertar cita. Para programar dos citas a la misma hora tienen que usar
        'la opcion de hacerla multiCita.

        If ComprobarHoraDisponible(DGV.CurrentRow.Cells("hora").Value.ToString) Then
            ' A True result from the availability check aborts the insert before the patient name
            ' is even validated.
            Return False
        End If

        Dim bolGuardo As Boolean = False

        Try

            '// nuevo elemento
            Dim objAgenda As New ClaseAgenda

            Dim idGenerado As Integer = 0

            '2022-11-27  Se RELAJA ESTA NORMA PARA DEJAR LA NOTA SIEMPRE

            Dim multiCitaPendiente As Boolean = False
            Dim EstadoFinal As String = ""
            '"!= 0"   Y,   "0"
            '"== 0"   y    "NOTA"

            Dim NombrePaciente As String = ""
            '"NOMBRE PAC", CP   O
            '"NOMBRE PACIENTE", CP

            If DGV.CurrentRow.Cells("paciente").Value Is Nothing Then
                MsgBox("No ha especificado paciente o nota.", MsgBoxStyle.Exclamation)
                Return bolGuardo
            End If
            ' The name is trimmed and upper-cased and then written back to the cell, so the grid
            ' shows the same text that is stored.
            NombrePaciente = UCase(Trim(DGV.CurrentRow.Cells("paciente").Value.ToString))
            If NombrePaciente.Length = 0 Then
                MsgBox("No ha especificado paciente o nota.", MsgBoxStyle.Exclamation)
                Return bolGuardo
            End If

            DGV.CurrentRow.Cells("paciente").Value = NombrePaciente

            '// el ID lo busco y genero al final
            objAgenda.EntidadCita.Id = 0
            objAgenda.EntidadCita.Fecha = _vFechaSel
            objAgenda.EntidadCita.Hora = DGV.CurrentRow.Cells("hora").Value.ToString

            '// paciente
            objAgenda.EntidadCita.Nombre = NombrePaciente

            ' The postal code stays 0 when the cell is empty or not numeric.
            objAgenda.EntidadCita.Cp = 0
            If Not DGV.CurrentRow.Cells("cp").Value Is Nothing Then
                If IsNumeric(DGV.CurrentRow.Cells("cp").Value) Then
                    objAgenda.EntidadCita.Cp = CInt(DGV.CurrentRow.Cells("cp").Value)
                End If
            End If
            objAgenda.EntidadCita.Fila = 0
            objAgenda.EntidadCita.Motivo = "" 'texto pequeño
            If Not DGV.CurrentRow.Cells("motivoC").Value Is Nothing Then
                objAgenda.EntidadCita.Motivo = DGV.CurrentRow.Cells("motivoC").Value.ToString
            End If

            objAgenda.EntidadCita.Medico = C_Medico
            objAgenda.EntidadCita.PrimeraVez = 0
            If Not DGV.CurrentRow.Cells("PrimeraVez").Value Is Nothing Then
                objAgenda.EntidadCita.PrimeraVez = CInt(DGV.CurrentRow.Cells("PrimeraVez").Value)
            End If
            'comprobar si es multicita o nota
            If Split(NombrePaciente, ",").Length = 2 Then
                EstadoFinal = "0"
                multiCitaPendiente = True
            Else
                EstadoFinal = "NOTA"
            End If

            objAgenda.EntidadCita.EstadoFinal = EstadoFinal

            objAgenda.EntidadCita.Telefono = ""
            If Not DGV.CurrentRow.Cells("telefono").Value Is Nothing Then
                objAgenda.EntidadCita.Telefono = DGV.CurrentRow.Cells("telefono").Value.ToString
            End If
            objAgenda.EntidadCita.Movil = ""
            If Not (DGV.CurrentRow.Cells("movil").Value Is Nothing) Then
                objAgenda.EntidadCita.Movil = DGV.CurrentRow.Cells("movil").Value.ToString
            End If
            objAgenda.EntidadCita.IdDocumento = 0
            If Not (DGV.CurrentRow.Cells("id_documento").Value Is Nothing) Then
                objAgenda.EntidadCita.IdDocumento = CInt(DGV.CurrentRow.Cells("id_documento").Value)
            End If
            objAgenda.EntidadCita.ColorLed = 0
            If Not (DGV.CurrentRow.Cells("ColorLedBtn").Tag Is Nothing) Then
                objAgenda.EntidadCita.ColorLed = CInt(DGV.CurrentRow.Cells("ColorLedBtn").Tag)
            End If
            objAgenda.EntidadCita.TipoConsulta = ""

            If Not (DGV.CurrentRow.Cells("tipoConsulta").Value Is Nothing) Then
                objAgenda.EntidadCita.TipoConsulta = CStr(DGV.CurrentRow.Cells("tipoConsulta").Value)
            End If

            objAgenda.EntidadCita.Notas = ""

            If Not (DGV.CurrentRow.Cells("notas").Value Is Nothing) Then
                objAgenda.EntidadCita.Notas = CStr(DGV.CurrentRow.Cells("notas").Value)
            End If
            objAgenda.EntidadCita.Final = 0
            ' Defaults to 1 when the cell is empty; otherwise the cell's value is converted with
            ' CInt.
            objAgenda.EntidadCita.EstadoModoCitacion = 1
            If Not (DGV.CurrentRow.Cells("estadoModoCitacion").Value Is Nothing) Then
                objAgenda.EntidadCita.EstadoModoCitacion = CInt(DGV.CurrentRow.Cells("estadoModoCitacion").Value)
            End If
            objAgenda.EntidadCita.IdUsuarioCita = UsuarioApp.Id
            objAgenda.EntidadCita.IdUsuarioConfirma = 0
            objAgenda.EntidadCita.IdUsuarioUltimo = UsuarioApp.Id
            objAgenda.EntidadCita.NotaCorta = ""
            ' notaCorta is read only when crearColumnaNotasCortas is set; otherwise it stays
            ' empty.
            If crearColumnaNotasCortas Then
                If Not (DGV.CurrentRow.Cells("notaCorta").Value Is Nothing) Then
                    objAgenda.EntidadCita.NotaCorta = CStr(DGV.CurrentRow.Cells("notaCorta").Value)
                End If
            End If
            objAgenda.EntidadCita.AseguradoraId = 0
            If Not (DGV.CurrentRow.Cells("AseguradoraId").Value Is Nothing) Then
                objAgenda.EntidadCita.AseguradoraId = CInt(DGV.CurrentRow.Cells("AseguradoraId").Value)
            End If

            'revisar si el paciente tiene asignado un médico favorito y comprobar que es el mismo médico que el de la agenda
            objAgenda.EntidadCita.MedicoPreferidoId = 0
            ' A mismatch with the agenda's doctor only informs the user: the insert goes on, and
            ' the preferred id is stored whatever it is, 0 included.
            If Not (DGV.CurrentRow.Cells("MedicoPreferidoId").Value Is Nothing) Then
                Dim medicoPreferidoId As Integer = CInt(DGV.CurrentRow.Cells("MedicoPreferidoId").Value)
                If medicoPreferidoId > 0 Then
                    If titularAgendaEsMedico And Not medicoPreferidoId = C_Medico Then
                        MessageBox.Show("Se informa de que el médico preferido del paciente seleccionado no coincide con el titular de la agenda.", "Comprobando médico preferido", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
                objAgenda.EntidadCita.MedicoPreferidoId = medicoPreferidoId
            End If

            ' Rebuilding the timestamp from short date and short time strings drops anything finer
            ' than the culture's short time pattern, so for example 10:42:37 is stored as 10:42.
            objAgenda.EntidadCita.FechaAlta = CDate(String.Format("{0} {1}", Now.ToShortDateString, Now.ToShortTimeString))
            objAgenda.EntidadCita.FechaModifica = CDate(String.Format("{0} {1}", Now.ToShortDateString, Now.ToShortTimeString))

            objAgenda.EntidadCita.PrimeraVez = 0
            If Not (DGV.CurrentRow.Cells("PrimeraVez").Value Is Nothing) Then
                objAgenda.EntidadCita.PrimeraVez = CInt(DGV.CurrentRow.Cells("PrimeraVez").Value)
            End If

            ' InsertarCita returns the generated id. A value of 0 or less skips every row update,
            ' and the function returns False.
            idGenerado = objAgenda.InsertarCita()

            '// insertar en BBDD
            If idGenerado > 0 Then


                ' Marks the row as saved and arms the delete cell through its "BORRAR" tag.
                DGV.CurrentRow.Cells("estadoFinal").Value = EstadoFinal
                DGV.CurrentRow.Cells("borrar").Tag = "BORRAR"
                DGV.CurrentRow.Cells("borrar").Value = My.Resources.BorrarRojo.ToBitmap()
                '//// en BBDD una cosa y en Grid otra...
                '//// ARREGLO PARCHE COLOR LED
                If multiCitaPendiente Then
                    '// asignar como si llevara el led nuevo o asignado (RESET)
                    DGV.CurrentRow.Cells("llego").Value = ImageList1.Images.Item(0)
                    ' Appointments get a llego Tag of "0" and the pink LED with a ColorLed tag of
                    ' "0", whatever colour code was sent to the database.
                    DGV.CurrentRow.Cells("llego").Tag = "0"
                    '// cambio el color led ROSA
                    '// el color lo dejé asignado con el valor actual
                    DGV.CurrentRow.Cells("ColorLedBtn").Value = My.Resources.Led16rosa
                    DGV.CurrentRow.Cells("ColorLedBtn").Tag = "0"


                    '// registro operacion para TXT
                    '// insertado la cita"+"
                    Dim coleccion = New Collection
                    ' SalvarCitaTXT receives keys "1" to "9" in a fixed order: date, id, first
                    ' hour, agenda owner, name, phones, motive and operation marker. Only
                    ' appointments are logged this way, not notes.
                    coleccion.Add(_vFechaSel.ToShortDateString, "1")
                    coleccion.Add(idGenerado.ToString, "2")
                    coleccion.Add(objAgenda.EntidadCita.Hora, "3") 'PRIMERA HORA
                    coleccion.Add(titularAgendaNombreCorto, "4")
                    coleccion.Add(NombrePaciente, "5")
                    coleccion.Add(objAgenda.EntidadCita.Telefono, "6")
                    coleccion.Add(objAgenda.EntidadCita.Movil, "7")
                    coleccion.Add(objAgenda.EntidadCita.Motivo, "8")
                    coleccion.Add("+ ALTA", "9")
                    objAgenda.SalvarCitaTXT(coleccion)
                Else
                    '// transparente en los demás
                    DGV.CurrentRow.Cells("llego").Value = My.Resources.transparente16x16
                    ' Notes get a "NOTA" tag on llego and transparent images in both status cells.
                    DGV.CurrentRow.Cells("llego").Tag = "NOTA"
                    DGV.CurrentRow.Cells("ColorLedBtn").Value = My.Resources.transparente16x16
                    DGV.CurrentRow.Cells("ColorLedBtn").Tag = "0"
                End If

                ' The id is stored as text. Other handlers read it through IsNumeric, so the
                ' string form works for them.
                DGV.CurrentRow.Cells("idcita").Value = idGenerado.ToString
                ' Setting fila to "0" marks the new row as a main row, so MenGuardarComoNota can
                ' later convert it.
                DGV.CurrentRow.Cells("fila").Value = "0"
                DGV.CurrentRow.Cells("id_documento").Value = "0"
                DGV.CurrentRow.Cells("usuarioCita").Value = UsuarioApp.Iniciales
                DGV.CurrentRow.Cells("usuarioUltimo").Value = UsuarioApp.Iniciales

                ' For appointments the visible cell shows column 1 of the first legend row, while
                ' the Tag keeps the numeric EstadoModoCitacion. Moving BsLeyendasModoCitacion to
                ' position 0 is needed so Current points at that first row.
                If CStr(DGV.CurrentRow.Cells("estadoFinal").Value) <> "NOTA" Then
                    BsLeyendasModoCitacion.Position = 0
                    DGV.CurrentRow.Cells("estadoModoCitacion").Value = CType(BsLeyendasModoCitacion.Current, DataRowView).Row(1)
                    DGV.CurrentRow.Cells("estadoModoCitacion").Tag = objAgenda.EntidadCita.EstadoModoCitacion
                End If
                CalculaOcupacionYcoloreaCeldas("SOLO FILAS SELECCIONADAS")

                MostrarDatosPaciente() ' para el cp nuevo te lo ve

                bolGuardo = True '**** LO PONGO A TRUE

            End If
            objAgenda = Nothing

        Catch ex As Exception
            MsgBox(ex.Message)

        End Try
        Return bolGuardo
    End Function

    ''' <summary>
    ''' Re-runs PreparaInterfaz only when BloqueaDesbloqueaAgenda reports True, so the controls
    ''' always follow the lock state stored in cAgenda.
    ''' </summary>
    Private Sub ButtonBloquear_Click(sender As Object, e As EventArgs) Handles ButtonBloquear.Click
        If cAgenda.BloqueaDesbloqueaAgenda Then
            PreparaInterfaz()
        End If
    End Sub

    ''' <summary>
    ''' Toggles the observations panel. When it is shown, it is sized to overlay the grid exactly.
    ''' </summary>
    Private Sub ButtonObservaciones_Click(sender As Object, e As EventArgs) Handles ButtonObservaciones.Click
        If PanelObservaciones.Visible Then
            PanelObservaciones.Visible = False
        Else
            PanelObservaciones.Left = DGV.Left
            PanelObservaciones.Top = DGV.Top

            PanelObservaciones.Width = DGV.Width
            PanelObservaciones.Height = DGV.Height


            PanelObservaciones.Visible = True

        End If

    End Sub

    ''' <summary>
    ''' If there are unsaved edits and the user answers Yes, the text is saved and the handler
    ''' exits; GrabarObservaciones hides the panel only if the save works. On No, the stored text is
    ''' restored.
    ''' </summary>
    Private Sub ButtonCancelarObservaciones_Click(sender As Object, e As EventArgs) Handles ButtonCancelarObservaciones.Click
        If ObservacionesHayCambios Then
            If MsgBox("Hay cambios en la observaciones generales." + vbCrLf + "¿Desea guardar los cambios?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                GrabarObservaciones()
                Exit Sub
            Else
                TextBoxObservaciones.Text = cAgenda.AgendaObservaciones
            End If
        End If
        PanelObservaciones.Visible = False
        ' Reset after restoring the text, because assigning TextBoxObservaciones.Text fires
        ' TextChanged and sets the flag again.
        ObservacionesHayCambios = False

    End Sub

    Private Sub ButtonGrabarObservaciones_Click(sender As Object, e As EventArgs) Handles ButtonGrabarObservaciones.Click
        GrabarObservaciones()
    End Sub

    ''' <summary>
    ''' Copies the text into cAgenda before saving. The panel is hidden and the flag cleared only on
    ''' success; on failure the panel stays open with the edits.
    ''' </summary>
    Private Sub GrabarObservaciones()
        cAgenda.AgendaObservaciones = TextBoxObservaciones.Text
        If cAgenda.GrabarObservaciones Then
            PanelObservaciones.Visible = False
            ObservacionesHayCambios = False
            ' Repaints the button so its indicator dot reflects the newly saved observations.
            ButtonObservaciones.Invalidate()

        End If
    End Sub

    ''' <summary>
    ''' Draws an 8x8 dot in the button's top-left corner: red when there are no observations, green
    ''' when there are. It depends on the Invalidate calls after each change.
    ''' </summary>
    Private Sub ButtonObservaciones_Paint(sender As Object, e As PaintEventArgs) Handles ButtonObservaciones.Paint
        If String.IsNullOrEmpty(cAgenda.AgendaObservaciones) Then
            e.Graphics.FillEllipse(Brushes.Red, 0, 0, 8, 8)
            e.Graphics.DrawEllipse(Pens.DarkRed, 0, 0, 8, 8)
        Else
            e.Graphics.FillEllipse(Brushes.Lime, 0, 0, 8, 8)
            e.Graphics.DrawEllipse(Pens.Green, 0, 0, 8, 8)
        End If


    End Sub

    ''' <summary>
    ''' Any text change marks the observations dirty, including changes made in code, which is why
    ''' callers reset the flag after setting the text.
    ''' </summary>
    Private Sub TextBoxObservaciones_TextChanged(sender As Object, e As EventArgs) Handles TextBoxObservaciones.TextChanged
        ObservacionesHayCambios = True
    End Sub


    ''' <summary>
    ''' Rebuilds the interface for the current day. When observations exist, they are shown over the
    ''' grid unless CheckBoxMostrarObservaciones is checked. When the day is locked, most actions
    ''' and the grid are disabled and the panel is forced visible.
    ''' </summary>
    Private Sub PreparaInterfaz()
        If Not String.IsNullOrEmpty(cAgenda.AgendaObservaciones) Then

            TextBoxObservaciones.Text = cAgenda.AgendaObservaciones
            If Not CheckBoxMostrarObservaciones.Checked Then
                PanelObservaciones.Left = DGV.Left
                PanelObservaciones.Top = DGV.Top

                PanelObservaciones.Width = DGV.Width
                PanelObservaciones.Height = DGV.Height


                PanelObservaciones.Visible = True
                PanelObservaciones.BringToFront()
            End If

        Else
            TextBoxObservaciones.Text = String.Empty
            PanelObservaciones.Visible = False
        End If

        ' While locked, the panel is shown over the grid whether or not there are observations or
        ' the checkbox is checked.
        If cAgenda.AgendaDiaBloqueada Then
            BtnBuscarPaciente.Enabled = False
            BtnPaciente.Enabled = False
            BtnVerPP.Enabled = False
            BtnProximoPaciente.Enabled = False

            ButtonImprimirFactura.Enabled = False
            ButtonPermutarModoAgenda.Enabled = False
            BtnImprimir.Enabled = False
            ButtonDetalleCita.Enabled = False

            DGV.Enabled = False

            ' The open padlock shows while the day is locked, because the button's next action is
            ' to unlock; the tooltip matches that.
            ButtonBloquear.Image = ImageList1.Images("candadoAbierto.png")
            ToolTip1.SetToolTip(ButtonBloquear, "Desbloquea")

            LabelEstadoAgenda.Visible = True
            PanelObservaciones.Left = DGV.Left
            PanelObservaciones.Top = DGV.Top

            PanelObservaciones.Width = DGV.Width
            PanelObservaciones.Height = DGV.Height


            PanelObservaciones.Visible = True
            PanelObservaciones.BringToFront()

            LabPaciente.Text = "A G E N D A  B L O Q U E A D A"

        Else
            BtnBuscarPaciente.Enabled = True
            BtnPaciente.Enabled = True
            BtnVerPP.Enabled = True
            BtnProximoPaciente.Enabled = True

            ButtonImprimirFactura.Enabled = True
            ButtonPermutarModoAgenda.Enabled = True
            BtnImprimir.Enabled = True
            ButtonDetalleCita.Enabled = True

            DGV.Enabled = True

            ButtonBloquear.Image = ImageList1.Images("candadoCerrado.png")
            ToolTip1.SetToolTip(ButtonBloquear, "Bloquea esta agenda este día")

            LabelEstadoAgenda.Visible = False
            LabPaciente.Text = ""

        End If

        ' Assumes the grid has at least one row; with no rows, Rows(0) throws.
        DGV.Rows(0).Selected = False
        ButtonObservaciones.Invalidate()
        ' Cleared last, because the text assignments above fire TextChanged.
        ObservacionesHayCambios = False

    End Sub


#Region "Presupuestar y facturar"

    ''' <summary>
    ''' Needs the billing application to be present. IniciarProcesoPresupuesto is called first with
    ''' the patient's cp and an empty name, and only if that returns a positive id is it called
    ''' again with that id and the patient name. The second result is discarded.
    ''' </summary>
    Private Sub PresupuestarToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PresupuestarToolStripMenuItem.Click
        If Not creaGestionPresente Then
            MsgBox(String.Format("No hay conexión con {0}.", nombreAppFacturacion) + vbCrLf + String.Format("Debe tener instalada la aplicación {0} para poder facturar o presupuestar.", nombreAppFacturacion), MsgBoxStyle.Information, "Atención")
            Exit Sub
        End If
        Dim idProceso As Integer = IniciarProcesoPresupuesto(CInt(DGV.CurrentRow.Cells("cp").Value), "")
        If idProceso > 0 Then
            IniciarProcesoPresupuesto(idProceso, CStr(DGV.CurrentRow.Cells("paciente").Value))
        End If
    End Sub


#End Region

    ''' <summary>
    ''' Opens the patient record when cp holds a positive number. Otherwise it opens patient
    ''' selection for main rows that are not notes. An empty row qualifies, since CInt of an empty
    ''' cell gives 0 and an empty estadoFinal differs from "NOTA".
    ''' </summary>
    Private Sub BtnBuscarPaciente_Click(sender As Object, e As EventArgs) Handles BtnBuscarPaciente.Click
        With DGV
            If Not (.CurrentRow.Cells("cp").Value Is Nothing) AndAlso IsNumeric(.CurrentRow.Cells("cp").Value) AndAlso CInt(.CurrentRow.Cells("cp").Value) > 0 Then
                AbrirFichaPaciente(CInt(.CurrentRow.Cells("cp").Value))
            ElseIf CType(.CurrentRow.Cells("estadoFinal").Value, String) <> "NOTA" AndAlso CInt(.CurrentRow.Cells("fila").Value) <= 0 Then
                AbrirSeleccionDePaciente()
            End If
        End With
    End Sub

End Class
