Public Class FormClave
    Inherits Form
End Class
