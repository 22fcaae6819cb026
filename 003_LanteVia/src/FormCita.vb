''' <summary>
''' Diálogo de creación y edición de una cita. El llamador rellena EntidadCita (Id 0 = cita nueva),
''' titularAgendaNombre, Intervalo y, según el caso, seleccionarHora (citar a otra hora) o
''' HorasStrip (multicita con las horas seleccionadas). Al aceptar graba la cita en
''' Agenda_Citacion mediante ClaseAgenda y deja SeleccionOK a True para que la agenda se recargue.
''' </summary>
Public Class FormCita

    ''' <summary>
    ''' For an existing cita, CargarCita fills this entity and GrabarCita overwrites it from the
    ''' controls. After an insert, its Id is set to the generated id.
    ''' </summary>
    Public Property EntidadCita As ClassEntidadCita = New ClassEntidadCita
    Public Property titularAgendaNombre As String = ""
    Public Property seleccionarHora As Boolean = False
    ''' <summary>
    ''' Minutes per agenda slot. It is added to the multicita duration, and when it is 0 the hour
    ''' selector uses 5 instead.
    ''' </summary>
    Public Property Intervalo As Integer = 0
    Public Property SeleccionOK As Boolean = False
    ''' <summary>
    ''' Slot times chosen in the agenda. Only more than one entry, together with a HoraF, makes the
    ''' form treat the cita as a multicita.
    ''' </summary>
    Public Property HorasStrip As List(Of String) = Nothing

    Private ReadOnly cAgenda As New ClaseAgenda

    Private Sub FormCita_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        BackColor = My.Settings.ColorFormPrincipal
        For Each c As Control In Controls
            If TypeOf c Is Label Or TypeOf c Is CheckBox Then
                c.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        LabelHora.ForeColor = Color.Black

        ' CITA EXISTENTE: SE LEE DE LA BASE DE DATOS
        If EntidadCita.Id > 0 Then
            ' If the record no longer exists, the form closes from Load, and Exit Sub skips the
            ' rest of the setup.
            If Not CargarCita() Then
                MessageBox.Show("No se ha encontrado la cita. Es posible que haya sido eliminada.", "Detalle cita", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Close()
                Exit Sub
            End If
            Text = "Detalle cita"
        Else
            Text = "Nueva cita"
        End If

        LabelTitular.Text = titularAgendaNombre
        ' "dddd" and "MMMM" give the day and month names of the current culture. StrConv with
        ' vbProperCase capitalises only the day name, so the month stays in lower case.
        LabelFecha.Text = String.Format("{0}, {1} de {2} de {3}", StrConv(EntidadCita.Fecha.ToString("dddd"), vbProperCase), EntidadCita.Fecha.Day, EntidadCita.Fecha.ToString("MMMM"), EntidadCita.Fecha.Year)
        LabelHora.Text = EntidadCita.Hora

        ' MULTICITA: DE LA PRIMERA A LA ÚLTIMA HORA SELECCIONADA
        If EsMultiCita() Then
            ' HoraF is the start of the last slot, so one Intervalo is added for that slot's
            ' length. For example, 10:00 to 10:30 with Intervalo 15 gives 30 + 15 = 45 minutes;
            ' with three slots this shows "(3 horas)".
            Dim minutos As Long = DateDiff(DateInterval.Minute, CDate(EntidadCita.Hora), CDate(EntidadCita.HoraF)) + Intervalo
            LabelDuracion.Text = String.Format("De {0} a {1} -> {2} minutos ({3} horas)", EntidadCita.Hora, EntidadCita.HoraF, minutos, HorasStrip.Count)
            LabelDuracion.Visible = True
        Else
            LabelDuracion.Visible = False
        End If

        TextBoxPaciente.Text = EntidadCita.Nombre
        TextBoxTelefono.Text = EntidadCita.Telefono
        TextBoxMovil.Text = EntidadCita.Movil
        TextBoxMotivo.Text = EntidadCita.Motivo
        TextBoxNotas.Text = EntidadCita.Notas
        ' Any non-zero PrimeraVez value ticks the box. On save it is written back as 1 or 0.
        CheckBoxPrimeraVez.Checked = (EntidadCita.PrimeraVez <> 0)

        UcSeleccionarHora1.Visible = False
        ' The hour selector stays hidden at the top-left corner until PresentarHora shows it above
        ' the other controls.
        UcSeleccionarHora1.Location = New Point(10, 10)
        ' The hand cursor marks the hour label as clickable only when the caller allows choosing
        ' another hour.
        LabelHora.Cursor = If(seleccionarHora, Cursors.Hand, Cursors.Default)

    End Sub

    Private Sub FormCita_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' CITAR OTRA HORA: SE PROPONE UNA HORA CERCANA A LA DEL HUECO
        If seleccionarHora Then
            ' This runs in Shown, not Load, so the selector opens over a visible form. Only this
            ' automatic first opening passes True for SumarMinuto; clicks on the label pass False.
            PresentarHora(True)
        Else
            TextBoxPaciente.Focus()
        End If
    End Sub

    Private Function EsMultiCita() As Boolean
        ' All three conditions must hold. A single hour, or a missing HoraF, makes the cita a
        ' single one.
        Return HorasStrip IsNot Nothing AndAlso HorasStrip.Count > 1 AndAlso Not String.IsNullOrEmpty(EntidadCita.HoraF)
    End Function

    ''' <summary>
    ''' Lee la cita EntidadCita.Id de Agenda_Citacion. False si no existe.
    ''' </summary>
    Private Function CargarCita() As Boolean
        Dim listaParametros As New Dictionary(Of String, Object)
        listaParametros.Add("@IDCita", EntidadCita.Id)
        Dim dr As DataRow = cAgenda.ObtenerRegistro(ccLanteVia, "SELECT * FROM Agenda_Citacion WHERE IDCita=@IDCita", listaParametros)
        If dr Is Nothing Then
            Return False
        End If
        With EntidadCita
            .Fecha = CDate(dr("Fecha"))
            .Hora = dr("Hora").ToString
            ' Stored names carry "~" where the displayed name has an apostrophe.
            .Nombre = Replace(dr("Nombre").ToString, "~", "'")
            ' Val returns 0 for empty or non-numeric text, so a NULL column, whose ToString is
            ' empty, becomes 0.
            .Cp = Val(dr("cp").ToString)
            .Fila = Val(dr("Fila").ToString)
            .Motivo = dr("motivoC").ToString
            .Medico = Val(dr("C_Medico").ToString)
            .PrimeraVez = Val(dr("PrimeraVez").ToString)
            .EstadoFinal = dr("EstadoFinal").ToString
            .Telefono = dr("Telefono").ToString
            .Movil = dr("Movil").ToString
            .IdDocumento = Val(dr("ID_documento").ToString)
            .ColorLed = Val(dr("ColorLed").ToString)
            .TipoConsulta = dr("TipoConsulta").ToString
            .Notas = dr("Notas").ToString
            .AseguradoraId = Val(dr("AseguradoraId").ToString)
            .MedicoPreferidoId = Val(dr("MedicoPreferidoId").ToString)
        End With
        Return True
    End Function

    Private Sub PresentarHora(sumarMinuto As Boolean)
        With UcSeleccionarHora1
            ' The selector targets LabelHora. GrabarCita reads the new hour from LabelHora.Text,
            ' not from EntidadCita.Hora.
            .ObjetoDestino = LabelHora
            .HoraInicial = LabelHora.Text
            .Intervalo = If(Intervalo > 0, Intervalo, 5)
            .SumarMinuto = sumarMinuto
            .Carga()
            .Visible = True
            .BringToFront()
        End With
    End Sub

    Private Sub LabelHora_Click(sender As Object, e As EventArgs) Handles LabelHora.Click
        If seleccionarHora Then
            PresentarHora(False)
        End If
    End Sub

    Private Sub ButtonBuscarPaciente_Click(sender As Object, e As EventArgs) Handles ButtonBuscarPaciente.Click

        Cursor = Cursors.WaitCursor

        Dim oPacientes As New FormPacientes
        oPacientes.vieneDesde = "CITA"
        oPacientes.modoCaptura = True
        oPacientes.StartPosition = FormStartPosition.CenterScreen
        oPacientes.ePaciente = New ClassEntidadPaciente
        oPacientes.ePaciente.PacienteTelefono = TextBoxTelefono.Text
        oPacientes.ePaciente.PacienteMovil = TextBoxMovil.Text
        ' "Apellidos, Nombre" se reparte en apellidos y nombre para una ficha nueva
        Dim cadenaPaciente As String = Trim(TextBoxPaciente.Text)
        ' For example, "GARCIA LOPEZ, ANA" gives apellidos "GARCIA LOPEZ" and nombre "ANA". Only
        ' the first two parts are used, so any text after a second comma is dropped.
        If InStr(cadenaPaciente, ",") > 0 Then
            Dim aLeer() As String = cadenaPaciente.Split(",")
            oPacientes.ePaciente.PacienteApellidos = aLeer(0).Trim
            oPacientes.ePaciente.PacienteNombre = aLeer(1).Trim
        Else
            oPacientes.ePaciente.PacienteApellidos = cadenaPaciente
        End If
        oPacientes.cadenaBusqueda = cadenaPaciente
        oPacientes.ShowDialog()

        ' If the patient search closes without a selection, ePacienteSeleccionado is Nothing and
        ' the cita fields stay as they are.
        If Not oPacientes.ePacienteSeleccionado Is Nothing Then
            With oPacientes.ePacienteSeleccionado
                AsignarPaciente(.PacienteCp, .PacienteApellidos & ", " & .PacienteNombre, .PacienteTelefono, .PacienteMovil, .PacienteAseguradoraId, .PacienteMedicoId)
            End With
        End If
        ' A form shown with ShowDialog isn't disposed when it closes, so it is disposed here
        ' explicitly.
        oPacientes.Dispose()

        Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Vincula la cita con un paciente de la base de datos.
    ''' </summary>
    Friend Sub AsignarPaciente(cp As Integer, nombre As String, telefono As String, movil As String, aseguradoraId As Integer, medicoPreferidoId As Integer)
        EntidadCita.Cp = cp
        EntidadCita.AseguradoraId = aseguradoraId
        EntidadCita.MedicoPreferidoId = medicoPreferidoId
        TextBoxPaciente.Text = UCase(nombre)
        TextBoxTelefono.Text = telefono
        TextBoxMovil.Text = movil
        ' This is only a notice: the patient stays linked even when the preferred médico differs
        ' from the agenda's titular.
        If medicoPreferidoId > 0 AndAlso EntidadCita.EsMedico AndAlso medicoPreferidoId <> EntidadCita.Medico Then
            MessageBox.Show("Se informa de que el médico preferido del paciente seleccionado no coincide con el titular de la agenda.", "Comprobando médico preferido", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub ButtonAceptar_Click(sender As Object, e As EventArgs) Handles ButtonAceptar.Click
        If GrabarCita() Then
            SeleccionOK = True
            Close()
        End If
    End Sub

    Private Sub ButtonCancelar_Click(sender As Object, e As EventArgs) Handles ButtonCancelar.Click
        SeleccionOK = False
        Close()
    End Sub

    ''' <summary>
    ''' Graba la cita: inserta una cita nueva (o la multicita: la primera hora con Fila = -1 y cada
    ''' hora secundaria con Fila = id de la primera) o actualiza la existente.
    ''' </summary>
    Friend Function GrabarCita() As Boolean

        ' The name is saved trimmed and in upper case. An empty result stops the save before
        ' anything is written.
        Dim nombrePaciente As String = UCase(Trim(TextBoxPaciente.Text))
        If nombrePaciente.Length = 0 Then
            MessageBox.Show("No ha especificado paciente o nota.", "Grabar cita", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        Dim horaAnterior As String = EntidadCita.Hora
        Dim horaNueva As String = LabelHora.Text
        ' A multicita is checked over the whole range from its first to its last hour; a single
        ' cita is checked at its one hour only.
        Dim horaFinal As String = If(EsMultiCita(), EntidadCita.HoraF, horaNueva)

        With EntidadCita
            .Nombre = nombrePaciente
            .Hora = horaNueva
            .Telefono = Trim(TextBoxTelefono.Text)
            .Movil = Trim(TextBoxMovil.Text)
            .Motivo = Trim(TextBoxMotivo.Text)
            .Notas = TextBoxNotas.Text
            .PrimeraVez = If(CheckBoxPrimeraVez.Checked, 1, 0)
            .IdUsuarioUltimo = UsuarioApp.Id
            ' Building the value from the short date and short time strings drops the seconds, so
            ' FechaModifica has minute precision.
            .FechaModifica = CDate(String.Format("{0} {1}", Now.ToShortDateString, Now.ToShortTimeString))
        End With

        If EntidadCita.Id = 0 Then
            ' CITA NUEVA: LICENCIA Y HORA LIBRE
            If (Not RegistradoOK AndAlso Not ComprobarLicenciaUso()) Then Return False
            ' A result above zero is taken to mean the hour is already taken.
            If ComprobarHoraCitaLibre(EntidadCita.Fecha, horaNueva, horaFinal, EntidadCita.Medico, "1") > 0 Then
                MessageBox.Show(String.Format("La hora seleccionada ({0}) ya figura como asignada.", horaNueva), "Comprobando hora disponible...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            ' Un paciente vinculado o "Apellidos, Nombre" es una cita; cualquier otro texto, una nota
            If EntidadCita.Cp > 0 OrElse Split(nombrePaciente, ",").Length = 2 Then
                EntidadCita.EstadoFinal = "0"
            Else
                EntidadCita.EstadoFinal = "NOTA"
            End If
            EntidadCita.IdUsuarioCita = UsuarioApp.Id
            EntidadCita.IdUsuarioConfirma = 0
            EntidadCita.FechaAlta = EntidadCita.FechaModifica
            ' Fila -1 marks the first row of a multicita; 0 marks a single cita.
            EntidadCita.Fila = If(EsMultiCita(), -1, 0)

            cAgenda.EntidadCita = EntidadCita
            ' A generated id of 0 or less counts as failure, and no secondary rows or text entry
            ' are written.
            Dim idGenerado As Integer = cAgenda.InsertarCita()
            If idGenerado <= 0 Then
                Return False
            End If

            If EsMultiCita() Then
                ' Each of the other selected hours becomes a secondary row whose Fila holds the
                ' first row's id. The first hour itself is skipped because it was just inserted.
                For Each hora As String In HorasStrip
                    If hora <> horaNueva Then
                        EntidadCita.Hora = hora
                        EntidadCita.Fila = idGenerado
                        cAgenda.InsertarCita()
                    End If
                Next
                ' The hour and Fila are restored so the entity again describes the first row when
                ' the caller reads it.
                EntidadCita.Hora = horaNueva
                EntidadCita.Fila = -1
            End If
            EntidadCita.Id = idGenerado

            ' The Collection is keyed "1" to "9" and passed to SalvarCitaTXT. Add takes the value
            ' first and the key second.
            Dim coleccion As New Collection
            coleccion.Add(EntidadCita.Fecha.ToShortDateString, "1")
            coleccion.Add(idGenerado.ToString, "2")
            coleccion.Add(horaNueva, "3")
            coleccion.Add(titularAgendaNombre, "4")
            coleccion.Add(nombrePaciente, "5")
            coleccion.Add(EntidadCita.Telefono, "6")
            coleccion.Add(EntidadCita.Movil, "7")
            coleccion.Add(EntidadCita.Motivo, "8")
            coleccion.Add("+ ALTA", "9")
            cAgenda.SalvarCitaTXT(coleccion)
            Return True
        Else
            ' CITA EXISTENTE: SI CAMBIA LA HORA, LA NUEVA DEBE ESTAR LIBRE
            If horaNueva <> horaAnterior AndAlso ComprobarHoraCitaLibre(EntidadCita.Fecha, horaNueva, horaNueva, EntidadCita.Medico, "1") > 0 Then
                MessageBox.Show(String.Format("La hora seleccionada ({0}) ya figura como asignada.", horaNueva), "Comprobando hora disponible...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' The old hour is restored so the entity matches the stored record after the save
                ' is refused.
                EntidadCita.Hora = horaAnterior
                Return False
            End If
            cAgenda.EntidadCita = EntidadCita
            If Not cAgenda.ActualizarCita() Then
                Return False
            End If
            ' Las horas secundarias de una multicita muestran los datos de la primera
            If EntidadCita.Fila = -1 Then
                Dim listaParametros As New Dictionary(Of String, Object)
                Dim comandoSql As String = "UPDATE Agenda_Citacion SET Nombre=@Nombre, cp=@cp, Telefono=@Telefono, Movil=@Movil, motivoC=@motivoC WHERE Fila=@Fila"
                listaParametros.Add("@Nombre", EntidadCita.Nombre)
                listaParametros.Add("@cp", EntidadCita.Cp)
                listaParametros.Add("@Telefono", EntidadCita.Telefono)
                listaParametros.Add("@Movil", EntidadCita.Movil)
                listaParametros.Add("@motivoC", EntidadCita.Motivo)
                listaParametros.Add("@Fila", EntidadCita.Id)
                cAgenda.EjecutarComando(ccLanteVia, comandoSql, listaParametros, False)
            End If
            Return True
        End If

    End Function

End Class
