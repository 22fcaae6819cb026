Public Class FormHistoricoVisitas
    Inherits Form
End Class
