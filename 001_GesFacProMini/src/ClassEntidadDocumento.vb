''' <summary>
''' Cabecera de un documento de venta (factura o presupuesto).
''' </summary>
Public Class ClassEntidadDocumento
    Public Property Id As Integer = 0
    Public Property Numero As Integer = 0
    Public Property Fecha As Date = Today
    Public Property IdCliente As Integer = 0
    Public Property IdOperario As Integer = 0
    Public Property IdUsuario As Integer = 0
    Public Property NotasPublicas As String = ""
    Public Property BaseImponible As Double = 0
    Public Property Igic As Double = 0
    Public Property Total As Double = 0
End Class
