''' <summary>
''' Holds one appointment's data and has no behaviour of its own; every property starts with a
''' default, so a new instance can be used before it is filled. Numbers start at 0 and text at an
''' empty string, except EstadoModoCitacion, which starts at 1, and EsMedico, which starts False.
''' The three dates take today's short date string converted back to a Date, so they hold today at
''' midnight, read in the current culture's format.
''' </summary>
Public Class ClassEntidadCita
    Public Property Id() As Integer = 0
    Public Property Fecha() As Date = Now.ToShortDateString
    Public Property Hora() As String = ""
    Public Property Nombre() As String = ""
    Public Property Cp() As Integer = 0
    Public Property Fila() As Integer = 0
    Public Property Motivo() As String = ""
    Public Property Medico() As Integer = 0
    Public Property PrimeraVez() As Integer = 0
    Public Property EstadoFinal() As String = ""
    Public Property Telefono() As String = ""
    Public Property Movil() As String = ""
    Public Property IdDocumento() As Integer = 0
    Public Property ColorLed() As Integer = 0
    Public Property TipoConsulta() As String = ""
    Public Property Notas() As String = ""
    Public Property Final() As Integer = 0
    Public Property EstadoModoCitacion() As Integer = 1
    Public Property IdUsuarioCita() As Integer = 0
    Public Property IdUsuarioConfirma() As Integer = 0
    Public Property IdUsuarioUltimo() As Integer = 0
    Public Property NotaCorta() As String = ""
    Public Property ActividadId() As Integer = 0
    Public Property AseguradoraId() As Integer = 0
    Public Property MedicoPreferidoId() As Integer = 0
    Public Property FechaAlta() As Date = Now.ToShortDateString
    Public Property FechaModifica() As Date = Now.ToShortDateString
    Public Property HoraF() As String = ""
    Public Property EsMedico() As Boolean = False
End Class
