''' <summary>
''' Una tarjeta regalo vendida a un cliente (tabla TARJETAS_REGALO). IdFactura es la factura de su venta.
''' </summary>
Public Class ClassEntidadTarjetaRegalo
    Public Property Id As Integer = 0
    Public Property IdCliente As Integer = 0
    Public Property IdFactura As Integer = 0
    Public Property Fecha As Date = Today
    Public Property Codigo As String = ""
    Public Property Importe As Double = 0
    Public Property Saldo As Double = 0
End Class
