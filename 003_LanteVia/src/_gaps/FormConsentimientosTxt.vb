Public Class FormConsentimientosTxt
    Inherits Form
End Class
