Public Class FormPacienteAlertas
    Inherits Form
End Class
