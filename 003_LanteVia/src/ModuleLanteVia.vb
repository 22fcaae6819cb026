' Starts the clinic program and holds the state that every form shares. Main takes a named mutex
' so only one copy runs, then works through a fixed chain of steps. It reads the local XML setup
' to build the connection string and tests that connection. It loads the vertical configuration,
' runs the first-run setup if needed and checks the licence. It then registers this workstation
' and marks its session, loads users, dictionaries and lookup tables into DScomun, and shows the
' password form before running the main form. Most loaders reuse the private scratch fields and
' the shared claseBD. Once the session is marked, exits go through SalirApp so the session flag is
' cleared before the process ends.
Imports System.Data.OleDb
Imports System.IO
Imports System.Management
Imports System.Net
Imports System.Text.RegularExpressions
Imports System.Threading
Imports System.Windows.Forms
Imports System.Xml

Module ModuleLanteVia

    ''' <summary>
    ''' Also the name of the single-instance mutex in Main, so two builds with different values
    ''' would not block each other.
    ''' </summary>
    Public nombreApp As String = "LanteVia"
    Public miEmpresa As String = "Carlos Ruiz"
    Public miEmpresaLOPD As String = "Carlos Ruiz Medina"
    Public miEmpresaWeb As String = "www.gestionclinica.example"
    Public miEmpresaCorreo As String = "info@gestionclinica.example"
    Public nombreAppFacturacion As String = "CreaGestion"
    Public miEmpresaUrlRegistroPrimeraVez As String = "http://www.gestionclinica.example/gestion/registroinsertar.aspx"
    Public miEmpresaUrlLanteVia As String = "http://www.gestionclinica.example/proyectos/lantevia/"
    Public miEmpresaUrlLanteViaManual As String = "http://www.gestionclinica.example/manuales/LanteVia.%20Manual%20del%20usuario.pdf"
    Public miEmpresaUrlActivacion As String = "http://www.gestionclinica.example/gestion/activacion.aspx"
    Public miEmpresaUrlAlquiler As String = "http://www.gestionclinica.example/gestion/alquiler.aspx"

    '--> 03/07/2023
    Public Property UsoHC As Boolean = False    'Si es True se gestionan pacientes con historia clinica uniica

    Public WithEvents BsLeyendasModoCitacion As New BindingSource 'Para los estados de la cita cuando se pasa a modo citación

    ''' <summary>
    ''' Created in Main before any loader runs. The loaders and readers below look tables up by name
    ''' (USUARIOS, PLANTILLAS, PLANTILLA_HORAS, FESTIVOS, Aseguradoras, Pruebas and others), so
    ''' renaming a table means changing both the query target and every lookup.
    ''' </summary>
    Public DScomun As DataSet = Nothing 'dataset que se pasa a otros formularios
    ''' <summary>
    ''' Empty until CargarSetUpPuestoXml builds it from the data route, the database file name and
    ''' pCredenciales; every query in this module passes it.
    ''' </summary>
    Public ccLanteVia As String = "" 'cadena de conexión a la base de datos
    ''' <summary>
    ''' Appended as-is after a semicolon when ccLanteVia is built, so it must stay a valid OLE DB
    ''' property list.
    ''' </summary>
    Public pCredenciales As String = "Jet OLEDB:Database Password=<DB_PASSWORD>;" ' contraseña de la bbdd
    ''' <summary>
    ''' Holds the raw &lt;ruta&gt; text from the setup XML, which may be LOCAL or empty. It is shown
    ''' in the load error message, and CrearSetupXmlRecetatorUSB overwrites it with the data folder.
    ''' </summary>
    Public rutaBD As String = "" ' ruta a la base de datos

    'rutas de trabajo
    Private ReadOnly unidadSistema As String = Environment.GetEnvironmentVariable("SystemDrive") + "\"
    ''' <summary>
    ''' Starts without a trailing backslash. CargarSetUpPuestoXml may replace it with the XML route
    ''' and then always ends it in a backslash, and several methods concatenate file names onto it
    ''' directly, so they rely on that call having run.
    ''' </summary>
    Public carpetaDatosLanteVia As String = Path.Combine(unidadSistema, "Lanletec\LanteVia")
    ''' <summary>
    ''' PrimeraEjecucion appends BBDD\ and the empty-database file name to this folder to find the
    ''' file it copies.
    ''' </summary>
    Public carpetaBase As String = Path.Combine(carpetaDatosLanteVia, "Base") 'carpeta donde se guarda la base de datos vacia cuando se reinician los datos de la aplicación
    ''' <summary>
    ''' Copies the data folder's value at module start, so it keeps pointing at the system-drive
    ''' folder even after the XML redirects carpetaDatosLanteVia; the setup XML is read and written
    ''' here.
    ''' </summary>
    Public carpetaLocal As String = carpetaDatosLanteVia    'carpeta donde se almacena el archivo SetupLanteVia.xml para que se pueda leer siempre de forma local
    Public carpetaLanletec As String = Path.Combine(unidadSistema, "Lanletec")

    '--> DATOS DEL PUESTO DONDE SE TRABAJA
    Public puestoId As Integer = 0
    ''' <summary>
    ''' Prefixes every line that SalvarError writes and is the host name ObtenerIP resolves; it
    ''' stays empty until something assigns it, so errors logged before that have no workstation
    ''' name.
    ''' </summary>
    Public puestoNombre As String = ""
    Public puestoImpresoraRecetas As String = ""
    Public puestoXrecetasNombre As Integer = 0
    Public puestoYrecetasNombre As Integer = 0
    Public puestoXrecetas As Integer = 0
    Public puestoYrecetas As Integer = 0
    Public puestoPreferidosUDP As String = ""
    Public puestoMensajeria As Boolean = True
    Public puestoIp As String = ""  'La ip privada y local del ordenador dentro de la RED_LAN
    ''' <summary>
    ''' Set by GestionaSesion when this station's id matches the station marked as Servidor.
    ''' </summary>
    Public puestoSoyElServidor As Boolean = False   'Es el ordenador donde estan las bases de datos compartidas
    '----------
    Public usuarioDefecto As Integer = 1
    ''' <summary>
    ''' Value type, so copying ppAgenda into a local makes an independent copy; changes to that copy
    ''' do not reach the shared instance.
    ''' </summary>
    Public Structure ExtPorta
        Public cp As Integer
        Public Paciente As String
        Public MotivoC As String
        Public Accion As String
        Public Notas As String
        Public Telefono As String
        Public Movil As String
        Public EstadoFinal As String
        Public ColorLed As Integer
        Public TipoConsulta As String
        Public Id_documento As Integer
        Public NotaCorta As String
        Public EstadoModoCitacion As Integer 'Si la cita está en modo Confirmación se le marca un numero del 1 al 4. Por defecto es 0
        Public AseguradoraId As Integer 'Se añade la posibilidad de cambiar aseguradora al citar. Aqui se guarda la posible nueva aseguradora
        Public MedicoPreferidoId As Integer
        Public PrimeraVez As Integer
    End Structure
    Public ppAgenda As ExtPorta

    ''' <summary>
    ''' Read from &lt;basedatos&gt; and used as the file name in the connection string, as the copy
    ''' target on first run and when the setup XML is written back.
    ''' </summary>
    Public nombreBBDD As String = ""    'Contiene el nombre del archivo de la base datos principal

    ''' <summary>
    ''' Stays Nothing until Main has a working connection. InicializarVariablesGlobales, Proteccion
    ''' and CargaTratamientos dereference it, so none of them may run earlier.
    ''' </summary>
    Public pConfiguracion As ClaseSetup = Nothing
    ''' <summary>
    ''' Built from a short date string, so its time part is midnight. Main resets it at startup, and
    ''' ComprobarLicenciaUso compares it with today to warn when the date has changed while the
    ''' program was open.
    ''' </summary>
    Public Property FechaHoy As Date = Now.ToShortDateString

    Public Property RegistradoOK As Boolean = False
    Public Property DemoDiasRestantes As Integer = 0
    ''' <summary>
    ''' Starts True, so if Proteccion never clears it, ComprobarLicenciaUso refuses the licence
    ''' whenever the program is not in rental mode. The Alquiler values are not set in this module.
    ''' </summary>
    Public Property DemoFinalizada As Boolean = True
    Public Property AlquilerEnModo As Boolean
    Public Property AlquilerFin As String = ""
    Public Property AlquilerUltimaEjecucion As String = ""
    Public Property AlquilerFechaEjecucionHoy As String = ""
    Public Property AlquilerDiasRestantes As Integer = 0
    Public Property AlquilerAlCorriente As Boolean = False


    ''' <summary>
    ''' Recomputed by InicializarVariablesGlobales and cleared in Main if the companion
    ''' initialisation does not answer OK.
    ''' </summary>
    Public creaGestionPresente As Boolean = False    'Al iniciar el programa comprueba en el vertical INICIO si el programa CreaGestion está instalado

    ''' <summary>
    ''' All are Nothing until their loaders run; CrearDiccionarios rebuilds the three user
    ''' dictionaries from the USUARIOS rows.
    ''' </summary>
    Public dicUsuariosAgenda As Dictionary(Of Integer, String)
    Public dicUsuariosEjecucion As Dictionary(Of Integer, String)
    Public dicAseguradoras As Dictionary(Of Integer, String)
    Public dicUsuariosMedicos As Dictionary(Of Integer, String)
    ''' <summary>
    ''' Keyed by the CLAVE text of each enabled treatment row, with VALOR1 as the value.
    ''' </summary>
    Public dicTratamientos As Dictionary(Of String, String)
    Public dicTiposDocumentos As Dictionary(Of Integer, String)
    ''' <summary>
    ''' Subset of the agenda users who also have at least one row in PLANTILLAS.
    ''' </summary>
    Public dicTitularesAgenda As Dictionary(Of Integer, String)
    Public dicParametros As Dictionary(Of Integer, String)

    Public Property DicTiposPruebas As Dictionary(Of Integer, String)

    ''' <summary>
    ''' InicializarVariablesGlobales only moves these flags away from their defaults when a key
    ''' holds a specific value, so calling it again never puts a flag back to its default.
    ''' </summary>
    Public crearColumnaNotas As Boolean = False
    Public crearColumnaNotasCortas As Boolean = False
    Public unPacienteConsulta As Boolean = True
    Public historiaClinicaUnica As Boolean = False
    Public mostrarInfoEconomica As Boolean = False
    Public dniObligatorio As Boolean = False
    Public recetaSinMembrete As Boolean = True    'si se pone a False se imprimen botones de tratamientos, nombre facultativo, colegiado y especialidad

    ''' <summary>
    ''' CargaUsuarios loads only users whose Id is at most this value, so a user with Id 16 never
    ''' reaches any dictionary.
    ''' </summary>
    Public ReadOnly Property LimiteUsuarios As Integer = 15
    Public ReadOnly Property LimiteOrdenadores As Integer = 15

    'Usuario en el Programa
    Public Property UsuarioApp As New ClassEntidadUsuario

    '--> Datos para el envío de mensajería
    Public mensajeriaAbierta As Boolean = False
    ''' <summary>
    ''' LeerConfiSms replaces this with a new object on every call, even when reading the file then
    ''' fails.
    ''' </summary>
    Public Property MensatekDatos As ClassMensatek = Nothing

    '--> Modulo notas
    Public Property ModuloNotas As Boolean = False

    '--------> TABLA 1
    Public ReadOnly camposConfiHorizontal As String = String.Concat(
        "Estacion,NombrePC,NombrePCpreferidoUDP,ImpresoraRecetas,XrecetasNombre,YrecetasNombre,Xrecetas,Yrecetas,",
        "UsarMensajeria,Servidor,SesionIniciada"
    )

    '--> ENFERMERIA
    Public enfermeria_extra_1 As String = ""
    ''' <summary>
    ''' Each extra field gets the vertical key's text, or "Sin asignar" when the key is empty or
    ''' missing.
    ''' </summary>
    Public enfermeria_extra_2 As String = ""
    Public enfermeria_extra_3 As String = ""
    Public enfermeria_extra_4 As String = ""
    Public enfermeria_extra_5 As String = ""
    Public enfermeria_extra_6 As String = ""
    ''' <summary>
    ''' Turned on in Main only when the MODULO_ENFERMERIA_2025 vertical value is exactly "1".
    ''' </summary>
    Public nuevoModuloEnfermeria As Boolean = False

    'Para los mensaje de error
    Private claseBD As ClassBD = Nothing
    ''' <summary>
    ''' Scratch fields shared by the loaders. Each method rebuilds the command and parameter list
    ''' before using them, so no value carries from one call to the next.
    ''' </summary>
    Private comandoSql As String = ""
    Private listaParametros As Dictionary(Of String, Object) = Nothing
    Private respVertical As String = ""
    Private respEscalar As Object = Nothing
    ''' <summary>
    ''' Raised before each startup step, so the number in Main's error box shows how far startup
    ''' got. For example, an exception inside pConfiguracion.CargarVertical shows ERROR: 6.
    ''' </summary>
    Private controlError As Integer = 0
    ''' <summary>
    ''' Shown at the start of Main, shown again by PrimeraEjecucion and Proteccion after their
    ''' dialogs, and closed just before the password form.
    ''' </summary>
    Private Fcarga As FormCarga
    ''' <summary>
    ''' File name of the empty database that PrimeraEjecucion copies over the working database.
    ''' </summary>
    Private ReadOnly nombreBaseDatosVacia As String = "LanteViaInicial.accdb"
    ''' <summary>
    ''' Becomes True only after GestionaSesion, so a SalirApp before that point ends the process
    ''' without touching CONFI_HORIZONTAL.
    ''' </summary>
    Private sesionIniciada As Boolean = False   'Comprueba si la sesión está iniciada para desvincular este ordenador al cerrar la aplicación, sin haberla usado.

    ''' <summary>
    ''' Every step is synchronous on the UI thread. A step that cannot be skipped either calls End
    ''' directly or calls SalirApp, which also ends the process, so the code after a failed check
    ''' never runs.
    ''' </summary>
    Sub Main()
        Dim appNuevaInstancia As Boolean

        Try
            ' The mutex is requested as initially owned; appNuevaInstancia comes back False when
            ' another process already holds the name, and then only the warning is shown.
            Using appUnica As New Mutex(True, nombreApp, appNuevaInstancia)
                If appNuevaInstancia Then
                    ' Must come before any window is created, because
                    ' SetCompatibleTextRenderingDefault throws once the first window exists.
                    Application.EnableVisualStyles()
                    Application.SetCompatibleTextRenderingDefault(False)

                    'Para el manejo de los errores
                    controlError = controlError + 1

                    '--> Se abre el formulario de Carga
                    Fcarga = New FormCarga
                    Fcarga.Show()
                    ' Lets the loading form paint before the long synchronous work that follows on
                    ' the same thread.
                    Application.DoEvents()

                    controlError = controlError + 1

                    'Inicializamos dataset de dataset comunes.
                    DScomun = New DataSet

                    'Creamos la clase ClassBD
                    claseBD = New ClassBD

                    '--> Comprobar la base de datos
                    controlError = controlError + 1
                    ' This has to run first because it builds ccLanteVia, which every later query
                    ' uses. End stops the process at once, so nothing after it runs.
                    If Not CargarSetUpPuestoXml() Then End

                    '---> Probamos la conexión con la base de datos
                    controlError = controlError + 1
                    ' ProbarConexion answers with text. OK continues, FALTA MOTOR shows the
                    ' missing-engine form first, and any other answer ends the program without a
                    ' message.
                    Dim RespuestaProbarConexion As String = ""
                    RespuestaProbarConexion = claseBD.ProbarConexion(ccLanteVia)
                    If RespuestaProbarConexion <> "OK" Then
                        If RespuestaProbarConexion = "FALTA MOTOR" Then
                            FormFaltaMotor.ShowDialog()
                        End If
                        End
                    End If

                    '---> Creamos la varible pConfiguracion global de la clas ClaseSetup
                    controlError = controlError + 1
                    ' Created only after the connection works, because its loaders read the
                    ' database through ccLanteVia.
                    pConfiguracion = New ClaseSetup

                    '----> Cargamos la configuración Vertical
                    controlError = controlError + 1
                    pConfiguracion.CargarVertical()

                    '-----------> COMPROBAR SI SE EJECUTA ESTE PROGRAMA POR VEZ PRIMERA
                    controlError = controlError + 1
                    ' On first run the empty database is copied in and the initial data is
                    ' collected before the global flags are read from it.
                    If pConfiguracion.ComprobarPrimeraEjecucion() Then
                        PrimeraEjecucion()
                    End If

                    '---------------------> CARGAR LAS VARIABLES GLOBALES
                    controlError = controlError + 1
                    ' Must follow the vertical load (and the first-run reload), since every flag
                    ' it sets comes from pConfiguracion.Vertical.
                    InicializarVariablesGlobales()

                    '---------------------> PARA ASEGURAR LA FECHA CORRECTA DEL SISTEMA
                    controlError = controlError + 1
                    ' Today's date is passed as the default. A stored last-run date later than
                    ' today means the clock went backwards; for example, a stored date of the 10th
                    ' with today being the 9th ends the program.
                    Dim fechaUltimaEjecucion As Date = Nothing
                    FechaHoy = Now.ToShortDateString
                    fechaUltimaEjecucion = pConfiguracion.VerticalClave("FECHA ULTIMA EJECUCION", CStr(FechaHoy), False)
                    If fechaUltimaEjecucion > FechaHoy Then
                        MessageBox.Show("Compruebe si la fecha de su ordenador es correcta." & vbNewLine &
                                    "El programa finalizará.", "Iniciando programa...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End
                    End If

                    '---> COMPROBAR LICENCIA DE USO
                    controlError = controlError + 1
                    ' The return value is not used. Startup goes on even with the demo expired,
                    ' and ComprobarLicenciaUso later reads DemoFinalizada and RegistradoOK.
                    Proteccion()

                    '-----------> Cargamos la configuración Horizontal
                    controlError = controlError + 1
                    pConfiguracion.CargarHorizontal()

                    '---> Registrar el equipo en la tabla CONFI_Horizontal
                    controlError = controlError + 1
                    ' A workstation that CargarPuesto cannot find is registered; the program ends
                    ' only when both calls fail.
                    If Not pConfiguracion.CargarPuesto() Then
                        If Not pConfiguracion.RegistrarEquipo() Then
                            MsgBox("No se ha podido añadir este ordenador a la configuración horizontal. El programa finalizará.", MsgBoxStyle.Critical)
                            End
                        End If
                    End If
                    controlError = controlError + 1

                    'Gestionamos el inicio de sesión de este ordenador
                    GestionaSesion()
                    ' Set after GestionaSesion so that every SalirApp from here on clears this
                    ' station's session flag.
                    sesionIniciada = True

                    '--------------------> CARGA LOS USUARIOS
                    controlError = controlError + 1
                    ' Fills the USUARIOS table in DScomun, which every later user check and
                    ' dictionary reads.
                    If Not CargaUsuarios() Then
                        SalirApp()
                    End If

                    '---> Por si no existe ningún usuario en la BBDD
                    controlError = controlError + 1
                    ' With no users loaded, an administrator must be created through FormAdmin.
                    ' The users are then reloaded and checked again, and the program ends if the
                    ' table is still empty.
                    If DScomun.Tables("USUARIOS").Rows.Count = 0 Then
                        MessageBox.Show("No se han encontrado usuarios del programa." & vbNewLine &
                                        "En la siguiente ventana deberá crear el usuario principal o administrador.", "Comprobaciones inicio programa", MessageBoxButtons.OK, MessageBoxIcon.Information)

                        Dim formAdm As New FormAdmin
                        formAdm.ShowDialog()

                        controlError = controlError + 1
                        ' seGrabo False means the form closed without saving; SalirApp ends the
                        ' process, so the Dispose below only runs on success.
                        If Not formAdm.seGrabo Then
                            MessageBox.Show("No creó el usuario administrador. El programa finalizará.", "Comprobaciones inicio programa", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            SalirApp()
                        End If
                        formAdm.Dispose()

                        'Cargamos los usuarios
                        If Not CargaUsuarios() Then
                            ' Repeats the load so the newly created administrator is in DScomun
                            ' before the dictionaries are built.
                            SalirApp()
                        End If

                        controlError = controlError + 1
                        If DScomun.Tables("USUARIOS").Rows.Count = 0 Then
                            SalirApp()
                        End If
                    End If

                    '--> Creamos los diccionarios
                    controlError = controlError + 1
                    ' Needs USUARIOS loaded; dicUsuariosEjecucion built here decides the emergency
                    ' branch that follows.
                    CrearDiccionarios()

                    '--> Comprobamos si existen usuarios activos
                    '--> No hay ningún usuario activo podría explicar por qué no puede entrar a la aplicación
                    controlError = controlError + 1
                    ' No active user may run the program. The typed text is upper-cased before the
                    ' comparison, and on a match user Id 1 is made an active administrator. Either
                    ' way the program ends, so the user must start it again.
                    If dicUsuariosEjecucion.Count = 0 Then
                        MsgBox("No hay usuario alguno habilitado para entrar a la aplicación.", MsgBoxStyle.Critical)
                        ' The comandoSql and listaParametros declared inside this block hide the
                        ' module fields of the same name for the rest of the block.
                        If UCase(InputBox("¿Contraseña de emergencia?", "Activar administrador")) = "<EMERGENCY_PASSWORD>" Then
                            Dim Claseupdate As New ClassBD
                            Dim comandoSql As String = ""
                            Dim listaParametros As Dictionary(Of String, Object) = Nothing
                            comandoSql = "UPDATE Usuarios SET EjecutarPrograma=@pEjecutarPrograma, EsAdministrador=@pEsAdministrador, Activo=@pActivo WHERE Id=@pId"
                            listaParametros = New Dictionary(Of String, Object)
                            listaParametros.Add("@pEjecutarPrograma", True)
                            listaParametros.Add("@pEsAdministrador", True)
                            listaParametros.Add("@pActivo", True)
                            listaParametros.Add("@pId", 1)

                            ' EjecutarComando returns the number of rows changed, so 0 means no
                            ' user with Id 1 exists.
                            If Claseupdate.EjecutarComando(ccLanteVia, comandoSql, listaParametros, False) > 0 Then
                                MsgBox("Usuario administrador (ID=1) activado. El programa finalizará. A continuación vuelva a ejecutarlo.")
                            Else
                                MsgBox("No se ha podido activar al usuario administrador. La aplicación finalizará.")
                            End If
                            controlError = controlError + 1
                            SalirApp()
                        Else
                            MsgBox("No ha introducido la clave de emergencia para activar al administrador. La aplicación finalizará.", MsgBoxStyle.Critical)
                            SalirApp()
                        End If
                    End If

                    '------------------------------> CARGAR LAS PLANTILLAS DE AGENDA
                    controlError = controlError + 1
                    ' Must run before CreaDiccionarioAgendaPlantilla, which looks users up in the
                    ' PLANTILLAS table this fills.
                    If Not CargarPlantillas() Then
                        SalirApp()
                    End If
                    '-> Creamos el diccionario de las plantillas de la agenda
                    controlError = controlError + 1
                    CreaDiccionarioAgendaPlantilla()

                    '--> Cargamos la tabla de los estados de la cita cuando estemos en modo confirmación de citas
                    controlError = controlError + 1
                    ' The confirmation-mode legend table is required; without it the program ends.
                    If Not pConfiguracion.CargarLeyedasModoCitacion() Then
                        MessageBox.Show("No se ha podido cargar la tabla con la leyendas del estado de la cita en modo confirmación de citas.", "Iniciando aplicación", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        SalirApp()
                    End If

                    '-------------------------->>>>> CARGAMOS LOS FESTIVOS
                    controlError = controlError + 1
                    ' Loads the holidays from 1 January of the current year on; failure ends the
                    ' program.
                    If Not ObtenerFestivos() Then
                        MessageBox.Show("No se ha podido obtener los festivos del año en curso.", "Iniciando aplicación", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        SalirApp()
                    End If

                    '-------------------------->>> DICCIONARIO DE ASEGURADORAS
                    controlError = controlError + 1
                    ' The aseguradoras, document types, consent parameters, specialties,
                    ' laboratories and test types must all load; the first one that fails ends the
                    ' program.
                    If Not CargarAseguradoras() Then
                        MessageBox.Show("No se ha podido cargar el fichero con las aseguradoras.", "Iniciando aplicación", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        SalirApp()
                    End If

                    controlError = controlError + 1
                    If Not CargarTiposDocumento() Then
                        MessageBox.Show("No se ha podido cargar el fichero con los tipos de documentos para la gestión documental.", "Iniciando aplicación", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        SalirApp()
                    End If

                    '--> Cargamos los parámetros de los consentimientos
                    controlError = controlError + 1
                    If Not CargarParametrosConsentimientos() Then
                        MessageBox.Show("No se ha podido cargar el fichero con los parámetros para los consentimientos en PDF.", "Iniciando aplicación", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        SalirApp()
                    End If

                    '--> Cargamos las especialidades
                    controlError = controlError + 1
                    If Not CargarEspecialidades() Then
                        MessageBox.Show("No se ha podido cargar el fichero con las especialidades.", "Iniciando aplicación", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        SalirApp()
                    End If

                    '--> Cargamos los laboratorios
                    controlError = controlError + 1
                    If Not CargarLaboratorios() Then
                        MessageBox.Show("No se ha podido cargar el fichero con las laboratorios.", "Iniciando aplicación", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        SalirApp()
                    End If

                    '--> Cargamos los tipos de Pruebas
                    controlError = controlError + 1
                    If Not CargarTiposPruebas() Then
                        MessageBox.Show("No se ha podido cargar el fichero con los tipos de pruebas.", "Iniciando aplicación", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        SalirApp()
                    End If

                    '--> Obtenemos el valor del setup Vertical para conocer si se usa o no el assitente de enfermeria
                    controlError = controlError + 1
                    ' VerticalExiste gives the stored value, or an empty string when the key is
                    ' absent; only the exact value "1" turns the nurse module on.
                    respVertical = pConfiguracion.VerticalExiste(ccLanteVia, "MODULO_ENFERMERIA_2025", String.Empty, String.Empty, String.Empty)
                    If Not String.IsNullOrEmpty(respVertical) Then
                        'Existe y el valor es "1"
                        If respVertical = "1" Then
                            ' Once the module is on, its motives table becomes required, and a
                            ' failed load ends the program.
                            nuevoModuloEnfermeria = True
                            '--> Cargamos los motivos de enfermería
                            If Not CargarEnfermeriaMotivos() Then
                                MessageBox.Show("No se ha podido cargar el fichero con los motivos de enfermería.", "Iniciando aplicación", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                SalirApp()
                            End If
                            controlError = controlError + 1
                        End If
                    End If

                    '----------------------> Inicializar las variables globales esenciales de CreaGestionPRO.
                    'Si no existe el programa estas varibles tendrán todos sus valores vacios
                    If creaGestionPresente Then
                        ' Only tried when the vertical flag says the companion program is present.
                        ' Any answer other than OK is shown and clears the flag, so the rest of
                        ' the program treats it as absent.
                        Dim respGestionPro As String = GesFacProMini.ModuleMain.InicializarGesFacProMini()
                        If respGestionPro <> "OK" Then
                            MsgBox(respGestionPro)
                            creaGestionPresente = False
                        End If
                    End If

                    '-->
                    controlError = controlError + 1
                    ' The result is ignored; a missing or malformed SMS setup only shows a message
                    ' and startup continues.
                    LeerConfiSms()

                    '--> Comprobar si existe la tabla de NOTAS (Modulo de NOTAS)
                    If (New ClassBD).ComprobarExistenciaTabla("Notas", "Id") Then
                        '--> Puedo activar el botón
                        ModuloNotas = True
                    End If

                    '--> Se pasa el foco al formulario principal y se cierra el formulario de la carga del programa.
                    Fcarga.Close()
                    ' Closed before the modal password form so the loading window is not left on
                    ' top of it.
                    Fcarga.Dispose()

                    '----------> Para que se inicie el Formulario Principal pasamos por el Formulario que carga los consetimientos de uso.
                    Dim formClave As New FormClave
                    ' Application.Run blocks until the main form closes; a failed password goes
                    ' through SalirApp so the session flag is cleared.
                    formClave.ShowDialog()

                    If formClave.ClaveOK Then
                        formClave.Dispose()
                        Application.Run(FormMain)
                    Else
                        formClave.Dispose()
                        SalirApp()
                    End If

                Else
                    ' A second copy only warns; it does not touch the database or the session
                    ' flags.
                    MessageBox.Show(String.Format("{0} ya se está ejecutando en su ordenador.", nombreApp), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End Using

        Catch ex As Exception
            ' Any unhandled exception shows the step counter and exits through SalirApp, which
            ' updates the database only if the session was already marked.
            MsgBox(ex.Message & vbNewLine & "ERROR: " & controlError.ToString, MsgBoxStyle.Critical)
            SalirApp()
        End Try
    End Sub
    ''' <summary>
    ''' Reads each vertical key and sets the matching global; crearColumnaNotas, UsoHC and the
    ''' others are read independently, so key order does not matter.
    ''' </summary>
    Public Sub InicializarVariablesGlobales()
        'Para la carga de Tratamientos:
        Call CargaTratamientos()

        '--> Es posible que existe el programa CreaGestionPRO
        creaGestionPresente = False
        ' The string is turned into a Boolean by the If, so "True" or "1" turn it on, and "False"
        ' or "0" leave it off. Any other text throws InvalidCastException, which reaches Main's
        ' catch.
        respVertical = pConfiguracion.Vertical("CREAGESTION", False)
        If Not String.IsNullOrEmpty(respVertical) Then
            If respVertical Then
                creaGestionPresente = True
            End If
        End If
        '------------------------------------------
        '03/07/2023
        UsoHC = False
        respVertical = pConfiguracion.Vertical("USO DE HC", False)
        If Not String.IsNullOrEmpty(respVertical) Then
            If respVertical Then
                UsoHC = True
            End If
        End If
        '-------->
        respVertical = pConfiguracion.Vertical("CREAR COLUMNA NOTAS", False)
        If Not String.IsNullOrEmpty(respVertical) Then
            If respVertical = "1" Then
                crearColumnaNotas = True
            End If
        End If
        '------------------------------------------
        respVertical = pConfiguracion.Vertical("CREAR COLUMNA NOTASCORTAS", False)
        If Not String.IsNullOrEmpty(respVertical) Then
            If respVertical = "1" Then
                crearColumnaNotasCortas = True
            End If
        End If
        '-------->
        respVertical = pConfiguracion.Vertical("UN UNICO PACIENTE EN CONSULTA", False)
        If Not String.IsNullOrEmpty(respVertical) Then
            If respVertical = "0" Then
                unPacienteConsulta = False
            End If
        End If
        '------>
        respVertical = pConfiguracion.Vertical("HISTORIA CLINICA UNICA", False)
        If Not String.IsNullOrEmpty(respVertical) Then
            If respVertical = "1" Then
                historiaClinicaUnica = True
            End If
        End If
        '-------->
        respVertical = pConfiguracion.Vertical("RECETA SIN MEMBRETE", False)
        If Not String.IsNullOrEmpty(respVertical) Then
            If respVertical = "0" Then
                recetaSinMembrete = False
            End If
        End If

        '------>
        respVertical = pConfiguracion.Vertical("INFO ECONOMICA", False)
        If Not String.IsNullOrEmpty(respVertical) Then
            If respVertical = "1" Then
                mostrarInfoEconomica = True
            End If
        End If
        '-------->
        respVertical = pConfiguracion.Vertical("DNI OBLIGATORIO", False)
        If Not String.IsNullOrEmpty(respVertical) Then
            If respVertical = "1" Then
                dniObligatorio = True
            End If
        End If

        '--> Para los datos extras de enfermeria.
        respVertical = pConfiguracion.Vertical("EXTRA_ENFERMERIA_1", False)
        ' An empty or missing key gives the label "Sin asignar", so the nurse forms always have
        ' text to show.
        If String.IsNullOrEmpty(respVertical) Then
            enfermeria_extra_1 = "Sin asignar"
        Else
            enfermeria_extra_1 = respVertical
        End If

        respVertical = pConfiguracion.Vertical("EXTRA_ENFERMERIA_2", False)
        If String.IsNullOrEmpty(respVertical) Then
            enfermeria_extra_2 = "Sin asignar"
        Else
            enfermeria_extra_2 = respVertical
        End If

        respVertical = pConfiguracion.Vertical("EXTRA_ENFERMERIA_3", False)
        If String.IsNullOrEmpty(respVertical) Then
            enfermeria_extra_3 = "Sin asignar"
        Else
            enfermeria_extra_3 = respVertical
        End If

        respVertical = pConfiguracion.Vertical("EXTRA_ENFERMERIA_4", False)
        If String.IsNullOrEmpty(respVertical) Then
            enfermeria_extra_4 = "Sin asignar"
        Else
            enfermeria_extra_4 = respVertical
        End If

        respVertical = pConfiguracion.Vertical("EXTRA_ENFERMERIA_5", False)
        If String.IsNullOrEmpty(respVertical) Then
            enfermeria_extra_5 = "Sin asignar"
        Else
            enfermeria_extra_5 = respVertical
        End If

        respVertical = pConfiguracion.Vertical("EXTRA_ENFERMERIA_6", False)
        If String.IsNullOrEmpty(respVertical) Then
            enfermeria_extra_6 = "Sin asignar"
        Else
            enfermeria_extra_6 = respVertical
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds all three dictionaries from scratch on every call, so removed or disabled users
    ''' drop out.
    ''' </summary>
    Public Sub CrearDiccionarios()
        '---> Creamos una diccionario que contenga el ID del usuario de la tabla USUARIOS junto con el nombre corto de usuario asginado.
        dicUsuariosAgenda = New Dictionary(Of Integer, String)
        dicUsuariosEjecucion = New Dictionary(Of Integer, String)
        dicUsuariosMedicos = New Dictionary(Of Integer, String)

        ' A user goes into each dictionary only when that flag and Activo are both True. For
        ' example, TieneAgenda True with Activo False puts the user in none.
        For Each dRow As DataRow In DScomun.Tables("USUARIOS").Rows
            ' And evaluates both CBool calls, so a null in either column throws even when the
            ' other is False.
            If CBool(dRow("TieneAgenda")) And CBool(dRow("Activo")) Then
                dicUsuariosAgenda.Add(CInt(dRow("Id")), CStr(dRow("NombreCorto")))
            End If

            If CBool(dRow("EjecutarPrograma")) And CBool(dRow("Activo")) Then
                dicUsuariosEjecucion.Add(CInt(dRow("Id")), CStr(dRow("NombreCorto")))
            End If

            If CBool(dRow("EsMedico")) And CBool(dRow("Activo")) Then
                dicUsuariosMedicos.Add(CInt(dRow("Id")), CStr(dRow("NombreCorto")))
            End If

        Next
    End Sub
    ''' <summary>
    ''' Same agenda filter as CrearDiccionarios, plus the user must own at least one agenda
    ''' template.
    ''' </summary>
    Public Sub CreaDiccionarioAgendaPlantilla()
        dicTitularesAgenda = New Dictionary(Of Integer, String)

        For Each dRow As DataRow In DScomun.Tables("USUARIOS").Rows
            If CBool(dRow("TieneAgenda")) And CBool(dRow("Activo")) Then
                ' Needs PLANTILLAS in DScomun, so CargarPlantillas has to run first.
                If ComprobarPlantillasUsuario(CInt(dRow("Id"))) Then
                    dicTitularesAgenda.Add(CInt(dRow("Id")), CStr(dRow("NombreCorto")))
                End If
            End If
        Next
    End Sub
    Public Function ComprobarPlantillasUsuario(usuarioId As Integer) As Boolean
        ' The filter is built from an integer, so no quoting is needed. For user 3 it reads
        ' Operario=3.
        Dim dataRows() As DataRow = DScomun.Tables("PLANTILLAS").Select(String.Format("Operario={0}", usuarioId.ToString))

        If dataRows IsNot Nothing Then
            If dataRows.Count > 0 Then
                Return True       'Tiene plantillas de la agenda del día
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Runs only when ClaseSetup reports a first execution. It copies the empty database, asks for
    ''' the clinic data and stores the demo start stamp, and it ends the program if that data is not
    ''' given.
    ''' </summary>
    Private Sub PrimeraEjecucion()
        Try
            ' Relies on the trailing backslashes added by CargarSetUpPuestoXml. For example,
            ' carpetaBase C:\X\Base\ gives C:\X\Base\BBDD\ followed by the empty-database file
            ' name. The existing database is overwritten; a failed copy only shows a message.
            My.Computer.FileSystem.CopyFile(carpetaBase & "BBDD\" & nombreBaseDatosVacia, carpetaDatosLanteVia & nombreBBDD, True)
        Catch ex As Exception
            MsgBox("Se ha producido un error al inicializar la base de datos.", MsgBoxStyle.Information)
        End Try

        '-> Esta es la primera vez que se ejecuta el programa y hay que informar de los datos iniciales.
        FormDatosIniciales.ShowDialog()

        '-->> Para que el Formulario de Carga se quede sobre los demás hay que hacerlo así y quitar la propiedad TopMost del Formulario
        Fcarga.BringToFront()
        ' Brings the loading form back after the modal data form, since it no longer sits on top
        ' of other windows.
        Fcarga.Show()
        Application.DoEvents()        '---> Hay que hacerlo así

        'Hemos tomado los datos iniciales de empresa
        If FormDatosIniciales.SelecionOK Then '---> Sí se han recogido los datos
            ' Stamps the demo start one day before now, as ddMMyyyyHHmmss encrypted by
            ' claseRegistro. Proteccion decrypts it and counts days from it, and treats zero or
            ' fewer days as expired, so the day back keeps the count off zero on the first day.
            Dim SetupXml As New claseRegistro
            Dim FechaDiaAnterior As Date
            Dim cadAcodificar As String = ""
            FechaDiaAnterior = DateAdd(DateInterval.Day, -1, Now)
            cadAcodificar = Format(FechaDiaAnterior, "ddMMyyyyHHmmss")
            Dim falsaInstalacion As String = SetupXml.Encriptar(cadAcodificar)
            '---------------------> Guardar todos los datos introducidos por el usuario
            pConfiguracion("CLAVE PRIMARIA", "_OCULTO", "TEXT") = falsaInstalacion
            pConfiguracion.CargarVertical()
        Else
            MsgBox("No se puede continuar si no se facilitan los datos de la consulta o titular.", MsgBoxStyle.Critical)
            End
        End If
    End Sub

    Public Function CargaUsuarios() As Boolean
        ' Leaves out placeholder rows named LIBRE and any Id above LimiteUsuarios.
        ' EjecutarConsulta returns Nothing on failure, which becomes False.
        comandoSql = "SELECT * FROM Usuarios WHERE ((Nombre<>@p1) AND (Id<=@p2))"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@p1", "LIBRE")
        listaParametros.Add("@p2", LimiteUsuarios)

        If claseBD.EjecutarConsulta(DScomun, comandoSql, "USUARIOS", listaParametros, False, True) Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Runs three steps in order and stops at the first failure. The hour-template table is
    ''' generated only after both template tables are in DScomun.
    ''' </summary>
    Public Function CargarPlantillas() As Boolean
        Dim ok As Boolean = False

        ok = ObtenerPlantillas()
        If Not ok Then Return False

        ok = ObtenerPlantillaHoras()
        If Not ok Then Return False

        '--> Generamos la tabla de plantillas de horas
        Dim ClaseAg As New ClassAgenda2017
        ok = ClaseAg.GeneraTablaPlantillasHoras()

        Return ok
    End Function
    ''' <summary>
    ''' Uses its own ClassBD instance, which hides the module's claseBD inside this method.
    ''' </summary>
    Private Function ObtenerPlantillas() As Boolean
        Dim sql As String = ""
        Dim claseBD As New ClassBD
        sql = "SELECT * FROM Agenda_Plantillas"
        If claseBD.EjecutarConsulta(DScomun, sql, "PLANTILLAS", Nothing, False, False) Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function
    Private Function ObtenerPlantillaHoras() As Boolean
        Dim sql As String = ""
        Dim claseBD As New ClassBD
        ' Ordered by Id so the template hours come back in insertion order.
        sql = "SELECT * FROM Agenda_Plantilla_Horas ORDER BY Id"
        If claseBD.EjecutarConsulta(DScomun, sql, "PLANTILLA_HORAS", Nothing, False, False) Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Appends to ErroresLanteVia.txt in the data folder, with or without the trailing backslash
    ''' that CargarSetUpPuestoXml adds. If the write fails, a message
    ''' box is shown and nothing is rethrown.
    ''' </summary>
    Public Sub SalvarError(ByVal DescripcionError As String)
        Dim fPlano As StreamWriter = Nothing

        Try

            ' Using takes the value fPlano holds on entry, which is Nothing, so the explicit Close
            ' is what releases the file.
            Using fPlano
                fPlano = New StreamWriter(Path.Combine(carpetaDatosLanteVia, "ErroresLanteVia.txt"), True)

                fPlano.WriteLine(puestoNombre & vbTab & Now.ToString & ": " & DescripcionError & vbNewLine & "----------------------------------------------------")
                fPlano.Close()
            End Using
        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
        End Try
    End Sub
    ''' <summary>
    ''' Writes the caller's text, then the exception message and stack trace, on one entry; a
    ''' failure to write only shows a message box.
    ''' </summary>
    Public Sub SalvarError(ByVal EE As Exception, ByVal TextoExtra As String)
        Try
            Dim fPlano As StreamWriter
            fPlano = New StreamWriter(Path.Combine(carpetaDatosLanteVia, "ErroresLanteVia.txt"), True)
            fPlano.WriteLine(puestoNombre & vbTab & Now.ToString & ": " & TextoExtra & " " & EE.Message & ": " & EE.StackTrace & vbNewLine & " ----------------------------------------------------")
            fPlano.Close()
        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
        End Try
    End Sub
    ''' <summary>
    ''' Fills rutaBD, nombreBBDD, usuarioDefecto, the data folders and ccLanteVia from the local
    ''' setup XML. Returns False after logging and showing a message, and Main then ends the
    ''' program.
    ''' </summary>
    Public Function CargarSetUpPuestoXml() As Boolean
        Dim cargaOk As Boolean = False
        Dim reader As XmlTextReader
        Dim ruta As String = ""
        Dim miBaseDatos As String = ""

        ' With no resolver, external entities or DTDs referenced by the file are not fetched.
        reader = New XmlTextReader(Path.Combine(carpetaLocal, "SetupLanteVia.xml"))
        reader.XmlResolver = Nothing

        Using reader
            Try
                '-> Ruta y Nombre de la Base de datos principal
                reader.Read()
                ' Each Read steps past the previous element's end tag, and ReadStartElement skips
                ' whitespace. The elements must therefore come in the order configuracion, ruta,
                ' basedatos, C_UsuarioPorDefectoPrograma, the same order SalvarSetupPuestoXml
                ' writes.
                reader.ReadStartElement("configuracion")

                reader.ReadStartElement("ruta")
                rutaBD = reader.ReadString

                ruta = rutaBD

                reader.Read()
                reader.ReadStartElement("basedatos")
                nombreBBDD = reader.ReadString
                miBaseDatos = nombreBBDD

                '--> Usuario por defecto
                reader.Read()
                reader.ReadStartElement("C_UsuarioPorDefectoPrograma")
                ' CInt throws on an empty or non-numeric value, which lands in the Catch below.
                usuarioDefecto = CInt(reader.ReadString)

                '--------------------------- Ruta en la que están los archivos de Datos
                If ruta = "LOCAL" Or String.IsNullOrEmpty(ruta) Then
                    ' LOCAL or an empty route keeps the default data folder on the system drive.
                    ruta = carpetaDatosLanteVia
                Else
                    ' Any other route becomes the data folder for the whole program, including the
                    ' error log and the SMS setup file.
                    carpetaDatosLanteVia = ruta

                    ' Base is appended directly, so a route such as D:\Datos\ gives D:\Datos\Base.
                    carpetaBase = ruta & "Base"
                End If

                ' These trailing backslashes are needed because the connection string and several
                ' file paths are built by plain concatenation.
                If Not ruta.EndsWith("\") Then
                    ruta = ruta & "\"
                End If

                If Not carpetaDatosLanteVia.EndsWith("\") Then
                    carpetaDatosLanteVia = carpetaDatosLanteVia & "\"
                End If

                If Not carpetaBase.EndsWith("\") Then
                    carpetaBase = carpetaBase & "\"
                End If

                '------- Base de datos LOCAL o Remota
                ccLanteVia = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & ruta & miBaseDatos
                ccLanteVia = ccLanteVia & ";" & pCredenciales

                cargaOk = True

            Catch ex As Exception

                Dim mensajeError As String = ex.Message

                SalvarError("ModuleLanteVia :: CargarSetUpPuestoXml" & vbNewLine & mensajeError)

                ' A missing file is recognised by the Spanish text of the exception message, so on
                ' a system in another language it falls through to the generic message.
                If InStr(mensajeError, "No se pudo encontrar el archivo") > 0 Then
                    MsgBox("El archivo de configuración (SetupLanteVia.xml) no se ha podido encontrar. " & vbNewLine &
                           "El programa no puede continuar.", MsgBoxStyle.Critical)
                Else
                    MsgBox(ex.Message &
                           vbNewLine & "RUTA BBDD: " & rutaBD &
                           vbNewLine & "NOMBRE BBDD: " & nombreBBDD, MsgBoxStyle.Critical)
                End If
            End Try
        End Using


        Return cargaOk
    End Function
    ''' <summary>
    ''' Writes the same three elements, in the order CargarSetUpPuestoXml reads them, to
    ''' carpetaLocal. The root element is left open and the writer closes it when disposed.
    ''' </summary>
    Public Sub SalvarSetupPuestoXml()
        Dim writerSettings As New XmlWriterSettings
        With writerSettings
            .Indent = True
            .IndentChars = ""
        End With

        ' When empty, LOCAL is stored in carpetaDatosLanteVia itself, not only in the file.
        If String.IsNullOrEmpty(carpetaDatosLanteVia) Then
            carpetaDatosLanteVia = "LOCAL"
        End If
        ' IndentChars is empty, so each element goes on its own line without leading spaces.
        Using writer As XmlWriter = XmlWriter.Create(Path.Combine(carpetaLocal, "SetupLanteVia.xml"), writerSettings)
            writer.WriteStartElement("configuracion")
            writer.WriteElementString("ruta", carpetaDatosLanteVia)
            writer.WriteElementString("basedatos", nombreBBDD)
            writer.WriteElementString("C_UsuarioPorDefectoPrograma", usuarioDefecto.ToString)
            writer.Flush()
        End Using
    End Sub
    ''' <summary>
    ''' Writes the RecetatorUSB setup into a RecetatorUSB subfolder of the data folder, which must
    ''' already exist. Any exception goes to the caller because nothing here catches it.
    ''' </summary>
    Public Sub CrearSetupXmlRecetatorUSB()
        Dim writerSettings As New XmlWriterSettings
        With writerSettings
            .Indent = True
            .IndentChars = ""
        End With

        rutaBD = carpetaDatosLanteVia
        ' Also overwrites the global rutaBD with the data folder as a side effect.
        Using writer As XmlWriter = XmlWriter.Create(carpetaDatosLanteVia & "RecetatorUSB\SetupRecetatorUSB.xml", writerSettings)
            writer.WriteStartElement("configuracion")
            writer.WriteElementString("ruta", rutaBD)
            writer.WriteElementString("basedatos", "Recetario.accdb")
            writer.Flush()
        End Using
    End Sub
    ''' <summary>
    ''' Turns packed digits into day/month/year text. For 8 characters, 25122023 gives 25/12/2023.
    ''' For 9 characters, it takes one day digit, two month digits and four year digits, so
    ''' 512202312 gives 5/12/2023.
    ''' </summary>
    Public Function ConvertirNumeroFecha(ByVal numero As String) As String
        Dim dia As String = ""
        Dim mes As String = ""
        Dim ano As String = ""

        ' CByte throws OverflowException for inputs longer than 255 characters.
        If CByte(numero.Length) = 9 Then
            dia = Mid(numero, 1, 1)
            mes = Mid(numero, 2, 2)
            ano = Mid(numero, 4, 4)
        Else
            dia = Mid(numero, 1, 2)
            mes = Mid(numero, 3, 2)
            ano = Mid(numero, 5, 4)
        End If

        Return dia & "/" & mes & "/" & ano
    End Function
    ''' <summary>
    ''' Reverse of ConvertirNumeroFecha: 25/12/2023 gives 25122023. A 9-character 5/12/2023 reads
    ''' the day from position 1, the month from 3 and the year from 6, giving 5122023.
    ''' </summary>
    Public Function ConvertirFechaNumero(ByVal fecha As String) As String
        Dim dia As String = ""
        Dim mes As String = ""
        Dim ano As String = ""

        If CByte(fecha.Length) = 9 Then
            dia = Mid(fecha, 1, 1)
            mes = Mid(fecha, 3, 2)
            ano = Mid(fecha, 6, 4)
        Else
            dia = Mid(fecha, 1, 2)
            mes = Mid(fecha, 4, 2)
            ano = Mid(fecha, 7, 4)
        End If

        Return dia & mes & ano
    End Function
    Public Function ObtenerFestivos() As Boolean
        Dim ok As Boolean = False
        ' Day and month are both 01, so CDate gives 1 January whatever the date order of the
        ' culture.
        Dim fechaConsulta As String = String.Format("01/01/{0}", Year(Now).ToString)

        comandoSql = "SELECT * FROM Agenda_Festivos WHERE Fecha>=@Fecha"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@Fecha", CDate(fechaConsulta))

        If claseBD.EjecutarConsulta(DScomun, comandoSql, "FESTIVOS", listaParametros, False, False) Is Nothing Then
            ok = False
        Else
            ok = True
        End If

        Return ok
    End Function
    ''' <summary>
    ''' Fills dicAseguradoras keyed by AseguradoraId. It reads the rows from DScomun rather than
    ''' from the returned table, so it depends on ObtenerTabla also placing the table there under
    ''' the same name.
    ''' </summary>
    Public Function CargarAseguradoras() As Boolean
        Dim Ok As Boolean = False
        Dim tablaAseguradoras As DataTable

        dicAseguradoras = New Dictionary(Of Integer, String)
        tablaAseguradoras = New DataTable

        tablaAseguradoras = claseBD.ObtenerTabla(ccLanteVia, "Aseguradoras", True, True)

        If tablaAseguradoras IsNot Nothing Then
            ' A duplicate AseguradoraId throws from Add, which ends startup through Main's catch.
            For Each dRow As DataRow In DScomun.Tables("Aseguradoras").Rows
                dicAseguradoras.Add(CInt(dRow("AseguradoraId")), CStr(dRow("Aseguradora")))
            Next
            Ok = True
        End If

        Return Ok
    End Function
    ''' <summary>
    ''' Same pattern as CargarAseguradoras: the returned table only signals success, and the
    ''' dictionary is built from the DScomun copy keyed by ID.
    ''' </summary>
    Public Function CargarParametrosConsentimientos() As Boolean
        Dim Ok As Boolean = False
        Dim tablaParametros As DataTable

        dicParametros = New Dictionary(Of Integer, String)
        tablaParametros = New DataTable

        tablaParametros = claseBD.ObtenerTabla(ccLanteVia, "CONSENTIMIENTO_TXT_PARAMETROS", True, True)

        If tablaParametros IsNot Nothing Then
            For Each dRow As DataRow In DScomun.Tables("CONSENTIMIENTO_TXT_PARAMETROS").Rows
                dicParametros.Add(CInt(dRow("ID")), CStr(dRow("PARAMETRO")))
            Next
            Ok = True
        End If

        Return Ok
    End Function

    ''' <summary>
    ''' Same pattern again, keyed by Id with the Tipo text as value.
    ''' </summary>
    Public Function CargarTiposDocumento() As Boolean
        Dim Ok As Boolean = False
        Dim tablaDocumentos As DataTable

        dicTiposDocumentos = New Dictionary(Of Integer, String)
        tablaDocumentos = New DataTable

        tablaDocumentos = claseBD.ObtenerTabla(ccLanteVia, "Gestion_Documental_Tipos", True, True)

        If tablaDocumentos IsNot Nothing Then
            For Each dRow As DataRow In DScomun.Tables("Gestion_Documental_Tipos").Rows
                dicTiposDocumentos.Add(CInt(dRow("Id")), CStr(dRow("Tipo")))
            Next
            Ok = True
        End If

        Return Ok
    End Function

    ''' <summary>
    ''' Decides between registered, demo and expired. The registration key must decrypt to the
    ''' normalised CIF; otherwise the encrypted first-run stamp gives the elapsed demo days. Returns
    ''' RegistradoOK.
    ''' </summary>
    Public Function Proteccion() As Boolean
        Dim claseProteccion As New claseRegistro
        With claseProteccion
            ' Demo length is 91 days, with warnings in the last 10.
            .DiasCaducidad = 91
            .DiasAviso = 10
        End With

        ' Normalises the CIF by trimming and removing spaces and hyphens, so A 12-34 becomes
        ' A1234; an empty result ends the program.
        Dim valAcodificar As String = pConfiguracion.VerticalClave("CIF", "", False)

        'Ahora se exige CIF informado.
        valAcodificar = valAcodificar.Trim
        valAcodificar = valAcodificar.Replace(" ", "")
        valAcodificar = valAcodificar.Replace("-", "")
        ' A question mark is the default when the key is missing, so decryption gets a non-empty
        ' value.
        Dim clavePrimaria As String = pConfiguracion.VerticalClave("CLAVE PRIMARIA", "?", False)
        If String.IsNullOrEmpty(valAcodificar) Then
            MsgBox("El CIF o NIF de la empresa está en blanco. El programa no puede continuar.", MsgBoxStyle.Critical)
            End
        End If

        Dim claveSecudaria As String = pConfiguracion.VerticalClave("CLAVE SECUNDARIA", "?", False)

        ' Registered only when the decrypted secondary key equals the normalised CIF exactly.
        claveSecudaria = claseProteccion.Desencriptar(claveSecudaria)

        If claveSecudaria <> valAcodificar Then ' NO ESTA REGISTRADO
            'Para el cálculo de los días de diferencia
            clavePrimaria = claseProteccion.Desencriptar(clavePrimaria)
            ' Abs makes a stamp in the future count the same as one in the past.
            Dim diasTranscurridos = Math.Abs(claseProteccion.DiasTrascurridosDesdeFecha(clavePrimaria))

            ' Expired at 91 or more days, and also at zero or fewer. For example, 85 days leaves 6
            ' remaining, which is within the 10-day warning.
            If diasTranscurridos >= claseProteccion.DiasCaducidad Or diasTranscurridos <= 0 Then 'AQUI SE HA PASADO EL PLAZO
                DemoFinalizada = True
                Dim resp As DialogResult = MessageBox.Show("El periodo de pruebas ha finalizado. Si desea continuar usando esta aplicación, debe adquirir una licencia para su activación." & vbNewLine &
                                                      "¿Desea intoducir ahora un número de licencia?", "Comprobando licencia de uso", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                ' The licence form receives the normalised CIF; a successful registration sets
                ' RegistradoOK.
                If resp = DialogResult.Yes Then
                    Dim FormReg As New FormRegistro With {
                        .valorAcodificar = valAcodificar
                    }
                    FormReg.ShowDialog()
                    If FormReg.AppRegistrada Then
                        RegistradoOK = True
                    End If
                    FormReg.Dispose()
                End If
            Else ' AQUI SE ENTRA CUANDO ESTA EN EL PERIODO DEMO
                DemoFinalizada = False

                ' Remaining days are 91 minus elapsed, so a warning appears from day 81 on.
                DemoDiasRestantes = claseProteccion.DiasCaducidad - diasTranscurridos
                If DemoDiasRestantes <= claseProteccion.DiasAviso Then
                    MsgBox("Número de días para finalizar el periodo DEMO: " & CStr(DemoDiasRestantes) & "." & vbNewLine &
                           "Si esta aplicación es de su agrado, se recomienda que adquiera un número de licencia para su activación.", MsgBoxStyle.Information)
                    If MsgBox("¿Desea adquirir la licencia ahora?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        Process.Start(miEmpresaUrlLanteVia)
                    End If
                End If
            End If
        Else
            'AQUI SE INFORMA DE QUE ESTA REGISTRADA
            RegistradoOK = True
            DemoFinalizada = False
        End If

        'Ahora muestro el formulario de carga
        Fcarga.BringToFront()
        Fcarga.Show()
        Application.DoEvents()

        Return RegistradoOK
    End Function

    ''' <summary>
    ''' True only when PLANTILLAS is loaded and has at least one row; a missing table gives False,
    ''' not an error.
    ''' </summary>
    Public Function HayPlantillasAgenda() As Boolean
        Dim Ok As Boolean = False

        If Not DScomun.Tables("PLANTILLAS") Is Nothing Then
            If DScomun.Tables("PLANTILLAS").Rows.Count > 0 Then
                Return True
            Else
                Return Ok
            End If
        End If

        Return Ok
    End Function
    ''' <summary>
    ''' Returns the age in whole years as text, or a question mark for a blank date. Text that CDate
    ''' cannot parse throws.
    ''' </summary>
    Public Function CalculaEdad(ByVal fechaSol As String) As String
        Dim edad As Integer
        Dim meses As Integer
        Dim fechaRegistro As DateTime
        If Trim(fechaSol) = "" Then
            Return "?"
        End If

        fechaRegistro = CDate(fechaSol)

        ' DateDiff by year only counts year boundaries, so the birthday check below subtracts one
        ' when it has not been reached yet.
        edad = Math.Abs(DateDiff(DateInterval.Year, Now, fechaRegistro))

        ' Example: born 20/08/2000, today 10/05/2024. The year difference is 24 and the month
        ' difference is 5 minus 8, which is below zero, so the age is 23.
        meses = Month(Now) - Month(fechaRegistro)
        If meses < 0 Then
            edad -= 1
        ElseIf meses = 0 Then
            If Now.Day - fechaRegistro.Day < 0 Then
                edad -= 1
            End If
        End If
        Return CStr(Math.Abs(edad))
    End Function
    ''' <summary>
    ''' Rebuilds dicTratamientos from the TRATAMIENTOS group of the vertical configuration. On an
    ''' error the rows added before it stay in the dictionary, and the error is shown and logged.
    ''' </summary>
    Public Sub CargaTratamientos()
        dicTratamientos = New Dictionary(Of String, String)

        Try
            Dim dRowsTrata As DataRow()
            ' Called from InicializarVariablesGlobales, so pConfiguracion must already be loaded.
            dRowsTrata = pConfiguracion.VerticalGrupo("TRATAMIENTOS", False)
            If dRowsTrata.Count > 0 Then ' Si existe la tabla TRATAMIENTOS
                For Each Tratamiento As DataRow In dRowsTrata
                    ' Only rows whose VALOR2 converts to True are added; a duplicate CLAVE or a
                    ' non-Boolean VALOR2 throws into the Catch.
                    If CBool(Tratamiento("VALOR2")) Then
                        dicTratamientos.Add(CStr(Tratamiento("CLAVE")), CStr(Tratamiento("VALOR1")))
                    End If
                Next
            End If
        Catch ex As Exception
            MsgBox("Se ha producido un error al cargar los tratamientos", MsgBoxStyle.Critical)
            SalvarError("ModuleLanteVia :: CargaTratamientos" & vbNewLine & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Checks the text against a lower-case address pattern.
    ''' </summary>
    Public Function ValidateEmail(ByVal email As String) As Boolean


        'Comprobar que la dirección de correo electrónico no sea incorrecta.
        Dim sFormato As String = ""
        sFormato = "[a-z0-9!#$%&'*+/=?^_`{|}~-]+(?:\.[a-z0-9!#$%&'*+/=?^_`{|}~-]+)*@(?:[a-z0-9](?:[a-z0-9-]*[a-z0-9])?\.)+[a-z0-9](?:[a-z0-9-]*[a-z0-9])?"
        If Regex.IsMatch(email, sFormato) Then
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Returns how many appointments the doctor has on that date with Hora between hora1 and hora2,
    ''' both ends included. A null or ERROR answer gives 0, so callers read 0 as free.
    ''' </summary>
    Public Function ComprobarHoraCitaLibre(ByVal fecha As Date, ByVal hora1 As String, ByVal hora2 As String,
                                           ByVal medicoId As Integer, tipo As String) As Integer


        '18/06/2019
        '--> Comprobamos si la hora de inicio de la nueva cita se solapa o se pisa con una cita reservada.
        Dim numCitas As Integer = 0

        listaParametros = New Dictionary(Of String, Object)
        ' Both time bounds are included, so an existing appointment exactly at hora1 or hora2
        ' counts.
        comandoSql = "SELECT COUNT(IDCita) FROM Agenda_Citacion WHERE (Fecha=@Fecha) AND (Hora>=@Hora1) AND (Hora<=@Hora2) AND (C_Medico=@C_Medico)"
        listaParametros.Add("@Fecha", fecha)
        listaParametros.Add("@Hora1", hora1)
        listaParametros.Add("@Hora2", hora2)
        listaParametros.Add("@C_Medico", medicoId)

        ' With tipo "1", rows whose EstadoFinal is NOTA are left out, so a note in the range does
        ' not block the new appointment.
        Select Case tipo
            Case "1" 'Se saltan esta condición las notas. Es decir: Se permite que una cita coincida con una nota.
                comandoSql = comandoSql & " AND (EstadoFinal<>@EstadoFinal)"
                listaParametros.Add("@EstadoFinal", "NOTA")
        End Select

        respEscalar = claseBD.EjecutarEscalar(ccLanteVia, comandoSql, listaParametros)

        If Not respEscalar Is Nothing Then
            If Not CStr(respEscalar) = "ERROR" Then
                numCitas = CInt(respEscalar)
            End If
        End If

        Return numCitas
    End Function
    'MODIFICADO EL 17/03/2021
    Public Sub MostarVentanaOpciones(ByVal caja As TextBox, ByVal TituloCaja As String, ByVal formulario As Form, ByVal ConcantenarTexto As Boolean, ByVal maxLongitud As Integer)
        Dim formOrigen As Form = formulario
        Dim punto As New Point(caja.Left, caja.Top)
        formOrigen.PointToScreen(punto)
        Dim formOpciones As New FormOpciones
        With formOpciones
            .Ventana = formOrigen.Name
            .Campo = Mid(caja.Name, 4)
            .Titulo = TituloCaja
            .LimiteTexto = maxLongitud
        End With
        formOpciones.ShowDialog()
        ' An empty return leaves the box unchanged; otherwise the value replaces the text or is
        ' added after a space.
        If Not formOpciones.ValorRetornado = "" Then
            If ConcantenarTexto Then
                caja.Text = caja.Text & " " & formOpciones.ValorRetornado
            Else
                caja.Text = formOpciones.ValorRetornado
            End If
            ' The TextBox clamps a start past the end, so the caret ends up after the last
            ' character.
            caja.SelectionStart = caja.Text.Length + 1
        End If
    End Sub
    ''' <summary>
    ''' Repairs the text after the key has already been typed into the box, removing or swapping the
    ''' new character. Coma sets the decimal separator: a two-character value such as -, allows
    ''' negatives and uses its second character, and a lone - allows negatives with no separator.
    ''' </summary>
    Public Sub SoloNumero(ByVal KeyCode As Integer, ByVal objeto As System.Windows.Forms.TextBox, ByVal Coma As String, Optional ByVal TabularCuandoEnter As Boolean = False, Optional ByVal TabularCuandoUpDown As Boolean = False)
        Dim s As String
        Dim Resp As Integer
        Dim aceptaNegativos As Boolean
        s = objeto.Text

        ' Example: Coma "-," sets aceptaNegativos and leaves Coma as ",".
        If Coma.Length = 2 Then '17/09/2021
            aceptaNegativos = True
            Coma = Mid(Coma, 2, 1)
        ElseIf Coma = "-" Then ' Rango de especial atención. 25/07/2016
            Coma = ""
            aceptaNegativos = True
        End If

        Dim invalido As Boolean = False
        Select Case KeyCode
            Case Keys.Back, Keys.Tab, Keys.Left, Keys.Right
                Exit Sub

            Case Keys.Enter 'Cuando se pulsa ENTER
                If TabularCuandoEnter Then
                    System.Windows.Forms.SendKeys.Send("{TAB}")
                    Exit Sub
                End If

            Case Keys.Up, Keys.Down 'Flecha arriba y abajo
                If TabularCuandoUpDown Then
                    If KeyCode = Keys.Up Then
                        SendKeys.Send("+{TAB}")
                        SendKeys.Send("{home}")
                    Else
                        SendKeys.Send("{TAB}")
                        SendKeys.Send("{end}")
                    End If
                    Exit Sub
                End If

            ' Turns the first period into the separator, so 12.5 becomes 12,5 with the caret after
            ' the comma. If a comma is already present, the period is removed instead.
            Case Keys.Decimal, Keys.OemPeriod, Keys.Delete ' Punto y Coma
                Resp = InStr(1, UCase(s), ".")
                If Resp > 0 Then
                    If InStr(1, s, ",") > 0 Then
                        s = Left(s, Resp - 1) + Mid(s, Resp + 1)
                        objeto.Text = s
                        objeto.SelectionStart = Resp - 1
                        Exit Sub
                    End If

                    s = Left(s, Resp - 1) + Coma + Mid(s, Resp + 1)
                    objeto.Text = s
                    objeto.SelectionStart = Resp
                    Exit Sub
                End If

            ' A second comma after the first removes the first one, so 1,2, becomes 12,. Otherwise
            ' the comma is swapped for the separator, which matters when Coma is a period.
            Case Keys.OemComma
                Resp = InStr(1, UCase(s), ",")
                If Resp > 0 Then
                    If InStr(Resp + 1, s, ",") > 0 Then
                        s = Left(s, Resp - 1) + Mid(s, Resp + 1)
                        objeto.Text = s
                        objeto.SelectionStart = Resp - 1
                        Exit Sub
                    End If

                    s = Left(s, Resp - 1) + Coma + Mid(s, Resp + 1)
                    objeto.Text = s
                    objeto.SelectionStart = Resp
                    Exit Sub
                End If

            ' When negatives are allowed, a minus typed after other text is removed from the end,
            ' so 12- becomes 12; a lone minus is kept.
            Case Keys.OemMinus, Keys.Subtract
                If aceptaNegativos Then
                    If objeto.Text.Length > 1 Then
                        objeto.Text = Mid(objeto.Text, 1, objeto.Text.Length - 1)
                        objeto.SelectionStart = objeto.Text.Length
                        Exit Sub
                    End If
                Else
                    invalido = True
                End If

            ' Digits fall through with invalido False, so the text is left as typed.
            Case Keys.D0 To Keys.D9, Keys.NumPad0 To Keys.NumPad9 'Números

            Case Else
                Beep()
                invalido = True
        End Select

        ' A single invalid character clears the box; otherwise the first occurrence of the key's
        ' character is removed.
        If invalido Then
            If Len(s) = 1 Then
                objeto.Text = ""
                objeto.SelectionStart = 0
                Exit Sub
            End If
            ' Letter key codes match upper-case characters, so UCase lets a lower-case letter be
            ' found. For example, 12a with key A becomes 12.
            Resp = InStr(1, UCase(s), Chr(KeyCode))

            If Resp > 0 Then
                s = Left(s, Resp - 1) + Mid(s, Resp + 1)
                objeto.Text = s
                objeto.SelectionStart = Resp - 1
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns the patient's C_VG from VisitasG, or 0 when there is none or the value is not
    ''' numeric. It uses claseBD's own fields instead of the module's scratch fields.
    ''' </summary>
    Public Function ObtenerIdVisitaUnica(pacienteCp As Integer) As Integer
        Dim Id As Integer = 0

        claseBD.comandoSql = "SELECT C_VG FROM VisitasG WHERE cp=@cp"
        claseBD.listaParametros = New Dictionary(Of String, Object)

        claseBD.listaParametros.Add("@cp", pacienteCp)

        claseBD.respEscalar = claseBD.EjecutarEscalar(ccLanteVia, claseBD.comandoSql, claseBD.listaParametros)

        If claseBD.respEscalar IsNot Nothing Then
            If IsNumeric(claseBD.respEscalar) Then
                Id = CInt(claseBD.respEscalar)
            End If
        End If
        Return Id
    End Function
    ''' <summary>
    ''' Opens the agenda for one operator and date as a child of the main form.
    ''' </summary>
    Public Sub AbrirFormularioAgenda(fecha As Date, operarioId As Integer, desdePanel As Boolean)
        Dim formagenda As New FormAgenda
        formagenda.C_Medico = operarioId
        formagenda.FechaSel = fecha
        formagenda.MdiParent = FormMain
        ' A True result here means loading failed; the error code picks the message and the form
        ' is disposed without being shown.
        If formagenda.CargaFormulario Then
            Select Case formagenda.ResultadoCargaAgendaDia
                Case "ERROR_OBTENER_CITAS"
                    MessageBox.Show(String.Format("Se ha producido un error al obtener las citas del día {0}", fecha.ToShortDateString), "Abriendo agenda...", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Case "ERROR_PLANTILLA_BASE"
                    MessageBox.Show(String.Format("Se ha producido un error al generar la plantilla base del día {0}.", fecha.ToShortDateString), "Abriendo agenda...", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End Select
            formagenda.Dispose()
            Exit Sub
        Else
            ' Opened from the panel, the form gets the name Agenda followed by the operator id,
            ' for example Agenda3.
            If desdePanel Then
                formagenda.Name = String.Format("Agenda{0}", operarioId.ToString)
            End If
            formagenda.Show()
        End If
    End Sub
    ''' <summary>
    ''' Returns False and warns when the licence is not current, and separately warns when the date
    ''' differs from the one taken at startup.
    ''' </summary>
    Public Function ComprobarLicenciaUso() As Boolean
        Dim ok As Boolean = True

        ' In rental mode only AlquilerAlCorriente counts. Otherwise DemoFinalizada decides, and
        ' Proteccion clears it both for a registered copy and during the demo.
        If AlquilerEnModo Then
            If Not AlquilerAlCorriente Then
                ok = False
            End If
        Else
            If DemoFinalizada Then
                ok = False
            End If
        End If

        If Not ok Then
            MessageBox.Show("La licencia de uso de la aplicación no está al corriente.", "Comprobando licenciamiento...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            ok = True
        End If

        ' The date warning does not change the returned result.
        If FechaHoy <> CDate(Now.ToShortDateString) Then
            MessageBox.Show("Se informa de que es posible que la fecha de su sistema no sea correcta. Por favor, revise.", "Comprobando fecha del sistema", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

        Return ok
    End Function
    ''' <summary>
    ''' Returns the patient found by cp as surname, comma and name, or an empty string when no row
    ''' comes back.
    ''' </summary>
    Public Function ObtenerNombreTutor(idTutor As Integer) As String
        Dim nombre As String = ""
        claseBD.comandoSql = "SELECT Apellidos, Nombre FROM Paciente WHERE cp=@p1"
        claseBD.listaParametros = New Dictionary(Of String, Object)
        claseBD.listaParametros.Add("@p1", idTutor)

        claseBD.drRegistro = claseBD.ObtenerRegistro(ccLanteVia, claseBD.comandoSql, claseBD.listaParametros)

        If claseBD.drRegistro IsNot Nothing Then
            ' CStr throws if either column is null.
            nombre = CStr(claseBD.drRegistro("Apellidos")) & ", " & CStr(claseBD.drRegistro("Nombre"))
        End If

        Return nombre
    End Function
    ''' <summary>
    ''' Raises each RGB channel by the given percentage and caps it at 255. For example, 100,200,50
    ''' at 20 gives 120,240,60, and at 30 the green of 260 is capped to 255.
    ''' </summary>
    Public Function RebajarColor(ColorArebajar As Color, Porcentaje As Integer) As Color
        Dim R As Integer
        Dim G As Integer
        Dim B As Integer
        Dim Alfa As Integer

        Alfa = ColorArebajar.A

        ' The double result is rounded when stored in an Integer, and a negative percentage
        ' darkens the colour instead.
        If (ColorArebajar.R + (Porcentaje * ColorArebajar.R) / 100) > 255 Then
            R = 255
        Else
            R = ColorArebajar.R + (Porcentaje * ColorArebajar.R) / 100
        End If

        If (ColorArebajar.G + (Porcentaje * ColorArebajar.G) / 100) > 255 Then
            G = 255
        Else
            G = ColorArebajar.G + (Porcentaje * ColorArebajar.G) / 100
        End If

        If (ColorArebajar.B + (Porcentaje * ColorArebajar.B) / 100) > 255 Then
            B = 255
        Else
            B = ColorArebajar.B + (Porcentaje * ColorArebajar.B) / 100
        End If

        ' The three-argument FromArgb always returns a fully opaque colour.
        Return Color.FromArgb(R, G, B)

    End Function
    ''' <summary>
    ''' Resolves puestoNombre and returns an IPv4 address, or an empty string on error or when none
    ''' is found.
    ''' </summary>
    Public Function ObtenerIP() As String
        Dim cadIP As String = ""

        Try
            Dim addressList As IPAddress() = Dns.GetHostEntry(puestoNombre).AddressList

            For Each direccion As IPAddress In addressList
                ' The loop keeps overwriting cadIP, so the last IPv4 address in the list wins.
                If direccion.AddressFamily.ToString = "InterNetwork" Then
                    cadIP = direccion.ToString
                End If
            Next
        Catch ex As Exception
            MsgBox("Se ha producido un error al intentar obtener la IP de este ordenador", MsgBoxStyle.Critical)
            SalvarError("ModuleLanteVia :: ObtenerIP" & vbNewLine & ex.Message)
        End Try


        Return cadIP
    End Function
    ''' <summary>
    ''' Writes a RecetatorUSB setup file at any path with the given route and the fixed
    ''' Recetario.accdb name. Returns False after logging and showing a message when the write
    ''' fails.
    ''' </summary>
    Public Function ModificarSetupXmlRecetatorUSB(rutaFichero As String, rutaRecetator As String) As Boolean
        Dim Result As Boolean = False

        Try
            Dim writerSettings As New XmlWriterSettings
            With writerSettings
                .Indent = True
                .IndentChars = ""
            End With

            Using writer As XmlWriter = XmlWriter.Create(rutaFichero, writerSettings)
                writer.WriteStartElement("configuracion")
                writer.WriteElementString("ruta", rutaRecetator)
                writer.WriteElementString("basedatos", "Recetario.accdb")
                writer.Flush()
            End Using
            Result = True

        Catch ex As Exception
            MsgBox("Se ha producido un error al modificar el fichero de configuración de RecetatorUSB del usuario", MsgBoxStyle.Critical)
            SalvarError("ClassUsuario :: ModificarSetupXmlRecetatorUSB" & vbNewLine & ex.Message)
            Result = False
        End Try

        Return Result
    End Function
    ''' <summary>
    ''' Makes sure one station holds the server role, warns when the server has not started a
    ''' session, and marks this station's session both in the cached table and in the database.
    ''' </summary>
    Private Sub GestionaSesion()
        Dim respId As Integer = 0

        '-------> Para saber si hay un ordenador SERVIDOR operativo
        claseBD.comandoSql = "SELECT TOP 1 Estacion FROM CONFI_HORIZONTAL WHERE Servidor=@p1"
        claseBD.listaParametros = New Dictionary(Of String, Object)
        claseBD.listaParametros.Add("@p1", True)

        ' TOP 1 picks a single server even if several stations are flagged; a missing or
        ' non-numeric answer leaves respId at 0.
        claseBD.respEscalar = claseBD.EjecutarEscalar(ccLanteVia, claseBD.comandoSql, claseBD.listaParametros)

        If claseBD.respEscalar IsNot Nothing Then
            If IsNumeric(claseBD.respEscalar) Then
                respId = CInt(claseBD.respEscalar)
            End If
        End If

        ' With no server, station 1 is promoted. If no station 1 row exists, respId stays 0 and
        ' this station only becomes server if its own id is 0.
        If respId = 0 Then '--> Ningún ordenador es servidor. Asignamos
            claseBD.comandoSql = "UPDATE CONFI_HORIZONTAL SET Servidor=True WHERE Estacion=1"
            claseBD.respComando = claseBD.EjecutarComando(ccLanteVia, claseBD.comandoSql, Nothing, False)
            If claseBD.respComando > 0 Then
                respId = 1
            End If
        End If

        ' This is the only place that sets puestoSoyElServidor.
        If puestoId = respId Then
            puestoSoyElServidor = True
        End If

        'Si este puesto no es el servidor mostramos un aviso.
        Dim filaServidor As DataRow
        If Not puestoSoyElServidor Then
            ' Rows.Find needs a primary key on the cached CONFI_HORIZONTAL table, so the
            ' horizontal configuration must already be loaded.
            filaServidor = DScomun.Tables("CONFI_HORIZONTAL").Rows.Find(respId)
            If filaServidor IsNot Nothing Then
                If Not CBool(filaServidor("SesionIniciada")) Then
                    MessageBox.Show("Se informa de que el ordenador con el ROL de SERVIDOR (donde está alojada la base de datos) no ha iniciado sesión." &
                        vbNewLine & "El SERVIDOR realiza la compactación de la base de datos al finalizar el programa, operación relacionada con la integridad de los datos.", "AVISO", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        End If

        ' The cached row is updated so the forms see the session without reloading the table.
        filaServidor = DScomun.Tables("CONFI_HORIZONTAL").Rows.Find(puestoId)
        If filaServidor IsNot Nothing Then
            filaServidor("SesionIniciada") = True
        Else
            MsgBox("No se ha podido asignar este ordenador al inicio de sesión en la aplicación. A nivel local.", MsgBoxStyle.Critical)
        End If

        '---> Modificamos los datos en la BBDD. Este ordenador inicia sesión.
        claseBD.comandoSql = "UPDATE CONFI_HORIZONTAL SET SesionIniciada=@p1 WHERE Estacion=@p2"
        ' An update that changes no rows only shows a message; startup goes on.
        claseBD.listaParametros = New Dictionary(Of String, Object)
        claseBD.listaParametros.Add("@p1", True)
        claseBD.listaParametros.Add("@p2", puestoId)

        ' EjecutarComando reports the rows changed, so a value below 1 means this station's row
        ' was not found or the update failed.
        claseBD.respComando = claseBD.EjecutarComando(ccLanteVia, claseBD.comandoSql, claseBD.listaParametros, False)
        If claseBD.respComando < 1 Then
            MsgBox("No se ha podido asignar este ordenador al inicio de sesión en la aplicación. A nivel base de datos.", MsgBoxStyle.Critical)
        End If

    End Sub
    ''' <summary>
    ''' Ends the process in every case; the database session flag is cleared first only when
    ''' GestionaSesion has already run.
    ''' </summary>
    Private Sub SalirApp()
        ' A failed update only shows a message before End, so the station can stay marked as
        ' having a session.
        If sesionIniciada Then
            '---> Modificamos los datos en la BBDD. Este ordenador finaliza sesión.
            claseBD.comandoSql = "UPDATE CONFI_HORIZONTAL SET SesionIniciada=@p1 WHERE Estacion=@p2"
            claseBD.listaParametros = New Dictionary(Of String, Object)
            claseBD.listaParametros.Add("@p1", False)
            claseBD.listaParametros.Add("@p2", puestoId)

            claseBD.respComando = claseBD.EjecutarComando(ccLanteVia, claseBD.comandoSql, claseBD.listaParametros, False)
            If claseBD.respComando < 1 Then
                MsgBox("No se ha podido desvincular este equipo del inicio de sesión en la aplicación.", MsgBoxStyle.Critical)
            End If
        End If

        End
    End Sub
    ''' <summary>
    ''' Returns the full path of Logo.jpg, or of Logo.png if there is no jpg, in the data folder; an
    ''' empty string when neither exists.
    ''' </summary>
    Public Function QueLogoCargar() As String
        Dim rutaLogo As String = ""

        ' Relies on the trailing backslash CargarSetUpPuestoXml adds to the data folder.
        If My.Computer.FileSystem.FileExists(carpetaDatosLanteVia & "Logo.jpg") Then
            rutaLogo = carpetaDatosLanteVia & "Logo.jpg"
        ElseIf My.Computer.FileSystem.FileExists(carpetaDatosLanteVia & "Logo.png") Then
            rutaLogo = carpetaDatosLanteVia & "Logo.png"
        End If

        Return rutaLogo
    End Function
    ''' <summary>
    ''' Saves through a FileStream: Mono's native Image.Save(path) does not map the program's
    ''' backslash paths (MONO_IOMAP), and the logo would land under a wrong file name.
    ''' </summary>
    Public Sub GuardarImagen(imagen As Image, ruta As String, formato As Imaging.ImageFormat)
        Using fs As New FileStream(ruta, FileMode.Create)
            imagen.Save(fs, formato)
        End Using
    End Sub
    ''' <summary>
    ''' Returns the file's bytes, or Nothing after showing the error message.
    ''' </summary>
    Public Function ConvertiImagenBytes(rutaImagen As String) As Byte()
        Dim imgEnBytes As Byte() = Nothing

        Try
            imgEnBytes = File.ReadAllBytes(rutaImagen)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        Return imgEnBytes
    End Function
    ''' <summary>
    ''' Only checks that ObtenerTabla returned a table.
    ''' </summary>
    Public Function CargarEspecialidades() As Boolean
        Dim Ok As Boolean = False
        Dim tabla As New DataTable

        tabla = claseBD.ObtenerTabla(ccLanteVia, "Especialidades", True, True)

        If tabla IsNot Nothing Then
            Ok = True
        End If

        Return Ok
    End Function
    ''' <summary>
    ''' Using accepts a Nothing value and then skips Dispose, so the null check inside still runs
    ''' safely; a returned table is disposed after the check.
    ''' </summary>
    Public Function CargarLaboratorios() As Boolean
        Dim Ok As Boolean = False
        Dim tabla As DataTable = claseBD.ObtenerTabla(ccLanteVia, "Laboratorios", True, True)

        ' The Using disposes the returned table as soon as it has been checked.
        Using tabla
            If tabla IsNot Nothing Then
                Ok = True
            End If
        End Using

        Return Ok
    End Function


    ''' <summary>
    ''' Builds DicTiposPruebas keyed by Id from the DScomun copy of Pruebas; the dictionary is
    ''' replaced only when the load succeeds.
    ''' </summary>
    Public Function CargarTiposPruebas() As Boolean
        Dim Ok As Boolean = False
        Dim tabla As DataTable = claseBD.ObtenerTabla(ccLanteVia, "Pruebas", True, True)

        Using tabla
            If tabla IsNot Nothing Then
                'Construimos el dicionario
                DicTiposPruebas = New Dictionary(Of Integer, String)

                ' A duplicate Id throws from Add and ends startup through Main's catch.
                For Each filaPrueba As DataRow In DScomun.Tables("Pruebas").Rows
                    DicTiposPruebas.Add(CInt(filaPrueba("Id")), CStr(filaPrueba("Prueba")))
                Next

                Ok = True
            End If
        End Using

        Return Ok
    End Function

    ''' <summary>
    ''' Only called when the nurse module is on; it just checks that the motives table loaded.
    ''' </summary>
    Public Function CargarEnfermeriaMotivos() As Boolean
        Dim Ok As Boolean = False

        Dim tabla As DataTable = claseBD.ObtenerTabla(ccLanteVia, "Enfermeria_Motivos", True, True)

        Using tabla
            If tabla IsNot Nothing Then
                Ok = True
            End If
        End Using

        Return Ok
    End Function

    ''' <summary>
    ''' True only for exactly nine characters that are numeric and start with 6 or 7, so 612345678
    ''' passes and 912345678 or a number with a prefix or spaces does not.
    ''' </summary>
    Public Function EsTelefonoMovil(numero As String) As Boolean
        Dim resp As Boolean = False

        Dim TipoLetra As String = ""

        ' And evaluates IsNumeric even when the length is not nine; that has no effect on the
        ' result.
        If numero.Length = 9 And IsNumeric(numero) Then
            TipoLetra = Mid(numero, 1, 1)
            If TipoLetra = "6" Or TipoLetra = "7" Then
                resp = True
            End If
        End If

        Return resp
    End Function
    ''' <summary>
    ''' Loads the SMS settings from SetupSMS.xml in the data folder, not in carpetaLocal. Returns
    ''' False after logging and showing a message; fields read before the error stay set.
    ''' </summary>
    Public Function LeerConfiSms() As Boolean
        Dim Ok As Boolean = False

        ' A new settings object is created before reading, so a failed read leaves a fresh, partly
        ' filled object instead of the previous one.
        MensatekDatos = New ClassMensatek
        Dim reader As XmlTextReader = New XmlTextReader(Path.Combine(carpetaDatosLanteVia, "SetupSMS.xml"))
        reader.XmlResolver = Nothing

        Using reader
            Try
                ' The elements must come in the order configuracion, mensaje, remitente, usuario,
                ' clave, with each Read stepping past the previous end tag.
                reader.Read()

                reader.ReadStartElement("configuracion")

                reader.ReadStartElement("mensaje")
                MensatekDatos.Mensaje = reader.ReadString

                reader.Read()
                reader.ReadStartElement("remitente")
                MensatekDatos.Remitente = reader.ReadString

                reader.Read()
                reader.ReadStartElement("usuario")
                MensatekDatos.Usuario = reader.ReadString

                reader.Read()
                reader.ReadStartElement("clave")
                MensatekDatos.Clave = reader.ReadString

                Ok = True

            Catch ex As Exception
                Dim mensajeError As String = ex.Message


                ' Logs the message with the method name before the user is told, so the cause is
                ' in ErroresLanteVia.txt even if the message box is dismissed.
                SalvarError("ModuleLanteVia->LeerConfiSms" & vbNewLine & mensajeError)
                MsgBox("SE HA PRODUCIDO UN ERROR AL LEER EL ARCHIVO DE CONFIGURACIÓN DE SMS")
            End Try
        End Using

        Return Ok
    End Function
End Module
