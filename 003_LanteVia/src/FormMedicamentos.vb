' Loads the whole Medicamentos table into dsLocal and binds it to the grid. The search box filters
' the table's DefaultView instead of querying again. In edit mode, closing checks the table for
' pending changes and either saves them through GrabaConjuntoRegistros or rejects them. In capture
' mode the grid is read-only and allows several rows to be selected, and BtnAceptar fills
' lMedicamentosSeleccionados for the caller to read after the window closes.
Imports System.ComponentModel

''' <summary>
''' Medicines catalogue (table Medicamentos). Opened from the main menu the grid is editable and the
''' changes are saved on close. With modoCaptura the grid is read-only: Aceptar (or a double click)
''' returns the selected rows in lMedicamentosSeleccionados, which stays Nothing when the window is
''' closed without choosing.
''' </summary>
Public Class FormMedicamentos
    Public modoCaptura As Boolean = False
    Public lMedicamentosSeleccionados As List(Of DataGridViewRow) = Nothing

    Private ReadOnly tabla As String = "Medicamentos"
    Private claseBD As New ClassBD
    ''' <summary>
    ''' Holds the table across filtering, editing and saving. Every access goes through the name in
    ''' tabla.
    ''' </summary>
    Private dsLocal As New DataSet("DSLocal")

    Private Sub FormMedicamentos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = My.Settings.ColorFormPrincipal
        For Each c As Control In Me.Controls
            If TypeOf c Is Label Or TypeOf c Is CheckBox Then c.ForeColor = My.Settings.ColorLabelPrincipal
        Next

        claseBD.comandoSql = $"SELECT * FROM {tabla} ORDER BY [Nombre Comercial]"
        Dgv.DataSource = claseBD.EjecutarConsulta(dsLocal, claseBD.comandoSql, tabla, Nothing, False, True)
        If Dgv.Columns.Contains("Id_medicamento") Then Dgv.Columns("Id_medicamento").Visible = False
        If Dgv.Columns.Contains("Nombre Comercial") Then Dgv.Columns("Nombre Comercial").Width = 300

        If modoCaptura Then
            Me.Text = "Seleccione medicamentos"
            Dgv.ReadOnly = True
            Dgv.AllowUserToAddRows = False
            Dgv.AllowUserToDeleteRows = False
            Dgv.MultiSelect = True
            ' Selecting full rows makes SelectedRows, which BtnAceptar checks, follow what the
            ' user picks.
            Dgv.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Else
            Me.Text = "Medicamentos"
            BtnAceptar.Visible = False
        End If
    End Sub

    Private Sub FormMedicamentos_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Nothing is chosen until the user picks it.
        If modoCaptura Then Dgv.ClearSelection()
        TexBuscar.Focus()
    End Sub

    Private Sub TexBuscar_TextChanged(sender As Object, e As EventArgs) Handles TexBuscar.TextChanged
        Dim tMedicamentos As DataTable = dsLocal.Tables(tabla)
        If tMedicamentos Is Nothing Then Exit Sub
        ' Single quotes are doubled, and brackets, % and * are removed, so the typed text is
        ' matched as a plain substring: O'Br[i]% becomes LIKE '%O''Bri%'. An empty box gives '%%',
        ' which matches every row with a name.
        tMedicamentos.DefaultView.RowFilter = String.Format("[Nombre Comercial] LIKE '%{0}%'", TexBuscar.Text.Replace("'", "''").Replace("[", "").Replace("]", "").Replace("%", "").Replace("*", ""))
    End Sub

    Private Sub BtnAceptar_Click(sender As Object, e As EventArgs) Handles BtnAceptar.Click
        ' With nothing selected the list stays Nothing, so the caller sees no choice.
        If Dgv.SelectedRows.Count = 0 Then
            Beep()
            Exit Sub
        End If
        lMedicamentosSeleccionados = New List(Of DataGridViewRow)
        ' Rows in the order the grid shows them, not the order they were clicked.
        For Each fila As DataGridViewRow In Dgv.Rows
            If fila.Selected Then lMedicamentosSeleccionados.Add(fila)
        Next
        Me.Close()
    End Sub

    Private Sub Dgv_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles Dgv.CellDoubleClick
        ' Header clicks come with RowIndex -1 and are ignored.
        If modoCaptura AndAlso e.RowIndex >= 0 Then BtnAceptar.PerformClick()
    End Sub

    Private Sub SalvarDatos()
        ' GetChanges returns Nothing when no row was added, modified or deleted.
        Dim cambios As DataTable = dsLocal.Tables(tabla).GetChanges()
        If cambios IsNot Nothing AndAlso cambios.Rows.Count > 0 Then
            If MessageBox.Show("Hay cambios. ¿Desea guardar estos cambios?",
                               "Confirmar", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                Cursor = Cursors.WaitCursor
                claseBD.dsBD = dsLocal
                claseBD.comandoSql = $"SELECT * FROM {tabla}"
                claseBD.GrabaConjuntoRegistros(tabla, claseBD.comandoSql, Nothing, "ACTUALIZAR", True, True, False, False, False, dsLocal)
                Cursor = Cursors.Default
            Else
                ' Choosing No discards every pending edit, since the window is closing anyway.
                dsLocal.Tables(tabla).RejectChanges()
            End If
        End If
    End Sub

    Private Sub FormMedicamentos_Closing(sender As Object, e As CancelEventArgs) Handles MyBase.Closing
        If Not modoCaptura AndAlso dsLocal.Tables(tabla) IsNot Nothing Then
            ' Commits the cell being edited so that GetChanges includes it.
            Dgv.EndEdit()
            SalvarDatos()
        End If
    End Sub

    Private Sub Dgv_DefaultValuesNeeded(sender As Object, e As DataGridViewRowEventArgs) Handles Dgv.DefaultValuesNeeded
        ' New rows start with RMO False instead of an empty value.
        e.Row.Cells("RMO").Value = False
    End Sub

    Private Sub FormMedicamentos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape And modoCaptura Then Me.Close()
    End Sub
End Class
