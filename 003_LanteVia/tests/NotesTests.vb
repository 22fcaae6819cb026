' Drives notes, SMS reminders and station messaging end to end. Each instance copies the built
' database to a unique temp folder, rewrites the practice name and the two users, loads
' configuration, users and dictionaries, and logs in as user 1. Tests switch the current user with
' Entrar to act as sender or receiver. They read results through the classes or straight from the
' tables with Escalar, and drive the forms by setting controls and calling PerformClick. SMS tests
' start a gateway on PuertoPasarela whose log MensajesRegistrados reads, and the messaging test
' plays the other station over loopback UDP.
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Text
Imports System.Threading
Imports LanteVia

''' <summary>
''' Internal notes, SMS reminders and the messaging between stations (issues 15 and 16). Each test works on its own
''' copy of the fresh database with an administrator (ADMIN = 1) and a doctor (DRA. LOPEZ = 2), set up as Sub Main
''' leaves the module. The SMS gateway is the stand-in of stubs/sms, started here on the port App.config names; the
''' other station of the messaging is a UDP peer on loopback (App.config sends the messages to 127.0.0.1:59901).
''' </summary>
Public Class NotesTests
    Implements IDisposable

    ''' <summary>
    ''' The gateway listens here, and this must match the address the program's configuration sends
    ''' SMS requests to.
    ''' </summary>
    Private Const PuertoPasarela As Integer = 59981
    Private ReadOnly carpeta As String
    ''' <summary>
    ''' Set only by IniciarPasarela; Dispose stops it when present.
    ''' </summary>
    Private pasarela As PasarelaSms.Pasarela

    Public Sub New()
        ' A fixed es-ES culture, so formatting does not depend on the test machine.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("es-ES")
        carpeta = Path.Combine(Path.GetTempPath(), "lantevia_notas_" & Guid.NewGuid.ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(carpeta)
        ' BaseDatosConstruida finds the file in either output layout.
        File.Copy(BaseDatosConstruida("LanteViaInicial.accdb"), carpeta & "LanteVia.accdb")
        carpetaDatosLanteVia = carpeta
        carpetaLocal = carpeta
        ' The data, local and base folders all point to the test folder, so the ring file and
        ' other local files land there too.
        carpetaBase = carpeta
        nombreBBDD = "LanteVia.accdb"
        ccLanteVia = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & carpeta & "LanteVia.accdb;" & pCredenciales
        DScomun = New DataSet
        UsuarioApp = New ClassEntidadUsuario
        historiaClinicaUnica = False
        ' The module's private claseBD field is not visible here, so reflection gives the module
        ' code its own ClassBD instance.
        Dim modulo As Type = GetType(ClassUsuario).Assembly.GetType("LanteVia.ModuleLanteVia")
        modulo.GetField("claseBD", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, New ClassBD)
        ' The practice: its name, an administrator (1) and a doctor (2).
        Ejecutar("UPDATE CONFI_VERTICAL SET VALOR1=@e WHERE CLAVE='EMPRESA'", New Dictionary(Of String, Object) From {{"@e", "Clínica Demostración S.L."}})
        Ejecutar("UPDATE Usuarios SET NumColegiado=@n WHERE Id=2", New Dictionary(Of String, Object) From {{"@n", "280000000"}})
        ' Each tuple is Id, short name and administrator flag. A user is marked doctor exactly
        ' when not administrator, so user 1 is the administrator and user 2 the doctor.
        For Each usuario In {({1, "ADMIN", True}), ({2, "DRA. LOPEZ", False})}
            Ejecutar("UPDATE Usuarios SET Nombre=@n, NombreCorto=@c, EjecutarPrograma=@e, Activo=@s, EsAdministrador=@a, EsMedico=@m WHERE Id=@id",
                     New Dictionary(Of String, Object) From {{"@n", usuario(1) & " NOMBRE"}, {"@c", usuario(1)}, {"@e", True}, {"@s", True}, {"@a", usuario(2)}, {"@m", Not usuario(2)}, {"@id", usuario(0)}})
        Next
        pConfiguracion = New ClaseSetup
        Assert.True(pConfiguracion.CargarVertical())
        ' Users are loaded once here. A test that later changes Usuarios calls CargaUsuarios
        ' again.
        Assert.True(CargaUsuarios())
        CrearDiccionarios()
        ' The program starts logged in as the administrator.
        Entrar(1)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' ToList takes a snapshot, because disposing a form removes it from OpenForms during the
        ' loop.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
        If pasarela IsNot Nothing Then pasarela.Detener()
        Try
            Directory.Delete(carpeta, True)
        Catch
        End Try
    End Sub

    Private Shared Function BaseDatosConstruida(nombre As String) As String
        Dim origen As String = AppDomain.CurrentDomain.BaseDirectory
        ' Looks first in the Base\BBDD subfolder, then in the output folder. If neither exists it
        ' throws FileNotFoundException with the file name.
        For Each ruta As String In {Path.Combine(origen, "Base", "BBDD", nombre), Path.Combine(origen, nombre)}
            If File.Exists(ruta) Then Return ruta
        Next
        Throw New FileNotFoundException(nombre)
    End Function

    ''' <summary>The user the program runs as (what FormClave leaves in UsuarioApp).</summary>
    Private Sub Entrar(id As Integer)
        Dim cUsuario As New ClassUsuario
        ' Loads the user from the database, so UsuarioApp carries every flag and not just the Id.
        Assert.True(cUsuario.ObtenerUsuario(id))
        UsuarioApp = cUsuario.eUsuario
    End Sub

    Private Function Escalar(sql As String, Optional parametros As Dictionary(Of String, Object) = Nothing) As Object
        Return (New ClassBD).EjecutarEscalar(ccLanteVia, sql, parametros)
    End Function

    Private Sub Ejecutar(sql As String, parametros As Dictionary(Of String, Object))
        ' Each setup statement must affect at least one row, so a wrong table or a missing user Id
        ' fails at once.
        Assert.True((New ClassBD).EjecutarComando(ccLanteVia, sql, parametros, False) > 0)
    End Sub

    Private Function NuevaNota(asunto As String, ParamArray receptores() As Integer) As Nota
        ' The body text is derived from the subject, and the receivers are user Ids.
        Return New Nota With {.Asunto = asunto, .Nota = "Texto de " & asunto, .ListaReceptores = receptores.ToList}
    End Function

    Private Function FilaNota(id As Integer, desactivadas As Boolean) As DataRow
        ' Lists the current user's active or deactivated notes and picks the one with this Id. The
        ' result is Nothing when the note is not in that list.
        Return (New ClassNotas).ObtenerNotas(desactivadas, "").Select("Id=" & id).SingleOrDefault
    End Function

    Private Shared Sub Esperar(condicion As Func(Of Boolean), segundos As Integer)
        ' Polls every 50 ms and pumps messages so events such as a received UDP datagram can
        ' update the form. It stops at the time limit without failing, leaving the verdict to the
        ' caller's assert.
        Dim fin As Date = Now.AddSeconds(segundos)
        While Not condicion() AndAlso Now < fin
            Application.DoEvents()
            Thread.Sleep(50)
        End While
    End Sub

    ' ---------------------------------------------------------------- notes

    <Fact>
    Public Sub Nota_AOtroUsuario_LaRecibeNoLeida_LaLeeYRespondeAlEmisor()
        Dim cNota As New ClassNotas
        Dim id As Integer = cNota.InsertarNuevaNota(NuevaNota("Analítica de Pérez", 2))
        Assert.True(id > 0)
        ' The sender sees nothing new in his own note.
        Assert.False(cNota.HayNovedades())

        Entrar(2)
        Assert.True(cNota.HayNovedades())
        Assert.False(CBool(FilaNota(id, False)("Leido")))
        ' Marking the note read as RECEPTOR changes at least one row and clears the receiver's
        ' news.
        Assert.True(cNota.ActualizaSoloLeido(id, "RECEPTOR") > 0)
        Assert.False(cNota.HayNovedades())
        Assert.True(CBool(FilaNota(id, False)("Leido")))

        Dim respuesta As Nota = NuevaNota("Analítica de Pérez", 2)
        respuesta.Id = id
        respuesta.Nota = "Vista, todo normal"
        ' The receiver's change of text makes the note new again for the sender.
        Assert.True(cNota.ActualizarNota(respuesta, "RECEPTOR"))

        Entrar(1)
        Assert.True(cNota.HayNovedades())
        Assert.Equal("Vista, todo normal", CStr(Escalar("SELECT Nota FROM Notas WHERE Id=" & id)))
    End Sub

    <Fact>
    Public Sub Nota_AUnGrupo_LlegaASusMiembros()
        Ejecutar("INSERT INTO Operarios_Grupos (Grupo) VALUES (@g)", New Dictionary(Of String, Object) From {{"@g", "CONSULTA"}})
        Dim idGrupo As Integer = CInt(Escalar("SELECT MAX(Id) FROM Operarios_Grupos"))
        Ejecutar("UPDATE Usuarios SET IdGrupo=@g WHERE Id=2", New Dictionary(Of String, Object) From {{"@g", idGrupo}})
        Assert.True(CargaUsuarios())

        Dim cNota As New ClassNotas
        Dim miembros As List(Of Integer) = cNota.ObtenerListaUsuariosGrupo(idGrupo)
        ' Only user 2 is in the new group. The next Id has no members and gives an empty list.
        Assert.Equal({2}, miembros.ToArray)
        Assert.Empty(cNota.ObtenerListaUsuariosGrupo(idGrupo + 1))

        Dim id As Integer = cNota.InsertarNuevaNota(NuevaNota("Reunión", miembros.ToArray))
        Entrar(2)
        Assert.True(cNota.HayNovedades())
        Assert.NotNull(FilaNota(id, False))
    End Sub

    <Fact>
    Public Sub Nota_AUnoMismo_SinFilasDeReceptores_LuegoAOtroUsuario()
        Dim cNota As New ClassNotas
        Dim nota As Nota = NuevaNota("Recordatorio", 1)
        nota.Id = cNota.InsertarNuevaNota(nota)
        Assert.True(nota.Id > 0)
        ' A note to oneself stores no receiver rows.
        Assert.Equal(0, CInt(Escalar("SELECT COUNT(*) FROM Notas_Receptores WHERE IdNota=" & nota.Id)))

        nota.ListaReceptores = New List(Of Integer) From {2}
        ' An update as EMISOR with the new list adds the receiver, who then sees the note as news.
        Assert.True(cNota.ActualizarNota(nota, "EMISOR", True))
        Entrar(2)
        Assert.True(cNota.HayNovedades())
    End Sub

    <Fact>
    Public Sub Nota_DesactivarYActivar()
        Dim cNota As New ClassNotas
        Dim id As Integer = cNota.InsertarNuevaNota(NuevaNota("Vacaciones", 2))

        ' The receiver deactivates his side: gone from his list, still among the deactivated ones.
        Entrar(2)
        ' Deactivating on the receiver's side changes one row.
        Assert.Equal(1, cNota.DesactivarNota(id, "RECEPTOR", False))
        Assert.Null(FilaNota(id, False))
        Assert.NotNull(FilaNota(id, True))
        Assert.False(cNota.HayNovedades())

        ' The sender activates it again for everybody, with the audit line.
        Entrar(1)
        ' Reactivation appends an audit line at the end of the text and makes the note unread
        ' again for the receiver.
        Assert.True(cNota.ActivarNota(id, "EMISOR", False) > 0)
        Assert.EndsWith("HA ACTIVADO ESTA NOTA", CStr(Escalar("SELECT Nota FROM Notas WHERE Id=" & id)))
        Entrar(2)
        Assert.False(CBool(FilaNota(id, False)("Leido")))

        ' A note the sender deactivates is deactivated for its receivers too.
        Entrar(1)
        ' Deactivating on the sender's side hides the note from the receiver as well.
        Assert.Equal(1, cNota.DesactivarNota(id, "EMISOR", False))
        Entrar(2)
        Assert.Null(FilaNota(id, False))
    End Sub

    <Fact>
    Public Sub VentanaNotas_ListaLasDelUsuario_BuscaYFiltraPorPaciente()
        Dim cNota As New ClassNotas
        Dim conPaciente As Nota = NuevaNota("Cambio de tratamiento", 2)
        conPaciente.IdPaciente = 7
        conPaciente.Paciente = "PÉREZ, ANA"
        Dim idPaciente As Integer = cNota.InsertarNuevaNota(conPaciente)
        Dim idOtra As Integer = cNota.InsertarNuevaNota(NuevaNota("Pedido de material", 2))
        Entrar(2)

        Dim f As New FormNotas
        f.Show()
        ' Both notes are addressed to user 2 and listed for him. Unread rows get a bold font.
        Assert.Equal(2, f.Dgv.Rows.Count)
        ' Unread notes are shown in bold.
        Assert.True(f.Dgv.Rows(0).DefaultCellStyle.Font.Bold)

        f.TextBoxBuscar.Text = "material"
        ' The search text keeps only the note whose subject contains it.
        f.ButtonBuscar.PerformClick()
        Assert.Equal(1, f.Dgv.Rows.Count)
        Assert.Equal(idOtra, CInt(f.Dgv.Rows(0).Cells("Id").Value))

        ' Setting PacienteId and reloading filters the list to that patient's note and shows the
        ' patient name in its column.
        f.PacienteId = 7
        f.RecargarDatos()
        Assert.Equal(1, f.Dgv.Rows.Count)
        Assert.Equal(idPaciente, CInt(f.Dgv.Rows(0).Cells("Id").Value))
        Assert.Equal("PÉREZ, ANA", CStr(f.Dgv.Rows(0).Cells("Paciente").Value))
    End Sub

    <Fact>
    Public Sub FormNota_EscribirYAnadirMensaje_SinAsuntoOReceptoresRechazada()
        Dim f As New FormNota
        f.Show()
        f.TextBoxMensaje.Text = "¿Puede pasar por consulta?"
        f.ButtonAceptar.PerformClick()
        ' Validation checks the subject first, then the receivers.
        Assert.Equal("EL ASUNTO ES OBLIGATORIO", f.LabelMensajin.Text)

        f.TextBoxAsunto.Text = "Consulta"
        f.ButtonAceptar.PerformClick()
        Assert.Equal("NO HA SELECCIONADO RECEPTORES", f.LabelMensajin.Text)

        ' Receivers are KeyValuePair items of Id and short name, so the item is found by an equal
        ' pair.
        f.ClbReceptores.SetItemChecked(f.ClbReceptores.Items.IndexOf(New KeyValuePair(Of Integer, String)(2, "DRA. LOPEZ")), True)
        f.ButtonAceptar.PerformClick()
        Assert.Equal("GRABACIÓN SATISFACTORIA", f.LabelMensajin.Text)
        Assert.True(f.Id > 0)

        ' A second message in the same window updates the saved note.
        f.TextBoxMensaje.Text = "Gracias"
        f.ButtonAceptar.PerformClick()
        ' With f.Id set, a second accept updates the note. The new message is appended after the
        ' first text.
        Assert.Equal("ACTUALIZACIÓN SATISFACTORIA", f.LabelMensajin.Text)
        Dim texto As String = CStr(Escalar("SELECT Nota FROM Notas WHERE Id=" & f.Id))
        Assert.Contains("¿Puede pasar por consulta?", texto)
        Assert.EndsWith("Gracias", texto)
        Entrar(2)
        Assert.True((New ClassNotas).HayNovedades())
    End Sub

    <Fact>
    Public Sub FormNota_AbreLaHistoriaDelPacienteDeLaNota()
        Dim cPaciente As New ClasePaciente
        With cPaciente.EntidadPaciente
            .PacienteNombre = "ANA"
            .PacienteApellidos = "PÉREZ GIL"
            .PacienteNif = "00000000T"
            .PacienteFechaN = New Date(1980, 5, 1)
            .PacienteAleta1 = "ALERGIA A PENICILINA"
        End With
        Assert.True(cPaciente.InsertarPaciente())
        Dim nota As Nota = NuevaNota("Resultados", 2)
        nota.IdPaciente = cPaciente.EntidadPaciente.PacienteCp
        nota.Paciente = "PÉREZ GIL, ANA"
        Dim id As Integer = (New ClassNotas).InsertarNuevaNota(nota)

        Entrar(2)
        ' With the single-history setting on, the window the button opens is expected to be a
        ' FormHCU.
        historiaClinicaUnica = True
        Dim f As New FormNota With {.Id = id}
        f.Show()
        f.ButtonAbrirHC.PerformClick()
        ' The program's main window is the default instance FormMain (My.Forms, not visible from here).
        Dim myProject As Type = GetType(FormNota).Assembly.GetType("LanteVia.My.MyProject")
        ' My.Forms is not visible outside the program's assembly, so MyProject.Forms is read by
        ' reflection and then its FormMain property, the default instance.
        Dim formularios As Object = myProject.GetProperty("Forms", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        Dim principal As Form = formularios.GetType.GetProperty("FormMain").GetValue(formularios)
        Dim hc As FormHCU = principal.MdiChildren.OfType(Of FormHCU).Single
        ' The child window is named FormHC plus the cp. It carries the cp, surnames followed by
        ' name without a comma, the NIF and the first alert.
        Assert.Equal("FormHC" & nota.IdPaciente, hc.Name)
        Assert.Equal(nota.IdPaciente, hc.pacienteCp)
        Assert.Equal("PÉREZ GIL ANA", hc.pacienteNombre)
        Assert.Equal("00000000T", hc.pacienteDni)
        Assert.Equal("ALERGIA A PENICILINA", hc.pacienteAlertas(1))
    End Sub

    <Fact>
    Public Sub UsuariosModuloNotas_ElAdministradorEligeLosQueSeListan()
        Dim fc As New FormNotasConfig
        fc.Show()
        ' At first both users are listed.
        Assert.Equal(2, fc.ListBoxNotas.Items.Count)
        fc.ListBoxNotas.SelectedItem = New KeyValuePair(Of Integer, String)(1, "ADMIN")
        fc.ButtonDelete.PerformClick()
        fc.ButtonGrabar.PerformClick()
        Assert.True(fc.SeGrabo)
        ' After removing ADMIN and saving, the setting holds only 2, and a new FormNota offers
        ' only that user.
        Assert.Equal("2", pConfiguracion.Vertical("USUARIOS MODULO NOTAS", False))

        Dim f As New FormNota
        f.Show()
        Assert.Equal({New KeyValuePair(Of Integer, String)(2, "DRA. LOPEZ")}, f.ClbReceptores.Items.Cast(Of KeyValuePair(Of Integer, String)).ToArray)
    End Sub

    ' ---------------------------------------------------------------- SMS

    Private Sub IniciarPasarela(creditos As Integer)
        ' Account, password and a credit balance for the gateway. Sent messages are logged to
        ' mensajes_sms.txt in the test folder.
        pasarela = New PasarelaSms.Pasarela(PuertoPasarela, "clinica@demo", "secreta", creditos, carpeta & "mensajes_sms.txt")
        pasarela.Iniciar()
        ' The client settings match the gateway account. The template holds the placeholders
        ' [FECHA], [HORA] and [EMPRESA].
        MensatekDatos = New ClassMensatek With {.Mensaje = "Le recordamos su cita el [FECHA] a las [HORA] en [EMPRESA]",
            .Remitente = "CLINICA", .Usuario = "clinica@demo", .Clave = "secreta"}
    End Sub

    Private Function NuevaCita(fecha As Date, hora As String, nombre As String, telefono As String, movil As String, estado As Integer, Optional estadoFinal As String = "0") As Integer
        Ejecutar("INSERT INTO Agenda_Citacion (Fecha, Hora, Nombre, cp, C_Medico, Telefono, Movil, estadoModoCitacion, EstadoFinal, SMS) VALUES (@f, @h, @n, 0, 2, @t, @m, @e, @ef, 0)",
                 New Dictionary(Of String, Object) From {{"@f", fecha}, {"@h", hora}, {"@n", nombre}, {"@t", telefono}, {"@m", movil}, {"@e", estado}, {"@ef", estadoFinal}})
        ' The highest IDCita is the row just inserted, since the tests insert one appointment at a
        ' time.
        Return CInt(Escalar("SELECT MAX(IDCita) FROM Agenda_Citacion"))
    End Function

    Private Function MensajesRegistrados() As String()
        ' No log file yet means nothing was sent.
        If Not File.Exists(carpeta & "mensajes_sms.txt") Then Return {}
        Return File.ReadAllLines(carpeta & "mensajes_sms.txt")
    End Function

    <Fact>
    Public Sub ConfiSms_MuestraCaracteresYCreditos_YGrabaSetupSms()
        MensatekDatos = New ClassMensatek With {.Mensaje = "Le recordamos su cita el [FECHA] a las [HORA] en [EMPRESA]"}
        Dim f As New FormConfiSms
        f.Show()
        ' The three placeholders total 22 characters (7, 6 and 9), and date and time count 15
        ' together, as 16/12/2026 and 09:00 do. With the 58-character template and the
        ' 25-character practice name: 58 - 22 + 15 + 25 = 76.
        Dim esperado As Integer = MensatekDatos.Mensaje.Length - 22 + 15 + pConfiguracion.Vertical("EMPRESA", False).Length
        Assert.Equal($"Nº caracteres: {esperado}", f.LabelNumCaracteres.Text)
        ' 76 characters fit in one credit at 160 per credit, while the 200 characters below need
        ' two.
        Assert.Equal("Nº créditos: 1 (160 caracteres = 1 crédito)", f.LabelNumCreditos.Text)

        f.TextBoxMensaje.Text = New String("x"c, 200)
        Assert.Equal("Nº créditos: 2 (160 caracteres = 1 crédito)", f.LabelNumCreditos.Text)

        f.TextBoxRemitente.Text = "CLINICA"
        f.TextBoxUsuario.Text = "clinica@demo"
        f.TextBoxClave.Text = "secreta"
        f.ButtonGrabar.PerformClick()
        ' Clearing the in-memory settings proves LeerConfiSms reloads what was saved.
        MensatekDatos = Nothing
        Assert.True(LeerConfiSms())
        Assert.Equal(New String("x"c, 200), MensatekDatos.Mensaje)
        Assert.Equal("clinica@demo", MensatekDatos.Usuario)
        Assert.Equal("secreta", MensatekDatos.Clave)
    End Sub

    <Fact>
    Public Sub Recordatorios_DeManana_ConElMovilYElColorDeCadaCita()
        IniciarPasarela(25)
        Dim manana As Date = Today.AddDays(1)
        NuevaCita(manana, "09:00", "GARCIA, LUIS", "", "612345678", 2)
        NuevaCita(manana, "09:30", "MARTIN, EVA", "912345678 712345678", "", 1)
        NuevaCita(manana, "10:00", "SANZ, PAZ", "912345678", "", 2)
        NuevaCita(manana, "10:30", "", "", "600000000", 1, "NOTA")
        NuevaCita(manana.AddDays(1), "09:00", "OTRO DIA", "", "655555555", 1)

        Dim f As New FormSmsRecordatorio
        f.Show()
        Assert.Equal("Nº CRÉDITOS DISPONIBLES = 25", f.LabelCredito.Text)
        ' Of the four appointments tomorrow, the nameless one with EstadoFinal NOTA is not listed,
        ' nor is the one the day after.
        Assert.Equal(3, f.Dgv.Rows.Count)
        Dim filas = f.Dgv.Rows.Cast(Of DataGridViewRow).ToDictionary(Function(r) CStr(r.Cells("PACIENTE").Value))
        ' The Movil field is used when it is filled in.
        Assert.Equal("612345678", filas("GARCIA, LUIS").Cells("MOVILSMS").Value)
        Assert.Equal(Color.Green, filas("GARCIA, LUIS").Cells("PACIENTE").Style.BackColor)
        ' With Movil empty, the mobile comes from Telefono: from 912345678 712345678 the list
        ' takes 712345678.
        Assert.Equal("712345678", filas("MARTIN, EVA").Cells("MOVILSMS").Value)
        Assert.Equal(Color.Yellow, filas("MARTIN, EVA").Cells("PACIENTE").Style.BackColor)
        Assert.Equal("", filas("SANZ, PAZ").Cells("MOVILSMS").Value)
        ' Green goes with state 2 and a mobile, yellow with state 1, and red where no mobile was
        ' found, even with state 2.
        Assert.Equal(Color.Red, filas("SANZ, PAZ").Cells("PACIENTE").Style.BackColor)
    End Sub

    <Fact>
    Public Sub Sms_Enviar_RegistraElTextoDescuentaCreditosYCuentaEnLaCita()
        IniciarPasarela(10)
        Dim cita As Integer = NuevaCita(Today.AddDays(1), "09:00", "GARCIA, LUIS", "", "612345678", 1)
        Dim cSms As New ClassSMS
        Dim respuestas As New Dictionary(Of Integer, ClassSMS.RespMensatek)

        ' A one-part message gives Res 1, and the credit drops from 10 to 9.
        respuestas.Add(cita, cSms.EnviarSMS("Le recordamos su cita el 16/12/2026 a las 09:00 en Clínica Demostración S.L.", "34612345678"))
        Assert.Equal("1", respuestas(cita).Res)
        Assert.Equal("9", respuestas(cita).Cred)
        ' Successful responses set SMS to 1 on their appointment.
        Assert.True(cSms.ActualizarSmsEnAgenda(respuestas))
        Assert.Equal(1, CInt(Escalar("SELECT SMS FROM Agenda_Citacion WHERE IDCita=" & cita)))

        ' A message of two parts takes two credits.
        Assert.Equal("2", cSms.EnviarSMS(New String("a"c, 200), "34712345678").CreditosUsados)
        ' The 200-character message used 2 credits, so 10 - 1 - 2 = 7 remain.
        Assert.Equal("7", cSms.ConsultaCredito().Cred)
        Dim registro() As String = MensajesRegistrados()
        Assert.Equal(2, registro.Length)
        ' Log lines are tab-separated. The third and fourth fields are sender and number, and the
        ' text comes last.
        Assert.Equal({"CLINICA", "34612345678"}, registro(0).Split(ControlChars.Tab).Skip(2).Take(2).ToArray)
        Assert.EndsWith(vbTab & "Le recordamos su cita el 16/12/2026 a las 09:00 en Clínica Demostración S.L.", registro(0))
    End Sub

    <Fact>
    Public Sub Sms_ClaveIncorrectaOSinCredito_Rechazado()
        IniciarPasarela(1)
        Dim cita As Integer = NuevaCita(Today.AddDays(1), "09:00", "GARCIA, LUIS", "", "612345678", 1)
        Dim cSms As New ClassSMS

        MensatekDatos.Clave = "otra"
        ' A wrong password gives Res -1, and Val reads the credit reply as 0.
        Assert.Equal("-1", cSms.EnviarSMS("Hola", "34612345678").Res)
        Assert.Equal(0, Val(cSms.ConsultaCredito().Cred))

        MensatekDatos.Clave = "secreta"
        ' With 1 credit left, a message needing 2 is refused with Res 0 and FaltaCreditos 1.
        Dim sinCredito As ClassSMS.RespMensatek = cSms.EnviarSMS(New String("a"c, 200), "34612345678")
        Assert.Equal("0", sinCredito.Res)
        Assert.Equal("1", sinCredito.FaltaCreditos)
        ' A refused response marks nothing and returns False. Nothing is logged and the credit
        ' stays at 1.
        Assert.False(cSms.ActualizarSmsEnAgenda(New Dictionary(Of Integer, ClassSMS.RespMensatek) From {{cita, sinCredito}}))
        Assert.Equal(0, CInt(Escalar("SELECT SMS FROM Agenda_Citacion WHERE IDCita=" & cita)))
        Assert.Empty(MensajesRegistrados())
        Assert.Equal("1", cSms.ConsultaCredito().Cred)
    End Sub

    <Fact>
    Public Sub Recordatorios_CambiarEstadoDeConfirmacion()
        Dim cita As Integer = NuevaCita(Today.AddDays(1), "09:00", "GARCIA, LUIS", "", "612345678", 1)
        Entrar(2)
        ' Confirming as user 2 sets state 2, listed as CONFIRMADA, and records user 2 as the one
        ' who confirmed.
        Assert.True((New ClassSMS).ActualizarEstadoCitacion(cita, 2))
        Dim fila As DataRow = (New ClassSMS).ObtenerCitas(Today.AddDays(1)).Rows(0)
        Assert.Equal("CONFIRMADA", CStr(fila("Estado")))
        Assert.Equal(2, CInt(Escalar("SELECT idUsuarioConfirma FROM Agenda_Citacion WHERE IDCita=" & cita)))
    End Sub

    ' ---------------------------------------------------------------- messaging between stations

    ''' <summary>A valid silent WAV file for the messaging's ring (carpetaLocal\ringout.wav).</summary>
    Private Sub CrearSonido()
        Using w As New BinaryWriter(File.Create(Path.Combine(carpetaLocal, "ringout.wav")))
            ' 800 samples of 8-bit mono at 8000 Hz, each 128 (silence for unsigned 8-bit PCM),
            ' make a tenth of a second. The RIFF size is 36 header bytes plus the data.
            Dim datos As Integer = 800
            w.Write(Encoding.ASCII.GetBytes("RIFF")) : w.Write(36 + datos) : w.Write(Encoding.ASCII.GetBytes("WAVEfmt "))
            w.Write(16) : w.Write(CShort(1)) : w.Write(CShort(1)) : w.Write(8000) : w.Write(8000) : w.Write(CShort(1)) : w.Write(CShort(8))
            w.Write(Encoding.ASCII.GetBytes("data")) : w.Write(datos) : w.Write(Enumerable.Repeat(CByte(128), datos).ToArray)
        End Using
    End Sub

    <Fact>
    Public Sub Mensajeria_ATodosYAElegidos_LlegaAlOtroPuestoConSuColor()
        ' Both stations have messaging enabled, and the test runs as PC1.
        Ejecutar("UPDATE CONFI_HORIZONTAL SET NombrePC='PC1', UsarMensajeria=@s WHERE Estacion=1", New Dictionary(Of String, Object) From {{"@s", True}})
        Ejecutar("UPDATE CONFI_HORIZONTAL SET NombrePC='PC2', UsarMensajeria=@s WHERE Estacion=2", New Dictionary(Of String, Object) From {{"@s", True}})
        ' puestoNombre is a module global, so it is saved here and restored in Finally.
        Dim puestoAnterior As String = puestoNombre
        puestoNombre = "PC1"
        puestoPreferidosUDP = ""
        CrearSonido()

        ' The other station listens on loopback 59901, where messages are sent. The 5 s timeout
        ' makes Receive throw instead of hanging.
        Using otroPuesto As New UdpClient(New IPEndPoint(IPAddress.Loopback, 59901))
            otroPuesto.Client.ReceiveTimeout = 5000
            Dim f As New FormMensajeriaUDP
            f.Show()
            Try
                Application.DoEvents()
                f.BtnTodos.PerformClick()
                f.TxtMensaje.Text = "Buenos días"
                f.ButtonEnviar.PerformClick()
                Dim remoto As New IPEndPoint(IPAddress.Any, 0)
                Assert.Equal("TODOS|PC1|ADMIN|Buenos días", Encoding.UTF8.GetString(otroPuesto.Receive(remoto)))

                f.BtnNiguno.PerformClick()
                f.PanDestinatarios.Controls.Cast(Of CheckBox).Single(Function(c) c.Text = "PC2").Checked = True
                ' This button sends the fixed text SIGUIENTE PACIENTE to the checked station only.
                f.Button2.PerformClick()
                Assert.Equal("PC2|PC1|ADMIN|SIGUIENTE PACIENTE", Encoding.UTF8.GetString(otroPuesto.Receive(remoto)))

                ' The other station answers: a message for another station is not shown, one for this one is,
                ' in the sender's colour (PC2 is the second station: Blue).
                Dim destino As New IPEndPoint(IPAddress.Loopback, 59900)
                ' Both datagrams go to the form's port 59900. The one for PC3 must be dropped and
                ' the one for PC1 shown.
                For Each mensaje As String In {"PC3|PC2|DRA. LOPEZ|No es para ti", "PC1|PC2|DRA. LOPEZ|Ya voy"}
                    Dim bytes() As Byte = Encoding.UTF8.GetBytes(mensaje)
                    otroPuesto.Send(bytes, bytes.Length, destino)
                Next
                ' Reception is asynchronous, so this waits up to 15 s with the message loop
                ' running.
                Esperar(Function() f.RichTextBox1.Text.Contains("Ya voy"), 15)
                Assert.Contains("PC2 - DRA. LOPEZ >> Ya voy", f.RichTextBox1.Text)
                Assert.DoesNotContain("No es para ti", f.RichTextBox1.Text)
                f.RichTextBox1.Select(f.RichTextBox1.Text.IndexOf("Ya voy"), 1)
                ' The first character of the shown message is selected to read the sender's
                ' colour.
                Assert.Equal(Color.Blue.ToArgb, f.RichTextBox1.SelectionColor.ToArgb)
            Finally
                ' The flag is set before Close, and the station name is put back whatever the
                ' outcome.
                f.OrdenCierreMDI = True
                f.Close()
                puestoNombre = puestoAnterior
            End Try
        End Using
    End Sub

End Class
