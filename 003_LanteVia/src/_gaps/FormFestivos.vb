Public Class FormFestivos
    Inherits Form
End Class
