Public Class FormImagenes
    Inherits Form
End Class
