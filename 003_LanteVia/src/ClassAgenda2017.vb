''' <summary>
''' Builds agenda data for operators from time templates held in the shared dataset DScomun and from
''' database queries. ObtenerPlantillaId picks the single template for an operator and weekday
''' initial and stores its interval in Intervalo. ObtenerPlantilla then turns that template's hours
''' into a sorted list of slots keyed by time, each holding a state and a row index. For a day
''' without a stored template, PlantillaDiaEspecifico must be filled with desde, hasta, intervalo
''' and huecos before calling ObtenerPlantilla(0) or AgregarIntervalo. GeneraDatosAlmanaque and
''' GeneraTablaPlantillasHoras loop over every operator in dicUsuariosAgenda and every weekday to
''' add summary tables to DScomun.
''' </summary>
Public Class ClassAgenda2017
    Inherits ClassBD

    ''' <summary>
    ''' Set to True only after the HUECOS table has been added to DScomun, so a failed
    ''' GeneraDatosAlmanaque leaves it as it was.
    ''' </summary>
    Property GeneraTablaHuecos As Boolean = False
    ''' <summary>
    ''' Read through the keys desde, hasta, intervalo and huecos by ObtenerPlantilla when
    ''' plantillaId is 0 and by AgregarIntervalo.
    ''' </summary>
    Property PlantillaDiaEspecifico As Hashtable = Nothing
    ''' <summary>
    ''' Overwritten only when ObtenerPlantillaId finds exactly one template; otherwise it keeps the
    ''' value from the last match.
    ''' </summary>
    Property Intervalo As Integer = 0

    Public Sub New()

    End Sub

    Public Function ObtenerPlantillaId(ByVal operarioId As Integer, ByVal inicialDia As String, ByVal fecha As Date) As Integer
        Dim resp As Integer = 0
        ' With no initial given, the weekday of fecha supplies it; callers that pass an initial
        ' can pass Nothing as the date.
        If String.IsNullOrEmpty(inicialDia) Then
            inicialDia = ObtenerInicialDia(fecha)
        End If

        If Not String.IsNullOrEmpty(inicialDia) Then
            ' LIKE with wildcards on both sides matches any template whose Dias text contains the
            ' initial, so Dias "LMX" is found for "M".
            Dim filtro As String = String.Format("Operario={0} AND Dias LIKE '%{1}%'", operarioId, inicialDia)
            Dim drs As DataRow() = DScomun.Tables("PLANTILLAS").Select(filtro)
            ' Exactly one matching row is required; none or several give 0 and leave Intervalo
            ' unchanged.
            If drs IsNot Nothing AndAlso drs.Length = 1 Then
                resp = CInt(drs(0).Item("Id"))
                Intervalo = CInt(drs(0).Item("Intervalo"))
            End If
        End If
        Return resp
    End Function

    Public Function ObtenerPlantillaHoras(ByVal plantillaId As Integer) As DataRow()
        Dim filtro As String = String.Format("Plantilla_ID={0}", plantillaId)
        Dim orden As String = "Hora ASC"
        ' Rows come back in ascending Hora order, and ObtenerPlantilla and
        ' GeneraTablaPlantillasHoras walk them in that order.
        Dim drs As DataRow() = DScomun.Tables("PLANTILLA_HORAS").Select(filtro, orden)
        Return drs
    End Function

    Public Function ObtenerInicialDia(ByVal fecha As Date) As String
        Dim resp As String = ""
        ' Weekday with Sunday as first day returns 1 for Sunday through 7 for Saturday, so a
        ' Monday gives 2 and maps to "L"; X is used for Wednesday to keep it apart from M.
        Select Case Weekday(fecha, FirstDayOfWeek.Sunday)
            Case 1 : resp = "D"
            Case 2 : resp = "L"
            Case 3 : resp = "M"
            Case 4 : resp = "X"
            Case 5 : resp = "J"
            Case 6 : resp = "V"
            Case 7 : resp = "S"
        End Select
        Return resp
    End Function

    Public Function ObtenerHuecosLibresPlantilla(ByVal plantillaId As Integer) As Integer
        Dim resp As Integer
        Dim filtro As String = String.Format("Plantilla_ID={0} AND Activo=True", plantillaId)
        ' Counts only the active hour rows of the template; a template with no active rows gives
        ' 0.
        resp = CInt(DScomun.Tables("PLANTILLA_HORAS").Compute("COUNT(Id)", filtro))
        Return resp
    End Function

    Public Function ObtenerPlantilla(ByVal plantillaId As Integer) As SortedList(Of String, Hashtable)
        Dim slHoras As New SortedList(Of String, Hashtable)
        Dim htHora As Hashtable = Nothing
        Dim horaEstado As String = ""
        ' An id of 0 means a day-specific schedule built from PlantillaDiaEspecifico, which must
        ' already be set.
        If plantillaId = 0 Then
            'Es un día especifico, paso los parámetros de hora 
            Dim hora As Date = CDate(PlantillaDiaEspecifico.Item("desde"))
            ' The end time is included: desde 09:00, hasta 10:00 and intervalo 30 give slots
            ' 09:00, 09:30 and 10:00.
            Do While hora <= CDate(PlantillaDiaEspecifico.Item("hasta"))
                htHora = New Hashtable
                htHora.Add("HORA_ESTADO", "Disponible")
                htHora.Add("INDICE_FILA", 0)
                slHoras.Add(Format(hora, "HH:mm"), htHora)
                ' Formatting to HH:mm and converting back drops the date part, so the next step is
                ' compared with hasta on time of day alone.
                hora = CDate(Format(DateAdd(DateInterval.Minute, CInt(PlantillaDiaEspecifico.Item("intervalo")), hora), "HH:mm"))
            Loop
            ' Adds huecos extra entries keyed "U 1", "U 2" and so on with state "U"; a huecos
            ' value of 0 adds none.
            For h As Integer = 1 To CInt(PlantillaDiaEspecifico.Item("huecos"))
                htHora = New Hashtable
                htHora.Add("HORA_ESTADO", "U")
                htHora.Add("INDICE_FILA", 0)
                slHoras.Add(String.Format("U {0}", h.ToString), htHora)
            Next
        Else
            ' Stored templates use their own rows, and each row's Hora text becomes the key; a
            ' repeated hour would make SortedList.Add throw.
            Dim drs As DataRow() = ObtenerPlantillaHoras(plantillaId)
            If drs IsNot Nothing AndAlso drs.Length > 0 Then
                For Each dr As DataRow In drs
                    horaEstado = CStr(dr.Item("Estado"))
                    ' Hours marked "No disponible" are left out of the list entirely rather than
                    ' kept with that state.
                    If horaEstado <> "No disponible" Then
                        htHora = New Hashtable
                        htHora.Add("HORA_ESTADO", horaEstado)
                        htHora.Add("INDICE_FILA", 0)
                        slHoras.Add(dr.Item("Hora").ToString, htHora)
                    End If
                Next
            End If
        End If

        Return slHoras
    End Function

    ''' <summary>
    ''' Produces one HUECOS row per operator and weekday, with the count of active template hours or
    ''' 0 when no single template matches.
    ''' </summary>
    Public Function GeneraDatosAlmanaque() As Boolean
        Dim resp As Boolean
        Dim octCol As DataColumn = Nothing
        Dim dtHuecos As DataTable = Nothing
        Dim liDias As List(Of String) = Nothing
        Dim usuarioId As Integer
        Dim dia As String
        Dim plantillaId As Integer
        Dim numHuecos As Integer
        Try
            'Lista con los días de la semana
            liDias = New List(Of String)
            liDias.Add("L")
            liDias.Add("M")
            liDias.Add("X")
            liDias.Add("J")
            liDias.Add("V")
            liDias.Add("S")
            liDias.Add("D")

            'Creo la tabla
            dtHuecos = New DataTable
            dtHuecos.TableName = "HUECOS"
            octCol = New DataColumn
            octCol.ColumnName = "DIA"
            octCol.DataType = Type.GetType("System.String")
            dtHuecos.Columns.Add(octCol)

            octCol = New DataColumn
            octCol.ColumnName = "OPERARIO"
            octCol.DataType = Type.GetType("System.Int32")
            dtHuecos.Columns.Add(octCol)

            octCol = New DataColumn
            octCol.ColumnName = "HUECOS"
            octCol.DataType = Type.GetType("System.Int32")
            dtHuecos.Columns.Add(octCol)

            'Recorro los usuarios y busco la plantilla por cada día de la semana
            usuarioId = 0
            dia = ""
            plantillaId = 0
            numHuecos = 0
            For Each item As KeyValuePair(Of Integer, String) In dicUsuariosAgenda
                numHuecos = 0
                usuarioId = item.Key
                For Each dia In liDias
                    numHuecos = 0
                    ' The day initial is always filled here, so the Nothing date is never used to
                    ' work out the weekday.
                    plantillaId = ObtenerPlantillaId(usuarioId, dia, Nothing)
                    If plantillaId > 0 Then
                        'Obtiene los huecos libres de la plantilla
                        numHuecos = ObtenerHuecosLibresPlantilla(plantillaId)
                    End If
                    ' Operators without a unique template for a day still get a row, with 0 slots.
                    dtHuecos.Rows.Add(dia, usuarioId, numHuecos)
                Next
            Next

            'Añadir la tabla al dataset común
            DScomun.Tables.Add(dtHuecos)
            GeneraTablaHuecos = True
            resp = True
        Catch ex As Exception
            ' On any error the user sees a message, the text is logged through SalvarError and the
            ' function returns False.
            MsgBox("Ha ocurrido un error al generar los datos del almanaque", vbCritical)
            SalvarError(ex.Message)
            resp = False
        End Try
        Return resp
    End Function

    ''' <summary>
    ''' Lists every available hour per weekday and operator in PLANTILLAS-HORAS, replacing any
    ''' earlier table of that name.
    ''' </summary>
    Public Function GeneraTablaPlantillasHoras() As Boolean
        Dim resp As Boolean
        Dim octCol As DataColumn = Nothing
        Dim dtPlantHoras As DataTable = Nothing
        Dim liDias As List(Of String) = Nothing
        Dim usuarioId As Integer
        Dim dia As String
        Dim plantillaId As Integer
        Dim drsPlantillaHoras As DataRow()
        Dim estado As String = ""
        Try
            'Lista con los días de la semana
            liDias = New List(Of String)
            liDias.Add("L")
            liDias.Add("M")
            liDias.Add("X")
            liDias.Add("J")
            liDias.Add("V")
            liDias.Add("S")
            liDias.Add("D")

            'Creo la tabla
            dtPlantHoras = New DataTable
            dtPlantHoras.TableName = "PLANTILLAS-HORAS"
            octCol = New DataColumn
            octCol.ColumnName = "INICIAL_DIA"
            octCol.DataType = Type.GetType("System.String")
            dtPlantHoras.Columns.Add(octCol)

            octCol = New DataColumn
            octCol.ColumnName = "OPERARIO_ID"
            octCol.DataType = Type.GetType("System.Int32")
            dtPlantHoras.Columns.Add(octCol)

            octCol = New DataColumn
            octCol.ColumnName = "HORA"
            octCol.DataType = Type.GetType("System.String")
            dtPlantHoras.Columns.Add(octCol)

            'Recorro los usuarios y busco la plantilla por cada día de la semana
            usuarioId = 0
            dia = ""
            plantillaId = 0
            For Each item As KeyValuePair(Of Integer, String) In dicUsuariosAgenda
                usuarioId = item.Key
                For Each dia In liDias
                    plantillaId = ObtenerPlantillaId(usuarioId, dia, Nothing)
                    If plantillaId > 0 Then
                        drsPlantillaHoras = ObtenerPlantillaHoras(plantillaId)
                        For Each dr As DataRow In drsPlantillaHoras
                            estado = dr.Item("Estado").ToString
                            ' Same exclusion as ObtenerPlantilla, so both views show the same
                            ' available hours.
                            If estado <> "No disponible" Then
                                dtPlantHoras.Rows.Add(dia, usuarioId, dr.Item("Hora"))
                            End If
                        Next
                    End If
                Next
            Next

            ' The old table is removed first so the Add below does not clash on the name; if it
            ' cannot be removed, Add throws and the Catch returns False.
            If DScomun.Tables.Contains("PLANTILLAS-HORAS") Then
                Dim dtPlantillasHoras As DataTable = DScomun.Tables.Item("PLANTILLAS-HORAS")
                If DScomun.Tables.CanRemove(dtPlantillasHoras) Then
                    DScomun.Tables.Remove(dtPlantillasHoras)
                End If
            End If
            DScomun.Tables.Add(dtPlantHoras)
            resp = True
        Catch ex As Exception
            MsgBox("Ha ocurrido un error al generar la tabla de plantillas-horas.", vbCritical)
            SalvarError(ex.Message)
            resp = False
        End Try
        Return resp
    End Function

    ' OBTENER LAS CITAS DE UN DÍA
    Public Function obtenerCitas(ByVal fecha As Date, ByVal titularId As Integer) As DataTable
        Dim resp As New DataTable
        Dim consulta As String = ""
        Dim listaParametros As Dictionary(Of String, Object) = Nothing

        ' Values go in as parameters, and the result is filed under CITAS in dsBD.
        consulta = "SELECT * FROM Agenda_Citacion WHERE (Fecha=@Fecha) AND (C_Medico=@C_Medico)"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@Fecha", fecha)
        listaParametros.Add("@C_Medico", titularId)
        resp = EjecutarConsulta(dsBD, consulta, "CITAS", listaParametros, False, False)
        Return resp
    End Function

    Public Function ComprobarDiaFestivo(ByVal fecha As Date, ByVal titularId As Integer) As Boolean
        Dim resp As Boolean = False
        Dim drsRes As DataRow()
        Dim filtro As String = ""
        ' Today and later dates are looked up in the FESTIVOS table in DScomun, while past dates
        ' go to the database; converting the short date string back gives today at midnight, so
        ' today counts as current.
        If fecha >= CDate(Now.ToShortDateString) Then
            'Busco en el DS común
            filtro = String.Format("Fecha='{0}' AND (UsuarioId='{1}' OR UsuarioId='{2}')", fecha, titularId, "0")
            drsRes = DScomun.Tables("FESTIVOS").Select(filtro)
            If drsRes.Length > 0 Then
                'Es festivo:
                resp = True
            End If
        Else
            If EsFestivo(fecha, titularId) Then
                'Es festivo:
                resp = True
            End If
        End If

        Return resp
    End Function

    Private Function EsFestivo(ByVal fecha As Date, ByVal titularId As Integer) As Boolean
        ' Counts holiday rows for the date that are either general (UsuarioId 0) or belong to the
        ' holder.
        comandoSql = "SELECT COUNT(Id) FROM Agenda_Festivos WHERE (UsuarioId=@p1 OR UsuarioId=@p2) AND Fecha=@p3;"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@p1", 0)
        listaParametros.Add("@p2", titularId)
        listaParametros.Add("@p3", fecha)
        respEscalar = EjecutarEscalar(ccLanteVia, comandoSql, listaParametros)
        ' A Nothing result or the text "ERROR" is treated as not a holiday, and any count above 0
        ' means it is one.
        If respEscalar Is Nothing Then
            Return False
        Else
            If CStr(respEscalar) = "ERROR" Then
                Return False
            Else
                If CInt(respEscalar) = 0 Then
                    Return False
                Else
                    Return True
                End If
            End If
        End If
    End Function

    Public Function ComprobarPlantillaDiaEspecifico(ByVal fecha As Date, ByVal titularId As Integer) As DataTable
        Dim resp As DataTable = Nothing
        ' Returns the AgendaDia rows for this date and doctor flagged as Plantilla, with the
        ' start, end, interval and extra slots for that day.
        Dim consulta As String = "SELECT Id,PlantillaDesde,PlantillaHasta,PlantillaIntervalo,PlantillaHuecos FROM AgendaDia WHERE (Fecha=@Fecha) AND (IdMedico=@IdMedico) AND (Plantilla=@Plantilla);"

        'Lista parámetros
        Dim param As New Dictionary(Of String, Object)
        param.Add("@Fecha", fecha)
        param.Add("@IdMedico", titularId)
        param.Add("@Plantilla", True)

        'Ejecutar consulta
        resp = EjecutarConsulta(Nothing, consulta, Nothing, param, False, False)

        Return resp
    End Function

    Public Function ComprobarIntervalo(ByVal fecha As Date, ByVal titularId As Integer) As DataTable
        Dim resp As DataTable = Nothing
        ' Reads the same columns as ComprobarPlantillaDiaEspecifico, filtered on SubPlantilla
        ' instead of Plantilla.
        Dim consulta As String = "SELECT Id,PlantillaDesde,PlantillaHasta,PlantillaIntervalo,PlantillaHuecos FROM AgendaDia WHERE (Fecha=@Fecha) AND (IdMedico=@IdMedico) AND (SubPlantilla=@SubPlantilla);"

        'Lista parámetros
        Dim param As New Dictionary(Of String, Object)
        param.Add("@Fecha", fecha)
        param.Add("@IdMedico", titularId)
        param.Add("@Plantilla", True)

        'Ejecutar consulta
        resp = EjecutarConsulta(Nothing, consulta, Nothing, param, False, False)

        Return resp
    End Function

    Public Function ObtenerDatosPlantilla(ByVal idPlantilla As Integer) As DataRow
        Dim consulta As String = "SELECT Intervalo,Desde,Hasta FROM Agenda_Plantillas WHERE Id=@pID"
        Dim listaParametros As New Dictionary(Of String, Object)
        listaParametros.Add("@pID", idPlantilla)
        ' Returns the interval and the start and end times of one template as a single row from
        ' ObtenerRegistro.
        Return ObtenerRegistro(ccLanteVia, consulta, listaParametros)
    End Function

    ''' <summary>
    ''' Appends time slots from PlantillaDiaEspecifico to the caller's list, each also carrying
    ''' HORA_IDESTADO 1. A time already in the list makes Add throw, and slots added before an error
    ''' stay in the list while the function returns False.
    ''' </summary>
    Public Function AgregarIntervalo(ByRef slHoras As SortedList(Of String, Hashtable)) As Boolean
        Dim resp As Boolean = False
        Dim htHora As Hashtable = Nothing
        Try
            Dim hora As Date = CDate(PlantillaDiaEspecifico.Item("desde"))
            Do While hora <= CDate(PlantillaDiaEspecifico.Item("hasta"))
                htHora = New Hashtable
                htHora.Add("HORA_IDESTADO", 1)
                htHora.Add("HORA_ESTADO", "Disponible")
                htHora.Add("INDICE_FILA", 0)
                slHoras.Add(Format(hora, "HH:mm"), htHora)
                ' Same stepping as ObtenerPlantilla: the interval is added in minutes, and
                ' reformatting to HH:mm keeps only the time of day.
                hora = CDate(Format(DateAdd(DateInterval.Minute, CDbl(PlantillaDiaEspecifico.Item("intervalo")), hora), "HH:mm"))
            Loop

            resp = True
        Catch ex As Exception
            SalvarError(String.Concat("ClassAgenda2017->AgregarIntervalo", vbCrLf, ex.Message))
        End Try
        Return resp
    End Function
End Class
