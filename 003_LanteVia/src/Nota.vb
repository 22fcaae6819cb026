''' <summary>
''' Holds one note about a patient, with its sender, subject, text, recipient ids and read and
''' active flags, and a new one starts active, read by its sender, with `IdEmisor` from
''' `UsuarioApp.Id`, both dates set to today with no time part, and `ListaReceptores` left as
''' `Nothing` until a caller assigns it.
''' </summary>
Public Class Nota
    Public Property Id As Int32
    Public Property Alta As Date
    Public Property Actualizacion As Date
    Public Property IdEmisor As Int32
    Public Property IdPaciente As Int32
    Public Property Paciente As String
    Public Property Asunto As String
    Public Property LeidoEmisor As Boolean
    Public Property Nota As String
    Public Property Activa As Boolean
    Public Property Emisor As String
    Public Property ListaReceptores As List(Of Int32)

    Public Sub New()
        Id = 0
        Alta = CDate(Now.ToShortDateString)
        Actualizacion = CDate(Now.ToShortDateString)
        IdEmisor = UsuarioApp.Id
        IdPaciente = 0
        Paciente = ""
        Asunto = ""
        LeidoEmisor = True
        Me.Nota = ""
        Activa = True
        Emisor = ""
    End Sub
End Class
