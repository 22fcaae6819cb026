''' <summary>
''' Venta de un bono al Cliente. Vender factura el bono y deja Id e IdFactura en Bono; en ModoModal
''' el formulario se cierra después de vender.
''' </summary>
Public Class FormBonoVenta

    ''' <summary>
    ''' Must be set before the form is shown, because Load reads it and Vender invoices it.
    ''' </summary>
    Public Cliente As New ClassEntidadCliente
    Public ModoModal As Boolean = False
    ''' <summary>
    ''' The form owns this instance. After a sale, the Bono property returns its entidad, with Id
    ''' and IdFactura filled in.
    ''' </summary>
    Private ReadOnly cBonos As New ClassBonos

    Public ReadOnly Property Bono As ClassEntidadBono
        Get
            Return cBonos.entidad
        End Get
    End Property

    Private Sub FormBonoVenta_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LabelTitular.Text = $"CUENTA {Cliente.Id}  {Cliente.Nif}{vbNewLine}{Cliente.NombreRazon}"
    End Sub

    Private Sub ButtonVender_Click(sender As Object, e As EventArgs) Handles ButtonVender.Click
        Dim importe As Double
        ' The amount is parsed with the current culture and must be greater than zero.
        If String.IsNullOrWhiteSpace(TextBoxDescripcion.Text) OrElse Not Double.TryParse(TextBoxImporte.Text, importe) OrElse importe <= 0 Then
            MessageBox.Show("Indique la descripción y el importe del bono.", "Comprobaciones", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        cBonos.entidad.Descripcion = UCase(TextBoxDescripcion.Text.Trim)
        ' Vender rejects zero sessions, so the control's value must be at least 1 for the sale to
        ' go through.
        cBonos.entidad.Sesiones = CInt(NumericUpDownSesiones.Value)
        cBonos.entidad.Importe = importe
        ' The invoice is recorded with user Id 0.
        If Not cBonos.Vender(Cliente, 0) Then
            MessageBox.Show("No se ha podido grabar la venta del bono.", "Bonos", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        ' In modal mode, the caller sees DialogResult.OK only after a successful sale.
        If ModoModal Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Else
            MessageBox.Show("Bono vendido.", "Bonos", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub ButtonCancelar_Click(sender As Object, e As EventArgs) Handles ButtonCancelar.Click
        Me.Close()
    End Sub

End Class
