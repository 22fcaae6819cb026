''' <summary>
''' Un artículo del almacén (tabla ALMACEN).
''' </summary>
Public Class ClassEntidadArticulo
    ''' <summary>
    ''' Stays 0 until the record has been loaded or inserted.
    ''' </summary>
    Public Property Id As Integer = 0
    Public Property Codigo As String = ""
    ''' <summary>
    ''' New articles belong to warehouse 1 unless this is changed.
    ''' </summary>
    Public Property IdAlmacen As Integer = 1
    Public Property Descripcion As String = ""
    Public Property Stock As Double = 0
    Public Property IdFamilia As Integer = 0
    Public Property IdSubfamilia As Integer = 0
    ''' <summary>
    ''' AnadirArticulo uses PVP1 as the line price.
    ''' </summary>
    Public Property PVP1 As Double = 0
    Public Property PVP2 As Double = 0
    Public Property PVP3 As Double = 0
    Public Property PVP4 As Double = 0
    Public Property PC As Double = 0
    ''' <summary>
    ''' A percentage: CalcularTotales applies Importe × IgicVenta / 100 to each line.
    ''' </summary>
    Public Property IgicVenta As Double = 0
    Public Property IgicCompra As Double = 0
    Public Property Detalles As String = ""
    Public Property Ubicacion As String = ""
    ''' <summary>
    ''' Defaults to the moment the object is created, not to when it is saved.
    ''' </summary>
    Public Property FechaModificacion As Date = Now
    Public Property Imagen As String = ""
    Public Property Web As String = ""
    Public Property Obsoleto As Boolean = False
    Public Property Similares As String = ""
    Public Property UltimoProveedor As String = ""
    Public Property ControlStock As Boolean = False
    Public Property StockMinimo As Double = 0
    Public Property Tipo As Integer = 0
    Public Property FechaUltimaCompra As Date = Now
    ''' <summary>
    ''' Held as a string, with "0" as its default.
    ''' </summary>
    Public Property NumDocUltimaCompra As String = "0"
    Public Property IdUltimaCompra As Integer = 0
    Public Property IdReferencia As Integer = 0
    Public Property Referencia As String = ""
End Class
