''' <summary>
''' Plain data holder with zero or empty defaults; Fecha starts as today at midnight, because Now is
''' turned into a short date string before becoming a Date.
''' </summary>
Public Class EntidadLaborario
    Public Property Id As Integer = 0
    Public Property PacienteId As Integer = 0
    Public Property MedicoId As Integer = 0
    Public Property Fecha As Date = Now.ToShortDateString
    Public Property LaboratorioId As Integer = 0
    Public Property Datos As String = ""
    Public Property Material As String = ""
    Public Property Observaciones As String = ""
    Public Property IdTipoPrueba As Integer = 0
    Public Property IdDocumento As Integer = 0

End Class
