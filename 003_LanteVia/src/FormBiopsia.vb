''' <summary>
''' Collects a biopsy request for a patient and doctor that the caller sets through the public
''' properties before showing the form, lets the user pick a laboratory in a selector dialog, and
''' then inserts or updates a laboratory record. Shown copies the caller's values into labels.
''' ButtonListo validates the ids and text, saves through cLaboratorio and, once a save succeeds,
''' has GenerarPDF build and open the request document. Status text goes through Mensajin and is
''' hidden by TimerMensajin or by clicking the label.
''' </summary>
Public Class FormBiopsia
#Region "Atributos"
    Private Property Identificador As Integer = 0
    Public Property PacienteId As Integer = 0
    Public Property PacienteNombre As String = ""
    Public Property PacienteNacimiento As String = ""
    Public Property Medico As String = ""
    Public Property MedicoId As Integer = 0
    ''' <summary>
    ''' The short date string is converted back to Date, so Fecha holds today at midnight, fixed
    ''' when the form is created.
    ''' </summary>
    Private Property Fecha As Date = Now.ToShortDateString
    Private Property Datos As String = ""
    Private Property Material As String = ""
    Private Property Observaciones As String = ""
    Private Property Laboratorio As String = ""
    Private Property LaboratorioId As Integer = 0
    Private cLaboratorio As New ClaseLaboratorio
    ''' <summary>
    ''' After an insert this keeps the saved entity with its new Id, and the update path edits this
    ''' same object.
    ''' </summary>
    Private eLaborario As New EntidadLaborario
    ''' <summary>
    ''' Becomes True after a successful insert or update, and ButtonListo checks it to decide
    ''' whether to generate the PDF.
    ''' </summary>
    Private seGrabo As Boolean = False
#End Region

#Region "Rutinas"
    Private Sub FormBiopsia_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If Identificador = 0 Then
            LabelIdentificador.Text = "PENDIENTE HASTA GRABACIÓN"
            ' Only the label text changes; LaboratorioId stays 0, so saving is blocked until a
            ' laboratory is chosen.
            Laboratorio = "NO ASIGNADO"
        Else
            LabelIdentificador.Text = Identificador.ToString
        End If
        LabelPacienteNombre.Text = PacienteNombre
        LabelPacienteNacimiento.Text = PacienteNacimiento
        LabelMedico.Text = Medico
        LabelFecha.Text = Fecha.ToShortDateString
        LabelLaboratorio.Text = Laboratorio
        LabelMensajin.Text = "" : LabelMensajin.Visible = False
        TextBoxDatos.Focus()
    End Sub

    Private Sub CajaTextoObtieneFoco(sender As Object, e As EventArgs) Handles TextBoxDatos.GotFocus, TextBoxObservaciones.GotFocus, TextBoxMaterial.GotFocus
        ' Light yellow (255, 255, 192) marks the focused box, and CajaTextoPierdeFoco restores
        ' white.
        CType(sender, Windows.Forms.TextBox).BackColor = Global.System.Drawing.Color.FromArgb(Global.System.Convert.ToInt32(Global.System.Convert.ToByte(255)), Global.System.Convert.ToInt32(Global.System.Convert.ToByte(255)), Global.System.Convert.ToInt32(Global.System.Convert.ToByte(192)))
    End Sub

    Private Sub CajaTextoPierdeFoco(sender As Object, e As EventArgs) Handles TextBoxDatos.LostFocus, TextBoxObservaciones.LostFocus, TextBoxMaterial.LostFocus
        CType(sender, Windows.Forms.TextBox).BackColor = Global.System.Drawing.Color.White
    End Sub

    Private Sub ButtonListo_Click(sender As Object, e As EventArgs) Handles ButtonListo.Click
        Me.Cursor = Cursors.WaitCursor

        ' Lab, patient and doctor are checked in that order. Each failure restores the cursor
        ' itself because Exit Sub skips the reset at the end.
        If LaboratorioId = 0 Then
            Me.Cursor = Cursors.Default
            Mensajin("FALTA LABORATORIO", "ROJO", 3000)
            Exit Sub
        End If

        If PacienteId = 0 Then
            Me.Cursor = Cursors.Default
            Mensajin("FALTA PACIENTE", "ROJO", 3000)
            Exit Sub
        End If

        If MedicoId = 0 Then
            Me.Cursor = Cursors.Default
            Mensajin("FALTA MÉDICO", "ROJO", 3000)
            Exit Sub
        End If

        Datos = TextBoxDatos.Text
        Material = TextBoxMaterial.Text
        Observaciones = TextBoxObservaciones.Text

        ' Rejects only when both Datos and Material are empty, and Observaciones is optional.
        If String.IsNullOrEmpty(Datos) And String.IsNullOrEmpty(Material) Then
            Me.Cursor = Cursors.Default
            Mensajin("FALTA DATOS/MATERIAL", "ROJO", 3000)
            Exit Sub

        End If

        ' Identificador 0 means nothing has been saved from this form yet, so a new record is
        ' inserted with test type 1.
        If Identificador = 0 Then
            eLaborario = New EntidadLaborario
            With eLaborario
                .Id = 0
                .PacienteId = PacienteId
                .MedicoId = MedicoId
                .Fecha = Fecha
                .LaboratorioId = LaboratorioId
                .Datos = Datos
                .Material = Material
                .Observaciones = Observaciones
                .IdTipoPrueba = 1
            End With

            ' A positive return is taken as the new record id. Storing it in Identificador makes
            ' the next click take the update path.
            Dim vuelta As Integer = cLaboratorio.NuevoRegistro(eLaborario)
            If vuelta > 0 Then
                eLaborario.Id = vuelta
                Identificador = vuelta
                LabelIdentificador.Text = vuelta.ToString
                Me.Mensajin("GRABACIÓN SATISFACTORIA", "VERDE", 3000)
                seGrabo = True
            Else
                Me.Mensajin("NO GRABADO", "ROJO", 3000)
            End If

        Else
            ' Only the editable fields change; Id, patient, doctor and date stay as they were at
            ' insert.
            With eLaborario
                .LaboratorioId = LaboratorioId
                .Datos = Datos
                .Material = Material
                .Observaciones = Observaciones
            End With
            If cLaboratorio.ActualizarRegistro(eLaborario) > 0 Then
                Me.Mensajin("ACTUALIZACIÓN SATISFACTORIA", "VERDE", 3000)
                seGrabo = True
            Else
                Me.Mensajin("NO GRABADO", "ROJO", 3000)

            End If
        End If

        If seGrabo Then
            GenerarPDF()
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub Mensajin(ByVal mensaje As String, ByVal colorTexto As String, ByVal Optional duracion As Integer = 3000)
        ' Any colour other than "VERDE" shows red.
        If colorTexto = "VERDE" Then
            LabelMensajin.ForeColor = Color.Lime
        Else
            LabelMensajin.ForeColor = Color.Red
        End If
        LabelMensajin.Text = mensaje
        LabelMensajin.Visible = True
        ' A call with 3000 leaves the interval unchanged, so it keeps whatever the designer or an
        ' earlier call set.
        If Not duracion = 3000 Then
            TimerMensajin.Interval = duracion
        End If
        TimerMensajin.Enabled = True
    End Sub

    Private Sub TimerMensajin_Tick(sender As Object, e As EventArgs) Handles TimerMensajin.Tick
        ' Disabling on the first tick makes the timer fire once per message.
        TimerMensajin.Enabled = False
        LabelMensajin.Text = ""
        LabelMensajin.Visible = False
    End Sub

    Private Sub LabelMensajin_Click(sender As Object, e As EventArgs) Handles LabelMensajin.Click
        ' Clicking the message dismisses it early and stops the pending timer.
        TimerMensajin.Enabled = False
        LabelMensajin.Text = ""
        LabelMensajin.Visible = False
    End Sub

    Private Sub GenerarPDF()
        Me.Cursor = Cursors.WaitCursor
        Dim cpdf As New ClassPDF
        ' The laboratory name comes from the label, and the printed date is the current date
        ' rather than Fecha. Key reports success and Value is the file path, which Process.Start
        ' opens with its associated program.
        Dim vuelta As KeyValuePair(Of Boolean, String) = cpdf.SolicitudBiopsia(PacienteNombre, PacienteNacimiento, LabelLaboratorio.Text, Identificador.ToString, CheckBoxMembrete.Checked, Medico, Now.ToShortDateString, eLaborario.Datos, eLaborario.Material, eLaborario.Observaciones)
        If vuelta.Key Then
            Process.Start(vuelta.Value)
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub FormBiopsia_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub

    Private Sub MostarLaboratorios()
        Me.Cursor = Cursors.WaitCursor
        Dim FormSeleccion As New FormSeleccionador
        With FormSeleccion
            .queQuiero = "LABORATORIOS"
            .campoId = "Id"
            .campo = "Nombre"
            .ShowDialog()
            ' A selection id of 0 leaves the previous laboratory in place, for example when the
            ' dialog is closed without choosing.
            If .seleccionadoId > 0 Then
                LaboratorioId = .seleccionadoId
                LabelLaboratorio.Text = .seleccionado
            End If
        End With
        ' A form shown with ShowDialog is not disposed when it closes, so it is released here.
        FormSeleccion.Dispose()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Double-clicking either laboratory label opens the same selector.
    ''' </summary>
    Private Sub LabelLaboratorio_DoubleClick(sender As Object, e As EventArgs) Handles LabelLaboratorio.DoubleClick
        MostarLaboratorios()
    End Sub

    Private Sub LabelSeleccionarLaboratorio_DoubleClick(sender As Object, e As EventArgs) Handles LabelSeleccionarLaboratorio.DoubleClick
        MostarLaboratorios()
    End Sub

    Private Sub ButtonCerrar_Click(sender As Object, e As EventArgs) Handles ButtonCerrar.Click
        Me.Close()
    End Sub
#End Region



End Class
