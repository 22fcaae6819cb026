' Shows the CONFI_VERTICAL settings table in a grid and saves edits back to it. On load, every row
' is read in clave order and bound to the grid. Internal columns are hidden and only valor1 is
' left editable. Each finished edit sends an UPDATE of valor1 for that row's clave over the shared
' pConexion. Mouse clicks show the chosen group and key in LabSelec.
Imports System.Data.OleDb
Imports System.Data.Common
Imports System.Drawing
Public Class FrmConfiVerticalListado

    Private Sub FrmConfiVerticalListado_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Tamaño
        CargarConfiguracion()
        Me.Top = 0
        ' Spans the working-area height from the top edge, so the taskbar stays uncovered.
        Me.Height = Screen.PrimaryScreen.WorkingArea.Height
    End Sub
    Private Sub CargarConfiguracion()
        Dim Conects As New OleDbConnection(pCadenaConexion)
        Conects.Open()
        Dim adapter As New OleDbDataAdapter("SELECT * from CONFI_VERTICAL ORDER BY clave ", Conects)
        Dim dataset As New DataSet
        Dim dt As New DataTable
        adapter.Fill(dt)


        Me.DGV.DataSource = dt
        Conects.Close()

        Me.DGV.AllowUserToAddRows = False
        Me.DGV.AllowUserToDeleteRows = False
        Me.DGV.Columns("id").Visible = False
        Me.DGV.Columns("tipo").Visible = False
        Me.DGV.Columns("valor2").Visible = False
        Me.DGV.Columns("por_defecto").Visible = False

        Me.DGV.Columns("grupo").Width = 160
        Me.DGV.Columns("clave").Width = 400
        Me.DGV.Columns("comentario").Width = 200
        Me.DGV.Columns("valor1").Width = 200
        Me.DGV.Columns("valor1").HeaderText = "VALOR"

        ' With these read-only and the rest hidden, valor1 is the only cell a user can edit, so
        ' CellEndEdit always writes valor1.
        Me.DGV.Columns("grupo").ReadOnly = True
        Me.DGV.Columns("comentario").ReadOnly = True
        Me.DGV.Columns("clave").ReadOnly = True

        Me.DGV.Columns("grupo").DefaultCellStyle.BackColor = Color.Lavender
        Me.DGV.Columns("comentario").DefaultCellStyle.BackColor = Color.Lavender
        Me.DGV.Columns("clave").DefaultCellStyle.BackColor = Color.Lavender


    End Sub
    Private Sub BtnEditar_Click(sender As System.Object, e As System.EventArgs)

    End Sub
    Private Sub DGV_CellEndEdit(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellEndEdit
        ' actualizo el valor
        Dim sCmd As String
        ' Single quotes are doubled to keep values inside the SQL literal, for example O'Neil
        ' becomes 'O''Neil'. Rows are matched by clave, so all rows sharing that clave get the
        ' value.
        sCmd = "UPDATE confi_vertical SET valor1='" & Replace("" & Me.DGV.CurrentCell.Value, "'", "''") & "' WHERE clave='" & Replace("" & Me.DGV.CurrentRow.Cells("clave").Value, "'", "''") & "'"

        Dim command As DbCommand = pFabrica.CreateCommand()
        ' ExecuteNonQuery needs this shared connection to be open already.
        command.Connection = pConexion
        command.CommandText = sCmd
        command.ExecuteNonQuery()
    End Sub
    Private Sub DGV_CellMouseUp(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV.CellMouseUp

        ' selecciones el grupo y la clave
        If e.ColumnIndex >= 0 Then
            If Me.DGV.Columns(e.ColumnIndex).Name.ToUpper = "GRUPO" Then

                ' Tag holds the group only when the grupo column was clicked. Other columns clear
                ' it.
                Me.LabSelec.Tag = "" & Me.DGV.CurrentRow.Cells("grupo").Value
                Me.LabSelec.Text = Me.DGV.CurrentRow.Cells("grupo").Value & " -> " & Me.DGV.CurrentRow.Cells("clave").Value
            Else
                Me.LabSelec.Tag = ""
                If IsDBNull(Me.DGV.CurrentRow.Cells("clave").Value) Then
                    Me.LabSelec.Text = ""
                Else
                    Me.LabSelec.Text = Me.DGV.CurrentRow.Cells("clave").Value
                End If
            End If
        End If


    End Sub
    Private Sub DGV_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellContentClick

    End Sub


End Class
