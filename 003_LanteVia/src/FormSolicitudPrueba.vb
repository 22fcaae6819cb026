''' <summary>
''' Lets the user fill in a laboratory test request for the patient and doctor passed in through the
''' public properties. The user picks the laboratory and test type from a selector dialog, saves the
''' request, and opens a generated PDF. The Shown handler fills the labels from those properties.
''' The double-click handlers store the chosen ids in LaboratorioId and PruebaId, and
''' ButtonListo_Click validates everything, inserts or updates an EntidadLaborario through
''' ClaseLaboratorio, then calls GenerarPDF. After the first successful insert, Identificador and
''' eLaborario hold the new record, so later clicks update it instead of inserting again. Status
''' messages go through Mensajin and disappear on a timer tick or a click.
''' </summary>
Public Class FormSolicitudPrueba
    Private Property Identificador As Integer = 0
    Public Property PacienteId As Integer = 0
    Public Property PacienteNombre As String = ""
    Public Property PacienteNacimiento As String = ""
    Public Property Medico As String = ""
    Public Property MedicoId As Integer = 0
    ''' <summary>
    ''' Holds today's date, converted back from its short-date text; it is shown on the form and
    ''' saved with a new record.
    ''' </summary>
    Private Property Fecha As Date = Now.ToShortDateString
    Private Property Datos As String = ""
    Private Property Observaciones As String = ""
    Private Property Laboratorio As String = ""
    Private Property LaboratorioId As Integer = 0

    Private Property PruebaId As Integer = 0
    Private Property Prueba As String = ""


    Private ReadOnly cLaboratorio As New ClaseLaboratorio
    Private eLaborario As New EntidadLaborario
    ''' <summary>
    ''' Becomes True after a successful insert or update and decides whether ButtonListo_Click goes
    ''' on to generate the PDF.
    ''' </summary>
    Private seGrabo As Boolean = False

    Private Sub FormSolicitudPrueba_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub

    Private Sub FormSolicitudPrueba_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' With no saved record yet, the placeholder texts are put into the fields and then copied
        ' into the labels below.
        If Identificador = 0 Then
            LabelIdentificador.Text = "PENDIENTE HASTA GRABACIÓN"
            Laboratorio = "NO ASIGNADO"
            Prueba = "NO ASIGNADO"
        Else
            LabelIdentificador.Text = Identificador.ToString
        End If

        LabelPacienteNombre.Text = PacienteNombre
        LabelPacienteNacimiento.Text = PacienteNacimiento
        LabelMedico.Text = Medico
        LabelFecha.Text = Fecha.ToShortDateString
        LabelLaboratorio.Text = Laboratorio
        LabelPrueba.Text = Prueba
        LabelMensajin.Text = ""
        LabelMensajin.Visible = False


        TextBoxDatos.Focus()

    End Sub

    ''' <summary>
    ''' Shared by both text boxes: the focused one is tinted light yellow, and CajaTextoPierdeFoco
    ''' turns it back to white.
    ''' </summary>
    Private Sub CajaTextoObtieneFoco(sender As Object, e As EventArgs) Handles TextBoxObservaciones.GotFocus, TextBoxDatos.GotFocus
        DirectCast(sender, TextBox).BackColor = Color.FromArgb(255, 255, 192)
    End Sub

    Private Sub CajaTextoPierdeFoco(sender As Object, e As EventArgs) Handles TextBoxObservaciones.LostFocus, TextBoxDatos.LostFocus
        DirectCast(sender, TextBox).BackColor = Color.White
    End Sub

    Private Sub ButtonListo_Click(sender As Object, e As EventArgs) Handles ButtonListo.Click
        ' The checks run in this order, and the first missing value shows its message, restores
        ' the cursor and stops. Nothing is saved until the laboratory, test type, patient, doctor
        ' and request text are all present.
        Cursor = Cursors.WaitCursor

        If LaboratorioId = 0 Then
            Cursor = Cursors.Default
            Mensajin("FALTA LABORATORIO", "ROJO", 3000)
            Exit Sub
        End If

        If PruebaId = 0 Then
            Cursor = Cursors.Default
            Mensajin("FALTA TIPO PRUEBA", "ROJO", 3000)
            Exit Sub
        End If

        If PacienteId = 0 Then
            Cursor = Cursors.Default
            Mensajin("FALTA PACIENTE", "ROJO", 3000)
            Exit Sub
        End If

        If MedicoId = 0 Then
            Cursor = Cursors.Default
            Mensajin("FALTA MÉDICO", "ROJO", 3000)
            Exit Sub
        End If

        Datos = TextBoxDatos.Text
        Observaciones = TextBoxObservaciones.Text

        ' Only the request text is required; empty observations are accepted, and whitespace-only
        ' request text also passes this check.
        If String.IsNullOrEmpty(Datos) Then
            Cursor = Cursors.Default
            Mensajin("FALTA SOLICITUD", "ROJO", 3000)
            Exit Sub
        End If

        ' Identificador is 0 until the first successful insert, so the first click inserts and
        ' every later click on the same form takes the update branch.
        If Identificador = 0 Then
            eLaborario = New EntidadLaborario

            With eLaborario
                .Id = 0
                .PacienteId = PacienteId
                .MedicoId = MedicoId
                .Fecha = Fecha
                .LaboratorioId = LaboratorioId
                .Datos = Datos
                .Observaciones = Observaciones
                .IdTipoPrueba = PruebaId
            End With

            ' A positive return is taken as the new record's id; zero or less means the insert
            ' failed, and the form stays in insert mode.
            Dim nId As Integer = cLaboratorio.NuevoRegistro(eLaborario)

            If nId > 0 Then
                eLaborario.Id = nId
                Identificador = nId
                LabelIdentificador.Text = nId.ToString
                Mensajin("GRABACIÓN SATISFACTORIA", "VERDE", 3000)
                seGrabo = True
            Else
                Mensajin("NO GRABADO", "ROJO", 3000)
            End If
        Else
            ' Only the laboratory, request text and observations are copied into the entity kept
            ' from the insert; its patient, doctor, date and test type stay as first saved.
            With eLaborario
                .LaboratorioId = LaboratorioId
                .Datos = Datos
                .Observaciones = Observaciones
            End With

            If cLaboratorio.ActualizarRegistro(eLaborario) > 0 Then
                Mensajin("ACTUALIZACIÓN SATISFACTORIA", "VERDE", 3000)
                seGrabo = True
            Else
                Mensajin("NO GRABADO", "ROJO", 3000)
            End If
        End If

        If seGrabo Then
            GenerarPDF()
        End If

        Cursor = Cursors.Default
    End Sub

    Private Sub Mensajin(mensaje As String, colorTexto As String, Optional duracion As Integer = 3000)
        If colorTexto = "VERDE" Then
            LabelMensajin.ForeColor = Color.Lime
        Else
            LabelMensajin.ForeColor = Color.Red
        End If

        LabelMensajin.Text = mensaje
        LabelMensajin.Visible = True
        ' A duration of exactly 3000 leaves the timer's current interval untouched; any other
        ' value replaces it, and that interval then stays for later calls.
        If duracion <> 3000 Then TimerMensajin.Interval = duracion
        TimerMensajin.Enabled = True
    End Sub

    Private Sub TimerMensajin_Tick(sender As Object, e As EventArgs) Handles TimerMensajin.Tick
        ' The timer switches itself off on its first tick, so the message is hidden once rather
        ' than on every interval.
        TimerMensajin.Enabled = False
        LabelMensajin.Text = ""
        LabelMensajin.Visible = False

    End Sub

    ''' <summary>
    ''' Clicking the message dismisses it early and cancels the pending tick.
    ''' </summary>
    Private Sub LabelMensajin_Click(sender As Object, e As EventArgs) Handles LabelMensajin.Click
        TimerMensajin.Enabled = False
        LabelMensajin.Text = ""
        LabelMensajin.Visible = False

    End Sub

    Private Sub GenerarPDF()
        Cursor = Cursors.WaitCursor

        Dim nPdf As New ClassPDF

        ' The laboratory and test names come from the labels, and the date passed is today's
        ' rather than Fecha. The request text, material and observations come from the saved
        ' entity.
        Dim resultado As KeyValuePair(Of Boolean, String) = nPdf.SolicitudPrueba(PacienteNombre, PacienteNacimiento, LabelLaboratorio.Text, Identificador.ToString, CheckBoxMembrete.Checked, Medico, Now.ToShortDateString, eLaborario.Datos, eLaborario.Material, eLaborario.Observaciones, $"SOLICITUD {LabelPrueba.Text}")

        ' Key reports success; only then is Value handed to Process.Start to be opened.
        If resultado.Key Then
            Process.Start(resultado.Value)
        End If

        Cursor = Cursors.Default

    End Sub

    Private Sub MostarLaboratorios()
        Cursor = Cursors.WaitCursor

        Dim formSeleccionar As New FormSeleccionador


        ' The selector is told which list to show and which columns hold the id and the display
        ' text. After the modal dialog closes, only a positive id replaces the current choice;
        ' otherwise the previous one stays.
        With formSeleccionar
            .queQuiero = "LABORATORIOS"
            .campoId = "Id"
            .campo = "Nombre"
            .ShowDialog()

            If .seleccionadoId > 0 Then
                LaboratorioId = .seleccionadoId
                LabelLaboratorio.Text = .seleccionado
            End If

            ' Disposed explicitly because a form shown with ShowDialog is not disposed when it
            ' closes.
            .Dispose()
        End With

        Cursor = Cursors.Default
    End Sub
    Private Sub LabelLaboratorio_DoubleClick(sender As Object, e As EventArgs) Handles LabelLaboratorio.DoubleClick
        MostarLaboratorios()
    End Sub

    Private Sub LabelSeleccionarLaboratorio_DoubleClick(sender As Object, e As EventArgs) Handles LabelSeleccionarLaboratorio.DoubleClick
        MostarLaboratorios()
    End Sub
    Private Sub ButtonCerrar_Click(sender As Object, e As EventArgs) Handles ButtonCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Same selector flow as MostarLaboratorios but for test types, storing the choice in PruebaId
    ''' and LabelPrueba.
    ''' </summary>
    Private Sub MostarTiposPruebas()
        Cursor = Cursors.WaitCursor

        Dim formSeleccionar As New FormSeleccionador
        With formSeleccionar
            .queQuiero = "PRUEBAS"
            .campoId = "Id"
            .campo = "Prueba"
            .ShowDialog()

            If .seleccionadoId > 0 Then
                PruebaId = .seleccionadoId
                LabelPrueba.Text = .seleccionado
            End If

            .Dispose()
        End With

        Cursor = Cursors.Default
    End Sub

    Private Sub LabelTipoPrueba_DoubleClick(sender As Object, e As EventArgs) Handles LabelTipoPrueba.DoubleClick
        MostarTiposPruebas()
    End Sub

    Private Sub LabelPrueba_DoubleClick(sender As Object, e As EventArgs) Handles LabelPrueba.DoubleClick
        MostarTiposPruebas()
    End Sub
End Class
