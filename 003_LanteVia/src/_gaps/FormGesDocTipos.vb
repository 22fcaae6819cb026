Public Class FormGesDocTipos
    Inherits Form
End Class
