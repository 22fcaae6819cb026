' Windows Forms editor for the Pruebas table held in the shared DScomun dataset. On load it
' applies colours from settings, binds the grid directly to that table and formats the grid once.
' The Prueba column is kept non-empty and limited in length while editing. When the form closes,
' any pending changes are confirmed and saved through claseBD and then reloaded with
' CargarTiposPruebas, or otherwise rejected. Mensajin shows status text that the timer or a click
' clears.
Imports System.ComponentModel

Public Class FormPruebas
    Private ReadOnly claseBD As New ClassBD
    ''' <summary>
    ''' Set by FormateaGrid so that a later CargaDatos call does not format the columns again.
    ''' </summary>
    Private gridFormateada As Boolean = False
    Private ReadOnly tabla As String = "Pruebas"
    Private ReadOnly titulo As String = "Pruebas"
    Private ReadOnly campoId As String = "Id"
    Private ReadOnly campoNombre As String = "Prueba"
    Private ReadOnly campoNombreAncho As Integer = 300
    Private ReadOnly campoNombreLongitud As Integer = 30

#Region "MENSAJIN"
    Public Sub Mensajin(ByVal Mensaje As String, Optional ByVal Color As Boolean = True)
        ' Disabling and then re-enabling the timer restarts its countdown, so each new message
        ' gets the full display time.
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
    Private Sub PararMensajin()
        TimerMensajin.Enabled = False
        LabelMensajin.Text = ""
        LabelMensajin.Visible = False
    End Sub
    Private Sub TimerMensajin_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerMensajin.Tick
        PararMensajin()
    End Sub
    Private Sub LabelMensajin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelMensajin.Click
        PararMensajin()
    End Sub
#End Region

#Region "FORM LOAD"
    Private Sub FormPruebas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        BackColor = My.Settings.ColorFormPrincipal
        ' Me.Controls lists only direct children, so labels inside PanelUp and PanelDown need
        ' their own loops.
        For Each ctr As Control In Me.Controls
            If TypeOf ctr Is Label Then
                ctr.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        For Each ctr As Control In PanelUp.Controls
            If TypeOf ctr Is Label Then
                ctr.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        For Each ctr As Control In PanelDown.Controls
            If TypeOf ctr Is Label Then
                ctr.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        Me.Location = New Point(0, 0)
        Me.Text = titulo
        LabelTitulo.Text = titulo
        CargaDatos()
    End Sub
#End Region

#Region "CARGA DATOS"
    Private Function CargaDatos() As Boolean
        Dim Correcto As Boolean = False
        ' Binding straight to the shared table sends grid edits into DScomun, which is where
        ' SalvarDatos later reads them with GetChanges.
        Dgv.DataSource = DScomun.Tables(tabla)
        If Not gridFormateada Then
            FormateaGrid()
        End If
        Return Correcto
    End Function
    Private Sub FormateaGrid()
        Dgv.Columns(campoId).Visible = False
        Dgv.Columns(campoNombre).Width = campoNombreAncho
        gridFormateada = True
    End Sub
#End Region

#Region "SAVE DATA"
    Private Sub SalvarDatos()
        ' GetChanges returns Nothing when no row was added, modified or deleted, so the prompt
        ' appears only when something was edited.
        Dim dtCambios As DataTable = DScomun.Tables(tabla).GetChanges()
        If dtCambios IsNot Nothing Then
            If dtCambios.Rows.Count > 0 Then
                If MessageBox.Show("Hay cambios. ¿Desea guardar estos cambios?", "Confirmar", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    Cursor = Cursors.WaitCursor
                    Mensajin("ACTUALIZANDO DATOS...", False)
                    claseBD.comandoSql = $"SELECT * FROM {tabla}"
                    ' The table name and a SELECT over the whole table are passed with the
                    ' ACTUALIZAR mode.
                    claseBD.GrabaConjuntoRegistros(tabla, claseBD.comandoSql, Nothing, "ACTUALIZAR", True, True, False, False, False, Nothing)
                    PararMensajin()

                    ' RECARGAR EN EL DSCOMUN
                    If Not CargarTiposPruebas() Then MsgBox("No se ha podido recargar el fichero. Reinicie aplicación para aplicar los cambios.", MsgBoxStyle.Critical)

                    Cursor = Cursors.Default
                Else
                    ' Declining rolls back every pending edit in the shared table, so other users
                    ' of DScomun never see the unsaved values.
                    DScomun.Tables(tabla).RejectChanges()
                End If
            End If
        End If
    End Sub
#End Region

#Region "FORMATEA DGV"
    Private Sub Dgv_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles Dgv.EditingControlShowing
        Dim columnIndex As Integer = Dgv.CurrentCell.ColumnIndex
        If Dgv.Columns(columnIndex).Name = campoNombre Then
            ' The cast assumes the Prueba column edits through a TextBox, so typing stops at 30
            ' characters.
            DirectCast(e.Control, TextBox).MaxLength = campoNombreLongitud
        End If
    End Sub

    Private Sub Dgv_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles Dgv.CellValidating
        ' The grid's placeholder row is skipped, so moving through it does not raise the
        ' required-value message.
        If Dgv.CurrentRow.IsNewRow Then Return
        If Dgv.Columns(e.ColumnIndex).Name = campoNombre Then
            If String.IsNullOrEmpty(CStr(e.FormattedValue)) Then
                Me.Mensajin("EL VALOR DE LA CELDA ES OBLIGATORIO")
                e.Cancel = True
                ' Escape makes the grid abandon the edit and restore the cell's previous value
                ' after the cancelled validation.
                System.Windows.Forms.SendKeys.Send("{ESC}")
            End If
        End If
    End Sub
#End Region

    Private Sub FormPruebas_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        ' The close itself is never cancelled, so the form closes whether the user saves or
        ' discards the changes.
        SalvarDatos()
    End Sub
End Class
