''' <summary>
''' Documento de venta (factura o presupuesto) a nombre de eTitularDesdeVinculada. Grabar deja su Id
''' en Documento.entidad.Id; en ModoModal el formulario se cierra después de grabar. Cada documento
''' da su clase de datos y sus textos.
''' </summary>
Public MustInherit Class FormDocumentoVenta

    ''' <summary>
    ''' When True, a successful save sets DialogResult to OK and closes the form instead of showing
    ''' the saved number, so a caller using ShowDialog reads the Id afterwards.
    ''' </summary>
    Public ModoModal As Boolean = False
    ''' <summary>
    ''' The form only copies this into Documento.origen just before saving and reads it nowhere
    ''' else.
    ''' </summary>
    Public quienLlama As String = ""
    ''' <summary>
    ''' The account the document is saved for: Load prints its fields in the header and Grabar
    ''' receives it.
    ''' </summary>
    Public eTitularDesdeVinculada As New ClassEntidadCliente

    ''' <summary>
    ''' Each subclass returns its own data object, and every handler here goes through this
    ''' property, so lines, totals and the save all use the same instance.
    ''' </summary>
    Protected MustOverride ReadOnly Property Documento As ClassDocumentoVenta
    ''' <summary>"La factura" / "El presupuesto".</summary>
    Protected ConArticulo As String
    ''' <summary>"grabada" / "grabado".</summary>
    Protected Grabado As String

    Private Sub FormDocumentoVenta_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        With eTitularDesdeVinculada
            LabelTitular.Text = $"CUENTA {.Id}  {.Nif}  {.NombreRazon}{vbNewLine}{.Direccion}  {.Postal} {.Localidad} ({.Provincia}){vbNewLine}TEL. {.Telefono}  {.Movil}"
        End With
        TextBoxNotas.Text = Documento.entidad.NotasPublicas
        ' The grid is bound to the document's own lines table, so rows added by AnadirLinea or
        ' AnadirArticulo and cell edits change Documento.lineas directly.
        DataGridViewLineas.DataSource = Documento.lineas
        DataGridViewLineas.Columns("IdArticulo").Visible = False
        DataGridViewLineas.Columns("Importe").ReadOnly = True
        MostrarTotal()
    End Sub

    Private Sub ButtonAnadir_Click(sender As Object, e As EventArgs) Handles ButtonAnadir.Click
        ' An empty code adds a blank line with quantity 1 for free typing. Otherwise the trimmed
        ' code must match an article. When nothing matches, the code box keeps its text and totals
        ' are not recalculated.
        If String.IsNullOrWhiteSpace(TextBoxCodigo.Text) Then
            Documento.AnadirLinea(0, "", "", 1, 0, 0)
        ElseIf Not Documento.AnadirArticulo(TextBoxCodigo.Text.Trim, 1) Then
            MessageBox.Show("No existe ningún artículo con ese código.", "Comprobaciones", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        TextBoxCodigo.Clear()
        MostrarTotal()
    End Sub

    Private Sub DataGridViewLineas_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewLineas.CellEndEdit
        MostrarTotal()
    End Sub

    Private Sub MostrarTotal()
        ' Totals are recomputed on the document before they are read, so the label covers every
        ' added line and every finished cell edit.
        Documento.CalcularTotales()
        LabelTotal.Text = String.Format("Base: {0:N2}  IGIC: {1:N2}  Total: {2:N2}", Documento.entidad.BaseImponible, Documento.entidad.Igic, Documento.entidad.Total)
    End Sub

    Private Sub ButtonGrabar_Click(sender As Object, e As EventArgs) Handles ButtonGrabar.Click
        ' EndEdit commits a cell still being edited into the lines before the empty check and the
        ' save.
        DataGridViewLineas.EndEdit()
        If Documento.lineas.Rows.Count = 0 Then
            MessageBox.Show(ConArticulo & " no tiene líneas.", "Comprobaciones", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        Documento.entidad.NotasPublicas = TextBoxNotas.Text
        Documento.origen = quienLlama
        ' On failure the form stays open with its data, so the user can try again.
        If Not Documento.Grabar(eTitularDesdeVinculada) Then
            MessageBox.Show("No se ha podido grabar " & ConArticulo.ToLower & ".", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        If ModoModal Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Else
            MessageBox.Show(String.Format("{0} número {1} {2}.", Me.Text, Documento.entidad.Numero, Grabado), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub ButtonCancelar_Click(sender As Object, e As EventArgs) Handles ButtonCancelar.Click
        Me.Close()
    End Sub

End Class
