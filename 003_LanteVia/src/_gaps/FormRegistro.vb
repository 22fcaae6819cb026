Public Class FormRegistro
    Inherits Form
End Class
