Public Class FormNotas
    Inherits Form
End Class
