Public Class FormImpRecetaOficial
    Inherits Form
End Class
