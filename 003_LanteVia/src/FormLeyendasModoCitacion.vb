' Edits the shared LeyendasModoCitacion table through a grid bound directly to DScomun, so pending
' edits live in that DataSet until accepted or rejected. Load recolours labels, moves the form to
' the top-left and binds the table, with the grid formatted only once. The Leyenda column is
' limited to 15 typed characters and cannot be emptied on an existing row. Closing triggers
' SalvarDatos, which asks the user and then either writes changes through ClassBD and reloads the
' legends via pConfiguracion, or rejects them.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.ComponentModel
Public Class FormLeyendasModoCitacion

    Private claseBD As New ClassBD
    ''' <summary>
    ''' Becomes True after FormateaGrid runs, so a later rebind would not hide or resize the columns
    ''' again.
    ''' </summary>
    Private gridFormateada As Boolean = False

    ''' <summary>
    ''' Name of the table in DScomun, also used to build the SELECT sent with the save.
    ''' </summary>
    Private tabla As String = "LeyendasModoCitacion"


    ''' <summary>
    ''' Each call first stops the timer, so restarting it gives the new text a full interval before
    ''' TimerMensajin clears it. The default Color True means red, and False means green-yellow.
    ''' </summary>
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

    Private Sub FormLeyendasModoCitacion_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BackColor = My.Settings.ColorFormPrincipal
        Dim Control As Control
        ' Controls holds only direct children of the form, so the two panels are walked separately
        ' to reach their labels.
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
        Left = 0
        Top = 0

        CargaDatos()
    End Sub

    Private Function CargaDatos() As Boolean
        CargaDatos = False
        ' The grid shows the shared table itself, so typing in a cell changes DScomun's rows
        ' directly.
        Dgv.DataSource = DScomun.Tables(tabla)
        If gridFormateada = False Then FormateaGrid()
    End Function

    Private Sub FormateaGrid()

        ' Column names are looked up by string, so these must match the bound table's columns or
        ' the indexer throws.
        Dgv.Columns("Id").Visible = False

        Dgv.Columns("Leyenda").Width = 300

        gridFormateada = True

    End Sub

    Private Sub Dgv_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles Dgv.EditingControlShowing

        Dim IndiceColumna As Integer = Dgv.CurrentCell.ColumnIndex
        Dim NombreColumna As String = Dgv.Columns(IndiceColumna).Name

        ' MaxLength only limits what can be typed in the editor; only Leyenda's editor is cast, so
        ' other column types are untouched.
        If NombreColumna = "Leyenda" Then DirectCast(e.Control, TextBox).MaxLength = 15

    End Sub

    Private Sub FormLeyendasModoCitacions_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        ' SalvarDatos runs on every close, and the close goes ahead after either answer because
        ' e.Cancel is never set.
        SalvarDatos()
    End Sub

    Private Sub SalvarDatos()
        Dim Cambios As New DataTable
        ' GetChanges yields Nothing when the table has no pending changes, which is why both
        ' checks below come before the prompt.
        Cambios = DScomun.Tables(tabla).GetChanges
        If Cambios IsNot Nothing Then
            If Cambios.Rows.Count > 0 Then

                Dim Mensaje As String = "Hay cambios. ¿Desea guardar estos cambios?"

                If MessageBox.Show(Mensaje, "Guardar datos", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                    Cursor = Cursors.WaitCursor

                    Mensajin("ACTUALIZANDO DATOS...", False)

                    claseBD.comandoSql = "SELECT * FROM " & tabla

                    claseBD.GrabaConjuntoRegistros(tabla, claseBD.comandoSql, Nothing, "ACTUALIZAR", True, True, False, False, False, Nothing)

                    PararMensajin()

                    ' The reload runs after writing, so the rest of the application sees the saved
                    ' legends. A False result only produces the warning, and the form still
                    ' closes.
                    If Not pConfiguracion.CargarLeyedasModoCitacion() Then
                        MsgBox("No se ha podido recargar el fichero de leyendas para el modo citación de las agendas. Reinicie aplicación.", MsgBoxStyle.Critical)
                    End If

                    Cursor = Cursors.Default

                Else
                    ' RejectChanges undoes every added, edited and deleted row since the last
                    ' accept, keeping the shared table consistent with what was loaded.
                    DScomun.Tables(tabla).RejectChanges()
                End If
            End If
        End If
    End Sub

    Private Sub Dgv_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles Dgv.CellValidating
        ' The new-row placeholder is excluded so leaving it blank never blocks navigation.
        If Not Dgv.CurrentRow.IsNewRow Then
            Dim IndiceColumna As Integer = e.ColumnIndex
            Dim NombreColumna As String = Dgv.Columns(IndiceColumna).Name
            If NombreColumna = "Leyenda" Then
                ' For example, clearing 'Cita' to an empty string shows the red message and
                ' cancels validation so focus stays on the cell. Escape then abandons the edit and
                ' 'Cita' reappears.
                If String.IsNullOrEmpty(CStr(e.FormattedValue)) Then
                    Mensajin("EL VALOR DE LA CELDA ES OBLIGATORIO", True)
                    e.Cancel = True
                    SendKeys.Send("{ESC}")
                End If
            End If
        End If
    End Sub
End Class
