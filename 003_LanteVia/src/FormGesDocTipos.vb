' Edits the document types by binding the grid directly to the Gestion_Documental_Tipos table in
' DScomun, so every edit changes that shared in-memory table. Nothing is written to the database
' until the form closes. On closing, if GetChanges finds rows, the user is asked: Yes saves
' through GrabaConjuntoRegistros and reloads dicTiposDocumentos with CargarTiposDocumento, and No
' rejects the changes. Cell checks keep Tipo non-empty and at most campoNombreLongitud characters
' long.
Imports System.ComponentModel
''' <summary>
''' Keeps the document types of the document management (Gestion_Documental_Tipos), in the
''' same way as the other small lists: the grid edits the shared table in DScomun and closing
''' saves it and reloads dicTiposDocumentos.
''' </summary>
Public Class FormGesDocTipos

    Private ReadOnly claseBD As New ClassBD
    ''' <summary>
    ''' Ensures FormateaGrid runs only once for each form instance.
    ''' </summary>
    Private gridFormateada As Boolean = False

    Private ReadOnly tabla As String = "Gestion_Documental_Tipos"
    Private ReadOnly titulo As String = "Tipos de documentos"
    Private ReadOnly campoId As String = "Id"
    ''' <summary>
    ''' This must match a column name in the table. FormateaGrid, EditingControlShowing and
    ''' CellValidating all find the Tipo column by this name.
    ''' </summary>
    Private ReadOnly campoNombre As String = "Tipo"
    ''' <summary>
    ''' campoNombreAncho is the grid width of the Tipo column, and campoNombreLongitud is the most
    ''' characters the editor accepts.
    ''' </summary>
    Private ReadOnly campoNombreAncho As Integer = 300
    Private ReadOnly campoNombreLongitud As Integer = 30

    Public Sub Mensajin(Mensaje As String, Optional Color As Boolean = True)
        TimerMensajin.Enabled = False
        LabelMensajin.Text = Mensaje
        If Color Then
            LabelMensajin.ForeColor = Drawing.Color.Red
        Else
            LabelMensajin.ForeColor = Drawing.Color.GreenYellow
        End If
        LabelMensajin.Visible = True
        TimerMensajin.Enabled = True
    End Sub

    ''' <summary>
    ''' Hides the message at once. Both the timer and a click on the label call it.
    ''' </summary>
    Private Sub PararMensajin()
        TimerMensajin.Enabled = False
        LabelMensajin.Text = ""
        LabelMensajin.Visible = False
    End Sub

    Private Sub TimerMensajin_Tick(sender As Object, e As EventArgs) Handles TimerMensajin.Tick
        PararMensajin()
    End Sub

    Private Sub LabelMensajin_Click(sender As Object, e As EventArgs) Handles LabelMensajin.Click
        PararMensajin()
    End Sub

    Private Sub FormGesDocTipos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BackColor = My.Settings.ColorFormPrincipal
        ' The same variable walks the form, PanelUp and PanelDown in turn, because Controls holds
        ' only direct children.
        Dim Control As Control
        For Each Control In Controls
            If TypeOf Control Is Label Then
                Control.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        For Each Control In PanelUp.Controls
            If TypeOf Control Is Label Then
                Control.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        For Each Control In PanelDown.Controls
            If TypeOf Control Is Label Then
                Control.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        Me.Location = New Point(0, 0)

        Text = titulo
        LabelTitulo.Text = titulo
        CargaDatos()
    End Sub

    Private Function CargaDatos() As Boolean
        ' The function always returns False, and Load ignores the result.
        CargaDatos = False
        Dgv.DataSource = DScomun.Tables(tabla)
        If Not gridFormateada Then FormateaGrid()
    End Function

    Private Sub FormateaGrid()
        ' A missing column name gives Nothing here, so the table must have Id and Tipo columns.
        Dgv.Columns(campoId).Visible = False
        Dgv.Columns(campoNombre).Width = campoNombreAncho
        gridFormateada = True
    End Sub

    Private Sub SalvarDatos()
        ' GetChanges returns Nothing when the table holds no added, edited or deleted rows, so the
        ' question is asked only when something changed.
        Dim cambios As DataTable = DScomun.Tables(tabla).GetChanges()
        If cambios IsNot Nothing AndAlso cambios.Rows.Count > 0 Then
            If MessageBox.Show("Hay cambios. ¿Desea guardar estos cambios?",
                               "Confirmar", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                Cursor = Cursors.WaitCursor
                Mensajin("ACTUALIZANDO DATOS...", False)
                ' The SELECT covers the whole table and is passed together with the table name and
                ' the ACTUALIZAR mode to GrabaConjuntoRegistros.
                claseBD.comandoSql = $"SELECT * FROM {tabla}"
                claseBD.GrabaConjuntoRegistros(tabla, claseBD.comandoSql, Nothing, "ACTUALIZAR", True, True, False, False, False, Nothing)
                PararMensajin()
                ' Reloads the document types after saving so the rest of the application uses the
                ' saved list.
                If Not CargarTiposDocumento() Then
                    MsgBox("No se ha podido recargar el fichero. Reinicie aplicación para aplicar los cambios.", MsgBoxStyle.Critical)
                End If
                Cursor = Cursors.Default
            Else
                ' Rejecting the changes puts the shared table back to its last accepted state, so
                ' other forms never see edits that were not saved.
                DScomun.Tables(tabla).RejectChanges()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Closing always goes through SalvarDatos and is never cancelled, so answering No closes the
    ''' form and drops the edits.
    ''' </summary>
    Private Sub FormGesDocTipos_Closing(sender As Object, e As CancelEventArgs) Handles MyBase.Closing
        SalvarDatos()
    End Sub

    Private Sub Dgv_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles Dgv.EditingControlShowing
        Dim indice As Integer = Dgv.CurrentCell.ColumnIndex
        ' DirectCast assumes the Tipo column edits through a TextBox.
        If Dgv.Columns(indice).Name = campoNombre Then DirectCast(e.Control, TextBox).MaxLength = campoNombreLongitud
    End Sub

    Private Sub Dgv_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles Dgv.CellValidating
        ' The new-row placeholder is skipped so it can be left empty. For an existing row,
        ' clearing the Tipo cell shows the message, keeps the focus in the cell, and ESC restores
        ' the previous value.
        If Not Dgv.CurrentRow.IsNewRow AndAlso Dgv.Columns(e.ColumnIndex).Name = campoNombre AndAlso String.IsNullOrEmpty(CStr(e.FormattedValue)) Then
            Mensajin("EL VALOR DE LA CELDA ES OBLIGATORIO", True)
            e.Cancel = True
            SendKeys.Send("{ESC}")
        End If
    End Sub
End Class
