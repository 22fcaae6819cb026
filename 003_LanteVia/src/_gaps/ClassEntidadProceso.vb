Public Class ClassEntidadProceso
End Class
