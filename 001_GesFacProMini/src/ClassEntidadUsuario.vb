''' <summary>
''' Un operario de facturación (tabla OPERARIOS). Nivel 0 es administrador.
''' </summary>
Public Class ClassEntidadUsuario
    Public Property Id As Integer = 0
    Public Property Nombre As String = ""
    Public Property Nivel As Integer = 1
    Public Property Clave As String = ""
    Public Property Acceso As Boolean = False
    Public Property Activo As Boolean = False
    Public Property IdUsuarioAppVinculada As Integer = 0
End Class
