''' <summary>
''' Días festivos de la tabla Agenda_Festivos (UsuarioId 0 = todas las agendas). La agenda se salta
''' estos días al cambiar de día (ClassAgenda2017.ComprobarDiaFestivo). Tras cada cambio se recarga
''' la tabla FESTIVOS de DScomun (ObtenerFestivos).
''' </summary>
Public Class FormFestivos

    ''' <summary>
    ''' This single ClassBD instance runs every query and command on this form.
    ''' </summary>
    Private ReadOnly claseFestivos As New ClassBD

    Private Sub FormFestivos_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        BackColor = My.Settings.ColorFormPrincipal
        For Each c As Control In Controls
            If TypeOf c Is Label Then
                c.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        Location = New Point(0, 0)

        ' AGENDAS: 0 = TODAS
        Dim agendas As New Dictionary(Of Integer, String)
        ' Key 0 is added first to mean every agenda. An agenda with key 0 in dicUsuariosAgenda
        ' would make Add throw, because the key would be a duplicate.
        agendas.Add(0, "Todas las agendas")
        For Each kvp As KeyValuePair(Of Integer, String) In dicUsuariosAgenda
            agendas.Add(kvp.Key, kvp.Value)
        Next
        ' A BindingSource over a dictionary yields KeyValuePair items, so the combo shows Value
        ' and SelectedValue returns Key, which is the UsuarioId.
        ComboBoxAgenda.DisplayMember = "Value"
        ComboBoxAgenda.ValueMember = "Key"
        ComboBoxAgenda.DataSource = New BindingSource(agendas, Nothing)
        ComboBoxAgenda.SelectedIndex = 0
        DateTimePickerFecha.Value = Today

        CargarFestivos()

    End Sub

    ''' <summary>
    ''' Presenta los festivos desde el 1 de enero del año en curso.
    ''' </summary>
    Friend Sub CargarFestivos()
        ' Only holidays from 1 January of the current year onward are listed. Holidays from
        ' earlier years stay in the table but are not shown.
        Dim listaParametros As New Dictionary(Of String, Object)
        listaParametros.Add("@Fecha", New Date(Today.Year, 1, 1))
        Dim tFestivos As DataTable = claseFestivos.EjecutarConsulta(Nothing, "SELECT Id, Fecha, UsuarioId FROM Agenda_Festivos WHERE Fecha>=@Fecha ORDER BY Fecha", Nothing, listaParametros, False)

        ' The columns are rebuilt on every call, which also removes the old rows, so reloading
        ' after an add or delete does not duplicate them.
        DGV.Columns.Clear()
        DGV.Columns.Add("Id", "Id")
        DGV.Columns("Id").Visible = False
        DGV.Columns.Add("Fecha", "Fecha")
        DGV.Columns("Fecha").Width = 150
        DGV.Columns.Add("Agenda", "Agenda")
        DGV.Columns("Agenda").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        For Each dr As DataRow In tFestivos.Rows
            ' UsuarioId 0 is shown as all agendas. An Id missing from dicUsuariosAgenda is shown
            ' as the number itself.
            Dim usuarioId As Integer = CInt(dr("UsuarioId"))
            Dim agenda As String = "Todas las agendas"
            If usuarioId > 0 Then
                agenda = If(dicUsuariosAgenda.ContainsKey(usuarioId), dicUsuariosAgenda(usuarioId), usuarioId.ToString)
            End If
            ' The date is shown as an abbreviated day name followed by day/month/year, with the
            ' day name taken from the current culture.
            Dim fila As Integer = DGV.Rows.Add(dr("Id"), CDate(dr("Fecha")).ToString("ddd dd/MM/yyyy"), agenda)
            DGV.Rows(fila).Tag = CDate(dr("Fecha"))
        Next
        DGV.ClearSelection()
    End Sub

    ''' <summary>
    ''' Graba un festivo. False si ya existe para esa fecha y agenda o no se pudo grabar.
    ''' </summary>
    Friend Function AñadirFestivo(fecha As Date, usuarioId As Integer) As Boolean
        ' .Date drops the time of day that the picker value carries, so both the duplicate check
        ' and the stored value compare days only.
        Dim listaParametros As New Dictionary(Of String, Object)
        listaParametros.Add("@Fecha", fecha.Date)
        listaParametros.Add("@UsuarioId", usuarioId)
        ' The check matches the date and agenda together. A holiday for agenda 0 therefore does
        ' not block the same day for a single agenda, and the reverse also holds.
        Dim existentes As Object = claseFestivos.EjecutarEscalar(ccLanteVia, "SELECT COUNT(Id) FROM Agenda_Festivos WHERE Fecha=@Fecha AND UsuarioId=@UsuarioId", listaParametros)
        If IsNumeric(existentes) AndAlso CInt(existentes) > 0 Then
            MessageBox.Show("Ese día ya figura como festivo para la agenda seleccionada.", "Festivos", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        ' The insert reuses the same parameters. On success, ObtenerFestivos reloads the shared
        ' table used by the agenda; the caller reloads this grid through CargarFestivos.
        If claseFestivos.EjecutarComando(ccLanteVia, "INSERT INTO Agenda_Festivos (Fecha, UsuarioId) VALUES (@Fecha, @UsuarioId)", listaParametros, False) > 0 Then
            ObtenerFestivos()
            Return True
        End If
        Return False
    End Function

    Friend Function EliminarFestivo(id As Integer) As Boolean
        Dim listaParametros As New Dictionary(Of String, Object)
        listaParametros.Add("@Id", id)
        If claseFestivos.EjecutarComando(ccLanteVia, "DELETE FROM Agenda_Festivos WHERE Id=@Id", listaParametros, False) > 0 Then
            ObtenerFestivos()
            Return True
        End If
        Return False
    End Function

    Private Sub ButtonAñadir_Click(sender As Object, e As EventArgs) Handles ButtonAñadir.Click
        Cursor = Cursors.WaitCursor
        If AñadirFestivo(DateTimePickerFecha.Value, CInt(ComboBoxAgenda.SelectedValue)) Then
            CargarFestivos()
        End If
        Cursor = Cursors.Default
    End Sub

    Private Sub ButtonEliminar_Click(sender As Object, e As EventArgs) Handles ButtonEliminar.Click
        ' Only a fully selected row counts. A single cell that is current but not selected leaves
        ' the button doing nothing.
        If DGV.SelectedRows.Count = 0 Then Exit Sub
        Dim fila As DataGridViewRow = DGV.SelectedRows(0)
        If MessageBox.Show(String.Format("¿Eliminar el festivo del {0} ({1})?", fila.Cells("Fecha").Value, fila.Cells("Agenda").Value), "Festivos", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            If EliminarFestivo(CInt(fila.Cells("Id").Value)) Then
                CargarFestivos()
            End If
        End If
    End Sub

End Class
