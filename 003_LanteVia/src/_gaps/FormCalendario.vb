Public Class FormCalendario
    Inherits Form
End Class
