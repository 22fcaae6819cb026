''' <summary>
''' A row of VisitasG. TA, Peso and Ult_Rev are only copied back to the table, so they keep the
''' value read (or DBNull for a new visit).
''' </summary>
Public Class ClassEntidadVisita
    Public Property C_VG() As Integer = 0
    Public Property Cp() As Integer = 0
    Public Property FechaC() As Date = Now.ToShortDateString
    Public Property TA() As Object = DBNull.Value
    Public Property Peso() As Object = DBNull.Value
    Public Property MotivoC() As String = ""
    Public Property Reconocimiento() As String = ""
    Public Property Diagnostico() As String = ""
    Public Property Tratamiento() As String = ""
    Public Property Ult_Rev() As Object = DBNull.Value
    Public Property C_Medico() As Integer = 0
End Class
