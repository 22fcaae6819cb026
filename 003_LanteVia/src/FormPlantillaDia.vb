''' <summary>
''' Edits the schedule of one doctor's agenda day, either as a whole-day template (TipoPlantilla
''' "DIA") or as an extra time interval added to a base template. The caller sets the public
''' properties before showing the form. The load handler reads them to fill the controls.
''' ButtonGenerarPlantilla_Click validates the from/to times, checks the AgendaDia table for a row
''' with the same date and doctor, and then inserts or updates that row. The private fields desde,
''' hasta, huecos and intervalo carry the validated values from the checks to the SQL steps. The
''' outcome is reported back through BorradoActualizado.
''' </summary>
Public Class FormPlantillaDia

    ''' <summary>
    ''' Nothing means a new record is being created; otherwise it must hold the keys "id", "huecos",
    ''' "intervalo", "desde" and "hasta", which are read on load, on save and on delete.
    ''' </summary>
    Property PlantillaDiaEspecifico As Hashtable = Nothing
    Property Fecha As Date = Nothing
    Property Medico As String = ""
    Property MedicoId As Integer = 0
    ''' <summary>
    ''' Left empty unless a save or delete succeeds; it is then set to "INSERTADO_INTERVALO",
    ''' "ACTUALIZADO" or "BORRADO", the only result the form exposes after it closes.
    ''' </summary>
    Property BorradoActualizado As String = ""
    ''' <summary>
    ''' Load and the SQL values test only for "DIA", so any other value acts as an interval; the
    ''' overlap check against the base template runs only for the exact value "INTERVALO".
    ''' </summary>
    Property TipoPlantilla As String = "DIA"
    ''' <summary>
    ''' Read only by the overlap check in the save handler, to fetch the base template's Desde,
    ''' Hasta and Intervalo.
    ''' </summary>
    Property IdPlantillaBase As Integer = 0

    ''' <summary>
    ''' Working values filled by the save handler after validation and then read by the INSERT and
    ''' UPDATE steps.
    ''' </summary>
    Private intervalo As Integer = 0
    Dim desde As Date = Nothing
    Dim hasta As Date = Nothing
    Dim huecos As Integer = 0

    Private Sub FormPlantillaDia_Load(sender As Object, e As EventArgs) Handles Me.Load

        'Posición del formulario.
        Left = 0
        Top = 0
        'Especificaciones del formulario.
        BackColor = My.Settings.ColorFormPrincipal
        ' Labels first take the configured colour, then the four labels below are forced back to
        ' black, so the order of these steps matters.
        For Each c As Control In Controls
            If TypeOf c Is Label Then
                c.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        LabelFecha.ForeColor = Color.Black
        LabelTitular.ForeColor = Color.Black
        LabelDesde.ForeColor = Color.Black
        LabelHasta.ForeColor = Color.Black
        LabelFecha.Text = Fecha.ToString
        LabelTitular.Text = Medico
        ' For a day template the slot combo is shown and prefilled; for an interval it is hidden
        ' and the window cannot be closed from the title bar.
        If TipoPlantilla = "DIA" Then
            'Presenta la plantilla de día específico existente.
            If PlantillaDiaEspecifico Is Nothing Then
                'Es un día nuevo.
                ComboBoxHuecos.SelectedIndex = 0
                ComboBoxIntervalo.SelectedItem = "15"
                ButtonEliminar.Visible = False
            Else
                ' The stored slot count is matched against the combo's item text here, while
                ' saving writes SelectedIndex, so the two only round-trip if item text equals its
                ' index.
                ComboBoxHuecos.SelectedItem = CStr(PlantillaDiaEspecifico.Item("huecos"))
                ComboBoxIntervalo.SelectedItem = CStr(PlantillaDiaEspecifico.Item("intervalo"))
                LabelDesde.Text = CStr(PlantillaDiaEspecifico.Item("desde"))
                LabelHasta.Text = CStr(PlantillaDiaEspecifico.Item("hasta"))
                ButtonEliminar.Visible = True
                Text = "Edición plantilla día específico"
                ButtonGenerarPlantilla.Text = "Actualizar Plantilla"
            End If
        Else
            'Es un intervalo horario.
            ControlBox = False
            If PlantillaDiaEspecifico Is Nothing Then
                'Es una nuevo intervalo horario.
                Text = "Nuevo intervalo"
                ComboBoxIntervalo.SelectedItem = "15"
                ButtonGenerarPlantilla.Text = "Generar Intervalo"
                ButtonEliminar.Visible = False
            Else
                'Hay que actualizar el intervalo.
                Text = "Edición de intervalo"
                ComboBoxIntervalo.SelectedItem = CStr(PlantillaDiaEspecifico.Item("intervalo"))
                LabelDesde.Text = CStr(PlantillaDiaEspecifico.Item("desde"))
                LabelHasta.Text = CStr(PlantillaDiaEspecifico.Item("hasta"))
                ButtonGenerarPlantilla.Text = "Actualizar Intervalo"
                ButtonEliminar.Text = "Eliminar Intervalo"
            End If
            ' With the combo hidden, the save handler leaves huecos at its previous value, which
            ' is 0 on a freshly opened form.
            LabelLeyendaHuecos.Visible = False
            ComboBoxHuecos.Visible = False
        End If

        Dim p As New Point(10, 10)
        With UcSeleccionarHora1
            .Location = p
        End With

    End Sub

    ''' <summary>
    ''' Prepares the time-picker control for the label named by destino ("DESDE" or anything else,
    ''' meaning the "hasta" label). The picker starts at 09:00 when that label is empty, otherwise
    ''' at its current text, and uses the chosen interval as its step.
    ''' </summary>
    Private Sub PresentarHora(destino As String)

        Dim objetoDestino As Label

        If destino = "DESDE" Then
            objetoDestino = LabelDesde
            If objetoDestino.Text.Length = 0 Then
                UcSeleccionarHora1.HoraInicial = "09:00"
            Else
                UcSeleccionarHora1.HoraInicial = objetoDestino.Text
            End If
        Else
            objetoDestino = LabelHasta
            If objetoDestino.Text.Length = 0 Then
                UcSeleccionarHora1.HoraInicial = "09:00"
            Else
                UcSeleccionarHora1.HoraInicial = objetoDestino.Text
            End If
        End If

        With UcSeleccionarHora1
            .ObjetoDestino = objetoDestino
            ' Reads the interval combo at the moment of clicking, so changing the interval
            ' afterwards does not reconfigure an already open picker.
            .Intervalo = CInt(ComboBoxIntervalo.SelectedItem)
            .SumarMinuto = False
            .Carga()
            .Visible = True
        End With

    End Sub

    Private Sub LabelDesde_Click(sender As Object, e As EventArgs) Handles LabelDesde.Click
        Call PresentarHora("DESDE")
    End Sub

    Private Sub LabelDesde_MouseHover(sender As Object, e As EventArgs) Handles LabelDesde.MouseHover
        Cursor = Cursors.Hand
    End Sub

    Private Sub LabelHasta_Click(sender As Object, e As EventArgs) Handles LabelHasta.Click
        Call PresentarHora("HASTA")
    End Sub

    Private Sub LabelHasta_MouseHover(sender As Object, e As EventArgs) Handles LabelHasta.MouseHover
        Cursor = Cursors.Hand
    End Sub

    Private Sub ButtonGenerarPlantilla_Click(sender As Object, e As EventArgs) Handles ButtonGenerarPlantilla.Click

        ' Both labels must parse as dates before anything is written; an empty label fails here.
        If Not (IsDate(LabelDesde.Text)) Then
            MsgBox("La hora desde no es válida.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If Not (IsDate(LabelHasta.Text)) Then
            MsgBox("La hora hasta no es válida.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        desde = CDate(LabelDesde.Text)
        hasta = CDate(LabelHasta.Text)
        ' Equal times are rejected as well, e.g. 09:00 to 09:00.
        If desde >= hasta Then
            MsgBox("La hora desde es igual o posterior a la hora hasta.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        Cursor = Cursors.WaitCursor

        If ComboBoxHuecos.Visible Then
            huecos = ComboBoxHuecos.SelectedIndex
        End If
        intervalo = CInt(ComboBoxIntervalo.SelectedItem)

        Dim bd As New ClassBD
        Dim id As Integer = 0

        'Comprobación para saber si existe ya el día para no repetir.
        Dim consulta As String
        Dim parametros As New Dictionary(Of String, Object)
        ' Looks for another AgendaDia row on the same date for the same doctor; when editing, the
        ' row being edited is excluded through Id<>@Id so it does not count as a duplicate.
        If PlantillaDiaEspecifico Is Nothing Then
            consulta = "SELECT Id FROM AgendaDia WHERE (Fecha=@Fecha) AND (IdMedico=@IdMedico)"
            parametros.Add("@Fecha", Fecha)
            parametros.Add("@IdMedico", MedicoId)
        Else
            consulta = "SELECT Id FROM AgendaDia WHERE (Fecha=@Fecha) AND (IdMedico=@IdMedico) AND (Id<>@Id)"
            parametros.Add("@Fecha", Fecha)
            parametros.Add("@IdMedico", MedicoId)
            parametros.Add("@Id", CInt(PlantillaDiaEspecifico.Item("id")))
        End If
        Dim idT As Object = bd.EjecutarEscalar(ccLanteVia, consulta, parametros)
        ' A numeric result becomes the existing row's id. The text "ERROR" aborts the save with
        ' the cursor restored. Nothing or any other value leaves id at 0.
        If Not idT Is Nothing Then
            If IsNumeric(idT) Then
                id = CInt(idT)
            Else
                If CStr(idT) = "ERROR" Then
                    Cursor = Cursors.Default
                    Exit Sub
                End If
            End If
        End If

        ' Rejects an extra interval that touches or overlaps the base template's hours; if the
        ' base template row is not found, no check is made.
        If TipoPlantilla = "INTERVALO" Then
            'Controla la existencia del intervalo que no se solape con la estructura base de la plantilla.
            Dim ccAgenda As New ClassAgenda2017
            Dim Plantilla As DataRow = ccAgenda.ObtenerDatosPlantilla(IdPlantillaBase)
            If Not Plantilla Is Nothing Then
                Dim p_intervalo As Integer = CInt(Plantilla.Item("Intervalo"))
                Dim p_desde As Date = CDate(Plantilla.Item("Desde"))
                Dim p_hasta As Date = CDate(Plantilla.Item("Hasta"))
                Dim correcto As Boolean = True

                ' Bounds are inclusive: with a base of 09:00–14:00, 13:00–15:00 fails the first
                ' test, 08:00–09:00 fails the second, 08:00–15:00 fails the third, and only
                ' something like 15:00–17:00 passes.
                If desde >= p_desde And desde <= p_hasta Then
                    correcto = False
                Else
                    If hasta >= p_desde And hasta <= p_hasta Then
                        correcto = False
                    Else
                        If desde < p_desde And hasta > p_hasta Then
                            correcto = False
                        End If
                    End If
                End If

                If Not correcto Then
                    Cursor = Cursors.Default
                    MessageBox.Show("El intervalo extra se solapa con la estructura base de horas de la plantilla de la agenda.", "Comprobaciones", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
            End If

        End If

        Dim tipoTrabajo As String = ""
        Dim reprogramar As Boolean = False

        ' When a duplicate row exists, it is overwritten instead of adding a second row for the
        ' day. The hashtable is replaced by one holding only that id, which the UPDATE step reads.
        If id > 0 Then
            'Reemplaza la plantilla horaria del día por la definida en la plantilla de inicio.
            tipoTrabajo = "ACTUALIZAR"
            PlantillaDiaEspecifico = New Hashtable
            PlantillaDiaEspecifico.Add("id", id)
            If TipoPlantilla = "DIA" Then
                ' Only a day template that replaced an existing row reopens the agenda after the
                ' update; plain edits do not.
                reprogramar = True
            End If
        Else
            'No existe la del día.
            If PlantillaDiaEspecifico Is Nothing Then
                'Nueva. INSERTAR
                tipoTrabajo = "INSERTAR"
            Else
                'Hay que actualizar. ACTUALIZAR
                tipoTrabajo = "ACTUALIZAR"
            End If
        End If

        If tipoTrabajo = "INSERTAR" Then
            consulta = "INSERT INTO AgendaDia (Fecha,IdMedico,Bloqueada,BloqueadaUsuario,Observaciones,Plantilla,PlantillaDesde,PlantillaHasta,PlantillaIntervalo,PlantillaHuecos,SubPlantilla) VALUES (@Fecha,@IdMedico,@Bloqueada,@BloqueadaUsuario,@Observaciones,@Plantilla,@PlantillaDesde,@PlantillaHasta,@PlantillaIntervalo,@PlantillaHuecos,@PSubPlantilla);"
            parametros = New Dictionary(Of String, Object)
            parametros.Add("@Fecha", Fecha)
            parametros.Add("@IdMedico", MedicoId)
            parametros.Add("@Bloqueada", False)
            parametros.Add("@BloqueadaUsuario", 0)
            parametros.Add("@Observaciones", "")
            If TipoPlantilla = "DIA" Then
                parametros.Add("@Plantilla", True)
            Else
                parametros.Add("@Plantilla", False)
            End If
            ' Times are stored as short time strings, so the column holds text in the current
            ' culture's format rather than full date values.
            parametros.Add("@PlantillaDesde", desde.ToShortTimeString)
            parametros.Add("@PlantillaHasta", hasta.ToShortTimeString)
            parametros.Add("@PlantillaIntervalo", intervalo)
            If TipoPlantilla = "DIA" Then
                parametros.Add("@PlantillaHuecos", huecos)
                parametros.Add("@PSubPlantilla", False)
            Else
                parametros.Add("@PlantillaHuecos", 0)
                'Intervalos extra de una plantilla simple.
                parametros.Add("@PSubPlantilla", True)
            End If
            ' The insert counts as done only if n is positive; otherwise nothing more happens and
            ' the form still closes below.
            Dim n As Integer = bd.EjecutarComando(ccLanteVia, consulta, parametros, True)
            If n > 0 Then
                If TipoPlantilla = "DIA" Then
                    'Carga la agenda con la nueva fecha con la plantilla.
                    Dim f As New FormAgenda
                    With f
                        .C_Medico = MedicoId
                        .FechaSel = Fecha
                        .MdiParent = FormMain
                        ' The agenda form is shown only when CargaFormulario returns False; a True
                        ' result disposes it unseen.
                        If Not .CargaFormulario() Then
                            .Show()
                        Else
                            .Dispose()
                        End If
                    End With
                Else
                    'Es un intervalo extra
                    BorradoActualizado = "INSERTADO_INTERVALO"
                End If
            End If
        End If

        If tipoTrabajo = "ACTUALIZAR" Then
            parametros = New Dictionary(Of String, Object)
            consulta = "UPDATE AgendaDia SET Plantilla=@Plantilla,SubPlantilla=@SubPlantilla,PlantillaDesde=@PlantillaDesde,PlantillaHasta=@PlantillaHasta,PlantillaIntervalo=@PlantillaIntervalo,PlantillaHuecos=@PlantillaHuecos WHERE Id=@Id"
            ' A day template sets Plantilla, an extra interval SubPlantilla, as the insert does.
            parametros.Add("@Plantilla", TipoPlantilla = "DIA")
            parametros.Add("@SubPlantilla", TipoPlantilla <> "DIA")
            parametros.Add("@PlantillaDesde", desde.ToShortTimeString)
            parametros.Add("@PlantillaHasta", hasta.ToShortTimeString)
            parametros.Add("@PlantillaIntervalo", intervalo)
            ' For an interval the hidden combo was never read, so this writes whatever huecos
            ' holds, normally 0.
            parametros.Add("@PlantillaHuecos", huecos)
            parametros.Add("@Id", CInt(PlantillaDiaEspecifico.Item("id")))
            ' BorradoActualizado is set only when the update affects at least one row.
            If bd.EjecutarComando(ccLanteVia, consulta, parametros, False) > 0 Then
                BorradoActualizado = "ACTUALIZADO"
                If reprogramar Then
                    'Carga la agenda con la nueva fecha con la plantilla.
                    Dim f As New FormAgenda
                    With f
                        .C_Medico = MedicoId
                        .FechaSel = Fecha
                        .MdiParent = FormMain
                        If Not .CargaFormulario() Then
                            .Show()
                        Else
                            .Dispose()
                        End If
                    End With
                End If
            End If
        End If

        Cursor = Cursors.Default
        ' The form closes after every path that gets past validation, including a failed insert or
        ' update.
        Close()

    End Sub

    Private Sub ButtonCancelar_Click(sender As Object, e As EventArgs) Handles ButtonCancelar.Click
        Close()
    End Sub

    Private Sub LabelDesde_MouseLeave(sender As Object, e As EventArgs) Handles LabelDesde.MouseLeave
        Cursor = Cursors.Default
    End Sub

    Private Sub LabelHasta_MouseLeave(sender As Object, e As EventArgs) Handles LabelHasta.MouseLeave
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Deletes the AgendaDia row whose id is in PlantillaDiaEspecifico after a Yes/No confirmation;
    ''' the form stays open if no row was deleted.
    ''' </summary>
    Private Sub ButtonEliminar_Click(sender As Object, e As EventArgs) Handles ButtonEliminar.Click

        Dim texto As String
        If TipoPlantilla = "DIA" Then
            texto = "¿Desea eliminar esta plantilla de día específico?"
        Else
            texto = "¿Desea eliminar el intervalo extra de este día?"
        End If
        If MessageBox.Show(texto, "Confirmar", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Dim bd As New ClassBD
            Dim consulta As String = "DELETE * FROM AgendaDia WHERE Id=@Id"
            Dim parametros As New Dictionary(Of String, Object)
            parametros.Add("@Id", CInt(PlantillaDiaEspecifico.Item("id")))
            If bd.EjecutarComando(ccLanteVia, consulta, parametros, False) > 0 Then
                BorradoActualizado = "BORRADO"
                Close()
            End If
        End If

    End Sub

End Class
