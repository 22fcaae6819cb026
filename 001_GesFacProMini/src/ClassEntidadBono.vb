''' <summary>
''' Un bono de sesiones vendido a un cliente (tabla BONOS). IdFactura es la factura de su venta.
''' </summary>
Public Class ClassEntidadBono
    Public Property Id As Integer = 0
    Public Property IdCliente As Integer = 0
    Public Property IdFactura As Integer = 0
    Public Property Fecha As Date = Today
    Public Property Descripcion As String = ""
    Public Property Sesiones As Integer = 0
    Public Property SesionesConsumidas As Integer = 0
    Public Property Importe As Double = 0
End Class
