''' <summary>
''' Holds one process record: ids for the specialty, patient and doctors, the clinical text fields,
''' and two dates. Both dates start as today with no time part, because the default value passes
''' through the short-date string.
''' </summary>
Public Class ClassEntidadProceso
    Public Property Id() As Integer = 0
    Public Property EspecialidadId() As Integer = 0
    Public Property PacienteId() As Integer = 0
    Public Property FechaAlta() As Date = Now.ToShortDateString
    Public Property Motivo() As String = ""
    Public Property Exploracion() As String = ""
    Public Property Pruebas() As String = ""
    Public Property Diagnostico() As String = ""
    Public Property Tratamiento() As String = ""
    Public Property MedicoId() As Integer = 0
    Public Property FechaModificacion() As Date = Now.ToShortDateString
    Public Property UltimoMedicoId() As Integer = 0
End Class
