''' <summary>
''' Un cliente, su cuenta contable (tabla CLIENTES). IdAppVinculada es su ficha en la aplicación vinculada.
''' </summary>
Public Class ClassEntidadCliente
    Public Property Id As Integer = 0
    Public Property Nif As String = ""
    Public Property NombreRazon As String = ""
    Public Property Telefono As String = ""
    Public Property Movil As String = ""
    Public Property Direccion As String = ""
    Public Property Localidad As String = ""
    Public Property Postal As String = ""
    Public Property Provincia As String = ""
    Public Property FechaAlta As Date = Today
    Public Property FechaModificacion As Date = Today
    Public Property FormaPago As Integer = 1
    Public Property IdUsuario As Integer = 0
    Public Property IdAppVinculada As Integer = 0
    Public Property Activo As Boolean = True
End Class
