' Lists notes in a grid sorted by last update: either the user's notes, filtered by the
' deactivated checkbox and the search text, or the notes of one patient. Unread notes are shown in
' bold. Each note opens in a FormNota named "Nota" & Id, so an open note is brought to the front
' instead of being opened twice. RecargarDatos is the single reload path, used by load, search,
' the checkbox, the patient buttons and other windows, and it keeps the current note selected.
' Mensajin shows short messages that the timer clears.
Imports LanteVia.ModuleLanteVia

''' <summary>
''' Ventana "Notas" (FormMain.TsbNotas_Click): lista las notas enviadas y recibidas por el usuario
''' (ClassNotas.ObtenerNotas) o las de un paciente (ClassNotas.ObtenerNotasPorPaciente). Las no
''' leídas van en negrita. Abre FormNota para una nota o para una nueva.
''' </summary>
Public Class FormNotas

    Private ReadOnly cNota As New ClassNotas

    ''' <summary>
    ''' Paciente cuyas notas se listan. 0 lista las notas del usuario.
    ''' </summary>
    Public Property PacienteId As Integer = 0

    Private Sub TimerMensajin_Tick(sender As Object, e As EventArgs) Handles TimerMensajin.Tick
        MensajinParar()
    End Sub
    Private Sub MensajinParar()
        TimerMensajin.Enabled = False
        LabelMensajin.Text = ""
        LabelMensajin.Visible = False
    End Sub
    ''' <summary>
    ''' esError True shows the message in tomato, False in green. The timer is restarted so the
    ''' message gets the full interval.
    ''' </summary>
    Private Sub Mensajin(mensaje As String, Optional esError As Boolean = True)
        TimerMensajin.Enabled = False
        LabelMensajin.Text = mensaje
        If esError Then
            LabelMensajin.ForeColor = Color.Tomato
        Else
            LabelMensajin.ForeColor = Color.GreenYellow
        End If
        LabelMensajin.Visible = True
        TimerMensajin.Enabled = True
    End Sub

    Private Sub FormNotas_Load(sender As Object, e As EventArgs) Handles Me.Load
        RecargarDatos()
    End Sub

    ''' <summary>
    ''' Vuelve a leer la lista (la llaman FormNota al grabar y FormMain al cambiar las novedades),
    ''' manteniendo seleccionada la nota que lo estaba.
    ''' </summary>
    Public Sub RecargarDatos()

        Me.Cursor = Cursors.WaitCursor

        ' Read before rebinding, because setting DataSource replaces the rows and the current row.
        Dim idSeleccionado As Integer = NotaSeleccionada()

        Dim tabla As DataTable
        ' With a patient chosen, the search text and the deactivated checkbox are not applied.
        If PacienteId > 0 Then
            tabla = cNota.ObtenerNotasPorPaciente(PacienteId)
        Else
            tabla = cNota.ObtenerNotas(CheckBoxDesactivadas.Checked, TextBoxBuscar.Text.Trim)
        End If

        ' Nothing means the notes could not be read. The grid is emptied so stale notes are not
        ' shown.
        If tabla Is Nothing Then
            Dgv.DataSource = Nothing
            Me.Cursor = Cursors.Default
            Mensajin("NO SE HAN PODIDO OBTENER LAS NOTAS")
            Exit Sub
        End If

        Dim dv As New DataView(tabla)
        ' Newest update first. Notes updated at the same time are ordered by higher Id first.
        dv.Sort = "Actualizacion DESC, Id DESC"
        Dgv.DataSource = dv

        ' Columns are looked up by name, so the table must have Id, Leido, Alta, Actualizacion,
        ' Asunto and Paciente.
        Dgv.Columns("Id").Visible = False
        Dgv.Columns("Leido").Visible = False
        Dgv.Columns("Alta").FillWeight = 15
        Dgv.Columns("Actualizacion").FillWeight = 15
        Dgv.Columns("Actualizacion").HeaderText = "Actualización"
        Dgv.Columns("Asunto").FillWeight = 45
        Dgv.Columns("Paciente").FillWeight = 25

        ' One bold font is shared by every unread row.
        Dim fuenteNoLeida As New Font(Dgv.Font, FontStyle.Bold)
        For Each fila As DataGridViewRow In Dgv.Rows
            If Not CBool(fila.Cells("Leido").Value) Then
                fila.DefaultCellStyle.Font = fuenteNoLeida
            End If
            ' If the note that was current is still in the list, it becomes current again.
            ' Otherwise the grid keeps its default current row.
            If CInt(fila.Cells("Id").Value) = idSeleccionado Then
                fila.Selected = True
                Dgv.CurrentCell = fila.Cells("Asunto")
            End If
        Next

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Id de la nota de la fila actual, 0 si no hay ninguna.
    ''' </summary>
    Private Function NotaSeleccionada() As Integer
        ' DataSource is Nothing after a failed load, and then there is no note to return.
        If Dgv.CurrentRow Is Nothing OrElse Dgv.DataSource Is Nothing Then
            Return 0
        End If
        Return CInt(Dgv.CurrentRow.Cells("Id").Value)
    End Function

    ''' <summary>
    ''' Abre la nota idNota (0 = nota nueva). Una nota ya abierta se trae al frente.
    ''' </summary>
    Private Sub AbrirNota(idNota As Integer)

        ' Only existing notes are searched for. Id 0 always opens a new form, so several new
        ' notes, each named "Nota0", can be open at once.
        If idNota > 0 Then
            ' Searches every open form of the application, not only the MDI children.
            For Each vVentana As Form In Application.OpenForms
                If vVentana.Name = "Nota" & idNota.ToString Then
                    vVentana.WindowState = FormWindowState.Normal
                    vVentana.BringToFront()
                    Exit Sub
                End If
            Next
        End If

        Dim fNota As New FormNota
        fNota.Id = idNota
        fNota.Name = "Nota" & idNota.ToString
        ' The note opens as an MDI child when this window is one, and as a top-level window
        ' otherwise.
        If Me.MdiParent IsNot Nothing Then
            fNota.MdiParent = Me.MdiParent
        End If
        fNota.Show()

    End Sub

    Private Sub ButtonNueva_Click(sender As Object, e As EventArgs) Handles ButtonNueva.Click
        AbrirNota(0)
    End Sub

    Private Sub ButtonAbrir_Click(sender As Object, e As EventArgs) Handles ButtonAbrir.Click
        Dim idNota As Integer = NotaSeleccionada()
        If idNota = 0 Then
            Mensajin("NO HA SELECCIONADO NINGUNA NOTA")
            Exit Sub
        End If
        AbrirNota(idNota)
    End Sub

    Private Sub Dgv_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles Dgv.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub
        AbrirNota(CInt(Dgv.Rows(e.RowIndex).Cells("Id").Value))
    End Sub

    Private Sub Dgv_KeyDown(sender As Object, e As KeyEventArgs) Handles Dgv.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Handled stops the grid from moving to the next row on Enter, so the note opened is
            ' the one that was current.
            e.Handled = True
            ButtonAbrir.PerformClick()
        End If
    End Sub

    Private Sub ButtonBuscar_Click(sender As Object, e As EventArgs) Handles ButtonBuscar.Click
        RecargarDatos()
    End Sub

    Private Sub TextBoxBuscar_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBoxBuscar.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Keeps the Enter key from reaching the text box once the search has run.
            e.SuppressKeyPress = True
            RecargarDatos()
        End If
    End Sub

    Private Sub CheckBoxDesactivadas_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxDesactivadas.CheckedChanged
        RecargarDatos()
    End Sub

    Private Sub ButtonPaciente_Click(sender As Object, e As EventArgs) Handles ButtonPaciente.Click

        Me.Cursor = Cursors.WaitCursor
        Dim fPac As FormPacientes = New FormPacientes
        fPac.modoCaptura = True
        fPac.StartPosition = FormStartPosition.CenterScreen
        fPac.MinimizeBox = False
        ' Only a chosen patient changes the filter. Closing the picker without a choice leaves the
        ' list as it was.
        fPac.ShowDialog()

        If Not fPac.ePacienteSeleccionado Is Nothing Then
            PacienteId = fPac.ePacienteSeleccionado.PacienteCp
            LabelPaciente.Text = fPac.ePacienteSeleccionado.PacienteApellidos & ", " & fPac.ePacienteSeleccionado.PacienteNombre
            RecargarDatos()
        End If

        fPac.Dispose()
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub ButtonTodas_Click(sender As Object, e As EventArgs) Handles ButtonTodas.Click
        ' 0 goes back to the user's own notes, with the search and checkbox filters applied again.
        PacienteId = 0
        LabelPaciente.Text = ""
        RecargarDatos()
    End Sub

End Class
