' Lets the user edit the Especialidades table of the shared dataset in a grid and writes the
' changes to the database when the form closes. On load, the form applies the colours from
' settings, moves to the top-left corner and binds Dgv straight to ModuleLanteVia.DScomun, so
' edits change the shared table itself. On closing, pending changes are either saved through
' claseBD and reloaded with CargarEspecialidades, or discarded. Mensajin shows a status label that
' the timer tick or a click hides again.
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Window
Imports LanteVia.ModuleLanteVia

Public Class FormEspecialidades
    Dim claseBD As New ClassBD

#Region "MENSAJIN"
    ''' <summary>
    ''' Disabling the timer before re-enabling it restarts its interval, so each new message stays
    ''' visible for the full period; the default colour is red for errors, and False gives green for
    ''' progress messages.
    ''' </summary>
    Public Overloads Sub Mensajin(ByVal Mensaje As String, Optional ByVal Color As Boolean = True)
        TimerMensajin.Enabled = False

        LabelMensajin.Text = Mensaje

        If Color = True Then
            LabelMensajin.ForeColor = System.Drawing.Color.Red
        Else
            LabelMensajin.ForeColor = System.Drawing.Color.GreenYellow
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
#End Region

    ''' <summary>
    ''' Set by FormateaGrid so that column setup runs only on the first CargaDatos call.
    ''' </summary>
    Dim gridFormateada As Boolean = False

    Private tabla As String = "Especialidades"


    Private Sub FormEspecialidades_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BackColor = My.Settings.ColorFormPrincipal

        For Each ctl As Control In Controls
            If TypeOf ctl Is Label Then
                CType(ctl, Label).ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        For Each ctl As Control In PanelUp.Controls
            If TypeOf ctl Is Label Then
                CType(ctl, Label).ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        For Each ctl As Control In PanelDown.Controls
            If TypeOf ctl Is Label Then
                CType(ctl, Label).ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        'Posición inicial
        Me.Left = 0
        Me.Top = 0

        CargaDatos()

    End Sub
    Private Function CargaDatos() As Boolean
        Dim SalidaOK As Boolean = False


        ' The grid is bound to the shared DataTable without a copy, so its row states record every
        ' edit that SalvarDatos later finds with GetChanges.
        Dgv.DataSource = ModuleLanteVia.DScomun.Tables(tabla)

        If Not gridFormateada Then
            FormateaGrid()
        End If


        Return SalidaOK
    End Function
    Private Sub FormateaGrid()
        ' Hiding Id leaves Descripcion as the only visible column, widened to 300 pixels.
        Dgv.Columns("Id").Visible = False
        Dgv.Columns("Descripcion").Width = 300

        gridFormateada = True
    End Sub

    Private Sub FormEspecialidades_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        SalvarDatos()
    End Sub
    Private Sub SalvarDatos()
        Dim dtCambios As New DataTable

        ' GetChanges returns Nothing when no rows were added, modified or deleted, which is why
        ' the result is checked before Rows.Count.
        dtCambios = ModuleLanteVia.DScomun.Tables(tabla).GetChanges

        If dtCambios IsNot Nothing AndAlso dtCambios.Rows.Count > 0 Then
            If MessageBox.Show("Hay cambios. ¿Desea guardar estos cambios?", "Guardar datos",
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                ' UPDATE MASIVO DEL DATASET
                Cursor = Cursors.WaitCursor
                Mensajin("ACTUALIZANDO DATOS...", False)
                ' The full-table SELECT is passed with the table name so that
                ' GrabaConjuntoRegistros can carry out the bulk "ACTUALIZAR" write of the pending
                ' rows.
                claseBD.comandoSql = String.Format("SELECT * FROM {0}", tabla)

                claseBD.GrabaConjuntoRegistros(tabla, claseBD.comandoSql, Nothing, "ACTUALIZAR", True, True, False, False, False, Nothing)


                PararMensajin()

                ' Recargamos Datatables
                If Not ModuleLanteVia.CargarEspecialidades() Then
                    MsgBox("No se ha podido recargar el fichero de especialidades. Reinicie aplicación.", MsgBoxStyle.Critical)
                End If
                Cursor = Cursors.Default
            Else
                ' Answering No rolls every pending edit back, leaving the shared table as it was
                ' last loaded.
                ModuleLanteVia.DScomun.Tables(tabla).RejectChanges()
            End If
        End If
    End Sub

    Private Sub Dgv_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles Dgv.EditingControlShowing
        Dim ind As Integer = Dgv.CurrentCell.ColumnIndex
        Dim nombreCampo As String = Dgv.Columns(ind).Name

        Select Case nombreCampo
            Case "Descripcion"
                ' Caps typing in the Descripcion editor at 30 characters.
                CType(e.Control, TextBox).MaxLength = 30
        End Select
    End Sub

    Private Sub Dgv_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles Dgv.CellValidating

        ' Validaciones
        If Not Dgv.CurrentRow.IsNewRow Then
            Dim nombreCampo As String = Dgv.Columns(e.ColumnIndex).Name

            Select Case nombreCampo
                Case "Descripcion"
                    If String.IsNullOrEmpty(CStr(e.FormattedValue)) Then
                        Mensajin("EL VALOR DE LA CELDA ES OBLIGATORIO")
                        e.Cancel = True
                        ' After the cancel keeps focus in the cell, Escape drops the edit and
                        ' brings the cell back to its previous value.
                        SendKeys.Send("{ESC}")
                        Exit Sub
                    End If
            End Select
        End If
    End Sub


End Class
