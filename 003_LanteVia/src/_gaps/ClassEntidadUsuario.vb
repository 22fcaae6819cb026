Public Class ClassEntidadUsuario
End Class
