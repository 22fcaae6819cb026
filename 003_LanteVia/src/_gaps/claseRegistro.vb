Public Class claseRegistro
End Class
