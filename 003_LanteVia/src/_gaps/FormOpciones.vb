Public Class FormOpciones
    Inherits Form
End Class
