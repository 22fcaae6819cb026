''' <summary>
''' Venta de una tarjeta regalo al Cliente. Vender factura la tarjeta y deja Id e IdFactura en
''' Tarjeta; en ModoModal el formulario se cierra después de vender.
''' </summary>
Public Class FormTarjetaRegaloVenta

    Public Cliente As New ClassEntidadCliente
    Public ModoModal As Boolean = False
    ''' <summary>
    ''' Each form has one sales object. Tarjeta exposes its entity, so after the sale the caller
    ''' reads Id and IdFactura from it.
    ''' </summary>
    Private ReadOnly cTarjetas As New ClassTarjetasRegalo

    Public ReadOnly Property Tarjeta As ClassEntidadTarjetaRegalo
        Get
            Return cTarjetas.entidad
        End Get
    End Property

    Private Sub FormTarjetaRegaloVenta_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LabelTitular.Text = $"CUENTA {Cliente.Id}  {Cliente.Nif}{vbNewLine}{Cliente.NombreRazon}"
    End Sub

    Private Sub ButtonVender_Click(sender As Object, e As EventArgs) Handles ButtonVender.Click
        Dim importe As Double
        ' OrElse stops at the first failing check. A blank code, a non-numeric amount such as
        ' "abc", or an amount of 0 or less all get the same message.
        If String.IsNullOrWhiteSpace(TextBoxCodigo.Text) OrElse Not Double.TryParse(TextBoxImporte.Text, importe) OrElse importe <= 0 Then
            MessageBox.Show("Indique el código y el importe de la tarjeta.", "Comprobaciones", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        ' The code is trimmed and upper-cased, so " t-1 " is stored as "T-1".
        cTarjetas.entidad.Codigo = UCase(TextBoxCodigo.Text.Trim)
        cTarjetas.entidad.Importe = importe
        ' On failure the form stays open with the typed values.
        If Not cTarjetas.Vender(Cliente, 0) Then
            MessageBox.Show("No se ha podido grabar la venta de la tarjeta regalo.", "Tarjetas regalo", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        If ModoModal Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Else
            MessageBox.Show("Tarjeta regalo vendida.", "Tarjetas regalo", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub ButtonCancelar_Click(sender As Object, e As EventArgs) Handles ButtonCancelar.Click
        Me.Close()
    End Sub

End Class
