''' <summary>
''' Loads and serves configuration kept in two database tables: CONFI_VERTICAL, a key/value store
''' keyed by CLAVE, and CONFI_HORIZONTAL, one row per workstation (Estacion) bound to a machine
''' name. CargarVertical fills the private vertical table that the readers search. Writes go to the
''' database first, and the whole vertical table is then reloaded; the program ends if that reload
''' fails. Most lookups that miss a key write the supplied default back through VerticalSet, so
''' reading can insert rows. CargarHorizontal must run before CargarPuesto, which reads the loaded
''' CONFI_HORIZONTAL table to fill this machine's settings; RegistrarEquipo claims a free row and
''' then reruns both.
''' </summary>
Public Class ClaseSetup
    Inherits LanteVia.ClassBD
    Private _tablaConfi_vertical As DataTable
    Private _tablaConfi_vertical_CreaGestion As DataTable
    Private _rowConfi_horizontal As DataRow
    Private _rowConfi_horizontal_CreaGestion As DataRow
    Private _tablaConfi_Horizontal_CreaGestion As DataTable
    ''' <summary>
    ''' Each call replaces the table object. It returns False when the load yields Nothing or no
    ''' rows, and in that case no primary key is set.
    ''' </summary>
    Public Function CargarVertical() As Boolean
        Dim bb() As DataColumn
        _tablaConfi_vertical = New DataTable
        _tablaConfi_vertical = ObtenerTabla(ccLanteVia, "CONFI_VERTICAL", True, True)
        If _tablaConfi_vertical Is Nothing Then
            Return False
        Else
            If _tablaConfi_vertical.Rows.Count = 0 Then
                Return False
            Else
                ReDim bb(1)
                bb(0) = _tablaConfi_vertical.Columns.Item("CLAVE")
                ' Rows.Find in VerticalSet, Vertical and VerticalExiste depends on this key;
                ' without a primary key, Find throws MissingPrimaryKeyException.
                _tablaConfi_vertical.PrimaryKey = bb
                Return True
            End If
        End If
    End Function
    Public Function CargarHorizontal() As Boolean
        ' Keeps only stations already bound to a machine (NombrePC not LIBRE) and numbered up to
        ' limiteOrdenadores. With a limit of 5, stations 1 to 5 not marked LIBRE are loaded.
        ' DScomun and the name CONFI_HORIZONTAL are passed, and CargarPuesto reads that same table
        ' name.
        comandoSql = String.Format("SELECT {0} FROM CONFI_HORIZONTAL WHERE (NombrePC<>@p1) AND (Estacion<=@p2)", camposConfiHorizontal)
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@p1", "LIBRE")
        listaParametros.Add("@p2", limiteOrdenadores)
        tResp = New DataTable
        tResp = EjecutarConsulta(DScomun, comandoSql, "CONFI_HORIZONTAL", listaParametros, False, True)
        ' A failed query (Nothing) and an empty result both give False, so callers cannot tell
        ' them apart.
        If tResp Is Nothing Then
            Return False
        ElseIf tResp.Rows.Count = 0 Then
            Return False
        Else
            Return True
        End If
    End Function


    Public Function CargarPuesto() As Boolean
        Dim equipoNombre As String = My.Computer.Name
        ' The machine name goes into a DataTable filter expression, and exactly one row must
        ' match. An unregistered machine (zero rows) or a name used twice both return False.
        Dim DataRowResp = DScomun.Tables("CONFI_HORIZONTAL").Select(String.Format("NombrePC='{0}'", equipoNombre))
        ' DataTable.Select returns an empty array rather than Nothing, so the no-match case is
        ' caught by the Count test below.
        If DataRowResp Is Nothing Then
            Return False
        ElseIf DataRowResp.Count <> 1 Then
            Return False
        Else
            puestoId = DataRowResp(0).Item("Estacion")
            If Not IsDBNull(DataRowResp(0).Item("NombrePC")) Then
                puestoNombre = DataRowResp(0).Item("NombrePC").ToString
            Else
                ' A null NombrePC still loads the station, under this placeholder name.
                puestoNombre = "PUESTO SIN NOMBRE"
            End If
            ' When the printer column is null, puestoImpresoraRecetas keeps whatever value it
            ' already had; the same holds for puestoPreferidosUDP below.
            If Not IsDBNull(DataRowResp(0).Item("ImpresoraRecetas")) Then
                puestoImpresoraRecetas = DataRowResp(0).Item("ImpresoraRecetas").ToString
            End If
            puestoXrecetasNombre = DataRowResp(0).Item("XrecetasNombre")
            puestoYrecetasNombre = DataRowResp(0).Item("YrecetasNombre")
            puestoXrecetas = DataRowResp(0).Item("Xrecetas")
            puestoYrecetas = DataRowResp(0).Item("Yrecetas")
            If Not IsDBNull(DataRowResp(0).Item("NombrePCpreferidoUDP")) Then
                puestoPreferidosUDP = DataRowResp(0).Item("NombrePCpreferidoUDP")
            End If
            puestoMensajeria = DataRowResp(0).Item("UsarMensajeria")
            Return True
        End If
    End Function

    ''' <summary>
    ''' Default property, so Me(clave) = value calls it. A missing key is inserted with VALOR1 and
    ''' POR_DEFECTO both set to value's text, using group APLICACION and type TEXT unless given. An
    ''' existing key has only VALOR1 updated.
    ''' </summary>
    Default Public WriteOnly Property VerticalSet(clave As String, Optional grupo As String = "APLICACION", Optional tipo As String = "TEXT") As Object
        Set(value As Object)
            Dim resultado As Boolean = False
            Dim dRcc As DataRow
            dRcc = _tablaConfi_vertical.Rows.Find(clave)
            Dim queCC As String = ccLanteVia
            If dRcc Is Nothing Then
                comandoSql = "INSERT INTO CONFI_VERTICAL (GRUPO,CLAVE,VALOR1,VALOR2,COMENTARIO,TIPO,POR_DEFECTO) VALUES (@GRUPO,@CLAVE,@VALOR1,@VALOR2,@COMENTARIO,@TIPO,@POR_DEFECTO)"
                listaParametros = New Dictionary(Of String, Object)
                listaParametros.Add("@GRUPO", grupo)
                listaParametros.Add("@CLAVE", clave)
                listaParametros.Add("@VALOR1", value.ToString)
                listaParametros.Add("@VALOR2", "")
                listaParametros.Add("@COMENTARIO", "")
                listaParametros.Add("@TIPO", tipo)
                listaParametros.Add("@POR_DEFECTO", value.ToString)
                ' The insert passes True as the last argument, and a positive result is written
                ' into the ID column of the row built below.
                respComando = EjecutarComando(queCC, comandoSql, listaParametros, True)
                If respComando > 0 Then
                    Dim nuevaFila As DataRow
                    nuevaFila = _tablaConfi_vertical.NewRow()
                    nuevaFila("ID") = respComando
                    nuevaFila("GRUPO") = grupo
                    nuevaFila("CLAVE") = clave
                    nuevaFila("VALOR1") = value.ToString
                    nuevaFila("VALOR2") = ""
                    nuevaFila("COMENTARIO") = ""
                    nuevaFila("TIPO") = tipo
                    nuevaFila("POR_DEFECTO") = value.ToString
                    resultado = True
                End If
            Else
                ' The update is matched by the row's ID, not by CLAVE. The grupo and tipo
                ' arguments have no effect on this path.
                comandoSql = "UPDATE CONFI_VERTICAL SET VALOR1=@VALOR1 WHERE ((ID=@ID))"
                listaParametros = New Dictionary(Of String, Object)
                listaParametros.Add("@VALOR1", value.ToString)
                listaParametros.Add("@ID", dRcc.Item("ID"))
                respComando = EjecutarComando(queCC, comandoSql, listaParametros, False)
                If respComando > 0 Then
                    dRcc.Item("VALOR1") = value.ToString
                    resultado = True
                End If
            End If

            ' After any successful write, CargarVertical replaces the whole table, so the
            ' in-memory state afterwards is whatever the database returns. A failed reload shows
            ' the message and End stops the application.
            If resultado Then
                If Not CargarVertical() Then
                    MsgBox("ERROR AL RECARGAR LA CONFIGURACIÓN VERTICAL. EL PROGRAMA FINALIZARÁ.", MsgBoxStyle.Critical)
                    End
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Inserts without checking whether the key already exists. POR_DEFECTO is stored empty, unlike
    ''' VerticalSet, which copies the value into it.
    ''' </summary>
    Public Function VerticalSetInsert(ByVal clave As String, ByVal valor As String, Optional grupo As String = "APLICACION", Optional tipo As String = "TEXT", Optional enCreaGestion As Boolean = False) As Boolean
        Dim queCC As String = ""
        queCC = ccLanteVia
        comandoSql = "INSERT INTO CONFI_VERTICAL (GRUPO,CLAVE,VALOR1,VALOR2,COMENTARIO,TIPO,POR_DEFECTO) VALUES (@GRUPO,@CLAVE,@VALOR1,@VALOR2,@COMENTARIO,@TIPO,@POR_DEFECTO)"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@GRUPO", grupo)
        listaParametros.Add("@CLAVE", clave)
        listaParametros.Add("@VALOR1", valor)
        listaParametros.Add("@VALOR2", String.Empty)
        listaParametros.Add("@COMENTARIO", String.Empty)
        listaParametros.Add("@TIPO", tipo)
        listaParametros.Add("@POR_DEFECTO", String.Empty)
        respComando = EjecutarComando(queCC, comandoSql, listaParametros, True)
        If respComando > 0 Then
            ' Blocks the calling thread for five seconds before reloading the vertical table.
            System.Threading.Thread.Sleep(5000)
            If Not CargarVertical() Then
                MsgBox("ERROR AL RECARGAR LA CONFIGURACIÓN VERTICAL. EL PROGRAMA FINALIZARÁ.", MsgBoxStyle.Critical)
                End
            End If
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Returns the raw VALOR1 when exactly one row has this CLAVE and the value is not null.
    ''' porDefecto "COMENTARIO" always returns "", "?" returns "" on a miss without writing, and any
    ''' other default is written through VerticalSet and returned. For example, ("X", "10") with no
    ''' row inserts X=10 into group APLICACION and returns "10". That write always targets the main
    ''' table, even when enCreaGestion is True.
    ''' </summary>
    Public ReadOnly Property VerticalClave(clave As String, porDefecto As String, Optional enCreaGestion As Boolean = False)
        Get
            Dim condicion As String = String.Format("CLAVE='{0}'", clave)
            Dim TablaUsar As DataTable
            Dim drResp() As DataRow
            If enCreaGestion Then
                TablaUsar = _tablaConfi_vertical_CreaGestion
            Else
                TablaUsar = _tablaConfi_vertical
            End If
            drResp = TablaUsar.Select(condicion)
            If drResp.Length = 1 Then
                ' "COMENTARIO" skips the stored value even when the row exists.
                If porDefecto = "COMENTARIO" Then
                    GoTo bajoDefecto
                Else
                    If Not IsDBNull(drResp(0).Item("valor1")) Then
                        Return drResp(0).Item("valor1")
                    Else
                        GoTo bajoDefecto
                    End If
                End If
            Else
bajoDefecto:
                If porDefecto = "COMENTARIO" Then
                    porDefecto = ""
                    Return porDefecto
                Else
                    If porDefecto.ToUpper = "?" Then
                        Return ""
                    Else
                        Me.VerticalSet(clave) = porDefecto
                        Return porDefecto
                    End If
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' The lookup matches CLAVE only; Grupo is used only when the key is missing and has to be
    ''' created with type TEXT. A found value is returned as a string.
    ''' </summary>
    Public ReadOnly Property VerticalClave(Grupo As String, clave As String, Porfefecto As String)
        Get
            Dim condicion As String
            condicion = String.Format("CLAVE='{0}'", clave)

            Dim drResp() As DataRow
            drResp = _tablaConfi_vertical.Select(condicion)
            If drResp.Length = 1 Then
                If Not IsDBNull(drResp(0).Item("valor1")) Then
                    Return drResp(0).Item("valor1").ToString
                End If
            End If
            If Porfefecto.ToUpper = "?" Then
                Return ""
            Else
                Me.VerticalSet(clave, Grupo, "TEXT") = Porfefecto
                Return Porfefecto
            End If
        End Get
    End Property
    ''' <summary>
    ''' Read-only lookup through Rows.Find, so the chosen table must have a primary key. A missing
    ''' key or a null VALOR1 gives "", and nothing is ever written.
    ''' </summary>
    Public ReadOnly Property Vertical(clave As String, enCreagestion As Boolean) As String
        Get
            Dim resultado As String = ""
            Dim dRcc As DataRow
            If enCreagestion Then
                dRcc = _tablaConfi_vertical_CreaGestion.Rows.Find(clave)
            Else
                dRcc = _tablaConfi_vertical.Rows.Find(clave)
            End If
            If Not dRcc Is Nothing Then
                If Not IsDBNull(dRcc.Item("VALOR1")) Then
                    resultado = dRcc.Item("VALOR1")
                End If
            End If
            Return resultado
        End Get
    End Property
    ''' <summary>
    ''' An empty clave selects the whole group. One match returns its VALOR1, or a one-element array
    ''' when ForzarMatrizDataRows is True. No match returns Nothing, and several matches always
    ''' return the array. For example, a group of 3 rows with clave "" returns 3 DataRows, so
    ''' callers must check what came back.
    ''' </summary>
    Public ReadOnly Property Vertical(grupo As String, clave As String, ForzarMatrizDataRows As Boolean)
        Get
            Dim condicion As String
            condicion = "GRUPO='" & grupo & "'"
            If clave <> "" Then
                condicion = condicion & " AND CLAVE='" & clave & "'"
            End If
            Dim drResp() As DataRow
            drResp = _tablaConfi_vertical.Select(condicion)
            If drResp.Length = 1 Then
                If ForzarMatrizDataRows Then
                    Return drResp
                Else
                    Return drResp(0).Item("valor1")
                End If
            ElseIf drResp.Length = 0 Then
                Return Nothing
            Else
                Return drResp
            End If
        End Get
    End Property
    ''' <summary>
    ''' Reads one column of the stored workstation row, with DBNull returned as "". Any exception,
    ''' such as an unknown column name or an unset row, is shown in a message box, and "" is
    ''' returned.
    ''' </summary>
    Public ReadOnly Property Horizontal(NombreCampo As String, Optional enCreaGestion As Boolean = False)
        Get
            Try
                If enCreaGestion Then
                    If IsDBNull(_rowConfi_horizontal_CreaGestion.Item(NombreCampo)) Then
                        Return ""
                    Else
                        Return _rowConfi_horizontal_CreaGestion.Item(NombreCampo)
                    End If
                Else
                    If IsDBNull(_rowConfi_horizontal.Item(NombreCampo)) Then
                        Return ""
                    Else
                        Return _rowConfi_horizontal.Item(NombreCampo)
                    End If
                End If
            Catch ex As Exception
                MsgBox("Horizontal: " & NombreCampo & ": " & ex.Message)
                Return ""
            End Try
        End Get
    End Property


    ''' <summary>
    ''' Always returns an array, which is empty when the group has no rows.
    ''' </summary>
    Public ReadOnly Property VerticalGrupo(grupo As String, Optional enCreaGestion As Boolean = False) As DataRow()
        Get
            Dim condicion As String = ""
            Dim deResp() As DataRow = Nothing
            condicion = String.Format("GRUPO='{0}'", grupo)
            If enCreaGestion Then
                deResp = _tablaConfi_vertical_CreaGestion.Select(condicion)
            Else
                deResp = _tablaConfi_vertical.Select(condicion)
            End If
            Return deResp
        End Get
    End Property

    Public Function ComprobarPrimeraEjecucion() As Boolean
        Dim primeraVez As Boolean = False
        ' "?" keeps the lookup from creating the key. A missing or empty CLAVE PRIMARIA counts as
        ' the first run. The call goes through pConfiguracion rather than Me.
        Dim clavePrimaria As String = pConfiguracion.VerticalClave("CLAVE PRIMARIA", "?", False)
        If String.IsNullOrEmpty(clavePrimaria) Then
            primeraVez = True
        End If
        Return primeraVez
    End Function
    ''' <summary>
    ''' The lookup always uses the main vertical table, but the insert runs against the connection
    ''' string queCC that the caller passes. A missing key with a non-empty default is inserted and
    ''' its default returned. An empty default or a failed insert returns String.Empty.
    ''' </summary>
    Public ReadOnly Property VerticalExiste(queCC As String, clave As String, ValorPorDefecto As String, Tipo As String, grupo As String) As String
        Get
            Dim dRcc As DataRow
            dRcc = _tablaConfi_vertical.Rows.Find(clave)
            If dRcc Is Nothing Then
                If Not String.IsNullOrEmpty(ValorPorDefecto) Then
                    comandoSql = "INSERT INTO CONFI_VERTICAL (GRUPO,CLAVE,VALOR1,VALOR2,COMENTARIO,TIPO,POR_DEFECTO) VALUES (@GRUPO,@CLAVE,@VALOR1,@VALOR2,@COMENTARIO,@TIPO,@POR_DEFECTO)"
                    listaParametros = New Dictionary(Of String, Object)
                    listaParametros.Add("@GRUPO", grupo)
                    listaParametros.Add("@CLAVE", clave)
                    listaParametros.Add("@VALOR1", ValorPorDefecto)
                    listaParametros.Add("@VALOR2", "")
                    listaParametros.Add("@COMENTARIO", "")
                    listaParametros.Add("@TIPO", Tipo)
                    listaParametros.Add("@POR_DEFECTO", ValorPorDefecto)
                    respComando = EjecutarComando(queCC, comandoSql, listaParametros, True)
                    If respComando > 0 Then
                        Dim nuevaFila As DataRow
                        nuevaFila = _tablaConfi_vertical.NewRow()
                        nuevaFila("ID") = respComando
                        nuevaFila("GRUPO") = grupo
                        nuevaFila("CLAVE") = clave
                        nuevaFila("VALOR1") = ValorPorDefecto
                        nuevaFila("VALOR2") = ""
                        nuevaFila("COMENTARIO") = ""
                        nuevaFila("TIPO") = Tipo
                        nuevaFila("POR_DEFECTO") = ValorPorDefecto
                        ' The new row is added directly instead of reloading the table, so later
                        ' Find calls see it at once.
                        _tablaConfi_vertical.Rows.Add(nuevaFila)
                        Return ValorPorDefecto
                    End If
                End If
                Return String.Empty
            Else
                If Not IsDBNull(dRcc.Item("VALOR1")) Then
                    Return dRcc.Item("VALOR1")
                Else
                    Return String.Empty
                End If
            End If
        End Get
    End Property


    ''' <summary>
    ''' Claims the first station marked LIBRE within limiteOrdenadores, writes this machine's name
    ''' and IP into it, then reloads the horizontal data and this machine's row. It returns False
    ''' when there is no result, the result is "ERROR" or the update changes no rows.
    ''' </summary>
    Public Function RegistrarEquipo() As Boolean
        Dim resultado As Boolean = False
        Dim idPuesto As Integer = 0
        Dim ipEquipo As String = ""
        comandoSql = "SELECT TOP 1 Estacion FROM CONFI_HORIZONTAL WHERE (NombrePC=@p1) AND (Estacion<=@p2)"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@p1", "LIBRE")
        listaParametros.Add("@p2", limiteOrdenadores)
        respEscalar = EjecutarEscalar(ccLanteVia, comandoSql, listaParametros)

        If respEscalar Is Nothing Then
            Return resultado
        ElseIf CStr(respEscalar) = "ERROR" Then
            Return resultado
        Else
            idPuesto = CInt(respEscalar)
            ' An id of 0 or less is reported as no free rows, and False is returned.
            If idPuesto > 0 Then
                'Lo tenemos que poner en orden.
                ipEquipo = ObtenerIP()
                comandoSql = "UPDATE CONFI_HORIZONTAL SET NombrePC=@p1,IP=@p2 WHERE Estacion=@p3"
                listaParametros = New Dictionary(Of String, Object)
                listaParametros.Add("@p1", My.Computer.Name)
                listaParametros.Add("@p2", ipEquipo)
                listaParametros.Add("@p3", idPuesto)
                respComando = EjecutarComando(ccLanteVia, comandoSql, listaParametros, False)
                ' Fewer than one affected row means the station was not bound to this machine.
                If respComando < 1 Then
                    Return resultado
                Else
                    'ahora cargamos la configuración horizontal del puesto y listo.
                    If Not CargarHorizontal() Then
                        MsgBox("No se han podido recargar los parámetros de la configuración horizontal. La aplicación finalizará. En la siguiente ejecución se cargarán los cambios.", MsgBoxStyle.Information)
                        End
                    End If
                    If Not CargarPuesto() Then
                        MsgBox("No se han podido recargar los parámetros de este ordenador. La aplicación finalizará. En la siguiente ejecución se cargarán los cambios.", MsgBoxStyle.Information)
                        End
                    End If
                    Return True
                End If
            Else
                MsgBox("No hay registros libres para añadir este ordenador.", MsgBoxStyle.Critical)
            End If
        End If
        Return resultado
    End Function
    ''' <summary>
    ''' Returns False when the load yields Nothing or no rows. On success the binding source is
    ''' pointed at DScomun's leyendasModoCitacion table rather than at tResp.
    ''' </summary>
    Public Function CargarLeyedasModoCitacion() As Boolean
        tResp = New DataTable
        tResp = ObtenerTabla(ccLanteVia, "leyendasModoCitacion", True, True)
        If tResp Is Nothing Then
            Return False
        Else
            If tResp.Rows.Count > 0 Then
                BsLeyendasModoCitacion.DataSource = DScomun.Tables("leyendasModoCitacion")
                Return True
            Else
                Return False
            End If
        End If
    End Function
    ''' <summary>
    ''' Finds the user by id through Rows.Find on USUARIOS, which needs a primary key on that table.
    ''' CORTO, LARGO and INICIALES select the name column to return. Any other option, or an unknown
    ''' id, returns Nothing.
    ''' </summary>
    Public Function DevolverNombreMedico(idMedico As Integer, queDevolver As String) As String
        Dim med As DataRow
        med = DScomun.Tables("USUARIOS").Rows.Find(idMedico)
        If Not med Is Nothing Then
            Select Case queDevolver
                Case "CORTO" : Return med.Item("NombreCorto").ToString
                Case "LARGO" : Return med.Item("Nombre").ToString
                Case "INICIALES" : Return med.Item("Iniciales").ToString
                Case Else : Return Nothing
            End Select
        Else
            Return Nothing
        End If
    End Function
End Class
