''' <summary>
''' Carries one visit record's values as plain properties with no behaviour of its own: patient,
''' date, reason id and text, note, six free text fields and operator id and name. Each defaults to
''' zero or an empty string.
''' </summary>
Public Class ClassEntidadVisitaEnfermeria
    Public Property Id As Integer = 0
    Public Property IdPaciente As Integer = 0
    Public Property Fecha As DateTime
    Public Property IdMotivo As Integer = 0
    Public Property Motivo As String = ""
    Public Property Nota As String = ""
    Public Property Extra1 As String = ""
    Public Property Extra2 As String = ""
    Public Property Extra3 As String = ""
    Public Property Extra4 As String = ""
    Public Property Extra5 As String = ""
    Public Property Extra6 As String = ""
    Public Property IdOperario As Integer = 0
    Public Property Operario As String = ""
End Class
