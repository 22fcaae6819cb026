''' <summary>
''' Ficheros › Aseguradoras: las aseguradoras que ofrece la ficha del paciente (dicAseguradoras).
''' </summary>
Public Class FormAseguradoras
    ''' <summary>
    ''' Used only by GrabarCambios to write the pending changes of the table back to the database.
    ''' </summary>
    Dim claseBD As New ClassBD
    ''' <summary>
    ''' Makes the column setup run only once per form instance, even if CargaDatos runs again on the
    ''' same shared table.
    ''' </summary>
    Dim gridFormateada As Boolean = False
    ''' <summary>
    ''' Names both the DScomun table bound to the grid and the table in the SELECT used for saving.
    ''' </summary>
    Dim tabla As String = "Aseguradoras"

    ''' <summary>
    ''' Shows red text by default and green when Color is False. Turning the timer off and on again
    ''' restarts its countdown, so each new message stays for the full interval before PararMensajin
    ''' hides it.
    ''' </summary>
    Sub Mensajin(Mensaje As String, Optional Color As Boolean = True)
        TimerMensajin.Enabled = False
        LabelMensajin.Text = Mensaje
        If Color = True Then
            LabelMensajin.ForeColor = System.Drawing.Color.Red
        Else
            LabelMensajin.ForeColor = System.Drawing.Color.Green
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

    Private Sub FormAseguradoras_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' LabelMensajin is skipped below because Mensajin sets its colour for each message.
        Me.BackColor = My.Settings.ColorFormPrincipal
        For Each ctl As Control In Controls
            If TypeOf ctl Is Label AndAlso ctl.Name <> "LabelMensajin" Then ctl.ForeColor = My.Settings.ColorLabelPrincipal
        Next
        Me.Location = New Point(0, 0)

        CargaDatos()
    End Sub

    Private Sub CargaDatos()
        ' The grid edits the shared DScomun table directly, so every change marks rows in that
        ' table, and GetChanges reads those marks.
        Dgv.DataSource = DScomun.Tables(tabla)
        ' If DScomun has no such table, the DataSource is Nothing and the grid has no columns to
        ' hide or size, so setup is skipped.
        If DScomun.Tables(tabla) IsNot Nothing AndAlso Not gridFormateada Then
            Dgv.Columns("AseguradoraId").Visible = False
            Dgv.Columns("Aseguradora").Width = 400
            gridFormateada = True
        End If
    End Sub

    ''' <summary>
    ''' Las altas entran por la caja de texto: la fila nueva de la rejilla pierde lo tecleado en Mono.
    ''' </summary>
    Private Sub ButtonAnadir_Click(sender As Object, e As EventArgs) Handles ButtonAnadir.Click
        If String.IsNullOrEmpty(TextBoxNueva.Text.Trim) Then
            Mensajin("EL VALOR DE LA CELDA ES OBLIGATORIO")
            Exit Sub
        End If
        ' The new row is added in the Added state, shows up at once in the bound grid, and is
        ' picked up by GetChanges on save. Only the name is filled in here.
        Dim fila As DataRow = DScomun.Tables(tabla).NewRow()
        fila("Aseguradora") = TextBoxNueva.Text.Trim
        DScomun.Tables(tabla).Rows.Add(fila)
        TextBoxNueva.Clear()
    End Sub

    ''' <summary>
    ''' Graba los cambios de la tabla Aseguradoras y vuelve a cargar dicAseguradoras.
    ''' </summary>
    Public Function GrabarCambios() As Boolean
        Dim dtCambios As DataTable = DScomun.Tables(tabla).GetChanges()
        ' GetChanges returns Nothing when there are no pending edits, so there is nothing to write
        ' and the dictionary is not reloaded.
        If dtCambios Is Nothing OrElse dtCambios.Rows.Count = 0 Then Return False

        claseBD.comandoSql = String.Format("SELECT * FROM {0}", tabla)
        If Not claseBD.GrabaConjuntoRegistros(tabla, claseBD.comandoSql, Nothing, "ACTUALIZAR", True, True, False, False, False, Nothing) Then Return False

        ' The dictionary used by the patient form is rebuilt only after a successful write, so it
        ' never shows rows that were not saved.
        If Not CargarAseguradoras() Then
            MsgBox("No se ha podido recargar el fichero de aseguradoras. Reinicie aplicación.", MsgBoxStyle.Critical)
            Return False
        End If
        Return True
    End Function

    Private Sub FormAseguradoras_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dim dtCambios As DataTable = DScomun.Tables(tabla).GetChanges()
        If dtCambios IsNot Nothing AndAlso dtCambios.Rows.Count > 0 Then
            If MessageBox.Show("Hay cambios. ¿Desea guardar estos cambios?", "Guardar datos", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                Me.Cursor = Cursors.WaitCursor
                Mensajin("ACTUALIZANDO DATOS...", False)
                ' The result is ignored: the form closes whether or not the save works.
                GrabarCambios()
                Me.Cursor = Cursors.Default
            Else
                ' Discarding returns the shared table to its last accepted state, so other forms
                ' that use DScomun do not see the abandoned edits.
                DScomun.Tables(tabla).RejectChanges()
            End If
        End If
    End Sub

    Private Sub Dgv_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles Dgv.EditingControlShowing
        If Dgv.Columns(Dgv.CurrentCell.ColumnIndex).Name = "Aseguradora" Then
            ' Limits typing in the Aseguradora cell to 100 characters.
            CType(e.Control, TextBox).MaxLength = 100
        End If
    End Sub

    Private Sub Dgv_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles Dgv.CellValidating
        If Dgv.Columns(e.ColumnIndex).Name = "Aseguradora" Then
            If String.IsNullOrEmpty(CStr(e.FormattedValue)) Then
                Mensajin("EL VALOR DE LA CELDA ES OBLIGATORIO")
                ' Cancelling keeps the focus in the empty cell until the user enters a value or
                ' cancels the edit.
                e.Cancel = True
            End If
        End If
    End Sub
End Class
