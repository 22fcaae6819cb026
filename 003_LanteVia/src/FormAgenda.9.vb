' Runs the agenda grid (DGV) for the selected day. When the form is shown it may move to another
' day or close. Grid rows can be marked as notes, and extra columns can be shown or hidden. Each
' appointment moves through numbered states, and every change is saved through cAgenda and then
' drawn on the current row's "llego" cell, with the LabHanLLegado counter kept in step. Cobrar
' fills and shows PanelNuevaFactura from the patient's data, switching to the tutor for minors.
' Most handlers act on DGV.CurrentRow and read its state from the "llego" cell's Tag, held as a
' digit string.
Partial Public Class FormAgenda
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The string returned by CambioDia decides what happens next. "FESTIVO" and
    ''' "AGENDA_NO_GENERADA" both simulate a click on BtnDiaMas, "NO_HAY_PLANTILLA" closes the form,
    ''' and any other result leaves the agenda as loaded.
    ''' </summary>
    Private Sub FormAgenda_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Cursor = Cursors.WaitCursor
        Select Case CambioDia()
            Case "FESTIVO"
                BtnDiaMas.PerformClick()
            Case "AGENDA_NO_GENERADA"
                BtnDiaMas.PerformClick()
            Case "NO_HAY_PLANTILLA"
                Me.Close()
        End Select
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Radio buttons 1 to 3 copy their caption into TexMarcarComo, and 4 and 5 copy theirs into
    ''' TexMarcarComoMotivo. None of these handlers test Checked, so each one also runs when its
    ''' button is cleared.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged
        TexMarcarComo.Text = RadioButton1.Text
    End Sub
    Private Sub RadioButton2_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton2.CheckedChanged
        TexMarcarComo.Text = RadioButton2.Text
    End Sub
    Private Sub RadioButton3_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton3.CheckedChanged
        TexMarcarComo.Text = RadioButton3.Text
    End Sub
    Private Sub RadioButton4_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton4.CheckedChanged
        TexMarcarComoMotivo.Text = RadioButton4.Text
    End Sub
    Private Sub RadioButton5_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton5.CheckedChanged
        TexMarcarComoMotivo.Text = RadioButton5.Text
    End Sub
    ''' <summary>
    ''' Writes one note per selected row, using that row's "hora" cell. The Boolean from
    ''' GrabarNuevaNota is not checked, so a row whose note is refused is passed over without any
    ''' message. The selection is cleared and the agenda reloaded only once, after every row has
    ''' been processed.
    ''' </summary>
    Private Sub MarcarComo(como As String, motivo As String)
        With DGV
            Cursor = Cursors.WaitCursor
            For Each Var_Fila As DataGridViewRow In .SelectedRows
                'Grabar nueva nota
                GrabarNuevaNota(Var_Fila.Cells("hora").Value, como, motivo)
            Next Var_Fila
            .ClearSelection()
            RecargarAgenda()
            Cursor = Cursors.Default
        End With
    End Sub
    ''' <summary>
    ''' Returns True only when a new appointment of type "NOTA" has been inserted. The note is built
    ''' for the form's date (_vFechaSel) and doctor (C_Medico), with como as the name and motivo as
    ''' the reason.
    ''' </summary>
    Private Function GrabarNuevaNota(hora As String, como As String, motivo As String) As Boolean
        ' The licence check runs only while RegistradoOK is False. If it fails, nothing is
        ' written.
        If Not RegistradoOK Then
            If Not ComprobarLicenciaUso() Then
                Return False
            End If
        End If

        ' A True result from ComprobarHoraDisponible for this hour stops the insert and returns
        ' False.
        If ComprobarHoraDisponible(hora) Then
            Return False
        End If

        Dim c As New ClaseAgenda
        Dim idcita As Integer
        Dim salida As Boolean = False

        ' Id 0 and the zero or empty values below make a blank record that carries only the date,
        ' hour, name, reason, doctor and users.
        c.EntidadCita.Id = 0
        c.EntidadCita.Fecha = _vFechaSel
        c.EntidadCita.Hora = hora
        c.EntidadCita.Nombre = como
        c.EntidadCita.Cp = 0
        c.EntidadCita.Fila = 0
        c.EntidadCita.Motivo = motivo
        c.EntidadCita.Medico = C_Medico
        c.EntidadCita.PrimeraVez = 0
        ' "NOTA" is the marker that the state menu handlers test so that they leave note rows
        ' untouched.
        c.EntidadCita.EstadoFinal = "NOTA"
        c.EntidadCita.Telefono = ""
        c.EntidadCita.Telefono = ""
        c.EntidadCita.Movil = ""
        c.EntidadCita.IdDocumento = 0
        c.EntidadCita.ColorLed = 0
        c.EntidadCita.TipoConsulta = "" 'Va al motivo
        c.EntidadCita.Notas = ""
        c.EntidadCita.Final = 0
        c.EntidadCita.EstadoModoCitacion = 1
        ' The current user is recorded both as the creator and as the last user to change the
        ' note. No confirming user is set.
        c.EntidadCita.IdUsuarioCita = UsuarioApp.Id
        c.EntidadCita.IdUsuarioConfirma = 0
        c.EntidadCita.IdUsuarioUltimo = UsuarioApp.Id
        c.EntidadCita.NotaCorta = ""

        c.EntidadCita.AseguradoraId = 0
        c.EntidadCita.MedicoPreferidoId = 0

        ' InsertarCita returns the new id. Any value of 0 or less is treated as a failed insert.
        idcita = c.InsertarCita
        If idcita > 0 Then
            salida = True
        End If
        Return salida
    End Function
    ''' <summary>
    ''' This menu entry and MenNoCitarUno do the same thing: they mark the selected rows as "NO
    ''' CITAR" with an empty reason.
    ''' </summary>
    Private Sub MenNocitar_Click(sender As Object, e As EventArgs) Handles MenNocitar.Click
        MarcarComo("NO CITAR", "")
    End Sub

    Private Sub MenNoCitarUno_Click(sender As Object, e As EventArgs) Handles MenNoCitarUno.Click
        MarcarComo("NO CITAR", "")
    End Sub

    Private Sub ButtonPermutarModoAgenda_Click(sender As Object, e As EventArgs) Handles ButtonPermutarModoAgenda.Click
        ' evitarEvento stays True only while MostrarOcultarColumnas changes columns and width, so
        ' any handler that tests the flag can ignore events raised during that time.
        evitarEvento = True
        MostrarOcultarColumnas()
        evitarEvento = False
    End Sub
    ''' <summary>
    ''' Switches modoAgenda between 0 and 1. Going from 0 to 1 shows the four user and citation-mode
    ''' columns, and going from 1 to 0 hides them; any other value does nothing. Window size and
    ''' column freezing change only when the window is in Normal state.
    ''' </summary>
    Private Sub MostrarOcultarColumnas()
        If modoAgenda = 0 Then
            DGV.Columns("estadoModoCitacion").Visible = True
            DGV.Columns("usuarioCita").Visible = True
            DGV.Columns("usuarioConfirma").Visible = True
            DGV.Columns("usuarioUltimo").Visible = True

            If Me.WindowState = FormWindowState.Normal Then
                ' Checks whether the wider window still fits on the primary screen, allowing for
                ' the main form's left panel and a 20-pixel margin. Example: anchoInicial 900 +
                ' anchoVentanaDeMas 400 + panel 200 + 20 = 1520, which fits a 1920-wide screen, so
                ' the form widens by 400.
                If anchoInicial + anchoVentanaDeMas + FormMain.PanelLeft.Width + 20 <= Screen.PrimaryScreen.Bounds.Width Then
                    Me.Width = Me.Width + anchoVentanaDeMas
                Else
                    ' When the form cannot widen, the leading columns are frozen so they stay in
                    ' view while the new columns are scrolled. In a DataGridView, freezing a
                    ' column also freezes every column displayed to its left.
                    DGV.Columns("hora").Frozen = True
                    DGV.Columns("NotasCita").Frozen = True
                    DGV.Columns("paciente").Frozen = True
                    DGV.Columns("telefono").Frozen = True
                    DGV.Columns("movil").Frozen = True
                    DGV.Columns("motivoC").Frozen = True
                End If
                ' modoAgendaNormal is set only when the switch happens in Normal window state. In
                ' any other state it keeps its previous value.
                modoAgendaNormal = 1
            End If
            modoAgenda = 1
        ElseIf modoAgenda = 1 Then
            DGV.Columns("estadoModoCitacion").Visible = False
            DGV.Columns("usuarioCita").Visible = False
            DGV.Columns("usuarioConfirma").Visible = False
            DGV.Columns("usuarioUltimo").Visible = False

            If Me.WindowState = FormWindowState.Normal Then
                If anchoInicial + anchoVentanaDeMas + FormMain.PanelLeft.Width + 20 <= Screen.PrimaryScreen.Bounds.Width Then
                    Me.Width = Me.Width - anchoVentanaDeMas
                Else
                    DGV.Columns("hora").Frozen = False
                    DGV.Columns("NotasCita").Frozen = False
                    DGV.Columns("paciente").Frozen = False
                    DGV.Columns("telefono").Frozen = False
                    DGV.Columns("movil").Frozen = False
                    DGV.Columns("motivoC").Frozen = False
                End If
                modoAgendaNormal = 0
            End If
            modoAgenda = 0
        End If
    End Sub
    ''' <summary>
    ''' Returns the current appointment to state 0. Note rows are skipped, and a missing or
    ''' non-numeric idcita gives 0, which changes nothing.
    ''' </summary>
    Private Sub ToolStripMenuItemInicial_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItemInicial.Click
        Dim idcita As Integer = 0
        If CStr(DGV.CurrentRow.Cells("estadoFinal").Value) <> "NOTA" Then
            If IsNumeric(DGV.CurrentRow.Cells("idcita").Value) Then
                idcita = DGV.CurrentRow.Cells("idcita").Value
            End If
            If idcita > 0 Then
                ActualizarEstado(idcita, 0, True) 'Actualiza datos y maquilla fila
                ' The counter is lowered only while it is above zero, so it never goes negative.
                If CInt(LabHanLLegado.Text) > 0 Then
                    LabHanLLegado.Text = CInt(LabHanLLegado.Text) - 1
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Puts the current appointment into state 1 and raises the LabHanLLegado counter by one.
    ''' </summary>
    Private Sub ToolStripMenuItemEspera_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItemEspera.Click
        Dim idcita As Integer = 0
        If CStr(DGV.CurrentRow.Cells("estadoFinal").Value) <> "NOTA" Then
            If IsNumeric(DGV.CurrentRow.Cells("idcita").Value) Then
                idcita = DGV.CurrentRow.Cells("idcita").Value
            End If
            If idcita > 0 Then
                ActualizarEstado(idcita, 1, True) 'Actualiza datos y maquilla fila
                LabHanLLegado.Text = CInt(LabHanLLegado.Text) + 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sends the current appointment to state 2. Rows already in state 3 or 4 are refused. A row
    ''' already in state 2 is refused only while unPacienteConsulta is True, and every other state
    ''' is allowed.
    ''' </summary>
    Private Sub ToolStripMenuItemConsulta_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItemConsulta.Click
        If CStr(DGV.CurrentRow.Cells("estadoFinal").Value) <> "NOTA" Then
            ' The Tag holds the state as a digit string. An empty Tag converts to 0.
            Dim estadoFilaActual As Byte = DGV.CurrentRow.Cells("llego").Tag
            Dim mensajebad As String = ""
            Select Case estadoFilaActual
                Case 2
                    If unPacienteConsulta Then
                        mensajebad = "El paciente ya está en consulta"
                    End If
                Case 3
                    mensajebad = "Un paciente pendiente de facturar no se puede pasar a consulta"
                Case 4
                    mensajebad = "Un paciente ya facturado no se puede pasar a consulta"
            End Select
            If mensajebad = "" Then
                Dim idcita As Integer = 0
                Dim cp As Integer = 0
                ' Two conditions must hold: the appointment needs a numeric idcita, and the
                ' patient needs a numeric cp above zero, meaning the patient is linked to a client
                ' record.
                If IsNumeric(DGV.CurrentRow.Cells("idcita").Value) Then
                    idcita = DGV.CurrentRow.Cells("idcita").Value
                    If IsNumeric(DGV.CurrentRow.Cells("cp").Value) Then
                        cp = DGV.CurrentRow.Cells("cp").Value
                        If cp > 0 Then
                            cAgenda.ActualizarProximoPaciente(cp, C_Medico)
                            If unPacienteConsulta Then 'No está el caso de que el paciente ya estuviera en consulta
                                ' Runs before the current row is set to 2, so the scan moves only
                                ' the previous patient in state 2 on to state 3 and never catches
                                ' the row being sent now.
                                nuevoEstadoPacienteConsulta() 'Pasa a pendiente de facturar a otro que estuviera en en consulta. indirectamente actualiza el estado pass
                            End If
                            ActualizarEstado(idcita, 2, True) 'Actualiza datos y maquilla fila
                            If CInt(LabHanLLegado.Text) > 0 Then
                                LabHanLLegado.Text = CInt(LabHanLLegado.Text) - 1
                            End If
                        Else
                            Beep()
                            MsgBox("El paciente de la cita seleccionada no figura como seleccionado del fichero de clientes. Debe seleccionarlo o darle de alta antes.", MsgBoxStyle.Information)
                        End If
                    Else
                        Beep()
                        MsgBox("El paciente de la cita seleccionada no figura como seleccionado del fichero de clientes. Debe seleccionarlo o darle de alta antes.", MsgBoxStyle.Information)
                    End If
                Else
                    Beep()
                    MsgBox("La cita seleccionada no tiene identificador único.", MsgBoxStyle.Critical)
                End If
            Else
                MsgBox(mensajebad, MsgBoxStyle.Information)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Starts invoicing for a linked patient. It stops when cp is 0 or when creaGestionPresente is
    ''' False. If CitaFacturada reports that the appointment is already invoiced, the user is asked
    ''' before going on.
    ''' </summary>
    Private Sub ToolStripMenuItemCobrar_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItemCobrar.Click
        If CStr(DGV.CurrentRow.Cells("estadoFinal").Value) <> "NOTA" Then
            Dim cp As Integer = 0
            If IsNumeric(DGV.CurrentRow.Cells("cp").Value) Then
                cp = DGV.CurrentRow.Cells("cp").Value
            End If
            If cp = 0 Then
                Beep()
                MsgBox("El paciente de la cita seleccionada no figura como seleccionado del fichero de clientes. Debe seleccionarlo o darle de alta antes.", MsgBoxStyle.Information)
                Exit Sub
            Else
                If creaGestionPresente = False Then
                    MsgBox("No hay conexión con " + nombreAppFacturacion + "." + ControlChars.CrLf + "Debe tener instalada la aplicación " + nombreAppFacturacion + " para poder facturar o presupuestar.", MsgBoxStyle.Information, "Atención")
                    Exit Sub
                Else
                    'Preguntar si el usuario quiere facturar a pesar de que está facturado
                    Dim c As New ClaseAgenda
                    Dim est As Integer = c.CitaFacturada(DGV.CurrentRow.Cells("idcita").Value)
                    If est > 0 Then
                        If MsgBox("La cita seleccionada figura como facturada en " + nombreAppFacturacion + ". ¿Desea volver a facturar?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Atención") = MsgBoxResult.No Then
                            Exit Sub
                        End If
                    End If
                End If
            End If
            ' A positive return means the patient is a minor with a tutor, so the panel is opened
            ' again for the tutor, with the patient's name passed as menor. Example: patient cp
            ' 120 with tutor 45 returns 45, and the second call loads 45 and shows the patient's
            ' name in TextBoxMenor. A minor with tutor 0 gets a warning, 0 is returned and nothing
            ' else happens.
            Dim titularId As Integer = IniciarProcesoFactura(DGV.CurrentRow.Cells("cp").Value)
            If titularId > 0 Then
                IniciarProcesoFactura(titularId, DGV.CurrentRow.Cells("paciente").Value)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Loads the patient whose cp is titularId. A minor returns the tutor id at once, before any
    ''' form or state change. For an adult, it disables the interface, fills and shows the invoice
    ''' panel, sets the appointment to state 3 and returns 0.
    ''' </summary>
    Private Function IniciarProcesoFactura(ByVal titularId As Integer, Optional ByVal menor As String = "") As Integer
        pacienteDocumento = New ClasePaciente
        pacienteDocumento.EntidadPaciente.PacienteCp = titularId

        If pacienteDocumento.ObtenerDatosPacienteFactura Then
            ' CalculaEdad receives the birth date as a short date string, and an age under 18
            ' counts as a minor.
            Dim edad As Integer = CalculaEdad(pacienteDocumento.EntidadPaciente.PacienteFechaN.ToShortDateString)
            If edad < 18 Then
                'Se debería consultar con el tutor
                If pacienteDocumento.EntidadPaciente.PacienteTutorId = 0 Then
                    MsgBox("El paciente es menor de edad y no tiene un tutor asignado.", MsgBoxStyle.Exclamation)
                End If
                Return pacienteDocumento.EntidadPaciente.PacienteTutorId
            End If
            Dim llamada As Boolean = False
            ' HabilitaOnoInterfaz is called with False while the panel is open.
            HabilitaOnoInterfaz(llamada)

            ' Centres the panel on the form. Example: form height 700 and panel height 300 give
            ' Top = 350 - 150 = 200.
            PanelNuevaFactura.Top = ((Me.Height / 2) - PanelNuevaFactura.Height / 2)
            PanelNuevaFactura.Left = ((Me.Width / 2) - PanelNuevaFactura.Width / 2)

            ' The three minor fields appear only when a name was passed, which happens on the
            ' second call made for a tutor.
            If String.IsNullOrEmpty(menor) Then
                LabelMenor1.Visible = False
                LabelMenor2.Visible = False
                TextBoxMenor.Visible = False
            Else
                TextBoxMenor.Text = menor
                LabelMenor1.Visible = True
                LabelMenor2.Visible = True
                TextBoxMenor.Visible = True
            End If

            ' The row index, appointment id and patient cp are kept in labels on the panel, so the
            ' panel carries them while it is open.
            LabelIndiceFila.Text = DGV.CurrentRow.Index
            LabelCitaId.Text = DGV.CurrentRow.Cells("idcita").Value
            LabelPacienteCP.Text = pacienteDocumento.EntidadPaciente.PacienteCp
            TexNIF.Text = pacienteDocumento.EntidadPaciente.PacienteNif
            TexNombre.Text = pacienteDocumento.EntidadPaciente.PacienteApellidos + " " + pacienteDocumento.EntidadPaciente.PacienteNombre
            Texdireccion.Text = pacienteDocumento.EntidadPaciente.PacienteDireccion
            TexCpostal.Text = pacienteDocumento.EntidadPaciente.PacienteCpostal
            TexLocalidad.Text = pacienteDocumento.EntidadPaciente.PacienteLocalidad
            TexProvincia.Text = pacienteDocumento.EntidadPaciente.PacienteProvincia
            TexTelefono.Text = pacienteDocumento.EntidadPaciente.PacienteTelefono
            TexMovil.Text = pacienteDocumento.EntidadPaciente.PacienteMovil
            LabelCuentaId.Text = pacienteDocumento.EntidadPaciente.PacienteCuentaId.ToString
            LabelConexionCreaGestionTitulo.Text = "Datos para la factura"
            BtnFacturar.Text = "FACTURA"
            ' The red tint and the visible gift card and voucher buttons mark the panel as an
            ' invoice. IniciarProcesoPresupuesto uses green and hides both buttons.
            PanelNuevaFactura.BackColor = Color.FromArgb(255, 128, 128)
            ButtonTarjetaRegalo.Visible = True
            ButtonBono.Visible = True
            PanelNuevaFactura.BringToFront()
            PanelNuevaFactura.Visible = True
        End If
        ' State 3 is written for the id just placed in LabelCitaId, and the current row is
        ' restyled to match.
        ActualizarEstado(LabelCitaId.Text, 3, True) 'Actualiza base datos. Actualiza estado de la fila actual
        If CInt(LabHanLLegado.Text) > 0 Then
            LabHanLLegado.Text = CInt(LabHanLLegado.Text) - 1
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Fills the same panel as IniciarProcesoFactura, but styled for a budget. The minor and tutor
    ''' handling is the same, but this method changes no appointment state and leaves the counter
    ''' alone.
    ''' </summary>
    Private Function IniciarProcesoPresupuesto(ByVal titularId As Integer, Optional ByVal menor As String = "") As Integer
        pacienteDocumento = New ClasePaciente
        pacienteDocumento.EntidadPaciente.PacienteCp = titularId
        If pacienteDocumento.ObtenerDatosPacienteFactura Then
            Dim edad As Integer = CalculaEdad(pacienteDocumento.EntidadPaciente.PacienteFechaN.ToShortDateString)
            If edad < 18 Then
                'Se debería consultar con el tutor
                If pacienteDocumento.EntidadPaciente.PacienteTutorId = 0 Then
                    MsgBox("El paciente es menor de edad y no tiene un tutor asignado.", MsgBoxStyle.Exclamation)
                End If
                Return pacienteDocumento.EntidadPaciente.PacienteTutorId
            End If
            Dim llamada As Boolean = False
            HabilitaOnoInterfaz(llamada)

            PanelNuevaFactura.Top = ((Me.Height / 2) - PanelNuevaFactura.Height / 2)
            PanelNuevaFactura.Left = ((Me.Width / 2) - PanelNuevaFactura.Width / 2)

            If String.IsNullOrEmpty(menor) Then
                LabelMenor1.Visible = False
                LabelMenor2.Visible = False
                TextBoxMenor.Visible = False
            Else
                TextBoxMenor.Text = menor
                LabelMenor1.Visible = True
                LabelMenor2.Visible = True
                TextBoxMenor.Visible = True
            End If

            LabelIndiceFila.Text = DGV.CurrentRow.Index
            LabelCitaId.Text = DGV.CurrentRow.Cells("idcita").Value
            LabelPacienteCP.Text = pacienteDocumento.EntidadPaciente.PacienteCp
            TexNIF.Text = pacienteDocumento.EntidadPaciente.PacienteNif
            TexNombre.Text = pacienteDocumento.EntidadPaciente.PacienteApellidos + " " + pacienteDocumento.EntidadPaciente.PacienteNombre
            Texdireccion.Text = pacienteDocumento.EntidadPaciente.PacienteDireccion
            TexCpostal.Text = pacienteDocumento.EntidadPaciente.PacienteCpostal
            TexLocalidad.Text = pacienteDocumento.EntidadPaciente.PacienteLocalidad
            TexProvincia.Text = pacienteDocumento.EntidadPaciente.PacienteProvincia
            TexTelefono.Text = pacienteDocumento.EntidadPaciente.PacienteTelefono
            TexMovil.Text = pacienteDocumento.EntidadPaciente.PacienteMovil
            LabelCuentaId.Text = pacienteDocumento.EntidadPaciente.PacienteCuentaId.ToString
            LabelConexionCreaGestionTitulo.Text = "Datos para el presupuesto"
            BtnFacturar.Text = "PRESUPUESTO"
            PanelNuevaFactura.BackColor = Color.FromArgb(128, 255, 128)
            ButtonTarjetaRegalo.Visible = False
            ButtonBono.Visible = False
            PanelNuevaFactura.BringToFront()
            PanelNuevaFactura.Visible = True
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Sets the current appointment to state 4 once the patient is linked. A non-numeric idcita
    ''' gives 0, which ActualizarEstado ignores.
    ''' </summary>
    Private Sub ToolStripMenuItemCobrado_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItemCobrado.Click
        Dim cp As Integer = 0
        If IsNumeric(DGV.CurrentRow.Cells("cp").Value) Then
            cp = DGV.CurrentRow.Cells("cp").Value
        End If
        If cp = 0 Then
            Beep()
            MsgBox("El paciente de la cita seleccionada no figura como seleccionado del fichero de clientes. Debe seleccionarlo o darle de alta antes.", MsgBoxStyle.Information)
            Exit Sub
        End If
        Dim idcita As Integer = 0
        If IsNumeric(DGV.CurrentRow.Cells("idcita").Value) Then
            idcita = DGV.CurrentRow.Cells("idcita").Value
        End If
        ActualizarEstado(idcita, 4, True) 'Actualiza datos y maquilla fila
        If CInt(LabHanLLegado.Text) > 0 Then
            LabHanLLegado.Text = CInt(LabHanLLegado.Text) - 1
        End If
    End Sub
    ''' <summary>
    ''' Saves a state through cAgenda, and only when citaId is positive. The grid is touched only if
    ''' that save returns True and maquillarFilaActual is set, and then only DGV.CurrentRow changes.
    ''' </summary>
    Private Sub ActualizarEstado(ByVal citaId As Integer, ByVal numeroEstado As Integer, ByVal maquillarFilaActual As Boolean)
        If citaId > 0 Then
            If cAgenda.ActualizarEstado(citaId, numeroEstado) Then
                If maquillarFilaActual Then 'Se maquilla solo la fila activa
                    DGV.CurrentRow.Cells("estadoFinal").Value = numeroEstado.ToString
                    ' ImageList1 must hold an image at index numeroEstado. States 0 to 8 each have
                    ' their own tooltip below.
                    DGV.CurrentRow.Cells("llego").Value = ImageList1.Images.Item(numeroEstado)
                    DGV.CurrentRow.Cells("llego").Tag = numeroEstado.ToString
                    Select Case numeroEstado
                        Case 0
                            DGV.CurrentRow.Cells("llego").ToolTipText = "Estado inicial"
                        Case 1
                            DGV.CurrentRow.Cells("llego").ToolTipText = "El paciente está en sala de espera"
                        Case 2
                            DGV.CurrentRow.Cells("llego").ToolTipText = "El paciente está en consulta"
                        Case 3
                            DGV.CurrentRow.Cells("llego").ToolTipText = "Consulta finalizada pendiente de facturar"
                        Case 4
                            DGV.CurrentRow.Cells("llego").ToolTipText = "Consulta finalizada"
                        Case 5
                            DGV.CurrentRow.Cells("llego").ToolTipText = "Consulta finalizada y no facturable"
                        Case 6
                            DGV.CurrentRow.Cells("llego").ToolTipText = "El paciente cancela la cita"
                        Case 7
                            DGV.CurrentRow.Cells("llego").ToolTipText = "El paciente cambia la cita"
                        Case 8
                            DGV.CurrentRow.Cells("llego").ToolTipText = "El paciente no acude a cita ni avisa"
                        ' Any number outside 0 to 8 gets the tooltip for the initial state.
                        Case Else
                            DGV.CurrentRow.Cells("llego").ToolTipText = "Estado inicial"
                    End Select
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves every row whose Tag is "2" to state 3. The grid cells are restyled here, because
    ''' ActualizarEstado is called with False and only saves to the database. Rows without a numeric
    ''' idcita are left unchanged.
    ''' </summary>
    Private Sub nuevoEstadoPacienteConsulta()
        Dim citaId As Integer = 0
        For Each fila As DataGridViewRow In DGV.Rows
            If CStr(fila.Cells("llego").Tag) = "2" Then 'Busca cuál es y lo pasa a estado pendiente de facturar
                If IsNumeric(fila.Cells("idcita").Value) Then
                    citaId = fila.Cells("idcita").Value
                    fila.Cells("llego").Tag = "3"
                    fila.Cells("llego").Value = ImageList1.Images.Item(3)
                    fila.Cells("estadoFinal").Value = "3"
                    ActualizarEstado(citaId, 3, False) 'Actualiza sólo estado en base datos
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Menu items 1 to 6 pass their own number to cambiarColorLed.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
        cambiarColorLed(1)
    End Sub

    Private Sub ToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem2.Click
        cambiarColorLed(2)
    End Sub

    Private Sub ToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem3.Click
        cambiarColorLed(3)
    End Sub

    Private Sub ToolStripMenuItem4_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem4.Click
        cambiarColorLed(4)
    End Sub

    Private Sub ToolStripMenuItem5_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem5.Click
        cambiarColorLed(5)
    End Sub

    Private Sub ToolStripMenuItem6_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem6.Click
        cambiarColorLed(6)
    End Sub
    ''' <summary>
    ''' The menu item numbers do not match the colour values: items 7 (pink), 8 and 9 set 0, 7 and 8.
    ''' </summary>
    Private Sub ToolStripMenuItem7_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem7.Click
        cambiarColorLed(0)
    End Sub
    Private Sub ToolStripMenuItem8_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem8.Click
        cambiarColorLed(7)
    End Sub
    Private Sub ToolStripMenuItem9_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem9.Click
        cambiarColorLed(8)
    End Sub
End Class
