Public Class FormPlantillas
    Inherits Form
End Class
