' Lists the appointments of a chosen day, works out for each one a mobile number that can receive
' a text, and sends a reminder SMS to the rows the user marks. Refrescar loads the day's
' appointments through ClassSMS into tRegistros. RellenarGrid then copies them into the grid,
' fills MOVILSMS from the MOVIL field or from the first mobile-like word of TELEFONO, and colours
' each row. The ENVIAR mark is kept in step in the grid cell and in the matching tRegistros row,
' which is found by the IDCita primary key. ButtonEnviar_Click checks the count against the cached
' credit and starts EnviarSMS on a background thread. That thread collects one provider response
' per appointment in dicRespMensatek, writes them back to the agenda, reloads the grid and reaches
' progress and result controls through Invoke and the private delegates.
Imports System.Threading

Public Class FormSmsRecordatorio
    ' Entrada: comprueba la citación de un día concreto

    ' Salida: recorre las citas del día, comprueba qué filas están marcadas para enviar, obtiene el móvil SMS y envía el SMS
    '         si el móvil no es válido se busca en el teléfono el primer número de 9 dígitos que empiece por 6 o 7

    Private SMS As New ClassSMS
    ''' <summary>
    ''' Background thread running EnviarSMS; FormClosing checks whether it is alive to ask before
    ''' closing while a send is in progress.
    ''' </summary>
    Private HiloEnviarSMS As Thread = Nothing
    ''' <summary>
    ''' Number of rows marked when sending started; it is the ProgressBar maximum, the divisor of
    ''' the percentage and the upper bound checked by both progress updates.
    ''' </summary>
    Private numEnvios As Integer = 0
    ''' <summary>
    ''' Counts provider responses whose Res is a positive integer; reset to 0 before each send and
    ''' shown when sending ends.
    ''' </summary>
    Private numEnviosExitosos As Integer = 0
    ''' <summary>
    ''' Provider responses keyed by IDCita, rebuilt for each send and handed to
    ''' SMS.ActualizarSmsEnAgenda once all rows are processed.
    ''' </summary>
    Private dicRespMensatek As Dictionary(Of Integer, ClassSMS.RespMensatek) = Nothing
    ''' <summary>
    ''' Reset to False before each send and flipped by ActualizarSmsCita, so the agenda update and
    ''' reload run once per send.
    ''' </summary>
    Private finHiloEnviar As Boolean = False
    ''' <summary>
    ''' Date of the last send; together with envio it raises the "already sent" warning when the
    ''' same date is sent again.
    ''' </summary>
    Private fechaOld As Date = DateAdd(DateInterval.Day, 1, Now)
    ''' <summary>
    ''' True once a send has started; BtnRefrescar clears it, so a manual reload drops the
    ''' repeat-send warning.
    ''' </summary>
    Private envio As Boolean = False
    Private Property Credito As ClassSMS.CreditosMensatek = Nothing
    ''' <summary>
    ''' While False, Dgv_CellValueChanged skips recounting; it is cleared during grid fills and mass
    ''' marking so each cell write does not call CuentaSmsEnviar.
    ''' </summary>
    Private ejecutarEvento As Boolean = True
    ''' <summary>
    ''' Number of rows marked ENVIAR as last counted by CuentaSmsEnviar or
    ''' CheckBoxMarcar_CheckedChanged.
    ''' </summary>
    Private cuentaSeleccionados As Integer = 0
    ''' <summary>
    ''' The day's appointments plus an added Enviar column; its primary key on IDCita lets the click
    ''' and mark handlers find the data row behind a grid row.
    ''' </summary>
    Private tRegistros As DataTable = Nothing
    ''' <summary>
    ''' Delegates that let the sending thread re-enter the matching methods on the UI thread through
    ''' Me.Invoke.
    ''' </summary>
    Private Delegate Sub DelActualizaProgreso(contador As Integer)
    Private Delegate Sub DelActualizarBarraProgreso()
    Private Delegate Sub DelActualizarPorcentajeProgreso(contador As Integer)
    Private Delegate Sub DelFinEnvioSms(enviados As Integer)
    Private Delegate Sub DelRefrescar()

    'MENSAJES FUGACES
    Private Sub TimerMensajin_Tick(sender As Object, e As System.EventArgs) Handles TimerMensajin.Tick
        PararMensajin()
    End Sub
    Private Sub PararMensajin()
        TimerMensajin.Enabled = False
        LabelMensajin.Visible = False
    End Sub
    ''' <summary>
    ''' Shows a short-lived message: tipoColor 0 paints it red and any other value green-yellow;
    ''' TimerMensajin hides it on its next tick, or a click on the label hides it sooner.
    ''' </summary>
    Private Sub Mensajin(mensaje As String, tipoColor As Byte)
        LabelMensajin.Text = mensaje
        If tipoColor = 0 Then LabelMensajin.ForeColor = Color.Red Else LabelMensajin.ForeColor = Color.GreenYellow
        LabelMensajin.BringToFront()
        LabelMensajin.Visible = True
        TimerMensajin.Enabled = True
    End Sub
    Private Sub LabelMensajin_Click(sender As Object, e As System.EventArgs) Handles LabelMensajin.Click
        PararMensajin()
    End Sub

    ''' <summary>
    ''' Places the form at the top-left corner, makes it 80 pixels shorter than the main form's
    ''' client area and defaults the date to tomorrow before loading credit and appointments.
    ''' </summary>
    Private Sub FormSmsRecordatorio_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Location = New Point(0, 0)
        Me.Height = FormMain.ClientSize.Height - 80
        DtpFecha.Value = DateAdd(DateInterval.Day, 1, Now)

        ' Assigning the short date string to a Date keeps only the date part, so it compares equal
        ' to the picker's date whatever the time of day.
        fechaOld = DtpFecha.Value.ToShortDateString
        ObtenerMostrarCredito()

        Refrescar()
    End Sub

    ''' <summary>
    ''' Queries the provider credit and caches it in Credito; when the query returns Nothing the
    ''' label keeps its previous text.
    ''' </summary>
    Private Sub ObtenerMostrarCredito()
        Credito = SMS.ConsultaCredito()
        If Not Credito Is Nothing Then LabelCredito.Text = String.Format("Nº CRÉDITOS DISPONIBLES = {0}", Credito.Cred)
    End Sub

    Private Sub FormSmsRecordatorio_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Recordar que no se debe liberar ningún recurso utilizado por el Thread de la hebra secundaria(si lo abortamos con el Abort se libera el recurso al ser terminado)
        If HiloEnviarSMS IsNot Nothing AndAlso HiloEnviarSMS.IsAlive Then
            ' Answering No keeps the form open; Yes aborts the sending thread and lets the form
            ' close.
            If MessageBox.Show("El proceso de envío de SMS está en ejecución en estos momentos." + vbCrLf + "¿Está seguro de que desea salir y cancelar el proceso?", "Confirmación", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                e.Cancel = True
            Else
                HiloEnviarSMS.Abort()
            End If
        End If
    End Sub

    ''' <summary>
    ''' A manual reload also clears envio, so the next send of the same date does not ask again.
    ''' </summary>
    Private Sub BtnRefrescar_Click(sender As Object, e As EventArgs) Handles BtnRefrescar.Click
        envio = False
        Refrescar()
    End Sub

    ''' <summary>
    ''' Reloads the chosen day; when called from the sending thread it reruns itself on the UI
    ''' thread through Invoke.
    ''' </summary>
    Private Sub Refrescar()
        If Dgv.InvokeRequired Then
            ' Se necesita hacer una llamada delegada empleando Invoke()
            Dim d As New DelRefrescar(AddressOf Me.Refrescar)
            Me.Invoke(d)
        Else
            Me.Cursor = Cursors.WaitCursor
            Try
                ' ToShortDateString drops the time, so the check is by date only: today or later
                ' passes, while a past date shows a message and leaves the grid as it was.
                Dim fechaCita As Date = DtpFecha.Value.ToShortDateString
                If fechaCita < CDate(Now.ToShortDateString) Then ' si la fecha es anterior a hoy
                    Mensajin("LA FECHA ES ANTERIOR A LA FECHA ACTUAL", 0)
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If

                ' Establecemos a "falso" el check de MarcarDesmarcar, quedan todas desmarcadas
                CheckBoxMarcar.Checked = False

                tRegistros = New DataTable
                tRegistros = SMS.ObtenerCitas(fechaCita)

                ' The column is added with the default String type, so True/False are stored as
                ' text and read back through CBool; lookups as "ENVIAR" work because DataColumn
                ' names match case-insensitively when there is no exact match.
                tRegistros.Columns.Add("Enviar")
                Dim pk(1) As DataColumn
                pk(0) = tRegistros.Columns("IDCita")
                ' The key on IDCita is what makes tRegistros.Rows.Find work in Dgv_CellClick and
                ' CheckBoxMarcar_CheckedChanged.
                tRegistros.PrimaryKey = pk
                LabelTotalRegistros.Text = ""

                ' An empty filter shows every appointment of the day.
                RellenarGrid(String.Empty)

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End Try
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from tRegistros; when tRegistros has no rows the grid is not cleared and
    ''' only the total label is set.
    ''' </summary>
    Private Sub RellenarGrid(filtro As String)
        ' FILTROS
        ' "" = muestra todos
        ' "CON_ENVIOS" = muestra las citas a las que se les ha mandado un SMS, no pacientes (un paciente pudiera tener varias citas)
        Try
            If Not tRegistros Is Nothing Then
                If tRegistros.Rows.Count > 0 Then
                    Dgv.Rows.Clear()

                    Dim f As Integer = 0
                    Dim falta As Boolean = False
                    Dim numTelefono As String = ""
                    ' Stops Dgv_CellValueChanged from recounting on each cell written below; it is
                    ' turned back on after the loop.
                    ejecutarEvento = False

                    For Each row As DataRow In tRegistros.Rows
                        If filtro = "CON_ENVIOS" Then
                            ' With "CON_ENVIOS" only appointments whose SMS count is not 0 get a
                            ' grid row.
                            If CInt(row("SMS")) = 0 Then Continue For
                        End If

                        falta = False

                        numTelefono = String.Empty

                        f = Dgv.Rows.Add
                        Dgv.Rows(f).Cells("IDCita").Value = CInt(row("IDCita"))
                        Dgv.Rows(f).Cells("Fecha").Value = CDate(row("Fecha"))
                        ' A null cp becomes 0, which ButtonVerFichaPaciente_Click treats as a
                        ' patient not linked to a record.
                        If Not IsDBNull(row("cp")) Then Dgv.Rows(f).Cells("cp").Value = CInt(row("cp")) Else Dgv.Rows(f).Cells("cp").Value = 0
                        Dgv.Rows(f).Cells("AGENDA").Value = CStr(row("AGENDA"))
                        Dgv.Rows(f).Cells("HORA").Value = CStr(row("HORA"))
                        Dgv.Rows(f).Cells("PACIENTE").Value = CStr(row("PACIENTE"))

                        ' numTelefono is kept for the fallback mobile search further down.
                        If Not IsDBNull(row("TELEFONO")) Then numTelefono = CStr(row("TELEFONO")) : Dgv.Rows(f).Cells("TELEFONO").Value = CStr(row("TELEFONO")) Else Dgv.Rows(f).Cells("TELEFONO").Value = String.Empty
                        Dgv.Rows(f).Cells("MOVIL").Value = String.Empty
                        Dgv.Rows(f).Cells("MOVILSMS").Value = String.Empty
                        Dgv.Rows(f).Cells("NUMSMS").Value = CStr(row("SMS"))
                        Dgv.Rows(f).Cells("ESTADO").Value = CStr(row("ESTADO"))

                        ' falta ends True when MOVIL gives no usable number: null, empty, or text
                        ' that EsTelefonoMovil rejects; a rejected value is still shown in MOVIL.
                        If Not IsDBNull(row("MOVIL")) Then
                            ' la entrada en el campo MOVIL puede ser vacia
                            If String.IsNullOrEmpty(CStr(row("MOVIL"))) Then
                                falta = True
                            Else
                                ' hay contenido, nº de movil, pero no comprobamos que sea un movil válido, lo dejamos a revision manual
                                Dgv.Rows(f).Cells("MOVIL").Value = CStr(row("MOVIL"))
                                ' pero si es un movil lo copiamos en la columna MOVIL SMS
                                If ModuleLanteVia.EsTelefonoMovil(CStr(row("MOVIL"))) Then
                                    Dgv.Rows(f).Cells("MOVILSMS").Value = CStr(row("MOVIL"))
                                Else
                                    falta = True
                                End If
                            End If
                        Else
                            falta = True
                        End If
                        ' si la rebusca anterior dió como resultado vacio intentamos obtener móvil válido del teléfono fijo
                        If falta And Not String.IsNullOrEmpty(numTelefono) Then
                            Dim numMovil As String = GetMovil(numTelefono)
                            If Not String.IsNullOrEmpty(numMovil) Then
                                If ModuleLanteVia.EsTelefonoMovil(numMovil) Then Dgv.Rows(f).Cells("MOVILSMS").Value = numMovil
                            End If
                        End If


                        ' A null ENVIAR shows as unmarked.
                        If IsDBNull(row("ENVIAR")) Then
                            Dgv.Rows(f).Cells("ENVIAR").Value = False
                        Else
                            Dgv.Rows(f).Cells("ENVIAR").Value = CBool(row("ENVIAR"))
                        End If
                        ' si en la celda de Movil SMS está vacio, pintaremos la fila de rojo
                        If String.IsNullOrEmpty(Dgv.Rows(f).Cells("MOVILSMS").Value) Then
                            For c As Integer = 3 To 11
                                Dgv.Rows(f).Cells(c).Style.BackColor = Color.Red
                                Dgv.Rows(f).Cells(c).Style.ForeColor = Color.White
                            Next
                        ElseIf Mid(Dgv.Rows(f).Cells("HORA").Value, 1, 1) = "U" Then
                            ' si la hora empieza por "U", la fila será roja
                            For c As Integer = 3 To 11
                                Dgv.Rows(f).Cells(c).Style.BackColor = Color.Red
                                Dgv.Rows(f).Cells(c).Style.ForeColor = Color.White
                            Next
                        ElseIf Dgv.Rows(f).Cells("ESTADO").Value = "NO CONFIRMADA" Then
                            For c As Integer = 3 To 11
                                Dgv.Rows(f).Cells(c).Style.BackColor = Color.Yellow
                            Next
                        Else
                            For c As Integer = 3 To 11
                                Dgv.Rows(f).Cells(c).Style.BackColor = Color.Green
                                Dgv.Rows(f).Cells(c).Style.ForeColor = Color.White
                            Next
                        End If
                    Next

                    ejecutarEvento = True
                End If

                ' The total counts every row of tRegistros, including rows the "CON_ENVIOS" filter
                ' left out of the grid.
                LabelTotalRegistros.Text = String.Format("Nº TOTAL CITAS: {0}", tRegistros.Rows.Count.ToString)
            End If
        Catch ex As Exception
            MsgBox("Se ha producido un error al rellenar la rejilla con los registros.", MsgBoxStyle.Critical)
            ' The error is shown to the user and also logged through SalvarError with the method
            ' name.
            ModuleLanteVia.SalvarError("FormSmsRecordatorio->RellenarGrid" & vbCrLf & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Returns the first space-separated word that starts with 6 or 7, is numeric and is exactly 9
    ''' characters long, or an empty string; e.g. "912000000 600111222" gives "600111222", while
    ''' "600 111 222" gives "" because no single word has 9 characters.
    ''' </summary>
    Private Function GetMovil(cadena As String) As String
        Dim arrayRevision() As String = cadena.Split(New Char() {" "c})
        Dim inicial As String = ""
        Dim numMovil As String = ""
        For w As Integer = 0 To arrayRevision.Length - 1
            inicial = Mid(arrayRevision(w), 1, 1)
            If (inicial = "6" Or inicial = "7") AndAlso (IsNumeric(arrayRevision(w)) And arrayRevision(w).Length = 9) Then
                numMovil = arrayRevision(w)
                Exit For
            End If
        Next
        Return numMovil
    End Function

    Private Sub Dgv_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles Dgv.CellBeginEdit
        ' Runs before the ENVIAR checkbox enters edit; it cancels the edit when the row has no
        ' MOVILSMS or HORA is not a date, then asks for confirmation on already-sent or confirmed
        ' appointments and writes the answer into the cell.
        If e.RowIndex > -1 AndAlso Dgv.Columns(e.ColumnIndex).Name = "ENVIAR" Then
            If String.IsNullOrEmpty(Dgv.CurrentRow.Cells("MOVILSMS").Value) Then
                e.Cancel = True
                MsgBox("NO HAY MÓVIL SMS", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            If Not IsDate(CStr(Dgv.CurrentRow.Cells("HORA").Value)) Then
                e.Cancel = True
                MsgBox("NO ES UNA HORA VÁLIDA", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            ' Asks only when an SMS was already sent (NUMSMS above 0) and the row is still
            ' unmarked.
            If CInt(Dgv.CurrentRow.Cells("NUMSMS").Value) > 0 AndAlso Not CBool(Dgv.CurrentRow.Cells("ENVIAR").Value) Then
                If MessageBox.Show("A la cita seleccionada ya se le ha enviado un SMS." + vbCrLf + "¿Desea continuar de todas formas?", "Confirmación", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                    Dgv.CurrentCell.Value = False
                Else
                    Dgv.CurrentCell.Value = True
                End If
            End If
            If Dgv.CurrentRow.Cells("ESTADO").Value = "CONFIRMADA" Then
                If MessageBox.Show("La cita seleccionada está confirmada." + vbCrLf + "¿Desea continuar de todas formas?", "Confirmación", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                    Dgv.CurrentCell.Value = False
                Else
                    Dgv.CurrentCell.Value = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the patient record: with cp above 0 the existing patient is edited, otherwise
    ''' FormPacientes is offered to search by name; after a save or a selection the appointment is
    ''' updated and the grid row refreshed.
    ''' </summary>
    Private Sub ButtonVerFichaPaciente_Click(sender As Object, e As EventArgs) Handles ButtonVerFichaPaciente.Click
        ' abre la ficha del paciente en modo edición para completar datos: telf, email, entre otros.
        If Dgv.CurrentRow Is Nothing Then Exit Sub
        Dim codCita As Integer = Dgv.CurrentRow.Cells("IDCita").Value
        Dim cp As Integer = Dgv.CurrentRow.Cells("cp").Value
        Dim numTelefono As String = ""
        Dim numMovil As String = ""
        ' The grid's current phone and mobile win; the patient record only fills the ones that are
        ' empty.
        If Not String.IsNullOrEmpty(Dgv.CurrentRow.Cells("Telefono").Value) Then numTelefono = Dgv.CurrentRow.Cells("Telefono").Value
        If Not String.IsNullOrEmpty(Dgv.CurrentRow.Cells("Movil").Value) Then numMovil = Dgv.CurrentRow.Cells("Movil").Value
        If cp > 0 Then
            Me.Cursor = Cursors.WaitCursor
            Dim f As New FormPaciente
            f.Name = "FormPaciente" & cp.ToString
            f.ClasePaciente.EntidadPaciente.PacienteCp = cp
            f.ModoCaptura = True
            f.ShowDialog()
            If f.SeGrabo Then
                ' si los valores anteriores de telefono y movil están vacios se actualizan con lo que haya en la ficha del paciente
                If String.IsNullOrEmpty(numTelefono) Then
                    numTelefono = f.ClasePaciente.EntidadPaciente.PacienteTelefono
                End If
                If String.IsNullOrEmpty(numMovil) Then
                    numMovil = f.ClasePaciente.EntidadPaciente.PacienteMovil
                End If
                Dim edad As Integer = ModuleLanteVia.CalculaEdad(f.ClasePaciente.EntidadPaciente.PacienteFechaN)
                ' The grid row changes only when ActualizarCita reports success.
                If ActualizarCita(codCita, f.ClasePaciente.EntidadPaciente.PacienteCp, f.ClasePaciente.EntidadPaciente.PacienteNombre, numTelefono, numMovil, edad, f.ClasePaciente.EntidadPaciente.PacienteTutorId) Then
                    ' se actualiza la fila del grid
                    Dgv.CurrentRow.Cells("Telefono").Value = numTelefono
                    Dgv.CurrentRow.Cells("Movil").Value = numMovil
                    Dim buscaMovil As Boolean = False
                    If Not String.IsNullOrEmpty(numMovil) Then
                        ' Here any numeric mobile goes to MOVILSMS without the EsTelefonoMovil
                        ' test; otherwise GetMovil searches the phone, and if neither yields a
                        ' number MOVILSMS keeps its previous value.
                        If IsNumeric(numMovil) Then
                            Dgv.CurrentRow.Cells("MOVILSMS").Value = numMovil
                        Else
                            buscaMovil = True
                        End If
                    Else
                        buscaMovil = True
                    End If
                    If buscaMovil And Not String.IsNullOrEmpty(numTelefono) Then
                        Dim movilEncontrado As String = GetMovil(numTelefono)
                        If Not String.IsNullOrEmpty(movilEncontrado) Then Dgv.CurrentRow.Cells("MOVILSMS").Value = movilEncontrado
                    End If
                End If
            End If
            ' Forms shown with ShowDialog are not disposed on close, so they are disposed here.
            f.Dispose()
            Me.Cursor = Cursors.Default
        Else
            If MessageBox.Show("No es posible abrir la ficha porque el paciente no existe en el fichero" _
            + " o no ha sido seleccionado del mismo." + vbCrLf + "¿Desea consultar en el fichero por el nombre del paciente," _
            + " ver coincidencias y seleccionar en su caso?", "Abrir ficha paciente", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Me.Cursor = Cursors.WaitCursor
                Dim f As New FormPacientes
                f.modoCaptura = True
                ' The search starts from the patient name as shown in the grid.
                f.cadenaBusqueda = Dgv.CurrentRow.Cells("PACIENTE").Value
                f.ShowDialog()
                ' Nothing means no patient was chosen, so neither the appointment nor the grid
                ' changes.
                If Not f.ePacienteSeleccionado Is Nothing Then
                    ' si los valores anteriores de telefono y movil están vacios se actualizan con lo que haya en la ficha del paciente
                    If String.IsNullOrEmpty(numTelefono) Then
                        numTelefono = f.ePacienteSeleccionado.PacienteTelefono
                    End If
                    If String.IsNullOrEmpty(numMovil) Then
                        numMovil = f.ePacienteSeleccionado.PacienteMovil
                    End If
                    Dim edad As Integer = ModuleLanteVia.CalculaEdad(f.ePacienteSeleccionado.PacienteFechaN)
                    If ActualizarCita(codCita, f.ePacienteSeleccionado.PacienteCp, f.ePacienteSeleccionado.PacienteNombre, numTelefono, numMovil, edad, f.ePacienteSeleccionado.PacienteTutorId) Then
                        ' se actualiza la fila del grid
                        Dgv.CurrentRow.Cells("Telefono").Value = numTelefono
                        Dgv.CurrentRow.Cells("Movil").Value = numMovil
                        Dim buscaMovil As Boolean = False
                        If Not String.IsNullOrEmpty(numMovil) Then
                            If IsNumeric(numMovil) Then
                                Dgv.CurrentRow.Cells("MOVILSMS").Value = numMovil
                            Else
                                buscaMovil = True
                            End If
                        Else
                            buscaMovil = True
                        End If
                        If buscaMovil And Not String.IsNullOrEmpty(numTelefono) Then
                            Dim movilEncontrado As String = GetMovil(numTelefono)
                            If Not String.IsNullOrEmpty(movilEncontrado) Then Dgv.CurrentRow.Cells("MOVILSMS").Value = movilEncontrado
                        End If
                    End If
                End If
                f.Dispose()
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub

    ''' <summary>
    ''' Collects the appointment fields to change in a Hashtable for
    ''' ClaseAgenda.ActualizarFragmentosCita and returns True when that call returns a number above
    ''' 0.
    ''' </summary>
    Private Function ActualizarCita(codCita As Integer, cp As Integer, nombre As String, numTelefono As String, numMovil As String, edad As Integer, idTutor As Integer) As Boolean
        Dim claseAgenda As New ClaseAgenda
        Dim b As Boolean

        Dim arrayDatos As New Hashtable
        arrayDatos.Add("cp", cp)
        arrayDatos.Add("Nombre", nombre)
        ' Phone and mobile are sent only when non-empty, so an empty value never overwrites the
        ' stored one.
        If Not String.IsNullOrEmpty(numTelefono) Then
            arrayDatos.Add("Telefono", numTelefono)
        End If
        If Not String.IsNullOrEmpty(numMovil) Then
            arrayDatos.Add("Movil", numMovil)
        End If
        ' A tutor id is sent only for patients under 18 who have one above 0; e.g. edad 17 with
        ' idTutor 5 sends TutorId 5, while edad 18 sends none.
        If edad < 18 AndAlso idTutor > 0 Then
            arrayDatos.Add("TutorId", idTutor)
        End If

        If claseAgenda.ActualizarFragmentosCita(arrayDatos, codCita) > 0 Then
            b = True
        Else
            b = False
        End If

        Return b
    End Function

    ''' <summary>
    ''' Resets the counters, asks for confirmation, counts the marked rows, checks credit and the
    ''' repeat-send guard, then starts the sending thread.
    ''' </summary>
    Private Sub ButtonEnviar_Click(sender As Object, e As EventArgs) Handles ButtonEnviar.Click
        ProgressBar1.Value = 0
        LabelPorcentaje.Text = "0%"
        LabelNumSmsEnviados.Text = "Nº SMS enviados: 0"
        LabelSmsExito.Text = "Nº SMS exitosos: 0"

        If MessageBox.Show("¿Desea iniciar el proceso de envío de SMS?" + vbCrLf + "No debe cerrar esta ventana hasta que el proceso haya terminado.", "Confirmación", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        ' Recounts from the grid so the credit check uses the current marks.
        CuentaSmsEnviar()
        LabelNumSmsEnviar.Text = String.Format("Nº SMS a enviar: {0}", cuentaSeleccionados.ToString)

        If cuentaSeleccionados = 0 Then
            Mensajin("NINGÚN DESTINATARIO SELECCIONADO", 0)
            Exit Sub
        End If

        ' Credito comes from the last ConsultaCredito call, made at load or on a LabelCredito
        ' click. It is not refreshed after sending. A failed query (Nothing or no Cred) counts as 0.
        If Credito Is Nothing OrElse cuentaSeleccionados > Val(Credito.Cred) Then
            Mensajin("EL NÚMERO DE SMS A ENVIAR SUPERA EL CRÉDITO DISPONIBLE", 0)
            Exit Sub
        End If

        ' The button stays disabled until ActualizarResultadoEnvio re-enables it, or until the
        ' repeat-send question is answered No.
        ButtonEnviar.Enabled = False

        finHiloEnviar = False
        Dim miDataGrid As DataGridView = Dgv
        numEnvios = cuentaSeleccionados
        numEnviosExitosos = 0
        ' A fresh dictionary per send keeps responses of an earlier send out of the agenda update.
        dicRespMensatek = New Dictionary(Of Integer, ClassSMS.RespMensatek)

        ' Warns only when the date equals the last one sent and no manual refresh happened since;
        ' after Load envio is False, so the first send never asks.
        If fechaOld = DtpFecha.Value.ToShortDateString And envio Then
            If MessageBox.Show("Parece que al listado de citas en pantalla ya se les ha enviado el SMS." + vbCrLf + "¿Desea continuar de todas formas?", "Confirmación", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                ButtonEnviar.Enabled = True
                Exit Sub
            End If
        End If

        fechaOld = DtpFecha.Value.ToShortDateString
        envio = True

        ProgressBar1.Minimum = 0
        ' The bar runs from 0 to the marked count, one step per attempted SMS.
        ProgressBar1.Maximum = cuentaSeleccionados


        HiloEnviarSMS = New Thread(AddressOf EnviarSMS)
        ' As a background thread it does not keep the process running once the application's
        ' foreground threads end.
        HiloEnviarSMS.IsBackground = True
        HiloEnviarSMS.Start()
    End Sub

    ''' <summary>
    ''' Runs on the sending thread: walks the grid, sends to rows with ENVIAR True and a non-empty
    ''' MOVILSMS, then updates the agenda, reloads and shows the totals.
    ''' </summary>
    Private Sub EnviarSMS()
        Dim mensaje As String
        Dim numeroE As String
        Dim contador As Integer = 0


        For Each fila As DataGridViewRow In Dgv.Rows

            If (CBool(fila.Cells("ENVIAR").Value) = True And Not String.IsNullOrEmpty(fila.Cells("MOVILSMS").Value)) Then
                Dim codCita As Integer = fila.Cells("IDCita").Value
                Dim fechaCita As String = fila.Cells("Fecha").Value
                Dim horaCita As String = fila.Cells("HORA").Value
                ' The number gets the 34 country prefix, e.g. 600111222 becomes 34600111222.
                numeroE = String.Format("34{0}", fila.Cells("MOVILSMS").Value)
                ' The text comes from the MensatekDatos.Mensaje template with [FECHA], [HORA] and
                ' [EMPRESA] replaced; the date text is the Fecha cell converted with the current
                ' culture.
                mensaje = MensatekDatos.Mensaje
                mensaje = mensaje.Replace("[FECHA]", fechaCita)
                mensaje = mensaje.Replace("[HORA]", horaCita)
                mensaje = mensaje.Replace("[EMPRESA]", ModuleLanteVia.pConfiguracion.Vertical("EMPRESA", False))

                Dim resMensatek As New ClassSMS.RespMensatek
                resMensatek = SMS.EnviarSMS(mensaje, numeroE)
                ' A response counts as successful only when Res is non-empty and its integer value
                ' is above 0.
                If Not String.IsNullOrEmpty(resMensatek.Res) AndAlso CInt(resMensatek.Res) > 0 Then
                    numEnviosExitosos += 1
                End If
                ' IDCita is the table's primary key, so each row adds a distinct key.
                dicRespMensatek.Add(codCita, resMensatek)

                contador += 1
                ' contador counts attempted sends, successful or not, and drives the progress
                ' display.
                ActualizarProgreso(contador)
            End If

        Next

        ' The agenda is updated and the grid reloaded before the totals are shown.
        ActualizarSmsCita()

        ActualizarResultadoEnvio(contador)

        HiloEnviarSMS.Abort()

    End Sub

    ''' <summary>
    ''' One call per attempted SMS: the bar advances one step and the percentage is recomputed from
    ''' contador.
    ''' </summary>
    Private Sub ActualizarProgreso(contador As Integer)
        ActualizarBarraProgreso()
        ActualizarPorcentajeProgreso(contador)
    End Sub

    Private Sub ActualizarBarraProgreso()
        ' Stops advancing once the bar has passed numEnvios.
        If ProgressBar1.Value > numEnvios Then
            Exit Sub
        End If

        ' From the sending thread this reruns itself on the UI thread, so each call adds exactly
        ' one step.
        If ProgressBar1.InvokeRequired Then
            ' Se necesita hacer una llamada delegada empleando Invoke()
            Dim d As New DelActualizarBarraProgreso(AddressOf Me.ActualizarBarraProgreso)
            Me.Invoke(d)
        Else
            ' En caso que se pueda acceder a la ProgressBar1, actualmente
            ' no usando un subproceso independiente, se puede acceder a
            ' Sencillamente se puede hacer esto

            ProgressBar1.Value += 1
        End If
    End Sub

    Private Sub ActualizarPorcentajeProgreso(contador As Integer)
        ' Ignores counts above numEnvios, so the label never goes past 100%.
        If contador > numEnvios Then
            Exit Sub
        End If

        If LabelPorcentaje.InvokeRequired Then
            ' Se necesita hacer una llamada delegada empleando Invoke()
            Dim d As New DelActualizarPorcentajeProgreso(AddressOf Me.ActualizarPorcentajeProgreso)
            Me.Invoke(d, New Object() {contador})
        Else
            ' En caso que se pueda acceder a Label, actualmente
            ' no usando un subproceso independiente, se puede acceder a
            ' Sencillamente se puede hacer esto

            Dim porcentaje As Integer = (CInt(contador) * 100) / numEnvios

            ' The share is rounded into an Integer, e.g. 2 of 3 gives 66.67 and shows 67%, while 3
            ' of 4 shows 75%.
            LabelPorcentaje.Text = String.Format("{0}%", porcentaje.ToString)
        End If
    End Sub

    ''' <summary>
    ''' Shows the attempted count and numEnviosExitosos and re-enables ButtonEnviar; from another
    ''' thread each step reruns this method on the UI thread with the same count.
    ''' </summary>
    Private Sub ActualizarResultadoEnvio(enviados As Integer)
        If LabelNumSmsEnviados.InvokeRequired Then
            ' Se necesita hacer una llamada delegada empleando Invoke()
            Dim d As New DelFinEnvioSms(AddressOf Me.ActualizarResultadoEnvio)
            Me.Invoke(d, New Object() {enviados})
        Else
            LabelNumSmsEnviados.Text = String.Format("Nº SMS enviados: {0}", enviados.ToString)
        End If

        If LabelSmsExito.InvokeRequired Then
            ' Se necesita hacer una llamada delegada empleando Invoke()
            Dim d As New DelFinEnvioSms(AddressOf Me.ActualizarResultadoEnvio)
            Me.Invoke(d, New Object() {enviados})
        Else
            LabelSmsExito.Text = String.Format("Nº SMS exitosos: {0}", numEnviosExitosos.ToString)
        End If

        If ButtonEnviar.InvokeRequired Then
            ' Se necesita hacer una llamada delegada empleando Invoke()
            Dim d As New DelFinEnvioSms(AddressOf Me.ActualizarResultadoEnvio)
            Me.Invoke(d, New Object() {enviados})
        Else
            ButtonEnviar.Enabled = True
        End If
    End Sub

    Private Sub ActualizarSmsCita()
        If Not finHiloEnviar Then
            ' Flipping the flag first makes a second call in the same send do nothing.
            finHiloEnviar = Not finHiloEnviar
            ' actualizar en agenda los datos recibidos
            If SMS.ActualizarSmsEnAgenda(dicRespMensatek) Then
                Refrescar()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Flips ENVIAR on every eligible row, in both tRegistros and the grid, so rows already marked
    ''' by hand become unmarked; it also runs when Refrescar resets the box from checked to
    ''' unchecked.
    ''' </summary>
    Private Sub CheckBoxMarcar_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxMarcar.CheckedChanged
        Dim myDgv As DataGridView = Dgv
        ejecutarEvento = False
        cuentaSeleccionados = 0
        Try
            Dim drEnviar As DataRow
            Dim marcado As Boolean = False
            For Each row As DataGridViewRow In myDgv.Rows
                ' Eligible rows have a MOVILSMS, a HORA that parses as a time, no SMS sent yet
                ' (NUMSMS 0 or less) and an ESTADO other than CONFIRMADA; only these are counted
                ' here.
                If Not String.IsNullOrEmpty(row.Cells("MOVILSMS").Value) AndAlso IsDate(CStr(row.Cells("HORA").Value)) AndAlso CInt(row.Cells("NUMSMS").Value) <= 0 AndAlso CStr(row.Cells("ESTADO").Value) <> "CONFIRMADA" Then
                    ' A grid row with no matching data row keeps its current mark.
                    drEnviar = tRegistros.Rows.Find(CInt(row.Cells("IDCita").Value))
                    If Not drEnviar Is Nothing Then
                        If IsDBNull(drEnviar("ENVIAR")) Then
                            marcado = False
                        Else
                            marcado = drEnviar("ENVIAR")
                        End If
                        drEnviar("ENVIAR") = Not marcado
                        row.Cells("ENVIAR").Value = Not marcado
                    End If

                    If CBool(row.Cells("ENVIAR").Value) = True Then cuentaSeleccionados += 1
                End If
            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
        LabelNumSmsEnviar.Text = String.Format("Nº SMS a enviar: {0}", cuentaSeleccionados.ToString)
        ejecutarEvento = True    ' vuelve a activar el evento de la tabla
    End Sub

    Private Sub Dgv_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles Dgv.CellClick
        ' A click on ENVIAR flips the mark in the data row found by IDCita and in the cell; the
        ' cell write raises Dgv_CellValueChanged, which recounts.
        If e.RowIndex > -1 AndAlso Dgv.Columns(e.ColumnIndex).Name = "ENVIAR" Then
            Dim valor As Boolean = Not CBool(Dgv.CurrentCell.Value)
            Dim drEnviar As DataRow = Nothing
            drEnviar = tRegistros.Rows.Find(CInt(Dgv.CurrentRow.Cells("IDCita").Value))
            If Not drEnviar Is Nothing Then
                drEnviar("ENVIAR") = valor
                Dgv.CurrentCell.Value = valor
            End If
        End If
    End Sub

    Private Sub Dgv_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles Dgv.CellDoubleClick
        ' A double click on ESTADO lets the user pick a new state; the cell changes only when
        ' ActualizarEstadoCitacion succeeds.
        If e.RowIndex > -1 AndAlso Dgv.Columns(e.ColumnIndex).Name = "ESTADO" Then
            ' se ha escogido cambiar el estado de la cita deberíamos actualizar tambien la leyenda del modo citacion
            Dim fS As New FormSeleccionador
            fS.queQuiero = "ESTADOSCITA"
            fS.campo = "Leyenda"
            fS.campoId = "Id"
            fS.ShowDialog()
            If fS.seleccionadoId > 0 Then
                Me.Cursor = Cursors.WaitCursor
                ' actualizamos la tabla con el estado seleccionado
                If SMS.ActualizarEstadoCitacion(CInt(Dgv.CurrentRow.Cells("IDCita").Value), fS.seleccionadoId) Then
                    ' actualizar la rejilla
                    BsLeyendasModoCitacion.Position = fS.seleccionadoId - 1
                    ' Position is set to the chosen id minus 1, so this shows the right legend
                    ' only when state ids start at 1 and follow the binding source order; e.g. id
                    ' 3 reads the second column of the row at position 2.
                    Dgv.CurrentCell.Value = DirectCast(BsLeyendasModoCitacion.Current, DataRowView).Row.Item(1).ToString
                Else
                    Mensajin("ERROR AL ACTUALIZAR EL ESTADO DE LA CITA", 0)
                End If
                Me.Cursor = Cursors.Default
            End If
            fS.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Counts every grid row marked ENVIAR, without the eligibility tests of
    ''' CheckBoxMarcar_CheckedChanged, and updates the label.
    ''' </summary>
    Private Sub CuentaSmsEnviar()
        cuentaSeleccionados = 0
        For Each row As DataGridViewRow In Dgv.Rows
            If CBool(row.Cells("ENVIAR").Value) = True Then cuentaSeleccionados += 1
        Next
        LabelNumSmsEnviar.Text = String.Format("Nº SMS a enviar: {0}", cuentaSeleccionados.ToString)
    End Sub

    Private Sub Dgv_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles Dgv.CellValueChanged
        ' Recounts only on ENVIAR changes made outside a grid fill or mass marking.
        If ejecutarEvento Then
            If e.RowIndex > -1 AndAlso Dgv.Columns(e.ColumnIndex).Name = "ENVIAR" Then
                CuentaSmsEnviar()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The search box is highlighted yellow while it has focus and goes back to white when it loses
    ''' it.
    ''' </summary>
    Private Sub TextBoxBusca_GotFocus(sender As Object, e As EventArgs) Handles TextBoxBusca.GotFocus
        TextBoxBusca.BackColor = Color.Yellow
    End Sub

    Private Sub TextBoxBusca_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBoxBusca.KeyUp
        If e.KeyCode = Keys.Enter Then LocalizaPacienteEnGrid()
    End Sub

    Private Sub TextBoxBusca_LostFocus(sender As Object, e As EventArgs) Handles TextBoxBusca.LostFocus
        TextBoxBusca.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Selects every row whose PACIENTE contains the search text in upper case, clearing the
    ''' previous selection; names stored in lower or mixed case do not match.
    ''' </summary>
    Private Sub LocalizaPacienteEnGrid()
        ' buscar en el campo paciente de los registros cargados en el grid
        ' marcar la celda con el criterio tecleado

        Dim cadena As String = TextBoxBusca.Text

        If cadena.Length > 0 Then
            Dgv.ClearSelection()
            For Each r As DataGridViewRow In Dgv.Rows
                If InStr(CStr(r.Cells("PACIENTE").Value), UCase(cadena)) > 0 Then
                    Try
                        r.Selected = True
                        ' Selecting the AGENDA cell as well highlights it within each matching
                        ' row.
                        r.Cells("AGENDA").Selected = True
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                End If
            Next
        Else
            Mensajin("INTRODUZCA EL NOMBRE DEL PACIENTE A LOCALIZAR", 0)
        End If
    End Sub

    Private Sub ButtonBuscar_Click(sender As Object, e As EventArgs) Handles ButtonBuscar.Click
        LocalizaPacienteEnGrid()
    End Sub

    ''' <summary>
    ''' Clicking the credit label queries the credit again; it is the only way to refresh the cached
    ''' value after a send.
    ''' </summary>
    Private Sub LabelCredito_Click(sender As Object, e As EventArgs) Handles LabelCredito.Click
        ObtenerMostrarCredito()
    End Sub
End Class
