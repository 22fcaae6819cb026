Public Class FormModoAlquiler
    Inherits Form
End Class
