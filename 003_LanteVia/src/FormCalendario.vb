''' <summary>
''' Vista de un mes de la agenda de un titular. Cada día muestra los huecos libres: los huecos de su
''' plantilla (semanal, de ClassAgenda2017.GeneraDatosAlmanaque, o la plantilla de día específico de
''' AgendaDia) menos las citas y notas ya grabadas ese día. Los festivos se marcan. Un doble clic
''' en un día abre la agenda de ese día.
''' </summary>
Public Class FormCalendario

    ''' <summary>Titular de la agenda; 0 toma el primero de dicTitularesAgenda.</summary>
    Public Property medicoId As Integer = 0
    ''' <summary>Día a mostrar (su mes); vacío es hoy.</summary>
    Public Property fecha As Date = Nothing

    ''' <summary>
    ''' Provides the HUECOS table, the queries, the holiday check and the slot count of day-specific
    ''' templates.
    ''' </summary>
    Private ReadOnly claseAgenda2017 As New ClassAgenda2017
    ''' <summary>
    ''' Always the first day of the shown month, so AddMonths in the navigation buttons stays on day
    ''' 1.
    ''' </summary>
    Private mesActual As Date
    ''' <summary>
    ''' Stays True until Load has built the columns and chosen the titular, so a combo selection
    ''' cannot call PresentarMes before then.
    ''' </summary>
    Private cargando As Boolean = True

    Private Sub FormCalendario_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        BackColor = My.Settings.ColorFormPrincipal
        For Each c As Control In Controls
            If TypeOf c Is Label Then
                c.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        Location = New Point(0, 0)

        ' TITULARES DE AGENDA
        Dim titulares As New Dictionary(Of Integer, String)(If(dicTitularesAgenda, New Dictionary(Of Integer, String)))
        If medicoId > 0 AndAlso Not titulares.ContainsKey(medicoId) AndAlso dicUsuariosAgenda.ContainsKey(medicoId) Then
            titulares.Add(medicoId, dicUsuariosAgenda(medicoId))
        End If
        ComboBoxAgenda.DisplayMember = "Value"
        ComboBoxAgenda.ValueMember = "Key"
        ' A BindingSource over a dictionary exposes KeyValuePair items, which is why DisplayMember
        ' is Value and ValueMember is Key.
        ComboBoxAgenda.DataSource = New BindingSource(titulares, Nothing)
        If medicoId > 0 AndAlso titulares.ContainsKey(medicoId) Then
            ComboBoxAgenda.SelectedValue = medicoId
        ElseIf titulares.Count > 0 Then
            ' With no valid medicoId (for example 0), the first titular is used. With no
            ' titulares, medicoId stays 0 and PresentarMes shows an empty grid.
            medicoId = titulares.Keys.First
            ComboBoxAgenda.SelectedValue = medicoId
        End If

        ' COLUMNAS: LUNES A DOMINGO
        DGV.Columns.Clear()
        ' The columns go Monday to Sunday, so a column index equals Weekday(day, Monday) minus 1.
        For Each nombreDia As String In {"Lunes", "Martes", "Miércoles", "Jueves", "Viernes", "Sábado", "Domingo"}
            Dim columna As New DataGridViewTextBoxColumn
            columna.Name = nombreDia
            columna.HeaderText = nombreDia
            columna.SortMode = DataGridViewColumnSortMode.NotSortable
            columna.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            DGV.Columns.Add(columna)
        Next
        DGV.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DGV.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        ' The height leaves room for the two text lines of each cell: the day number and the count
        ' or holiday.
        DGV.RowTemplate.Height = 56

        ' An unset Date property equals Nothing (the minimum date), so an unset fecha means today.
        If fecha = Nothing Then fecha = Today
        mesActual = New Date(fecha.Year, fecha.Month, 1)
        cargando = False
        PresentarMes()

    End Sub

    ''' <summary>
    ''' Huecos de la plantilla semanal por titular y día de la semana (tabla HUECOS de DScomun).
    ''' Se genera de nuevo en cada presentación para recoger los cambios de plantillas.
    ''' </summary>
    Private Function GenerarHuecos() As Boolean
        If DScomun.Tables.Contains("HUECOS") Then
            ' The old table is removed so that GeneraDatosAlmanaque builds it again from the
            ' current templates.
            DScomun.Tables.Remove("HUECOS")
        End If
        Return claseAgenda2017.GeneraDatosAlmanaque()
    End Function

    ''' <summary>
    ''' A day-specific template count replaces the weekly one. The appointments already booked are
    ''' then subtracted, and negative results become 0. Example: weekly 12 slots with 5 bookings
    ''' gives 7; specific 4 slots with 6 bookings gives -2, which is shown as 0. The dictionary keys
    ''' have no time part, so dia must have none either.
    ''' </summary>
    Friend Function HuecosLibresDia(dia As Date, ocupadas As Dictionary(Of Date, Integer), especificos As Dictionary(Of Date, Integer)) As Integer
        Dim huecos As Integer = 0
        If especificos.ContainsKey(dia) Then
            huecos = especificos(dia)
        Else
            ' Only the first matching weekly row is used. With no row the day starts at 0 slots.
            Dim drs As DataRow() = DScomun.Tables("HUECOS").Select(String.Format("OPERARIO={0} AND DIA='{1}'", medicoId, claseAgenda2017.ObtenerInicialDia(dia)))
            If drs.Length > 0 Then huecos = CInt(drs(0)("HUECOS"))
        End If
        If ocupadas.ContainsKey(dia) Then huecos -= ocupadas(dia)
        Return Math.Max(huecos, 0)
    End Function

    Private Sub PresentarMes()

        Cursor = Cursors.WaitCursor
        ' vbProperCase capitalises each word of the formatted month-and-year text.
        LabelMes.Text = StrConv(mesActual.ToString("MMMM yyyy"), vbProperCase)
        ' Rows are cleared before the early exit, so a missing titular or a failed generation
        ' leaves an empty grid instead of the previous month.
        DGV.Rows.Clear()

        If medicoId = 0 OrElse Not GenerarHuecos() Then
            Cursor = Cursors.Default
            Exit Sub
        End If

        ' For example, a March start gives 1 April minus one day, which is 31 March.
        Dim finMes As Date = mesActual.AddMonths(1).AddDays(-1)

        ' CITAS Y NOTAS GRABADAS EN EL MES
        Dim ocupadas As New Dictionary(Of Date, Integer)
        Dim listaParametros As New Dictionary(Of String, Object)
        listaParametros.Add("@C_Medico", medicoId)
        listaParametros.Add("@Desde", mesActual)
        listaParametros.Add("@Hasta", finMes)
        Dim tCitas As DataTable = claseAgenda2017.EjecutarConsulta(Nothing, "SELECT Fecha, COUNT(IDCita) AS Ocupadas FROM Agenda_Citacion WHERE (C_Medico=@C_Medico) AND (Fecha>=@Desde) AND (Fecha<=@Hasta) GROUP BY Fecha", Nothing, listaParametros, False)
        For Each dr As DataRow In tCitas.Rows
            ' Using .Date as the key lets the counts match the loop days even if Fecha carries a
            ' time.
            ocupadas(CDate(dr("Fecha")).Date) = CInt(dr("Ocupadas"))
        Next

        ' PLANTILLAS DE DÍA ESPECÍFICO DEL MES
        Dim especificos As New Dictionary(Of Date, Integer)
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@IdMedico", medicoId)
        listaParametros.Add("@Desde", mesActual)
        listaParametros.Add("@Hasta", finMes)
        listaParametros.Add("@Plantilla", True)
        Dim tDias As DataTable = claseAgenda2017.EjecutarConsulta(Nothing, "SELECT Fecha,PlantillaDesde,PlantillaHasta,PlantillaIntervalo,PlantillaHuecos FROM AgendaDia WHERE (IdMedico=@IdMedico) AND (Fecha>=@Desde) AND (Fecha<=@Hasta) AND (Plantilla=@Plantilla)", Nothing, listaParametros, False)
        For Each dr As DataRow In tDias.Rows
            ' ObtenerPlantilla(0) reads this property, so a new Hashtable is filled for each row.
            ' Each day is then counted from its own start, end, interval and slots.
            claseAgenda2017.PlantillaDiaEspecifico = New Hashtable
            claseAgenda2017.PlantillaDiaEspecifico.Add("desde", dr("PlantillaDesde"))
            claseAgenda2017.PlantillaDiaEspecifico.Add("hasta", dr("PlantillaHasta"))
            claseAgenda2017.PlantillaDiaEspecifico.Add("intervalo", dr("PlantillaIntervalo"))
            claseAgenda2017.PlantillaDiaEspecifico.Add("huecos", dr("PlantillaHuecos"))
            especificos(CDate(dr("Fecha")).Date) = claseAgenda2017.ObtenerPlantilla(0).Count
        Next

        ' UNA FILA POR SEMANA, DE LUNES A DOMINGO
        Dim dia As Date = mesActual
        ' The first row is created before the loop. Cells before the first weekday have no Tag and
        ' stay blank.
        Dim fila As Integer = DGV.Rows.Add()
        Do While dia <= finMes
            ' For example, a Sunday gives Weekday 7, which is column 6.
            Dim columna As Integer = (Weekday(dia, FirstDayOfWeek.Monday) - 1)
            ' A new row starts on each Monday, except when day 1 is a Monday, because its row
            ' already exists.
            If columna = 0 AndAlso dia <> mesActual Then fila = DGV.Rows.Add()
            Dim celda As DataGridViewCell = DGV.Rows(fila).Cells(columna)
            celda.Tag = dia
            ' Holidays take priority and show no free count.
            If claseAgenda2017.ComprobarDiaFestivo(dia, medicoId) Then
                celda.Value = String.Format("{0}{1}Festivo", dia.Day, vbCrLf)
                celda.Style.BackColor = Color.LightCoral
            Else
                Dim libres As Integer = HuecosLibresDia(dia, ocupadas, especificos)
                celda.Value = String.Format("{0}{1}{2} libres", dia.Day, vbCrLf, libres)
                ' Green means free slots are left. Khaki means the day is full with bookings. A
                ' day with no slots and no bookings keeps the default colour.
                If libres > 0 Then
                    celda.Style.BackColor = Color.LightGreen
                ElseIf ocupadas.ContainsKey(dia) Then
                    celda.Style.BackColor = Color.Khaki
                End If
            End If
            If dia = Today Then
                celda.Style.Font = New Font(DGV.Font, FontStyle.Bold)
            End If
            dia = dia.AddDays(1)
        Loop
        ' Clears the default selection so no day looks chosen.
        DGV.ClearSelection()
        Cursor = Cursors.Default

    End Sub

    Private Sub ComboBoxAgenda_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboBoxAgenda.SelectionChangeCommitted
        ' SelectedValue is the dictionary Key, which is the titular id.
        If Not cargando AndAlso ComboBoxAgenda.SelectedValue IsNot Nothing Then
            medicoId = CInt(ComboBoxAgenda.SelectedValue)
            PresentarMes()
        End If
    End Sub

    Private Sub ButtonMesAnterior_Click(sender As Object, e As EventArgs) Handles ButtonMesAnterior.Click
        mesActual = mesActual.AddMonths(-1)
        PresentarMes()
    End Sub

    Private Sub ButtonMesSiguiente_Click(sender As Object, e As EventArgs) Handles ButtonMesSiguiente.Click
        mesActual = mesActual.AddMonths(1)
        PresentarMes()
    End Sub

    Private Sub ButtonHoy_Click(sender As Object, e As EventArgs) Handles ButtonHoy.Click
        mesActual = New Date(Today.Year, Today.Month, 1)
        PresentarMes()
    End Sub

    Private Sub DGV_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGV.CellDoubleClick
        ' Clicks on header cells arrive with negative indices.
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
        Dim diaElegido As Object = DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag
        ' Only day cells carry a Tag. Padding cells before or after the month are ignored.
        If diaElegido Is Nothing Then Exit Sub
        Cursor = Cursors.WaitCursor
        AbrirFormularioAgenda(CDate(diaElegido), medicoId, False)
        Cursor = Cursors.Default
    End Sub

End Class
