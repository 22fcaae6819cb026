Public Class ClassEntidadPaciente
End Class
