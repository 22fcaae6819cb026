Public Class FormMedicamentos
    Inherits Form
End Class
