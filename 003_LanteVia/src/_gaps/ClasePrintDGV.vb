Public Class ClasePrintDGV
End Class
