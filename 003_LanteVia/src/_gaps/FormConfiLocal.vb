Public Class FormConfiLocal
    Inherits Form
End Class
