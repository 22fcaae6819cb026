''' <summary>
''' Factura a nombre de eTitularDesdeVinculada. Grabar deja su Id en cFactura.entidad.Id; en
''' ModoModal el formulario se cierra después de grabar.
''' </summary>
Public Class FormDFactura

    Public ModoModal As Boolean = False
    Public quienLlama As String = ""
    Public cFactura As New ClassDFactura
    Public eTitularDesdeVinculada As New ClassEntidadCliente

    Private Sub FormDFactura_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        With eTitularDesdeVinculada
            LabelTitular.Text = $"CUENTA {.Id}  {.Nif}  {.NombreRazon}{vbNewLine}{.Direccion}  {.Postal} {.Localidad} ({.Provincia}){vbNewLine}TEL. {.Telefono}  {.Movil}"
        End With
        TextBoxNotas.Text = cFactura.entidad.NotasPublicas
        DataGridViewLineas.DataSource = cFactura.lineas
        DataGridViewLineas.Columns("IdArticulo").Visible = False
        DataGridViewLineas.Columns("Importe").ReadOnly = True
        MostrarTotal()
    End Sub

    Private Sub ButtonAnadir_Click(sender As Object, e As EventArgs) Handles ButtonAnadir.Click
        If String.IsNullOrWhiteSpace(TextBoxCodigo.Text) Then
            cFactura.AnadirLinea(0, "", "", 1, 0, 0)
        ElseIf Not cFactura.AnadirArticulo(TextBoxCodigo.Text.Trim, 1) Then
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
        cFactura.CalcularTotales()
        LabelTotal.Text = String.Format("Base: {0:N2}  IGIC: {1:N2}  Total: {2:N2}", cFactura.entidad.BaseImponible, cFactura.entidad.Igic, cFactura.entidad.Total)
    End Sub

    Private Sub ButtonGrabar_Click(sender As Object, e As EventArgs) Handles ButtonGrabar.Click
        DataGridViewLineas.EndEdit()
        If cFactura.lineas.Rows.Count = 0 Then
            MessageBox.Show("La factura no tiene líneas.", "Comprobaciones", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        cFactura.entidad.NotasPublicas = TextBoxNotas.Text
        cFactura.origen = quienLlama
        If Not cFactura.Grabar(eTitularDesdeVinculada) Then
            MessageBox.Show("No se ha podido grabar la factura.", "Factura", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        If ModoModal Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Else
            MessageBox.Show(String.Format("Factura número {0} grabada.", cFactura.entidad.Numero), "Factura", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub ButtonCancelar_Click(sender As Object, e As EventArgs) Handles ButtonCancelar.Click
        Me.Close()
    End Sub

End Class
