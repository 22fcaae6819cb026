' Loads a doctor's appointments for the selected date into a shared dataset and builds the day's
' hour grid from a schedule template. GenerarPlantillaBase fetches the template into slHoras and
' may append an extra interval. It then calls PresentarPlantillaBase, which fills DGV row by row.
' Each row's index is written back into its template entry, so later code can map an hour to its
' grid row.
Imports System.Data.SqlClient

Imports GesFacProMini


Partial Public Class FormAgenda
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Defaults to 1 and filters the query in ObtenerCitas, so it must be set before appointments
    ''' are loaded.
    ''' </summary>
    Public C_Medico As Integer = 1
    Public Property ResultadoCargaAgendaDia As String = ""
    Public Property EvitarFestivo As Boolean = False
    Public Property DesX As Integer = 0

    'F_D   Variables inicializadas

    Private titularAgendaNombreCorto As String = ""
    Private titularAgendaEsMedico As Boolean = False
    Private modoAgenda As Byte = 0

    'F_F    Variables inicializadas
#Region "VARIABLES PRIVADAS PARA EDITAR CAMPO OBSERVACIONES"
    Private oldPaciente As String = ""
    Private oldMotivo As String = ""
    Private oldTelefono As String = ""
    Private oldMovil As String = ""
    Private oldNotaCorta As String = ""
    Private ObservacionesHayCambios As Boolean = False

#End Region

#Region "VARIABLES UTIL PARA AGENDAS 2017 "
    Private contadorVecesSinPlantilla As Integer = 0
    Private presentarCitasSinPlantilla As Boolean = False

    Private Property UsarPlantillaDiaEspecifico As Boolean = False

    Private plantillaActual As Integer = 0

#End Region

    Private anchoGrid As Integer = 225

    Private anchoInicial As Single = 0
    Private operacionAnterior As String = "NORMAL"
    Private evitarEvento As Boolean = False

    Private modoAgendaNormal As Byte = 0
    Private respVertical As String = ""

    Private Property AgendaDiaEspecifico As Boolean = False

    Public Property AgendaIntervaloExtra As Boolean = False

    Private anchoVentanaDeMas As Integer = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Function ObtenerCitas() As Boolean 'Aquí se reúne en DS que se deja cargado las citas del día
        Dim vsql As String = ""
        Dim dsCitas As Dictionary(Of String, Object) = Nothing

        vsql = "SELECT * FROM Agenda_Citacion WHERE (Fecha=@Fecha) AND (C_Medico=@C_Medico)"
        dsCitas = New Dictionary(Of String, Object)
        dsCitas.Add("@Fecha", _vFechaSel)
        dsCitas.Add("@C_Medico", C_Medico)

        ' Success is judged only by a non-Nothing return from EjecutarConsulta; the loaded rows
        ' stay in claseBD.dsBD under the CITAS table.
        If claseBD.EjecutarConsulta(claseBD.dsBD, vsql, "CITAS", dsCitas, False, False) IsNot Nothing Then
            Return True
        Else
            Return False
        End If

    End Function
    Private Function GenerarPlantillaBase(plantillaId As Integer) As Boolean
        ' The new list is replaced at once by ObtenerPlantilla's result, which may be Nothing and
        ' is checked next.
        Me.slHoras = New SortedList(Of String, Hashtable)
        Me.slHoras = Me.claseAgenda2017.ObtenerPlantilla(plantillaId)
        If Me.slHoras Is Nothing Then
            Return False
        End If

        ' The extra interval is merged into slHoras only when ComprobarIntervalo allows it, and a
        ' failed merge aborts before anything is drawn.
        If Me.ComprobarIntervalo() Then
            If Not Me.claseAgenda2017.AgregarIntervalo(Me.slHoras) Then
                Return False
            End If
        End If

        ' An empty template returns False without touching the grid, so the previous rows stay on
        ' screen.
        If Me.slHoras.Count > 0 Then
            Me.PresentarPlantillaBase()
            Return True
        Else
            Return False
        End If

    End Function
    Private Sub PresentarPlantillaBase()
        Dim fila As Integer = 0
        Dim estado As String = ""
        With Me.DGV
            Try
                ' Rows are rebuilt in slHoras key order, which is string order, so "09:00" sorts
                ' before "10:00" only because of the zero padding.
                .Rows.Clear()
                .Refresh()
                For Each kvp As KeyValuePair(Of String, Hashtable) In Me.slHoras
                    fila = .Rows.Add()
                    estado = kvp.Value("HORA_ESTADO")
                    .Rows(fila).Cells("hora").Value = kvp.Key
                    ' Semidisponible and Aseguradora hours are marked INACTIVA; any other unknown
                    ' state keeps the default colour and an empty state.
                    Select Case estado
                        Case "Disponible"
                            .Rows(fila).DefaultCellStyle.BackColor = Color.LightGreen
                            .Rows(fila).Cells("estadoFinal").Value = ""
                        Case "Semidisponible"
                            .Rows(fila).DefaultCellStyle.BackColor = Color.IndianRed
                            .Rows(fila).Cells("estadoFinal").Value = "INACTIVA"
                        Case "Aseguradora"
                            .Rows(fila).DefaultCellStyle.BackColor = Color.BlueViolet
                            .Rows(fila).Cells("estadoFinal").Value = "INACTIVA"
                        Case Else
                            .Rows(fila).Cells("estadoFinal").Value = ""
                    End Select

                    .Rows(fila).Cells("hora").Style.BackColor = Color.LightBlue
                    ' Stores the grid row in the template entry so later lookups by hour can reach
                    ' the row directly.
                    kvp.Value("INDICE_FILA") = fila
                Next
            Catch ex As Exception
                MsgBox("Error al presentar la plantilla base", MsgBoxStyle.Critical)
                SalvarError("FormAgenda :: PresentarPantillaBase" & vbCrLf & ex.Message)
            End Try

        End With
    End Sub

End Class
