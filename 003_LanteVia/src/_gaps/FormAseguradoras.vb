Public Class FormAseguradoras
    Inherits Form
End Class
