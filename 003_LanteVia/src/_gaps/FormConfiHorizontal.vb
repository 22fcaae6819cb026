Public Class FormConfiHorizontal
    Inherits Form
End Class
