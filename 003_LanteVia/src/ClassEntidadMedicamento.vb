''' <summary>
''' Holds one medicine's data; Id defaults to 0, Rmo to False, and every text property to an empty
''' string.
''' </summary>
Public Class ClassEntidadMedicamento
    Public Property Id() As Integer = 0
    Public Property Nombre() As String = ""
    Public Property Rmo() As Boolean = False
    Public Property Modo() As String = ""
    Public Property Datos() As String = ""
    Public Property Caracteristicas() As String = ""
    Public Property Multi() As String = ""
End Class
