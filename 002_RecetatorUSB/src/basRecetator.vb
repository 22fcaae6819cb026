' Startup and shared state for a prescription-printing program. Main reads command-line options,
' finds and parses a setup XML that names the OleDb database, opens one shared connection, caches
' the confi_vertical settings table in a DataSet, then loads the batch XML of prescription numbers
' and either runs the data-entry form or prints straight from a transfer XML. Settings are read
' through GetSettingMV, which reads only the cached DataSet. They are written through
' SaveSettingMV, which writes both the database and that cache, so Main must fill the cache before
' either is called. The batch parser fills the *_XML fields, dtRecetas and NumRectasLote, which
' the counter, used-lot and registration routines then read, and a digit encoding with a DNI-style
' check letter stores the trial start date and is matched against the prescriber number.
Imports System
Imports System.IO
Imports System.Xml
Imports System.Text
Imports System.Diagnostics

Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Math
Imports RecetatorUSB.ClassBD
Imports System.ComponentModel

Module basRecetator

    ''' <summary>
    ''' Set True by ComprobarRegistro once the trial day count exceeds DiasCaducidad.
    ''' </summary>
    Public PasadoDeTiempo As Boolean = False
    Public RegistradoOK As Boolean = False


    ''' <summary>
    ''' Trial length in days used by ComprobarRegistro; declared without a type, so it is an Object
    ''' holding an Integer and arithmetic with it is late-bound.
    ''' </summary>
    Public DiasCaducidad = 30

    ''' <summary>
    ''' Set True by AbrirXMLrecetasYcomprobarColegiado when the batch XML's prescriber number
    ''' differs from the stored NUMERO DE COLEGIADO; nothing in this module resets it.
    ''' </summary>
    Public pPosibleFraude As Boolean = False

    '-----------------------------------------------------------------
    'DATOS SETUP P.O.S. XML.
    '----------------------------------------------------------------- 
    Public NombreImpresoraRecetaOficial As String = ""
    ''' <summary>
    ''' Built in Main from pProveedorDatos; the commands created in this module come from pFabrica
    ''' and are bound to this single shared pConexion, which stays open until an exit path closes
    ''' it.
    ''' </summary>
    Public pFabrica As DbProviderFactory
    ''' <summary>
    ''' Invariant provider name passed to DbProviderFactories.GetFactory; the connection string
    ''' built by CargarSetUpPuestoXml is an OleDb string, so the two must agree.
    ''' </summary>
    Public pProveedorDatos As String = "System.Data.OleDb"
    Public pConexion As DbConnection
    Public pCadenaConexion As String = ""
    ''' <summary>
    ''' In-memory copy of confi_vertical, filled once in Main; GetSettingMV reads only this copy, so
    ''' rows changed in the database by other means are not seen until restart.
    ''' </summary>
    Public DSrecetator As DataSet

    ''' <summary>
    ''' One row per prescription of the loaded batch, columns NumReceta and CBreceta, rebuilt on
    ''' each call to AbrirXMLrecetasYcomprobarColegiado.
    ''' </summary>
    Public dtRecetas As DataTable

    ''' <summary>
    ''' Number of prescriptions consumed from the current batch; IncrementarYsalvarContadoRecetas
    ''' adds one and persists it under CONTADOR DE RECETAS.
    ''' </summary>
    Public ContadorRecetas_Setup As Integer

    ''' <summary>
    ''' Size of the loaded batch, set to the count of CVE entries parsed; 0 means no usable batch,
    ''' and both LeerContadorDerecetas and ComprobarRegistro react to that.
    ''' </summary>
    Public NumRectasLote As Integer


    ''' <summary>
    ''' Prescriber and batch data taken from the batch XML by AbrirXMLrecetasYcomprobarColegiado;
    ''' they stay Nothing until a batch is parsed.
    ''' </summary>
    Public NumLote_XML As String
    Public NumColegiado_XML As String
    Public NIFcolegiado_XML As String
    Public TipoNIFcolegiado_XML As String
    Public NombreCompletoColegiado_XML As String
    Public DireccionColegiado_XML As String
    Public MunicipioColegiado_XML As String
    Public CPcolegiado_XML As String
    Public TipoViacolegiado_XML As String

    Public Especialidad_XML As String

    ''' <summary>
    ''' Filled by AbrirXMLtraspaso: the patient fields hold the last value read, and the T_ arrays
    ''' are parallel, index i belonging to the (i+1)-th medicamento element.
    ''' </summary>
    Public T_nombrepaciente As String
    Public T_nacimiento As String
    Public T_nifPaciente As String
    Public T_nombremedicamento() As String
    Public T_numeroenvases() As String
    Public T_duraciontratamiento() As String
    Public T_psologia() As String
    Public T_unidades() As String
    Public T_pauta() As String
    Public T_fechaprescripcion() As String
    Public T_numerodeordendedispensacion() As String
    Public T_fechaprevistadispensacion() As String
    Public T_informacionalfarmaceutico() As String
    Public T_instruccionesalpaciente() As String
    Public T_diagnostico() As String
    '-----------------------------------------------------------------
    'FICHERO DE DATOS Y CONTROL DE EJECUCION
    '-----------------------------------------------------------------
    Public rutaDatos As String = "" '--> Estara en el propio puesto salvo que se ejecute cliend/sever en red local.
    ''' <summary>
    ''' Result of Dir for recetas.xml in rutaDatos, empty when that file is absent.
    ''' </summary>
    Public ficheroRecetas As String = ""
    ''' <summary>
    ''' Converting the short date text back to Date leaves the time at midnight; ComprobarRegistro
    ''' overwrites fechaUltimaEjecucion with the decoded FUE date.
    ''' </summary>
    Public fechaUltimaEjecucion As Date = Now.ToShortDateString
    Public fechaEjecucion As Date = Now.ToShortDateString
    ''' <summary>
    ''' Starts True, so the transfer branch in Main proceeds unless a batch parse actually found
    ''' zero prescriptions.
    ''' </summary>
    Public ficheroRecetasXMLvalido As Boolean = True
    '-----------------------------------------------------------------
    'VARIABLES PUBLICAS UNICAS EN RECETER USB
    '-----------------------------------------------------------------
    Private ReadOnly unidadSistema As String = Environment.GetEnvironmentVariable("SystemDrive")
    ''' <summary>
    ''' Built from the SystemDrive variable, giving a fixed folder at the root of the system drive;
    ''' CargarSetUpPuestoXml uses the same root as its fallback search place.
    ''' </summary>
    Public carpetaBase As String = String.Format("{0}\Lanletec\", unidadSistema)
    ''' <summary>
    ''' Loaded in Main from the row count of Recetas_Impresas and raised by one per printed
    ''' prescription in IncrementarYsalvarContadoRecetas.
    ''' </summary>
    Public numRecetasImprimidas As Integer = 0

    Public webSiteDesarrollador As String = "www.lanletec.example"
    ''' <summary>
    ''' Set by LeerComandos from /rutadatos=; when non-empty, the setup XML and data folder are
    ''' looked for under this path plus titularId.
    ''' </summary>
    Public rutaDatosPorComando As String = ""
    Public rutaLogotipos As String = ""
    Public titularId As String = ""
    Public rutaApp As String = ""

    ''' <summary>
    ''' When True, the batch XML's prescriber number is not compared with the stored one.
    ''' </summary>
    Public conRecetasDePrueba As Boolean = False

    Public miEmpresaUrlActivacion As String = "http://www.lanletec.example/gestion/activacion.aspx"

    Private _RecetatorPais As String = "ESPAÑA" 'ESPAÑA 'PORTUGAL
    ''' <summary>
    ''' Filled from the PAIS setting in Main: empty sends the user to the first-run form, ESPAÑA
    ''' enables loading recetas.xml, and any other value skips both.
    ''' </summary>
    Public Property RecetatorPais() As String
        Get
            Return _RecetatorPais
        End Get
        Set(value As String)
            _RecetatorPais = value
        End Set
    End Property

    ''' <summary>
    ''' Reads the consumed-prescription counter straight from the database, not from the cached
    ''' DataSet. When the counter has reached the batch size it warns and returns 0: with
    ''' NumRectasLote 100, a stored 100 returns 0 while 57 returns 57. A batch size of 0 makes every
    ''' counter value trigger the warning. A missing row yields Nothing, which converts to 0 as an
    ''' Int16.
    ''' </summary>
    Public Function LeerContadorDerecetas() As Int16


        Dim cmdB As DbCommand

        Dim SongscommandTextString = "SELECT valor1 FROM confi_vertical WHERE clave='CONTADOR DE RECETAS'"

        cmdB = pFabrica.CreateCommand
        cmdB.Connection = pConexion
        cmdB.CommandText = SongscommandTextString

        Dim cont As Int16 = cmdB.ExecuteScalar
        If cont >= NumRectasLote Then

            MsgBox("No le quedan recetas. Solicite a su Colegio un nuevo lote de recetas en fichero XML.", MsgBoxStyle.Critical)

            cont = 0

        End If
        Return cont

    End Function

    ''' <summary>
    ''' Raises both the batch counter and the printed total, then writes only the counter back; the
    ''' value is concatenated into the SQL as an Integer's text. The reminder appears while 1 to 10
    ''' prescriptions remain: with a batch of 100 and a counter of 92 it says 8, and at 100 the
    ''' difference is 0 and no message shows.
    ''' </summary>
    Public Sub IncrementarYsalvarContadoRecetas()


        ContadorRecetas_Setup += 1

        numRecetasImprimidas += 1


        Dim cmdB As DbCommand
        Dim CmdTextString As String = "UPDATE confi_vertical SET valor1=" & ContadorRecetas_Setup.ToString & " WHERE clave='CONTADOR DE RECETAS'"
        cmdB = pFabrica.CreateCommand
        cmdB.Connection = pConexion
        cmdB.CommandText = CmdTextString
        cmdB.ExecuteNonQuery()

        If NumRectasLote - ContadorRecetas_Setup < 11 And NumRectasLote - ContadorRecetas_Setup > 0 Then

            MsgBox("Le quedan " & (NumRectasLote - ContadorRecetas_Setup).ToString & " recetas. Vaya solicitando a su Colegio un nuevo lote de recetas en fichero XML", MsgBoxStyle.Information)

        End If

    End Sub

    ''' <summary>
    ''' The name is only a label: the OleDb provider binds ? placeholders by position, so callers
    ''' must add parameters in the same order as the ?s appear in the statement. A Nothing value is
    ''' stored as an empty string.
    ''' </summary>
    Private Sub AgregarParametro(ByVal cmd As DbCommand, ByVal nombre As String, ByVal valor As String)

        Dim par As DbParameter = cmd.CreateParameter
        par.ParameterName = nombre
        par.Value = If(valor, "")
        cmd.Parameters.Add(par)

    End Sub

    ''' <summary>
    ''' Writes one setting to confi_vertical and mirrors it into DSrecetator so GetSettingMV sees it
    ''' without reloading. The cached table, not the database, decides between INSERT and UPDATE.
    ''' Any table name other than confi_vertical is ignored, and database errors are shown in a
    ''' message box rather than thrown.
    ''' </summary>
    Public Sub SaveSettingMV(ByVal tabla As String, ByVal clave As String, ByVal valor As String)

        Dim dr() As DataRow, cmd As DbCommand, tx As String
        Dim i As Integer

        If tabla = "confi_vertical" Then 'SELECCION DE DATASET CORRECTO.
            cmd = pFabrica.CreateCommand
            cmd.Connection = pConexion

            dr = DSrecetator.Tables(tabla).Select("clave='" & clave & "'")
            If dr.Length = 0 Then
                Try 'NECESITA LA CREACION DEL CAMPO.
                    ' New rows get tipo TEXTO and an empty grupo; the five-argument overload sets
                    ' them explicitly.
                    tx = "INSERT INTO confi_vertical (tipo,grupo,clave,valor1) VALUES('TEXTO','',?,?)"
                    cmd.CommandText = tx
                    AgregarParametro(cmd, "@clave", clave)
                    AgregarParametro(cmd, "@valor1", valor)
                    cmd.ExecuteNonQuery()

                    ' The cache row is added only after the database insert succeeded, so a failed
                    ' insert leaves neither side with the row.
                    DSrecetator.Tables(tabla).Rows.Add()
                    i = DSrecetator.Tables(tabla).Rows.Count - 1
                    DSrecetator.Tables(tabla).Rows(i).Item("clave") = clave
                    DSrecetator.Tables(tabla).Rows(i).Item("valor1") = valor

                Catch ex As Exception
                    MsgBox("" & ex.Message)
                End Try
            Else 'ACTUALIZA
                Try
                    ' valor1 is added before clave to match the order of the two ?s in the
                    ' statement.
                    tx = "UPDATE confi_vertical SET valor1=? WHERE clave=?"
                    cmd.CommandText = tx
                    AgregarParametro(cmd, "@valor1", valor)
                    AgregarParametro(cmd, "@clave", clave)
                    cmd.ExecuteNonQuery()
                    ' Updates the first cached row with that clave, which is the one GetSettingMV
                    ' returns.
                    DSrecetator.Tables(tabla).Select("clave='" & clave & "'")(0).Item("valor1") = valor
                Catch ex As Exception
                    MsgBox("" & ex.Message)
                End Try
            End If
        End If

    End Sub
    ''' <summary>
    ''' Same as the three-argument overload but stores the given tipo and grupo on insert; on update
    ''' only valor1 changes, so an existing row keeps its tipo and grupo.
    ''' </summary>
    Public Sub SaveSettingMV(ByVal tabla As String, ByVal tipo As String, ByVal Grupo As String, ByVal clave As String, ByVal valor As String)

        Dim dr() As DataRow, cmd As DbCommand, tx As String
        Dim i As Integer


        If tabla = "confi_vertical" Then 'SELECCION DE DATASET CORRECTO.
            cmd = pFabrica.CreateCommand
            cmd.Connection = pConexion

            dr = DSrecetator.Tables(tabla).Select("clave='" & clave & "'")
            If dr.Length = 0 Then
                Try 'NECESITA LA CREACION DEL CAMPO.
                    tx = "INSERT INTO confi_vertical (tipo,grupo,clave,valor1) VALUES(?,?,?,?)"
                    cmd.CommandText = tx
                    AgregarParametro(cmd, "@tipo", tipo)
                    AgregarParametro(cmd, "@grupo", Grupo)
                    AgregarParametro(cmd, "@clave", clave)
                    AgregarParametro(cmd, "@valor1", valor)
                    cmd.ExecuteNonQuery()


                    DSrecetator.Tables(tabla).Rows.Add()
                    i = DSrecetator.Tables(tabla).Rows.Count - 1
                    DSrecetator.Tables(tabla).Rows(i).Item("tipo") = tipo
                    DSrecetator.Tables(tabla).Rows(i).Item("Grupo") = Grupo
                    DSrecetator.Tables(tabla).Rows(i).Item("clave") = clave
                    DSrecetator.Tables(tabla).Rows(i).Item("valor1") = valor

                Catch ex As Exception
                    MsgBox("" & ex.Message)
                End Try
            Else 'ACTUALIZA
                Try
                    tx = "UPDATE confi_vertical SET valor1=? WHERE clave=?"
                    cmd.CommandText = tx
                    AgregarParametro(cmd, "@valor1", valor)
                    AgregarParametro(cmd, "@clave", clave)
                    cmd.ExecuteNonQuery()
                    DSrecetator.Tables(tabla).Select("clave='" & clave & "'")(0).Item("valor1") = valor
                Catch ex As Exception
                    MsgBox("" & ex.Message)
                End Try
            End If


        End If

    End Sub
    ''' <summary>
    ''' Reads only the cached DataSet and never queries the database, so Main must fill DSrecetator
    ''' first. No return type is declared, so callers receive an Object, a String on every shown
    ''' path. A missing key with CrearValorPorDefecto is saved through SaveSettingMV and its default
    ''' returned; otherwise it gives "". Other table names give "".
    ''' </summary>
    Public Function GetSettingMV(ByVal tabla As String, ByVal clave As String, ByVal CrearValorPorDefecto As Boolean, Optional ByVal ValorPorDefectoStr As String = "")

        Dim dr() As DataRow, last As Integer = 0
        If tabla = "confi_vertical" Then 'SELECCION DE DATASET CORRECTO.
            dr = DSrecetator.Tables(tabla).Select("clave='" & clave & "'")
            If dr.Length = 0 Then

                'Creamos la entrada en la tabla y la retornamos con el valor por defecto.
                If CrearValorPorDefecto = True Then
                    SaveSettingMV(tabla, clave, ValorPorDefectoStr)
                    Try
                        Return ValorPorDefectoStr
                    Catch ex As Exception
                        Return ""
                    End Try
                Else
                    Return ""
                End If

            Else
                ' Prefixing "" turns a DBNull valor1 into an empty string; when several rows share
                ' the clave, the first is returned.
                Return "" & dr(last).Item("valor1")
                'Existe la entrada en la tabla.
            End If
        End If
        Return ""


    End Function

    ''' <summary>
    ''' Locates SetupRecetatorUSB.xml, derives the data, program and logo folders from it and builds
    ''' pCadenaConexion, returning False after telling the user when no setup can be read. The
    ''' search tries the command-line folder plus titularId (or the startup folder when there is
    ''' none), then the fixed folder on the system drive. On success the folder globals it sets end
    ''' with a backslash.
    ''' </summary>
    Public Function CargarSetUpPuestoXml() As Boolean

        Dim exito As Boolean = False

        Dim setupXml As XmlTextReader = Nothing
        Dim Rutabbdd As String = ""
        Dim nombrebbdd As String = ""
        Dim miNombre As String = String.Format("{0}\Lanletec\RecetatorUSB\", unidadSistema)
        Dim setupNoEncontrado As Boolean = False
        Dim miRutaConfigXml As String = ""

        If String.IsNullOrEmpty(rutaDatosPorComando) Then
            miRutaConfigXml = (Application.StartupPath)
        Else
            If Not rutaDatosPorComando.EndsWith("\") Then
                rutaDatosPorComando &= "\"
            End If

            miRutaConfigXml = rutaDatosPorComando & titularId

        End If

        ' For example /rutadatos=D:\Datos with titularId 7 gives D:\Datos\7\SetupRecetatorUSB.xml.
        If Not miRutaConfigXml.EndsWith("\") Then
            miRutaConfigXml &= "\"
        End If


        miRutaConfigXml &= "SetupRecetatorUSB.xml"

        If Not My.Computer.FileSystem.FileExists(miRutaConfigXml) Then


            ' Fallback place; setupNoEncontrado records its use so the LOCAL branch below points
            ' every folder there instead of at the startup or command-line folder.
            miRutaConfigXml = miNombre & "SetupRecetatorUSB.xml"
            If Not My.Computer.FileSystem.FileExists(miRutaConfigXml) Then
                MsgBox("El archivo de configuración (SetupRecetatorUSB.xml) no se ha podido encontrar. " & vbCrLf & "El programa no puede continuar.", MsgBoxStyle.Critical)
                Return exito
            Else
                setupNoEncontrado = True
            End If


        End If

        setupXml = New XmlTextReader(miRutaConfigXml)
        ' With no resolver, DTDs and external entities named in the file are not fetched.
        setupXml.XmlResolver = Nothing

        Using setupXml

            Try

                setupXml.Read()

                ' The elements must come in exactly this order: configuracion, then ruta, then
                ' basedatos; any other layout makes ReadStartElement throw into the Catch. The
                ' Read after ReadString steps past the closing ruta tag.
                setupXml.ReadStartElement("configuracion")
                setupXml.ReadStartElement("ruta")
                Rutabbdd = setupXml.ReadString
                setupXml.Read()
                setupXml.ReadStartElement("basedatos")
                nombrebbdd = setupXml.ReadString

                ' LOCAL or an empty ruta places the database beside the data; any other ruta is
                ' used as the database folder only, and rutaDatos, rutaApp and rutaLogotipos keep
                ' what they held before.
                If Rutabbdd = "LOCAL" Or String.IsNullOrEmpty(Rutabbdd) Then
                    If setupNoEncontrado Then
                        Rutabbdd = miNombre
                        rutaDatos = miNombre
                        rutaApp = miNombre
                        rutaLogotipos = miNombre

                    Else
                        If String.IsNullOrEmpty(rutaDatosPorComando) Then
                            Rutabbdd = (Application.StartupPath)
                            rutaDatos = (Application.StartupPath)
                            rutaApp = (Application.StartupPath)
                            rutaLogotipos = (Application.StartupPath)

                        Else
                            If Not rutaDatosPorComando.EndsWith("\") Then
                                rutaDatosPorComando &= "\"
                            End If

                            ' With a command-line path the data and database live under that path
                            ' plus titularId, logos come from the path itself and program files
                            ' from the startup folder.
                            Rutabbdd = rutaDatosPorComando & titularId
                            rutaDatos = rutaDatosPorComando & titularId
                            rutaApp = (Application.StartupPath)
                            rutaLogotipos = rutaDatosPorComando

                        End If

                    End If

                End If

                If Not Rutabbdd.EndsWith("\") Then
                    Rutabbdd &= "\"

                End If

                If Not rutaDatos.EndsWith("\") Then
                    rutaDatos &= "\"
                End If

                If Not rutaApp.EndsWith("\") Then
                    rutaApp &= "\"
                End If

                If Not rutaLogotipos.EndsWith("\") Then
                    rutaLogotipos &= "\"
                End If


                '-----------------------------------------------------------------
                'ENGANCHAMOS LA BASE DE DATOS QUE CORRESPONDA.
                '-----------------------------------------------------------------

                pCadenaConexion = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & Rutabbdd & nombrebbdd
                ' Joins the database folder and file name read from the XML with the ACE OLEDB
                ' provider and the database password clause; Main opens the connection with it.
                pCadenaConexion &= ";Jet OLEDB:Database Password=" & "DB_PASSWORD_PLACEHOLDER" & ";"


                exito = True

            Catch ex As Exception
                ' The file-not-found case is recognised by the text of a localized exception
                ' message, so it matches only when the system reports errors in that language.
                If InStr(ex.Message, "No se pudo encontrar el archivo") > 0 Then

                    MsgBox("El archivo de configuración (SetupRecetatorUSB.xml) no se ha podido encontrar. " & vbCrLf & "El programa no puede continuar.", MsgBoxStyle.Critical)

                Else
                    MsgBox(ex.Message & vbCrLf & "RUTA BBDD: " & Rutabbdd & vbCrLf & "NOMBRE BBDD: " & nombrebbdd, MsgBoxStyle.Critical)
                End If
                ' SalvarError writes under rutaApp, which may still be empty if the failure
                ' happened before it was set; the log then goes to the current directory.
                SalvarError("RUTA POR COMANDO: " & rutaDatosPorComando & vbCrLf & "RUTA FICHERO SETUP: " & miRutaConfigXml & vbCrLf & "RUTA DATOS: " & rutaDatos & vbCrLf & "RUTA APP: " & rutaApp)

            End Try
        End Using

        Return exito

    End Function

    ''' <summary>
    ''' The order of steps matters: command-line options feed CargarSetUpPuestoXml, which supplies
    ''' the connection string; the open connection is needed to fill DSrecetator; and that cache
    ''' must exist before any setting is read. Failures along the way end the process with End.
    ''' </summary>
    Sub Main()



        LeerComandos()


        If Not CargarSetUpPuestoXml() Then
            End
        End If

        ' Created here because AbrirXMLrecetasYcomprobarColegiado clears and fills it.
        dtRecetas = New DataTable
        dtRecetas.Columns.Add("NumReceta")
        dtRecetas.Columns.Add("CBreceta")

        pFabrica = DbProviderFactories.GetFactory(pProveedorDatos)

        pConexion = pFabrica.CreateConnection


        pConexion.ConnectionString = pCadenaConexion
        Try
            pConexion.Open()
        Catch ex As Exception
            ' Errors are sorted by message text: a missing ACE provider shows FormFaltaMotor, the
            ' others show a message, and every branch ends the process.
            If InStr(ex.Message.ToUpper, "ACE.OLEDB") > 0 Then

                FormFaltaMotor.ShowDialog()
                End
            ElseIf InStr(ex.Message, "ISAM") > 0 Then
                MsgBox("Error falta archivo ISAM", MsgBoxStyle.Critical)
                End
            ElseIf InStr(ex.Message, "No se pudo encontrar el archivo") > 0 Then
                MsgBox("Falta la base de datos del programa. El programa finalizará.", MsgBoxStyle.Critical)
                End
            Else
                MsgBox("Error->" & ex.Message, MsgBoxStyle.Critical)
                End
            End If
            Return
        End Try

        ' Counted through ClassBD using pCadenaConexion rather than the shared connection.
        numRecetasImprimidas = ObtenerNumRecetasImprimidas()

        Dim sqlCmdString As String = "SELECT * FROM confi_vertical"

        Dim oCmd As DbCommand = pFabrica.CreateCommand
        oCmd.Connection = pConexion
        oCmd.CommandText = sqlCmdString

        Dim oDA As DbDataAdapter = pFabrica.CreateDataAdapter
        oDA.SelectCommand = oCmd

        DSrecetator = New DataSet
        ' Loads the whole confi_vertical table into DSrecetator under that name, which
        ' GetSettingMV and SaveSettingMV depend on.
        oDA.Fill(DSrecetator, ("confi_vertical"))
        '-----------------------------------------------------------------
        'ESTADO PARA BASE DE DATOS Y PUEDE SER QUE TENGA O NO SERVER
        '-----------------------------------------------------------------
        Dim estadoLocal As String = GetSettingMV("confi_vertical", "BBDD ACTIVA", False, "")
        ' Only an explicit "0" blocks start-up; a missing BBDD ACTIVA row or any other value lets
        ' the program continue.
        If Not String.IsNullOrEmpty(estadoLocal) Then
            If estadoLocal = "0" Then
                MessageBox.Show("La aplicación no está activa para este origen de los datos." & vbCrLf & "El programa finalizará.", "Comprobaciones de inicio", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                pConexion.Close()
                End
            End If
        End If
        '-----------------------------------------------------------------
        'PREGUNTAMOS SI ES LA 1º VEZ QUE INICIA EL PROGRAMA.
        '-----------------------------------------------------------------
        RecetatorPais = GetSettingMV("confi_vertical", "PAIS", True, "")

        ' Asking with CrearValorPorDefecto True creates an empty PAIS row on the first run, and
        ' that empty value routes to FormPrimeraVez1.
        If String.IsNullOrEmpty(RecetatorPais) Then

            Dim f1ov As New FormPrimeraVez1
            f1ov.ShowDialog()
            f1ov.Dispose()

        ElseIf RecetatorPais = "ESPAÑA" Then

            ' Dir returns an empty string when recetas.xml is absent from rutaDatos, which selects
            ' FormPrimeraVez2 instead of loading the batch.
            ficheroRecetas = Dir(rutaDatos & "recetas.xml")

            If String.IsNullOrEmpty(ficheroRecetas) Then 'etemos un directorio de datos pero no hay ningún XML
                Dim fov As New FormPrimeraVez2
                fov.ShowDialog()
                fov.Dispose()
            Else
                AbrirXMLrecetasYcomprobarColegiado((rutaDatos & "recetas.xml"))
            End If

        End If
        '-----------------------------------------------------------------
        'VERIFICAMOS QUE NO TENGAMOS UN ARCHIVO IMPORTADO DE DBP 
        '-----------------------------------------------------------------

        If String.IsNullOrEmpty(Dir(rutaDatos & "\Traspaso_Recetator.xml")) Then

            ' Without a transfer file the access form must report ClaveOK before FrmDatosReceta
            ' runs as the message loop; otherwise the connection is closed and the process ends.
            Dim ctlf As New FrmControlAcceso
            ctlf.ShowDialog()
            If ctlf.ClaveOK Then

                'NO HAY XML DE IMPORTACION.
                ctlf.Dispose()
                Application.Run(FrmDatosReceta)
            Else

                pConexion.Close()
                End

            End If
        Else
            ' With a transfer file the access form and main form are skipped: the prescription
            ' prints directly from the transfer XML, after which Main returns and the program
            ' ends. ficheroRecetasXMLvalido is False only after a parsed batch had no
            ' prescriptions.
            If ficheroRecetasXMLvalido Then
                If AbrirXMLtraspaso((rutaDatos & "\Traspaso_Recetator.xml")) Then
                    FrmVisorReceta.ImprimirDesdeTraspaso()
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Each argument is split at its first "=". The prefix is lowercased, so /RutaDatos= and
    ''' /rutadatos= match alike, and the rest keeps its case. An argument without "=" yields an
    ''' empty prefix and is ignored, and a repeated option overwrites the earlier one.
    ''' </summary>
    Private Sub LeerComandos()

        If My.Application.CommandLineArgs.Count > 0 Then

            For Each ComandoLinea As String In My.Application.CommandLineArgs

                Select Case Mid(ComandoLinea.ToLower.ToString, 1, InStr(1, ComandoLinea.ToLower, "="))

                    Case "/rutadatos="
                        rutaDatosPorComando = ComandoLinea.Remove(0, (Mid(ComandoLinea.ToLower.ToString, 1, InStr(1, ComandoLinea.ToLower, "=")).Length))
                        ' # stands for a space in the data path, so /rutadatos=D:\Mis#Datos gives
                        ' D:\Mis Datos.
                        rutaDatosPorComando = rutaDatosPorComando.Replace("#", " ")

                    Case "/titularid="
                        titularId = ComandoLinea.Remove(0, (Mid(ComandoLinea.ToLower.ToString, 1, InStr(1, ComandoLinea.ToLower, "=")).Length))

                End Select
            Next
        End If


    End Sub

    ''' <summary>
    ''' Returns the row count of Recetas_Impresas; when ClassBD returns Nothing or the text ERROR,
    ''' the initial 4 is kept.
    ''' </summary>
    Private Function ObtenerNumRecetasImprimidas() As Integer

        Dim miBD As New ClassBD

        Dim NumRecetas As Integer = 4

        miBD.comandoSql = ("SELECT COUNT(Id) FROM Recetas_Impresas")

        miBD.respEscalar = miBD.EjecutarEscalar(pCadenaConexion, miBD.comandoSql, Nothing)

        If Not miBD.respEscalar Is Nothing Then
            If Not CStr(miBD.respEscalar) = "ERROR" Then
                NumRecetas = miBD.respEscalar
            End If
        End If


        Return NumRecetas

    End Function

    ''' <summary>
    ''' Returns True after a warning when NumLote_XML appears anywhere in the comentario of the
    ''' NUMERO DE LOTE row, the list AnotarLoteUsado appends to. No return type is declared, so the
    ''' caller gets an Object holding a Boolean.
    ''' </summary>
    Public Function ComprobarLoteUsado()


        Dim cadena As String = ""
        Dim cmdB As DbCommand = Nothing
        Dim comentario As String = ""

        cadena = "SELECT comentario FROM confi_vertical WHERE clave='NUMERO DE LOTE';"

        cmdB = pFabrica.CreateCommand
        cmdB.Connection = pConexion
        cmdB.CommandText = cadena

        Try
            ' A DBNull comentario cannot be assigned to a String; that exception, like any query
            ' failure, is treated as an empty list.
            comentario = cmdB.ExecuteScalar
        Catch ex As Exception

            comentario = ""

        End Try

        If InStr(comentario, NumLote_XML) > 0 Then
            MsgBox("El lote de recetas " & NumLote_XML & " figura como usado. Seleccione otro fichero XML.", MsgBoxStyle.Critical)
            Return True

        End If

        Return False

    End Function

    ''' <summary>
    ''' Adds the loaded batch's number to the used-lot list (comentario of NUMERO DE LOTE) that
    ''' ComprobarLoteUsado reads.
    ''' </summary>
    Public Sub AnotarLoteUsado()
        Dim cmdB As DbCommand = pFabrica.CreateCommand
        cmdB.Connection = pConexion
        cmdB.CommandText = "SELECT comentario FROM confi_vertical WHERE clave='NUMERO DE LOTE'"
        ' Prefixing "" turns a missing row or DBNull into an empty list.
        Dim comentario As String = "" & cmdB.ExecuteScalar()

        cmdB = pFabrica.CreateCommand
        cmdB.Connection = pConexion
        cmdB.CommandText = "UPDATE confi_vertical SET comentario=? WHERE clave='NUMERO DE LOTE'"
        ' The number is appended after a space; Trim drops the leading space when the list was
        ' empty, so the first lot stored is just its number. If no NUMERO DE LOTE row exists, the
        ' UPDATE changes nothing.
        AgregarParametro(cmdB, "@comentario", (comentario & " " & NumLote_XML).Trim)
        cmdB.ExecuteNonQuery()
    End Sub
    ''' <summary>
    ''' Decides whether the program counts as registered, writing a status into
    ''' FrmDatosReceta.Lab60dias. It returns True only when the stored NUMERO COLEGIADO NACIONAL
    ''' decodes to the batch's prescriber number with a matching check letter. Otherwise that
    ''' setting holds the encoded trial start date, and the method counts days since it against
    ''' DiasCaducidad, warning, offering FrmRegistro or ending the program.
    ''' </summary>
    Public Function ComprobarRegistro() As Boolean

        If NumRectasLote = 0 Then
            'AQUI MOSTRAR QUE NO TIENE RECETAS NINGUNA

            FrmDatosReceta.Lab60dias.Text = "El fichero de recetas XML no es válido."
            Return False
        End If


        ' An empty prescriber number and the fixed test number both return False before the date
        ' settings are read or created.
        If NumColegiado_XML.ToString.Trim = "" Then
            FrmDatosReceta.Lab60dias.Text = "Versión de pruebas. Falta cargar el fichero XML de recetas."

            Return False

        ElseIf NumColegiado_XML.ToString.Trim = "XX0000001" Then
            FrmDatosReceta.Lab60dias.Text = "Versión de pruebas con colegiado de pruebas."

            Return False

        End If

        Dim NumeroCodificado As String

        ' Called only for its side effect of creating the MODO MEDICO ODONTOLOGO PODOLOGO row with
        ' default 1 when absent.
        GetSettingMV("confi_vertical", "MODO MEDICO ODONTOLOGO PODOLOGO", True, "1")

        'comprobamos si esta registrado el colegiado
        NumeroCodificado = GetSettingMV("confi_vertical", "NUMERO COLEGIADO NACIONAL", False, "")

        Dim ValorOriginalDeFechas As String
        Dim ValorDeFecha As String
        Dim FechaDesde As DateTime

        Dim DiferenciaDeDiasConFechaActual As Long
        Dim DiasQueLeQuedaParaCaducar As Integer

        ' First run: today's short date, expected in dd/MM/yyyy order, is cut to dd plus MM/ plus
        ' yyyy. The encoder drops the slash, so the trial start is stored as the ddMMyyyy digits
        ' with their check letter, and the same value is stored as FUE.
        If NumeroCodificado = "" Then

            Dim calc As String = Now.ToShortDateString
            calc = Mid(calc, 1, 2) + Mid(calc, 4, 3) + Mid(calc, 7, 4)
            calc = CodificaNumeroColegiado(calc)
            SaveSettingMV("confi_vertical", "NUMERO COLEGIADO NACIONAL", calc)
            FrmDatosReceta.Lab60dias.Text = "Versión de pruebas. " & DiasCaducidad.ToString & " días."

            SaveSettingMV("confi_vertical", "FUE", calc)
            Return False
        End If

        ' In comparison mode DeCodificaNumeroColegiado returns the text True only when the decoded
        ' digits equal NumColegiado_XML and the check letter matches; the If converts that text to
        ' Boolean.
        If DeCodificaNumeroColegiado(NumeroCodificado, NumColegiado_XML) Then

            If NumRectasLote = 0 Then
                FrmDatosReceta.Lab60dias.Text = "Registrado. Fichero recetas XML no válido."
            Else
                FrmDatosReceta.Lab60dias.Text = "Registrado."
            End If

            Return True

        Else

            ValorOriginalDeFechas = GetSettingMV("confi_vertical", "NUMERO COLEGIADO NACIONAL", False, "")

            'si no es correcto es xq es una fecha d caducidad

            ValorDeFecha = DeCodificaNumeroColegiado(ValorOriginalDeFechas, "")

            Try 'Controlaremos el error en caso de que el usuario haya alterado la fecha.
                ' In date mode the decoder returns the ddMMyyyy digits, or the text False on a
                ' wrong check letter; cutting that into dd/MM/yyyy then fails to convert, so an
                ' altered value ends the program here.
                FechaDesde = (Mid(ValorDeFecha, 1, 2) & "/" & Mid(ValorDeFecha, 3, 2) & "/" & Mid(ValorDeFecha, 5, 4))

            Catch ex As Exception
                'hay q salirse
                MsgBox("RecetatorUSB no esta registrado correctamente. El programa finalizará.", MsgBoxStyle.Critical)
                pConexion.Close()
                End

            End Try

            Dim UltimaEjecucion As String = GetSettingMV("confi_vertical", "FUE", False, "")

            If Not String.IsNullOrEmpty(UltimaEjecucion) Then

                'si esta a blanco xq no ha hecho nunca fue.

                UltimaEjecucion = DeCodificaNumeroColegiado(UltimaEjecucion, "")
                ' FUE is decoded the same way; a stored date later than today points to a system
                ' clock set back, and the program ends. In this module FUE is written only when
                ' the trial date is first created.
                fechaUltimaEjecucion = (Mid(UltimaEjecucion, 1, 2) & "/" & Mid(UltimaEjecucion, 3, 2) & "/" & Mid(UltimaEjecucion, 5, 4))
                'Aqui tengo la fecha ya decodificada y convertida a DATE.
                If fechaUltimaEjecucion > Now.ToShortDateString Then
                    MessageBox.Show("Se informa de que es posible que la fecha de su sistema no sea correcta. Por favor, revise." & vbCrLf & "El programa finalizará.", "Comprobaciones de inicio", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    pConexion.Close()
                    End
                End If
            End If
            'a pagar....
            DiferenciaDeDiasConFechaActual = Abs(DateDiff(DateInterval.Day, FechaDesde, DateAdd(DateInterval.Day, 1, Now())))
            ' The day count runs up to tomorrow: a trial started 10 days ago gives 11, so with
            ' DiasCaducidad 30 the label shows 19 days left. Abs makes a start date in the future
            ' count like one in the past.
            DiasQueLeQuedaParaCaducar = DiasCaducidad - DiferenciaDeDiasConFechaActual
            If DiasQueLeQuedaParaCaducar < 0 Then
                'pasado de fecha. No puede imprimir
                FrmDatosReceta.Lab60dias.Text = "Versión de pruebas. Ha sobrepasado los días de pruebas."
            ElseIf DiasQueLeQuedaParaCaducar = 1 Then
                FrmDatosReceta.Lab60dias.Text = "Versión de pruebas. Le queda 1 día."
            Else
                FrmDatosReceta.Lab60dias.Text = "Versión de pruebas. Le quedan " & DiasQueLeQuedaParaCaducar.ToString & " días."

            End If

            ' Past the limit the registration form is offered, and False is returned whether or
            ' not activation succeeds, so an activation takes effect on the next start.
            If DiferenciaDeDiasConFechaActual > DiasCaducidad Then
                PasadoDeTiempo = True
                MsgBox("El periodo de activación ha caducado. Debe introducir el código de activación para seguir usando el programa.", MsgBoxStyle.Information)

                FrmRegistro.ShowDialog()
                If Not FrmRegistro.SeleccionOK Then
                    FrmDatosReceta.Lab60dias.Text = "Versión de pruebas. Falta código de activación."
                End If                'NO PUEDE IMPRIMIR					

                Return False
            End If

            ' In the last ten days of the trial (counts 21 to 30 with the default 30) the user is
            ' asked to activate; a successful activation ends the program so the new state is read
            ' on restart.
            If DiferenciaDeDiasConFechaActual > DiasCaducidad - 10 Then

                If MsgBox("Debe activar el programa para poder utilizarlo." & vbCrLf & "¿Desea activarlo ahora?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    FrmRegistro.ShowDialog()
                    If FrmRegistro.SeleccionOK Then
                        MsgBox("A continuación el programa se va a cerrar para que cuando lo ejecute de nuevo se apliquen los cambios.", MsgBoxStyle.Information)
                        pConexion.Close()
                        End
                    End If


                Else
                    ' Only the refusal path returns here; a failed activation attempt falls
                    ' through to the final Return False.
                    If DiasQueLeQuedaParaCaducar < 0 Then
                        MsgBox("Recuerde, el programa no está activado. No podrá imprimir.", MsgBoxStyle.Information)
                    ElseIf DiasQueLeQuedaParaCaducar = 1 Then
                        MsgBox("Recuerde, le queda 1 día para activarlo." & vbCrLf & "Si no se activa el programa no podrá imprimir.", MsgBoxStyle.Information)
                    Else
                        MsgBox("Recuerde, le quedan " & DiasQueLeQuedaParaCaducar & " días para activarlo." & vbCrLf & "Si no se activa el programa no podrá imprimir.", MsgBoxStyle.Information)
                    End If

                    Return False
                End If
            End If

            'fin de la funcion
            Return False
        End If

    End Function

    ''' <summary>
    ''' Reads the transfer XML into NombreImpresoraRecetaOficial, the patient fields and the
    ''' parallel T_ arrays, returning False after showing the message on any read error. For each
    ''' recognised start element it moves one node forward and takes that node's trimmed value.
    ''' </summary>
    Private Function AbrirXMLtraspaso(ByVal ficheroYruta As String) As Boolean

        Dim textRead As New XmlTextReader(ficheroYruta)
        Dim Num_de_receta As Integer = 0

        textRead.XmlResolver = Nothing

        Try
            Do While (textRead.Read())

                'CUANDO SEA UN ELEMENTO MIRA CUAL ES
                If textRead.IsStartElement Then
                    If textRead.Name.ToString = "nombreimpresorarecetas" Then
                        textRead.Read() ' ME MUEVO AL VALOR
                        NombreImpresoraRecetaOficial = textRead.Value.ToString.Trim

                    ElseIf textRead.Name.ToString = "nombrepaciente" Then
                        textRead.Read()
                        T_nombrepaciente = textRead.Value.ToString.Trim

                    ElseIf textRead.Name.ToString = "nacimiento" Then
                        textRead.Read()
                        T_nacimiento = textRead.Value.ToString.Trim

                    ElseIf textRead.Name.ToString = "nifpaciente" Then
                        textRead.Read()
                        T_nifPaciente = textRead.Value.ToString.Trim

                    ElseIf textRead.Name.ToString = "medicamento" Then
                        textRead.Read()
                        ' Each medicamento grows all twelve arrays to Num_de_receta + 1 elements
                        ' and then advances the count, so the child fields after it write to index
                        ' Num_de_receta - 1, the entry just added. A field before the first
                        ' medicamento would use index -1 and throw, which the Catch turns into
                        ' False. Because the first medicamento resizes to one element, arrays left
                        ' by an earlier call shrink to the new count.
                        ReDim Preserve T_nombremedicamento(Num_de_receta)
                        ReDim Preserve T_numeroenvases(Num_de_receta)
                        ReDim Preserve T_duraciontratamiento(Num_de_receta)

                        ReDim Preserve T_psologia(Num_de_receta)
                        ReDim Preserve T_unidades(Num_de_receta)
                        ReDim Preserve T_pauta(Num_de_receta)

                        ReDim Preserve T_fechaprescripcion(Num_de_receta)
                        ReDim Preserve T_numerodeordendedispensacion(Num_de_receta)
                        ReDim Preserve T_fechaprevistadispensacion(Num_de_receta)

                        ReDim Preserve T_informacionalfarmaceutico(Num_de_receta)
                        ReDim Preserve T_instruccionesalpaciente(Num_de_receta)
                        ReDim Preserve T_diagnostico(Num_de_receta)

                        Num_de_receta += 1

                    ElseIf textRead.Name.ToString = "nombremedicamento" Then

                        textRead.Read()
                        ' For example, two medicamento elements each followed by nombremedicamento
                        ' fill T_nombremedicamento(0) and (1), and Num_de_receta ends at 2.
                        T_nombremedicamento(Num_de_receta - 1) = textRead.Value.ToString.Trim.ToString.Trim

                        'se podría comprobar si en algun rincon del mundo no hay NUMERO_ENVASES
                    ElseIf textRead.Name.ToString = "numeroenvases" Then
                        textRead.Read()
                        T_numeroenvases(Num_de_receta - 1) = (textRead.Value.ToString.Trim.ToString.Trim)


                    ElseIf textRead.Name.ToString = "duraciontratamiento" Then
                        textRead.Read()
                        T_duraciontratamiento(Num_de_receta - 1) = textRead.Value.ToString.Trim

                    ElseIf textRead.Name.ToString = "psologia" Then
                        textRead.Read()
                        T_psologia(Num_de_receta - 1) = textRead.Value.ToString.Trim

                    ElseIf textRead.Name.ToString = "unidades" Then
                        textRead.Read()
                        T_unidades(Num_de_receta - 1) = textRead.Value.ToString.Trim

                    ElseIf textRead.Name.ToString = "pauta" Then
                        textRead.Read()
                        T_pauta(Num_de_receta - 1) = textRead.Value.ToString.Trim

                        'se podría comprobar si en algun rincon del mundo no hay fechaprescripcion
                    ElseIf textRead.Name.ToString = "fechaprescripcion" Then
                        textRead.Read()
                        T_fechaprescripcion(Num_de_receta - 1) = textRead.Value.ToString.Trim

                        'se podría comprobar si en algun rincon del mundo no hay NUMERODEORDENDEDISPENSACION
                    ElseIf textRead.Name.ToString = "numerodeordendedispensacion" Then
                        textRead.Read()
                        T_numerodeordendedispensacion(Num_de_receta - 1) = textRead.Value.ToString.Trim

                        'se podría comprobar si en algun rincon del mundo no hay fechaprevistadispensacion
                    ElseIf textRead.Name.ToString = "fechaprevistadispensacion" Then
                        textRead.Read()
                        T_fechaprevistadispensacion(Num_de_receta - 1) = textRead.Value.ToString.Trim

                    ElseIf textRead.Name.ToString = "informacionalfarmaceutico" Then
                        textRead.Read()
                        T_informacionalfarmaceutico(Num_de_receta - 1) = textRead.Value.ToString.Trim

                    ElseIf textRead.Name.ToString = "instruccionesalpaciente" Then
                        textRead.Read()
                        T_instruccionesalpaciente(Num_de_receta - 1) = textRead.Value.ToString.Trim

                    ElseIf textRead.Name.ToString = "diagnostico" Then
                        textRead.Read()
                        T_diagnostico(Num_de_receta - 1) = textRead.Value.ToString.Trim


                    End If

                End If

            Loop
        Catch ex As Exception
            textRead.Close()
            MsgBox(ex.Message)
            Return False
        End Try

        textRead.Close()

        Return True

    End Function

    ''' <summary>
    ''' Parses the batch XML: collects prescriber fields into the *_XML globals, adds one dtRecetas
    ''' row per prescription, and sets NumRectasLote and ficheroRecetasXMLvalido. It returns False
    ''' with the file flagged invalid when no prescription was found. On an exception it returns
    ''' False without touching that flag, after logging through SalvarError.
    ''' </summary>
    Public Function AbrirXMLrecetasYcomprobarColegiado(ByVal ficheroYruta As String) As Boolean

        Try

            Dim textRead As New XmlTextReader(ficheroYruta)
            textRead.XmlResolver = Nothing
            ' Cleared first so reloading a batch does not append to the previous one; dtRecetas
            ' must already exist, as Main creates it.
            dtRecetas.Rows.Clear()

            Dim NumReceta As String = ""
            Dim NumCBreceta As String = ""
            Dim numFilas As Integer = 0
            Dim texto As String = ""
            Dim elemento As String = ""
            Dim text2 As String = ""
            Dim fin As String = ""

            Dim nombreColegiado As String = ""
            Dim PrimerApel As String = ""
            Dim SegundoApel As String = ""

            ' Three trackers drive the parse: elemento holds the last start tag, text2 the last
            ' text and fin the last end tag. A field is taken when fin equals elemento, that is,
            ' once that element has closed.
            Do While (textRead.Read())
                Select Case textRead.NodeType

                    Case XmlNodeType.Element
                        elemento = textRead.Name
                        texto &= "ELEMENTO: " & elemento & vbCrLf
                        If textRead.HasAttributes Then
                            While (textRead.MoveToNextAttribute())
                                texto &= vbTab & "ATRIBUTOS: " & textRead.Name & "; " & textRead.Value & vbCrLf
                            End While
                        End If

                    Case XmlNodeType.Text
                        text2 = textRead.Value
                        texto &= "TEXTO: " & text2 & vbCrLf

                    Case XmlNodeType.EndElement
                        fin = textRead.Name
                        texto &= "FINAL: " & fin & vbCrLf

                End Select


                ' The trackers keep their values across nodes, so a case can match again on later
                ' whitespace or end nodes before the next start tag; for plain fields that only
                ' reassigns the same text.
                Select Case elemento

                    Case "cgcom:NumeroLote"
                        If fin = "cgcom:NumeroLote" Then
                            NumLote_XML = text2

                        End If

                    Case "cgcom:NumeroColegiado"
                        If fin = "cgcom:NumeroColegiado" Then
                            NumColegiado_XML = text2

                        End If

                    Case "cgcom:DocumentoIdentificacionTipo"
                        If fin = "cgcom:DocumentoIdentificacionTipo" Then
                            TipoNIFcolegiado_XML = text2

                        End If

                    Case "cgcom:DocumentoIdentificacion"
                        If fin = "cgcom:DocumentoIdentificacion" Then
                            NIFcolegiado_XML = text2

                        End If

                    Case "cgcom:Nombre"
                        If fin = "cgcom:Nombre" Then
                            ' Only the first cgcom:Nombre is kept; later ones do not overwrite it.
                            If nombreColegiado = "" Then
                                nombreColegiado = text2

                            End If
                        End If

                    Case "cgcom:Apellido1"
                        If fin = "cgcom:Apellido1" Then
                            PrimerApel = text2

                        End If

                    Case "cgcom:Apellido2"

                        If fin = "cgcom:Apellido2" Then
                            SegundoApel = text2

                        End If

                    Case "cgcom:NombreEspecialidad"
                        If fin = "cgcom:NombreEspecialidad" Then
                            Especialidad_XML = text2

                        End If

                    Case "cgcom:DireccionPostal"
                        If fin = "cgcom:DireccionPostal" Then
                            DireccionColegiado_XML = text2

                        End If

                    Case "cgcom:CodigoPostal"
                        If fin = "cgcom:CodigoPostal" Then
                            CPcolegiado_XML = text2

                        End If

                    Case "cgcom:TipoVia"
                        If fin = "cgcom:TipoVia" Then
                            TipoViacolegiado_XML = text2

                        End If

                    Case "cgcom:Municipio"
                        If fin = "cgcom:Municipio" Then
                            MunicipioColegiado_XML = text2

                        End If

                    Case "cgcom:Provincia"


                    Case "cgcom:Numero"
                        If fin = "cgcom:Numero" Then
                            NumReceta = text2

                        End If

                    ' Each closing CVE completes one prescription, paired with the Numero read
                    ' before it: Numero 1001 followed by CVE X gives one row 1001/X and numFilas
                    ' 1. Clearing fin stops the same CVE being added again on following nodes
                    ' while elemento still holds cgcom:CVE.
                    Case "cgcom:CVE"
                        If fin = "cgcom:CVE" Then
                            NumCBreceta = text2
                            numFilas += 1

                            dtRecetas.Rows.Add()
                            Dim i As Integer = dtRecetas.Rows.Count - 1
                            dtRecetas.Rows(i).Item("NumReceta") = NumReceta
                            dtRecetas.Rows(i).Item("CBreceta") = NumCBreceta

                            ' Clearing NumReceta means a CVE without its own Numero gets an empty
                            ' number rather than the previous one.
                            NumReceta = ""
                            NumCBreceta = ""
                            fin = ""

                        End If

                End Select



            Loop

            textRead.Close()

            ' Parts are joined with single spaces, so a missing part leaves an extra space.
            NombreCompletoColegiado_XML = nombreColegiado & " " & PrimerApel & " " & SegundoApel


            ' Compared only when a NUMERO DE COLEGIADO is stored and test batches are off; a
            ' mismatch warns and sets pPosibleFraude, but loading continues.
            If Not conRecetasDePrueba Then

                Dim numColeg As String = GetSettingMV("confi_vertical", "NUMERO DE COLEGIADO", False, "")

                If numColeg <> "" Then

                    If numColeg <> NumColegiado_XML Then


                        MsgBox("El número de colegiado del fichero de recetas XML no coincide con el registrado en este programa.", MsgBoxStyle.Critical, "Atención")
                        pPosibleFraude = True

                    End If

                End If

            End If

            ' The batch size is the number of CVE entries found.
            NumRectasLote = numFilas

            If NumRectasLote = 0 Then
                MsgBox("El fichero de recetas XML no parece válido.", MsgBoxStyle.Information)
                ficheroRecetasXMLvalido = False
                Return False

            Else
                ficheroRecetasXMLvalido = True
            End If

            Return True
        Catch ex As Exception

            SalvarError("basRecetator->AbrirXMLrecetasYcomprobarColegiado" & vbCrLf & ex.Message)
            Return False

        End Try
    End Function

    ''' <summary>
    ''' Keeps only the digits of the input and appends the check letter that the number modulo 23
    ''' picks from the letter table. The loop sums the base-24 digits of the number; since 24 leaves
    ''' remainder 1 when divided by 23, that sum has the same remainder as the number. For example,
    ''' "12.345.678" becomes 12345678, remainder 14, the 15th letter Z, giving 12345678Z. Empty
    ''' input returns "".
    ''' </summary>
    Function CalculaNIF(ByVal strA As String) As String


        '  ' Calcula el digito de control para
        '  ' el DNI español

        Dim strDCtrlOut As String
        Dim i, j, k As Integer
        Dim sb As New System.Text.StringBuilder

        strA = Trim(strA)
        If Len(strA) = 0 Then
            Return ""
        Else

            For i = 0 To strA.Length - 1
                If "0123456789".IndexOf(strA.Chars(i)) > -1 Then
                    sb.Append(strA.Chars(i))
                End If
            Next

            strA = sb.ToString

            j = 0
            k = Val(strA)
            Do
                i = Int(k / 24)
                k = k - 24 * i
                j = j + k
                k = i
            Loop While i <> 0
            i = Int(j / 23)
            k = j - 23 * i

            strDCtrlOut = strA & Mid("TRWAGMYFPDXBNJZSQVHLCKE", k + 1, 1)

            Return strDCtrlOut
        End If
    End Function


    ''' <summary>
    ''' Reverses CodificaNumeroColegiado: the first character is the check letter, and each
    ''' following pair maps back to one digit, the pair's table position minus one. With
    ''' ValorOriginal empty it returns the decoded digits when the letter matches, or the text
    ''' False. With ValorOriginal given it returns False if the digits differ, True if digits and
    ''' letter match, and "" if only the letter is wrong; the Boolean results arrive as the strings
    ''' True and False.
    ''' </summary>
    Public Function DeCodificaNumeroColegiado(ByVal valorCodificado As String, ByVal ValorOriginal As String) As String

        Dim Codificacion As String = "Z1X2CV3BN4ML5KJ6HG7FD8SAQWERTYUIP"

        Dim valorO As String = Mid(valorCodificado, 2)
        Dim letraControl As String = Mid(valorCodificado, 1, 1)
        Dim valorD As String = ""

        Dim strNum(CInt(valorO.Length / 2)) As String
        Dim cont As Integer = 0

        ' When the length after the letter is even, the last pass reads past the end and gets an
        ' empty pair, which is skipped; pairs not found in the table are skipped as well.
        For i2 As Integer = 0 To valorO.Length Step 2
            strNum(cont) = Mid(valorO, i2 + 1, 2)
            If strNum(cont) <> "" Then
                ' InStr gives the first place the pair occurs, so pos - 1 recovers the digit when
                ' that first place is where the encoder took the pair from.
                Dim pos As Integer = InStr(Codificacion, strNum(cont))
                If pos > 0 Then
                    valorD &= pos - 1
                End If
            End If
            cont += 1
        Next

        '=========NUEVA COMPROBACION ANTES DE DECODIFICAR EL VALOR.
        If ValorOriginal <> "" Then 'ES POR LA MODALIDAD DE COMPROBACION.

            If valorD = ValorOriginal Then
                'NUEVA COMPROBACION: ANTES DE DECODIFICAR COMPROBAMOS SI COMO VALOR ORIGINAL; VALOR DETERMINADO
            Else
                Return False
            End If

        End If
        '============================================

        'VALORD TIENE SOLO EL DEL NÚMERO DE COLEGIADO, AHORA CALCULA EL NIF
        ' A VER SI SALE La letra.

        Dim DNI2 As String = valorD
        ' The same mod-23 check-letter calculation as in CalculaNIF, run on the decoded digits and
        ' compared with the stored leading letter.
        Dim strA As String = DNI2
        Dim strDCtrlOut As String
        Dim i, j, k As Integer
        Dim sb As New StringBuilder

        strA = Trim(strA)
        If Len(strA) = 0 Then
            Return ""
        Else

            For i = 0 To strA.Length - 1
                If "0123456789".IndexOf(strA.Chars(i)) > -1 Then
                    sb.Append(strA.Chars(i))
                End If
            Next

            strA = sb.ToString

            j = 0
            k = Val(strA)
            Do
                i = Int(k / 24)
                k = k - 24 * i
                j = j + k
                k = i
            Loop While i <> 0
            i = Int(j / 23)
            k = j - 23 * i

            strDCtrlOut = Mid("TRWAGMYFPDXBNJZSQVHLCKE", k + 1, 1)

            If letraControl <> strDCtrlOut Then
                If ValorOriginal = "" Then
                    Return False
                Else
                    Return ""
                End If

            Else
                If ValorOriginal = "" Then
                    Return valorD
                Else
                    Return True

                End If
            End If

        End If


    End Function

    ''' <summary>
    ''' Keeps the digits of the input, computes their check letter as CalculaNIF does, and replaces
    ''' each digit d with the two table characters starting at position d + 1. The result is the
    ''' letter followed by two characters per digit, so eight digits give 17 characters. Empty input
    ''' returns "".
    ''' </summary>
    Public Function CodificaNumeroColegiado(ByVal strA As String) As String


        ' Calcula el digito de control para
        ' el DNI español

        Dim strDCtrlOut As String
        Dim i, j, k As Integer
        Dim sb As New System.Text.StringBuilder

        strA = Trim(strA)

        If Len(strA) = 0 Then
            Return ""
        Else

            For i = 0 To strA.Length - 1
                If "0123456789".IndexOf(strA.Chars(i)) > -1 Then
                    sb.Append(strA.Chars(i))
                End If
            Next

            strA = sb.ToString

            j = 0
            k = Val(strA)
            Do
                i = Int(k / 24)
                k = k - 24 * i
                j = j + k
                k = i
            Loop While i <> 0
            i = Int(j / 23)
            k = j - 23 * i

            strDCtrlOut = Mid("TRWAGMYFPDXBNJZSQVHLCKE", k + 1, 1)

            Dim Codificacion As String = "Z1X2CV3BN4ML5KJ6HG7FD8SAQWERTYUIP"
            Dim resultado As String = ""

            For i2 As Integer = 0 To strA.Length - 1
                ' Int of a single digit character gives 0 to 9, so start positions 1 to 10 are
                ' read, each pair overlapping the next by one character.
                resultado &= Mid(Codificacion, Int(Mid(strA, i2 + 1, 1)) + 1, 2)
            Next

            Return strDCtrlOut & resultado

        End If


    End Function

    ''' <summary>
    ''' Guesses day, month and year from the textbox text by its length (4 to 10 characters) and by
    ''' which positions hold digits. It rebuilds the text as day/month/year and lets the implicit
    ''' String-to-Date conversion check it, returning False when that throws. A date strictly
    ''' between fechaIni and fechaFin is written back as dd, MM and yyyy joined by Separador; one
    ''' outside the range clears the box, with a message when Mensaje is True.
    ''' </summary>
    Public Function compruebaFecha(ByVal FechaBox As TextBox, ByVal Separador As String, ByVal Mensaje As Boolean, ByVal fechaIni As Date, ByVal fechaFin As Date) As Boolean
        Dim fecha As String
        Dim miObjeto As String
        Dim Anio As String
        Dim Mes As String
        Dim Dia As String
        Dim FechaValidada As Date

        fecha = FechaBox.Text
        ' For 10 characters in dd-mm-yyyy form, the left two are the day, characters 4 and 5 the
        ' month and the right four the year. A length not listed leaves FechaValidada at the
        ' default Date value, and since no fechaIni can be earlier than that, the range test
        ' rejects it.
        Select Case Len(fecha)
            Case 4 '1009-dd/m/yy
                Anio = Right(fecha, 2)
                Mes = Mid(fecha, 2, 1)
                Dia = Left(fecha, 1)
                Try
                    FechaValidada = Dia & "/" & Mes & "/" & Anio
                Catch
                    Return False
                End Try
            Case 5 '9-11-70 994-d-dd(m)-yy/   99Anio debe medir minimo 3
                Anio = Right(fecha, 2)
                Mes = "0" & Mid(fecha, 3, 1)
                Dia = Left(fecha, 2)
                Try
                    FechaValidada = Dia & "/" & Mes & "/" & Anio
                Catch
                    Return False
                End Try
            Case 6

                'Comprobamos segundo numero 
                miObjeto = Mid(fecha, 4, 1)
                ' Asc between 48 and 57 tests for a digit character.
                If (Asc(miObjeto) > 47 And Asc(miObjeto) < 58) Then 'es un año de 4 cifras

                    'Comprobamos que es menor de 13 d-dd(m)--d-m-(yyyy)
                    If Val(Mid(fecha, 3, 2)) < 13 Then
                        Anio = Right(fecha, 2)
                        Mes = Mid(fecha, 3, 2)
                        Dia = Left(fecha, 2)
                        Try
                            FechaValidada = Dia & "/" & Mes & "/" & Anio
                        Catch
                            Return False
                        End Try
                    Else '--dd(mm)d-m-yyyy)
                        Anio = Right(fecha, 4)
                        Mes = "0" & Mid(fecha, 2, 1)
                        Dia = "0" & Left(fecha, 1)
                        Try
                            FechaValidada = Dia & "/" & Mes & "/" & Anio
                        Catch
                            Return False
                        End Try
                    End If
                Else
                    'd-m-yyyy
                    Anio = Right(fecha, 2)
                    Mes = "0" & Mid(fecha, 3, 1)
                    Dia = "0" & Left(fecha, 1)
                    Try
                        FechaValidada = Dia & "/" & Mes & "/" & Anio
                    Catch
                        Return False
                    End Try
                End If

            Case 7
                miObjeto = Mid(fecha, 5, 1)
                If (Asc(miObjeto) > 47 And Asc(miObjeto) < 58) Then
                    ' The first two characters, read with Val, choose between a two-digit day
                    ' (below 30) and a one-digit day followed by a two-digit month.
                    If Val(Mid(fecha, 1, 2)) < 30 Then 'dd-mm-203(y)
                        Anio = Right(fecha, 4)
                        Mes = "0" & Mid(fecha, 3, 1)
                        Dia = Left(fecha, 2)
                        Try
                            FechaValidada = Dia & "/" & Mes & "/" & Anio
                        Catch
                            Return False
                        End Try
                    Else 'd-mm-2030(y)
                        Anio = Right(fecha, 4)
                        Mes = Mid(fecha, 2, 2)
                        Dia = "0" & Left(fecha, 1)
                        Try
                            FechaValidada = Dia & "/" & Mes & "/" & Anio
                        Catch
                            Return False
                        End Try
                    End If
                Else
                    miObjeto = Mid(fecha, 2, 1)
                    If (Asc(miObjeto) > 47 And Asc(miObjeto) < 58) Then 'd-m(m)-dd-yy
                        Anio = Right(fecha, 2)
                        Mes = "0" & Mid(fecha, 4, 1)
                        Dia = Left(fecha, 2)
                        Try
                            FechaValidada = Dia & "/" & Mes & "/" & Anio
                        Catch
                            Return False
                        End Try
                    Else '(dd)-mm-dd-yy-d-mm-d-d-mm-yy
                        Anio = Right(fecha, 2)
                        Mes = Mid(fecha, 3, 2)
                        Dia = "0" & Left(fecha, 1)
                        Try
                            FechaValidada = Dia & "/" & Mes & "/" & Anio
                        Catch
                            Return False
                        End Try
                    End If
                End If
            Case 8 'dd--mmm----dd------yyyy
                ' For 8 characters, a digit at position 6 means a four-digit year: then a digit at
                ' position 2 means a two-digit day, otherwise a one-digit day. A separator at
                ' position 6 means dd-mm-yy.
                miObjeto = Mid(fecha, 6, 1)
                If (Asc(miObjeto) > 47 And Asc(miObjeto) < 58) Then
                    miObjeto = Mid(fecha, 2, 1)
                    If (Asc(miObjeto) > 47 And Asc(miObjeto) < 58) Then ' dd-mm-yyyy
                        Anio = Right(fecha, 4)
                        Mes = Mid(fecha, 3, 2)
                        Dia = Left(fecha, 2)
                        Try
                            FechaValidada = Dia & "/" & Mes & "/" & Anio
                        Catch
                            Return False
                        End Try
                    Else 'd-mm-yyyy
                        Anio = Right(fecha, 4)
                        Mes = "0" & Mid(fecha, 3, 1)
                        Dia = "0" & Left(fecha, 1)
                        Try
                            FechaValidada = Dia & "/" & Mes & "/" & Anio
                        Catch
                            Return False
                        End Try
                    End If
                Else 'dd-mm-yy
                    Anio = Right(fecha, 2)
                    Mes = Mid(fecha, 4, 2)
                    Dia = Left(fecha, 2)
                    Try
                        FechaValidada = Dia & "/" & Mes & "/" & Anio
                    Catch
                        Return False
                    End Try
                End If

                'dd-m-yyyy
                'd-mm-yyyy
            Case 9
                ' For 9 characters, a digit at position 2 means dd-m-yyyy, otherwise d-mm-yyyy.
                miObjeto = Mid(fecha, 2, 1)
                If (Asc(miObjeto) > 47 And Asc(miObjeto) < 58) Then 'dd-m-yyyy
                    Anio = Right(fecha, 4)
                    Mes = "0" & Mid(fecha, 4, 1)
                    Dia = Left(fecha, 2)
                    Try
                        FechaValidada = Dia & "/" & Mes & "/" & Anio
                    Catch
                        Return False
                    End Try
                Else 'd-mm-yyyy
                    Anio = Right(fecha, 4)
                    Mes = Mid(fecha, 3, 2)
                    Dia = "0" & Left(fecha, 1)
                    Try
                        FechaValidada = Dia & "/" & Mes & "/" & Anio
                    Catch
                        Return False
                    End Try
                End If
            Case 10 'dd-mm-yyyy
                Anio = Right(fecha, 4)
                Mes = Mid(fecha, 4, 2)
                Dia = Left(fecha, 2)
                Try
                    FechaValidada = Dia & "/" & Mes & "/" & Anio
                Catch
                    Return False
                End Try
        End Select

        ' The bounds are exclusive: a date equal to fechaIni or fechaFin is rejected.
        If IsDate(FechaValidada) Then
            If fechaIni < FechaValidada And FechaValidada < fechaFin Then
                ' With Separador "/" the box ends up holding dd/MM/yyyy.
                FechaBox.Text = Format$(FechaValidada, "dd" & Separador & "MM" & Separador & "yyyy")
                Return True
            Else
                If Mensaje = True Then
                    MsgBox("Fecha fuera de intervalo", MsgBoxStyle.Critical)
                End If
                FechaBox.Text = ""
                Return False
            End If
        Else
            If Mensaje = True Then
                MsgBox("Error en la fecha.", MsgBoxStyle.Critical)
                FechaBox.Text = ""
                Return False
            Else
                Return False
            End If
        End If
    End Function


    ''' <summary>
    ''' Appends a timestamped entry and a dashed separator line to ErroresRecetatorUSB.txt in
    ''' rutaApp, creating the file if needed; a write failure is shown in a message box instead of
    ''' being thrown.
    ''' </summary>
    Public Sub SalvarError(ByVal DescripcionError As String)
        Dim fsw As StreamWriter = Nothing
        Try
            Using fsw

                fsw = New StreamWriter(rutaApp & "ErroresRecetatorUSB.txt", True)
                fsw.WriteLine(Now.ToString() & ": " & DescripcionError & vbCrLf & "----------------------------------------------------")
                fsw.Close()

            End Using

        Catch ex As Exception

            MsgBox(ex.Message & vbCrLf & ex.StackTrace)

        End Try

    End Sub

    ''' <summary>
    ''' A prescriber datum: its stored setting, or the batch XML's value while the setting is empty.
    ''' </summary>
    Public Function DatoColegiado(ByVal clave As String, ByVal valorXML As String) As String
        Dim valor As String = CStr(GetSettingMV("confi_vertical", clave, False, ""))
        ' Prefixing "" turns a Nothing valorXML into an empty string.
        If String.IsNullOrEmpty(valor) Then valor = "" & valorXML
        Return valor
    End Function

    ''' <summary>
    ''' rutaApp\<nombre>.jpg or .png (the files CargarLogo copies), read without keeping the file open.
    ''' </summary>
    Public Function LeerLogo(ByVal nombre As String) As Image
        For Each ext As String In {".jpg", ".png"}
            If File.Exists(rutaApp & nombre & ext) Then
                Try
                    ' The MemoryStream is not disposed because an image made with FromStream needs
                    ' its stream for as long as the image lives. .jpg is tried before .png, so it
                    ' wins when both exist, and a load failure is logged before the next extension
                    ' is tried.
                    Return Image.FromStream(New MemoryStream(File.ReadAllBytes(rutaApp & nombre & ext)))
                Catch ex As Exception
                    SalvarError("basRecetator->LeerLogo" & vbCrLf & ex.Message)
                End Try
            End If
        Next
        Return Nothing
    End Function

End Module
