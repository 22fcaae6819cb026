Public Class FormEvolucion
    Inherits Form
End Class
