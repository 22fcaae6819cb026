Public Class FormCambiaClave
    Inherits Form
End Class
