Public Class ClassEntidadVisita
End Class
