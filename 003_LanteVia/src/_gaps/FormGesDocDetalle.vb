Public Class FormGesDocDetalle
    Inherits Form
End Class
