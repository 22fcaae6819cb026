''' <summary>
''' Holds one evolution entry linked by ProcesoId, with visit date, Evolucion and Tratamiento text,
''' MedicoId and UltimoMedicoId; both dates default to today at midnight.
''' </summary>
Public Class ClassEntidadEvolucion
    Public Property Id() As Integer = 0
    Public Property ProcesoId() As Integer = 0
    Public Property FechaVisita() As Date = Now.ToShortDateString
    Public Property Evolucion() As String = ""
    Public Property Tratamiento() As String = ""
    Public Property MedicoId() As Integer = 0
    Public Property FechaModificacion() As Date = Now.ToShortDateString
    Public Property UltimoMedicoId() As Integer = 0
End Class
