' Shows the nursing reasons table from the shared dataset DScomun in a grid and saves edits when
' the form closes. It also works as a picker that hands the chosen row back to the caller. Load
' sets colours and the mode, then binds the grid. The Closing handler asks whether to save pending
' changes, writes them through ClassBD and reloads the reasons. In modal mode the button or a
' double click copies the current row into public fields and closes the form.
Imports System.ComponentModel

Public Class FormEnfermeriaMotivos
    ''' <summary>
    ''' The caller sets this before showing the form. When True, the grid is read-only and idMotivo
    ''' and motivo return the selected row after the form closes.
    ''' </summary>
    Public ventanaModal As Boolean = False
    Public idMotivo As Integer = 0
    Public motivo As String = ""
    Dim claseBD As New ClassBD
    Dim gridFormateada As Boolean = False
    ''' <summary>
    ''' Name of the DScomun table that the grid binds to and that SalvarDatos saves.
    ''' </summary>
    Dim tabla As String = "Enfermeria_Motivos"

    Private Sub FormEnfermeriaMotivos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = My.Settings.ColorFormPrincipal

        'Cambio el color de las etiquetas y los elementos de los paneles superior e inferior
        For Each ctl As Control In Controls
            If TypeOf ctl Is Label Then
                ctl.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        For Each ctl As Control In PanelUp.Controls
            If TypeOf ctl Is Label Then
                ctl.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        For Each ctl As Control In PanelDown.Controls
            If TypeOf ctl Is Label Then
                ctl.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        ' Modal mode allows selection only. Otherwise the form opens at the top-left corner with
        ' editing left enabled.
        If ventanaModal Then
            ButtonCapturar.Visible = True
            Dgv.AllowUserToDeleteRows = False
            Dgv.AllowUserToAddRows = False
            Dgv.ReadOnly = True
            Me.MinimizeBox = False
        Else
            Me.Location = New Point(0, 0)
            ButtonCapturar.Visible = False
        End If

        CargaDatos()
    End Sub

    Private Function CargaDatos() As Boolean
        Dim hayRegistros As Boolean = False
        ' The grid is bound straight to the shared table, so cell edits change DScomun rows.
        ' SalvarDatos then finds those edits with GetChanges.
        Dgv.DataSource = DScomun.Tables(tabla)

        If DScomun.Tables(tabla) IsNot Nothing Then

            ' The flag keeps the column setup to the first load. FormateaGrid needs the "Id" and
            ' "Motivo" columns that binding creates.
            If Not gridFormateada Then
                FormateaGrid()
            End If
        End If
        Return hayRegistros
    End Function
    Private Sub FormateaGrid()
        Dgv.Columns("Id").Visible = False
        Dgv.Columns("Motivo").Width = 500
        gridFormateada = True
    End Sub

    Private Sub Dgv_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles Dgv.EditingControlShowing
        Dim cbIndex As Integer = Dgv.CurrentCell.ColumnIndex
        Dim columName As String = Dgv.Columns(cbIndex).Name

        ' This is the column that you want to set a specific maxlength
        If columName = "Motivo" Then
            ' Limits typing in the cell's edit box to 250 characters.
            CType(e.Control, TextBox).MaxLength = 250
        End If
    End Sub

    ''' <summary>
    ''' Runs on every close, including the one from Capturar, so pending edits are always offered
    ''' for saving.
    ''' </summary>
    Private Sub FormAseguradoras_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        SalvarDatos()
    End Sub
    Private Sub SalvarDatos()
        If DScomun.Tables(tabla) IsNot Nothing Then
            ' GetChanges returns Nothing when no rows were added, changed or deleted, and then no
            ' prompt appears.
            Dim dtCambios As DataTable = DScomun.Tables(tabla).GetChanges()
            If dtCambios IsNot Nothing Then
                If dtCambios.Rows.Count > 0 Then
                    If MessageBox.Show("Hay cambios. ¿Desea guardar estos cambios?", "Guardar datos", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        Me.Cursor = Cursors.WaitCursor
                        Me.Mensajin.MostrarMensajin("ACTUALIZANDO DATOS...", "V", 3000)
                        claseBD.comandoSql = String.Format("SELECT * FROM {0}", tabla)
                        ' Saves the pending changes through ClassBD, using a SELECT of the whole
                        ' table as the command.
                        claseBD.GrabaConjuntoRegistros(tabla, claseBD.comandoSql, Nothing, "ACTUALIZAR", True, True, False, False, False, Nothing)
                        'Actualizo combos de motivos
                        If Not CargarEnfermeriaMotivos() Then
                            MsgBox("No se ha podido recargar el fichero de motivos de enfermería. Reinicie aplicación.", MsgBoxStyle.Critical)
                        End If
                        Me.Cursor = Cursors.Default
                    Else
                        ' Answering No throws away every unsaved edit in the table.
                        DScomun.Tables(tabla).RejectChanges()
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub Dgv_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles Dgv.CellValidating
        ' The empty new-row placeholder is not checked, so the user can leave it.
        If Dgv.CurrentRow.IsNewRow Then
            Exit Sub
        Else
            Dim headerText As String = Dgv.Columns(e.ColumnIndex).Name
            Select Case headerText
                Case "Motivo"
                    ' An empty Motivo cancels leaving the cell. The Escape keypress then undoes
                    ' the edit and puts back the old value.
                    If String.IsNullOrEmpty(e.FormattedValue) Then
                        Me.Mensajin.MostrarMensajin("EL VALOR DE LA CELDA ES OBLIGATORIO", "R", 3000)
                        e.Cancel = True
                        SendKeys.Send("{ESC}")
                    End If
            End Select
        End If

    End Sub

    Private Sub ButtonCapturar_Click(sender As Object, e As EventArgs) Handles ButtonCapturar.Click
        Capturar()
    End Sub

    Private Sub Dgv_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles Dgv.CellDoubleClick
        If ventanaModal Then
            ' Index -1 means a header was clicked, which selects nothing.
            If e.ColumnIndex > -1 And e.RowIndex > -1 Then
                Capturar()
            End If
        End If
    End Sub
    Private Sub Capturar()
        If Dgv.CurrentRow IsNot Nothing Then
            ' The values are stored before Close so the caller can read them once the form has
            ' closed.
            idMotivo = Dgv.CurrentRow.Cells("Id").Value
            motivo = Dgv.CurrentRow.Cells("Motivo").Value
            Me.Close()
        End If
    End Sub

End Class
