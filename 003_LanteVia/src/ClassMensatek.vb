''' <summary>
''' Holds Mensaje, Remitente, Usuario and Clave as strings, all empty by default.
''' </summary>
Public Class ClassMensatek

    Public Property Mensaje As String = ""
    Public Property Remitente As String = ""

    Public Property Usuario As String = ""
    Public Property Clave As String = ""
End Class
