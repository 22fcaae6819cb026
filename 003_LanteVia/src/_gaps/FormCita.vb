Public Class FormCita
    Inherits Form
End Class
