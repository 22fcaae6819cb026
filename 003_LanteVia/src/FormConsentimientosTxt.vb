' Keeps a list of consent texts and the parameters each one uses. Load fills the checklist with
' the values of dicParametros and the grid with CONSENTIMIENTOS_TXT. Choosing a row calls
' PresentarRegistro, which loads the title and content and ticks the linked parameters by matching
' their text. consentimientoId holds the Id of the consent in the editor, with 0 meaning a new
' one; Grabar, ButtonEliminar and Capturar all act on it. Grabar writes the consent, deletes its
' links, inserts one link per ticked item, then reloads the grid and reselects the saved row.
Imports System.ComponentModel

''' <summary>
''' Keeps the consent texts (CONSENTIMIENTOS_TXT) and the parameters each one asks for
''' (CONSENTIMIENTOS_TXT_RELACION_PARAMETROS over CONSENTIMIENTO_TXT_PARAMETROS). The text names
''' the parameters between brackets, e.g. [DOCTOR], [ZONA], [COMPLICACIONES], which
''' FormGenerarConsentimientoTxt fills in. With modoCaptura the chosen consent is returned in
''' idCapturado, tituloCapturado and contenidoCapturado.
''' </summary>
Public Class FormConsentimientosTxt

    ''' <summary>
    ''' The caller sets this before showing the form. When True the form opens centred and keeps
    ''' ButtonCapturar; when False the button is hidden and the form goes to the top-left corner.
    ''' </summary>
    Public modoCaptura As Boolean = False
    ''' <summary>
    ''' Only Capturar writes these three fields, so idCapturado is still 0 when the form closes
    ''' without a consent being captured.
    ''' </summary>
    Public idCapturado As Integer = 0
    Public tituloCapturado As String = ""
    Public contenidoCapturado As String = ""

    Dim claseBD As New ClassBD
    ''' <summary>
    ''' A value of 0 makes Grabar insert and makes Eliminar and Capturar refuse to act. Nuevo resets
    ''' it to 0, and PresentarRegistro and an insert in Grabar set it.
    ''' </summary>
    Dim consentimientoId As Integer = 0
    ''' <summary>
    ''' Set while CargarDatos rebinds the grid, because binding raises SelectionChanged and would
    ''' otherwise load a record into the editor part-way through the binding.
    ''' </summary>
    Dim evitarEvento As Boolean = False

    ''' <summary>
    ''' Red is the default and GreenYellow is used for success. The timer is stopped and started
    ''' again so that each new message gets the full interval before TimerMensajin_Tick hides it.
    ''' </summary>
    Public Sub Mensajin(Mensaje As String, Optional Color As Boolean = True)
        TimerMensajin.Enabled = False
        LabelMensajin.Text = Mensaje
        If Color Then
            LabelMensajin.ForeColor = System.Drawing.Color.Red
        Else
            LabelMensajin.ForeColor = System.Drawing.Color.GreenYellow
        End If
        LabelMensajin.BringToFront()
        LabelMensajin.Visible = True
        TimerMensajin.Enabled = True
    End Sub

    Private Sub TimerMensajin_Tick(sender As Object, e As EventArgs) Handles TimerMensajin.Tick
        TimerMensajin.Enabled = False
        LabelMensajin.Text = ""
        LabelMensajin.Visible = False
    End Sub

    Private Sub FormConsentimientosTxt_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = My.Settings.ColorFormPrincipal
        For Each ctl As Control In Me.Controls
            ' LabelMensajin is skipped so it keeps the red or green colour that Mensajin gives it.
            If TypeOf ctl Is Label AndAlso ctl IsNot LabelMensajin Then ctl.ForeColor = My.Settings.ColorLabelPrincipal
        Next

        If modoCaptura Then
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.MinimizeBox = False
        Else
            ButtonCapturar.Visible = False
            Me.Location = New Point(0, 0)
        End If

        ' The checklist holds only the parameter texts. PresentarRegistro matches rows by text,
        ' and Grabar maps each ticked text back to its key through dicParametros. With no
        ' dictionary the list stays empty.
        CheckedListBoxParametros.Items.Clear()
        If dicParametros IsNot Nothing Then
            For Each par In dicParametros
                CheckedListBoxParametros.Items.Add(par.Value)
            Next
        End If

        ' CargarDatos ends with no row selected, and Nuevo then clears the editor, so the form
        ' opens on an empty new record.
        CargarDatos()
        Nuevo()
    End Sub

    Private Function CargarDatos() As Boolean
        claseBD.comandoSql = "SELECT Id, TITULO, CONTENIDO FROM CONSENTIMIENTOS_TXT ORDER BY TITULO"
        claseBD.tResp = claseBD.EjecutarConsulta(Nothing, claseBD.comandoSql, Nothing, Nothing, False, False)
        evitarEvento = True
        Dgv.DataSource = claseBD.tResp
        If Dgv.Columns.Contains("Id") Then Dgv.Columns("Id").Visible = False
        If Dgv.Columns.Contains("CONTENIDO") Then Dgv.Columns("CONTENIDO").Visible = False
        If Dgv.Columns.Contains("TITULO") Then Dgv.Columns("TITULO").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        Dgv.ClearSelection()
        evitarEvento = False
        ' True means the query returned a table, even when that table has no rows.
        Return claseBD.tResp IsNot Nothing
    End Function

    ''' <summary>
    ''' Shows the consent of the current grid row with its parameters ticked.
    ''' </summary>
    Private Sub PresentarRegistro()
        If Dgv.CurrentRow Is Nothing Then Exit Sub
        consentimientoId = CInt(Dgv.CurrentRow.Cells("Id").Value)
        TextBoxTitulo.Text = Dgv.CurrentRow.Cells("TITULO").Value.ToString
        TextBoxContenido.Text = Dgv.CurrentRow.Cells("CONTENIDO").Value.ToString

        ' The join turns each linked PARAMETRO_ID into the parameter text, because the checklist
        ' items are texts.
        claseBD.comandoSql = "SELECT CONSENTIMIENTO_TXT_PARAMETROS.PARAMETRO FROM CONSENTIMIENTOS_TXT_RELACION_PARAMETROS INNER JOIN CONSENTIMIENTO_TXT_PARAMETROS ON CONSENTIMIENTOS_TXT_RELACION_PARAMETROS.PARAMETRO_ID = CONSENTIMIENTO_TXT_PARAMETROS.Id WHERE CONSENTIMIENTOS_TXT_RELACION_PARAMETROS.CONSENTIMIENTO_ID=@p1"
        claseBD.listaParametros = New Dictionary(Of String, Object)
        claseBD.listaParametros.Add("@p1", consentimientoId)
        Dim tParametros As DataTable = claseBD.EjecutarConsulta(Nothing, claseBD.comandoSql, Nothing, claseBD.listaParametros, False, False)

        ' Every tick is cleared first so the ticks of the previously shown consent do not remain.
        For i As Integer = 0 To CheckedListBoxParametros.Items.Count - 1
            CheckedListBoxParametros.SetItemChecked(i, False)
        Next
        For Each fila As DataRow In tParametros.Rows
            ' A linked parameter whose text is not in the checklist gives IndexOf -1 and is
            ' skipped.
            Dim indice As Integer = CheckedListBoxParametros.Items.IndexOf(CStr(fila("PARAMETRO")))
            If indice >= 0 Then CheckedListBoxParametros.SetItemChecked(indice, True)
        Next
        LabelId.Text = "ID: " & consentimientoId.ToString
    End Sub

    Private Sub Dgv_SelectionChanged(sender As Object, e As EventArgs) Handles Dgv.SelectionChanged
        If evitarEvento Then Exit Sub
        ' After ClearSelection the grid can still have a CurrentRow that is not selected.
        ' Requiring Selected keeps the editor from being reloaded in that state.
        If Dgv.CurrentRow IsNot Nothing AndAlso Dgv.CurrentRow.Selected Then PresentarRegistro()
    End Sub

    Private Sub Nuevo()
        consentimientoId = 0
        TextBoxTitulo.Text = ""
        TextBoxContenido.Text = ""
        For i As Integer = 0 To CheckedListBoxParametros.Items.Count - 1
            CheckedListBoxParametros.SetItemChecked(i, False)
        Next
        LabelId.Text = "NUEVO"
        TextBoxTitulo.Focus()
    End Sub

    Private Sub ButtonNuevo_Click(sender As Object, e As EventArgs) Handles ButtonNuevo.Click
        ' The selection is cleared first so the grid does not highlight a row while the editor
        ' holds a new, empty record.
        Dgv.ClearSelection()
        Nuevo()
    End Sub

    ''' <summary>
    ''' Inserts or updates the consent shown and rewrites its parameter list, in one transaction.
    ''' </summary>
    Public Function Grabar() As Boolean
        ' The title is trimmed when it is saved, but the content is stored exactly as typed.
        ' Content made only of blanks is still rejected.
        If TextBoxTitulo.Text.Trim.Length = 0 Then
            Mensajin("EL TÍTULO ES OBLIGATORIO")
            Return False
        End If
        If TextBoxContenido.Text.Trim.Length = 0 Then
            Mensajin("EL CONTENIDO ES OBLIGATORIO")
            Return False
        End If

        Dim esNuevo As Boolean = (consentimientoId = 0)
        If esNuevo Then
            claseBD.comandoSql = "INSERT INTO CONSENTIMIENTOS_TXT (TITULO, CONTENIDO) VALUES (@p1, @p2)"
            claseBD.listaParametros = New Dictionary(Of String, Object) From {{"@p1", TextBoxTitulo.Text.Trim}, {"@p2", TextBoxContenido.Text}}
        Else
            claseBD.comandoSql = "UPDATE CONSENTIMIENTOS_TXT SET TITULO=@p1, CONTENIDO=@p2 WHERE Id=@p3"
            claseBD.listaParametros = New Dictionary(Of String, Object) From {{"@p1", TextBoxTitulo.Text.Trim}, {"@p2", TextBoxContenido.Text}, {"@p3", consentimientoId}}
        End If
        ' The last argument is esNuevo. For an insert, the code uses the positive result as the
        ' new record's Id (see the next check). A result of zero or below is a failure.
        claseBD.respComando = claseBD.EjecutarComando(ccLanteVia, claseBD.comandoSql, claseBD.listaParametros, esNuevo)
        If claseBD.respComando <= 0 Then
            Mensajin("ERROR AL GRABAR EL CONSENTIMIENTO")
            Return False
        End If
        If esNuevo Then consentimientoId = claseBD.respComando

        ' The links are rewritten in full: all are deleted and the ticked ones are inserted. Zero
        ' deleted rows is accepted, since a new consent has no links.
        claseBD.comandoSql = "DELETE * FROM CONSENTIMIENTOS_TXT_RELACION_PARAMETROS WHERE CONSENTIMIENTO_ID=@p1"
        claseBD.listaParametros = New Dictionary(Of String, Object) From {{"@p1", consentimientoId}}
        If claseBD.EjecutarComando(ccLanteVia, claseBD.comandoSql, claseBD.listaParametros, False) < 0 Then
            Mensajin("ERROR AL GRABAR LOS PARÁMETROS")
            Return False
        End If
        ' If an insert fails, the loop stops and returns False, and the links inserted before it
        ' stay written.
        For Each marcado As Object In CheckedListBoxParametros.CheckedItems
            ' Each ticked text comes from dicParametros, so First finds it. If two parameters
            ' share the same text, the first key found is used.
            Dim parametroId As Integer = dicParametros.First(Function(p) p.Value = CStr(marcado)).Key
            claseBD.comandoSql = "INSERT INTO CONSENTIMIENTOS_TXT_RELACION_PARAMETROS (CONSENTIMIENTO_ID, PARAMETRO_ID) VALUES (@p1, @p2)"
            claseBD.listaParametros = New Dictionary(Of String, Object) From {{"@p1", consentimientoId}, {"@p2", parametroId}}
            If claseBD.EjecutarComando(ccLanteVia, claseBD.comandoSql, claseBD.listaParametros, False) <= 0 Then
                Mensajin("ERROR AL GRABAR LOS PARÁMETROS")
                Return False
            End If
        Next

        Mensajin("GRABACIÓN SATISFACTORIA", False)
        ' SeleccionarFila finds the reloaded row with this Id and presents it again, so the editor
        ' stays on the consent just saved.
        Dim guardado As Integer = consentimientoId
        CargarDatos()
        SeleccionarFila(guardado)
        Return True
    End Function

    ''' <summary>
    ''' The cell is set in TITULO because Id is hidden. PresentarRegistro is called directly rather
    ''' than relying on the selection event. If no row has the Id, nothing changes.
    ''' </summary>
    Private Sub SeleccionarFila(id As Integer)
        For Each fila As DataGridViewRow In Dgv.Rows
            If CInt(fila.Cells("Id").Value) = id Then
                Dgv.CurrentCell = fila.Cells("TITULO")
                fila.Selected = True
                PresentarRegistro()
                Exit For
            End If
        Next
    End Sub

    Private Sub ButtonGrabar_Click(sender As Object, e As EventArgs) Handles ButtonGrabar.Click
        Grabar()
    End Sub

    Private Sub ButtonEliminar_Click(sender As Object, e As EventArgs) Handles ButtonEliminar.Click
        If consentimientoId = 0 Then
            Mensajin("SELECCIONE REGISTRO A ELIMINAR")
            Exit Sub
        End If
        If MessageBox.Show("Se va a eliminar el consentimiento " & TextBoxTitulo.Text & vbCrLf & "¿Desea continuar?", "Eliminar registro",
                           MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub

        ' The links are removed before the consent and their result is not checked. The same @p1
        ' dictionary is reused for the second delete.
        claseBD.comandoSql = "DELETE * FROM CONSENTIMIENTOS_TXT_RELACION_PARAMETROS WHERE CONSENTIMIENTO_ID=@p1"
        claseBD.listaParametros = New Dictionary(Of String, Object) From {{"@p1", consentimientoId}}
        claseBD.EjecutarComando(ccLanteVia, claseBD.comandoSql, claseBD.listaParametros, False)
        claseBD.comandoSql = "DELETE * FROM CONSENTIMIENTOS_TXT WHERE Id=@p1"
        ' Only removing the consent row counts as success. After that the grid is reloaded and the
        ' editor is reset to a new record.
        If claseBD.EjecutarComando(ccLanteVia, claseBD.comandoSql, claseBD.listaParametros, False) > 0 Then
            Mensajin("REGISTRO ELIMINADO SATISFACTORIAMENTE", False)
            CargarDatos()
            Nuevo()
        Else
            Mensajin("EL REGISTRO NO SE HA PODIDO ELIMINAR")
        End If
    End Sub

    ''' <summary>
    ''' Returns the consent shown to the caller and closes.
    ''' </summary>
    Private Sub Capturar()
        If consentimientoId = 0 Then
            Mensajin("SELECCIONE CONSENTIMIENTO")
            Exit Sub
        End If
        idCapturado = consentimientoId
        tituloCapturado = TextBoxTitulo.Text
        contenidoCapturado = TextBoxContenido.Text
        ' Closing hands control back to the caller, which reads idCapturado, tituloCapturado and
        ' contenidoCapturado.
        Me.Close()
    End Sub

    Private Sub ButtonCapturar_Click(sender As Object, e As EventArgs) Handles ButtonCapturar.Click
        Capturar()
    End Sub

    Private Sub Dgv_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles Dgv.CellDoubleClick
        ' RowIndex -1 is the header row. PresentarRegistro runs first so the captured fields match
        ' the row that was double-clicked.
        If modoCaptura AndAlso e.RowIndex > -1 Then
            PresentarRegistro()
            Capturar()
        End If
    End Sub

End Class
