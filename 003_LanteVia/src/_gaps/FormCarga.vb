Public Class FormCarga
    Inherits Form
End Class
