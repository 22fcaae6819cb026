' Exercises the program's start-up work against throwaway Access databases: login and lock screen,
' demo licence days, rental check, station registration, users, configuration forms, backup, SQL
' scripts and logo loading. xUnit builds a new instance for each test. The constructor gives each
' instance its own temp folder holding copies of the built blank and demo databases. UsarBaseDatos
' makes one of those copies the live LanteVia.accdb and resets the module's shared globals, so a
' test does not see another test's user, licence state or cached tables. Tests drive forms by
' setting controls and calling PerformClick, then check module globals, form fields and rows read
' back through Escalar.
Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports LanteVia

''' <summary>
''' Start, licence, stations, users and administration jobs (issues 8 and 14). Each test works on its
''' own data folder with a copy of the blank (or demo) database the build makes, set up as Sub Main
''' leaves the module after CargarSetUpPuestoXml and CargarVertical.
''' </summary>
Public Class StartTests
    Implements IDisposable

    ''' <summary>
    ''' Per-test root folder. It always ends with the directory separator, because UsarBaseDatos and
    ''' several tests join names onto it by plain concatenation, as in carpeta &amp;
    ''' "LanteVia.accdb".
    ''' </summary>
    Private ReadOnly carpeta As String

    Public Sub New()
        ' The code under test formats and parses dates with the thread culture. Fixing it to es-ES
        ' keeps the date strings compared in the licence and clock tests the same on any machine.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("es-ES")
        ' The "N" format gives 32 hex digits with no dashes, so every test instance gets a
        ' distinct folder name.
        carpeta = Path.Combine(Path.GetTempPath(), "lantevia_" & Guid.NewGuid.ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(Path.Combine(carpeta, "Base", "BBDD"))
        ' Both databases are copied up front so any test can switch to the demo data later without
        ' rebuilding the folder.
        For Each bd As String In {"LanteViaInicial.accdb", "LanteViaDemo.accdb"}
            File.Copy(BaseDatosConstruida(bd), Path.Combine(carpeta, "Base", "BBDD", bd))
        Next
        ' Tests start on the blank database unless they call UsarBaseDatos("LanteViaDemo.accdb")
        ' themselves.
        UsarBaseDatos("LanteViaInicial.accdb")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' OpenForms is copied with ToList first, because disposing a form removes it from that
        ' collection during the loop.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
        ' Any failure, such as a database file still held open, is swallowed so cleanup cannot
        ' fail an otherwise passing test.
        Try
            Directory.Delete(carpeta, True)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Looks first in the build output's Base\BBDD folder, then in the output root, and returns the
    ''' first file that exists. If neither exists, the FileNotFoundException carries only the name
    ''' and fails the constructor.
    ''' </summary>
    Private Shared Function BaseDatosConstruida(nombre As String) As String
        Dim origen As String = AppDomain.CurrentDomain.BaseDirectory
        For Each ruta As String In {Path.Combine(origen, "Base", "BBDD", nombre), Path.Combine(origen, nombre)}
            If File.Exists(ruta) Then Return ruta
        Next
        Throw New FileNotFoundException(nombre)
    End Function

    ''' <summary>
    ''' The live database becomes a copy of Base\BBDD\nombre and the module is set as after the start's
    ''' first steps.
    ''' </summary>
    Private Sub UsarBaseDatos(nombre As String)
        ' The overwrite flag lets a test replace the blank copy made by the constructor with the
        ' demo data.
        File.Copy(Path.Combine(carpeta, "Base", "BBDD", nombre), carpeta & "LanteVia.accdb", True)
        ' Data, local and base folders all point into the temp folder, so nothing the program
        ' writes lands outside it.
        carpetaDatosLanteVia = carpeta
        carpetaLocal = carpeta
        carpetaBase = carpeta & "Base" & Path.DirectorySeparatorChar
        nombreBBDD = "LanteVia.accdb"
        ' Builds the ACE OLEDB 12.0 connection string to the live copy, with the credentials
        ' suffix appended after the file's semicolon.
        ccLanteVia = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & carpeta & "LanteVia.accdb;" & pCredenciales
        ' Resets shared state: an empty DataSet so tables reload, a blank user whose Id is 0 (the
        ' rejected-login test relies on this), unregistered, and demo ended with zero days until
        ' Proteccion recomputes them.
        DScomun = New DataSet
        UsuarioApp = New ClassEntidadUsuario
        RegistradoOK = False
        DemoFinalizada = True
        DemoDiasRestantes = 0
        creaGestionPresente = False
        ' Sub Main's own ClassBD and loading window are private to the module.
        Dim modulo As Type = GetType(ClassUsuario).Assembly.GetType("LanteVia.ModuleLanteVia")
        modulo.GetField("claseBD", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, New ClassBD)
        modulo.GetField("Fcarga", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, New FormCarga)
        pConfiguracion = New ClaseSetup
        ' CargarVertical must succeed here; otherwise the test stops before its own steps run.
        Assert.True(pConfiguracion.CargarVertical())
    End Sub

    ''' <summary>
    ''' Runs one SQL statement on a fresh ClassBD against the current live copy. UPDATE calls also
    ''' go through it, and their result is ignored.
    ''' </summary>
    Private Function Escalar(sql As String) As Object
        Return (New ClassBD).EjecutarEscalar(ccLanteVia, sql, Nothing)
    End Function

    ''' <summary>
    ''' Inserts an active user allowed to run the program. Iniciales takes the first three
    ''' characters, so "ANA" gives "ANA". The Id is read back after InsertarUsuario fills it.
    ''' </summary>
    Private Function NuevoUsuario(nombreCorto As String, clave As String) As Integer
        Dim cUsuario As New ClassUsuario
        With cUsuario.eUsuario
            .Nombre = nombreCorto & " Nombre"
            .NombreCorto = nombreCorto
            .Iniciales = Left(nombreCorto, 3)
            .Clave = clave
            .EjecutarPrograma = True
            .Activo = True
        End With
        Assert.True(cUsuario.InsertarUsuario())
        Return cUsuario.eUsuario.Id
    End Function

    ' ---------------------------------------------------------------- login and lock

    <Fact>
    Public Sub Entrada_ClaveCorrecta_AbreComoEseUsuario()
        UsarBaseDatos("LanteViaDemo.accdb")
        ' Users and dictionaries are loaded before the form is built, since the test selects demo
        ' user ids in its combo.
        Assert.True(CargaUsuarios())
        CrearDiccionarios()

        Dim f As New FormClave
        f.Show()
        ' In the demo data, user 2 with key "demo" is a doctor and not an administrator, as the
        ' asserts below show.
        f.ComboBoxUsuarios.SelectedValue = 2
        f.TextBoxClave.Text = "demo"
        f.ButtonAceptar.PerformClick()

        Assert.True(f.ClaveOK)
        Assert.Equal(2, UsuarioApp.Id)
        Assert.Equal("DRA. LOPEZ", UsuarioApp.NombreCorto)
        Assert.True(UsuarioApp.EsMedico)
        Assert.False(UsuarioApp.EsAdministrador)
    End Sub

    <Fact>
    Public Sub Entrada_ClaveIncorrectaOUsuarioInactivo_Rechazada()
        UsarBaseDatos("LanteViaDemo.accdb")
        Assert.True(CargaUsuarios())
        CrearDiccionarios()

        Dim f As New FormClave
        f.Show()
        ' "ADMIN" is rejected for user 1 while "admin" is accepted in the lock test, so the key
        ' comparison is case-sensitive.
        f.ComboBoxUsuarios.SelectedValue = 1
        f.TextBoxClave.Text = "ADMIN"
        f.ButtonAceptar.PerformClick()
        Assert.False(f.ClaveOK)
        Assert.Equal("CONTRASEÑA INCORRECTA", f.LabelMensaje.Text)
        ' A failed login leaves UsuarioApp as the blank user that UsarBaseDatos set, with Id 0.
        Assert.Equal(0, UsuarioApp.Id)

        ' Once user 2 is inactive, its correct key "demo" no longer passes. User 3 with an empty
        ' key is rejected too.
        Escalar("UPDATE Usuarios SET Activo=False WHERE Id=2")
        Assert.False(f.ComprobarClave(2, "demo"))
        Assert.False(f.ComprobarClave(3, ""))
    End Sub

    <Fact>
    Public Sub Bloqueo_SoloSeCierraConUnaClaveValida()
        UsarBaseDatos("LanteViaDemo.accdb")
        Assert.True(CargaUsuarios())
        CrearDiccionarios()
        Assert.True((New FormClave).ComprobarClave(1, "admin"))

        ' With cargando False the form opens as a lock rather than at start-up: there is no cancel
        ' button, and Close leaves it showing.
        Dim f As New FormClave With {.cargando = False}
        f.Show()
        Assert.False(f.ButtonCancelar.Visible)
        f.Close()
        Assert.True(f.Visible)

        f.ComboBoxUsuarios.SelectedValue = 2
        f.TextBoxClave.Text = "demo"
        f.ButtonAceptar.PerformClick()
        Assert.True(f.ClaveOK)
        ' Only a valid key both sets ClaveOK and hides the lock, switching the session to the user
        ' who entered it.
        Assert.False(f.Visible)
        Assert.Equal(2, UsuarioApp.Id)
    End Sub

    ' ---------------------------------------------------------------- licence

    <Fact>
    Public Sub Licencia_PrimerDiaDeDemo_QuedanNoventaDias()
        UsarBaseDatos("LanteViaDemo.accdb")
        ' As PrimeraEjecucion stores the first run: the day before, encrypted.
        pConfiguracion("CLAVE PRIMARIA", "_OCULTO", "TEXT") = (New claseRegistro).Encriptar(Format(DateAdd(DateInterval.Day, -1, Now), "ddMMyyyyHHmmss"))

        ' Proteccion returns False for the unregistered demo copy and recomputes the demo globals:
        ' with one day elapsed, 90 days remain.
        Assert.False(Proteccion())

        Assert.False(DemoFinalizada)
        Assert.Equal(90, DemoDiasRestantes)
        Dim f As New FormAcercaDe
        f.Show()
        Assert.Equal("Modo DEMO. Nº días restantes: 90", f.LabRegistro.Text)
    End Sub

    <Fact>
    Public Sub Licencia_DiasDesdeLaPrimeraEjecucion()
        Dim c As New claseRegistro
        ' Traced values: one day ago gives 1 and a future date two days ahead gives -2, so the
        ' count is signed. A date-only ddMMyyyy string 91 days back gives 91, so both the
        ' 14-character and the 8-character forms are read.
        Assert.Equal(1, c.DiasTrascurridosDesdeFecha(Format(DateAdd(DateInterval.Day, -1, Now), "ddMMyyyyHHmmss")))
        Assert.Equal(91, c.DiasTrascurridosDesdeFecha(Format(DateAdd(DateInterval.Day, -91, Now), "ddMMyyyy")))
        Assert.Equal(-2, c.DiasTrascurridosDesdeFecha(Format(DateAdd(DateInterval.Day, 2, Now), "ddMMyyyyHHmmss")))
        ' Unreadable: 0 days, which Proteccion counts as an ended demo.
        Assert.Equal(0, c.DiasTrascurridosDesdeFecha(c.Desencriptar("no es una fecha")))
        ' An empty string decrypts to an empty string.
        Assert.Equal("", c.Desencriptar(""))
    End Sub

    <Fact>
    Public Sub Registro_CodigoQueNoCorrespondeAlCif_Rechazado()
        UsarBaseDatos("LanteViaDemo.accdb")
        ' valorAcodificar is the value the entered licence code is checked against; the typed code
        ' does not match it.
        Dim f As New FormRegistro With {.valorAcodificar = "B-0000 0000"}
        f.Show()
        f.TextBoxCodigo.Text = "4F21A0C3D9E8B7"
        f.ButtonActivar.PerformClick()

        Assert.False(f.AppRegistrada)
        Assert.False(RegistradoOK)
        Assert.Equal("EL CÓDIGO DE LICENCIA NO ES VÁLIDO", f.LabelMensaje.Text)
        ' After a rejected code, the stored CLAVE SECUNDARIA stays empty.
        Assert.Equal("", pConfiguracion.VerticalClave("CLAVE SECUNDARIA", "?", False))
        ' An empty value with an empty code is also rejected.
        Assert.False((New FormRegistro With {.valorAcodificar = ""}).ComprobarCodigo(""))
    End Sub

    <Fact>
    Public Sub Alquiler_SinFechaDeFin_NoEstaAlCorriente()
        ' The blank database holds no rental end date, so the check fails and the rental globals
        ' stay False and empty.
        Dim f As New FormModoAlquiler
        Assert.False(f.ComprobarAlquiler())
        Assert.False(f.AlquilerLicenciaOK)
        Assert.False(AlquilerAlCorriente)
        Assert.Equal("", AlquilerFin)
    End Sub

    ' ---------------------------------------------------------------- station, clock

    <Fact>
    Public Sub Puesto_OcupaLaPrimeraPlazaLibre()
        ' On the blank database no station is configured for this computer before registration.
        Assert.False(pConfiguracion.CargarHorizontal())
        Assert.False(pConfiguracion.CargarPuesto())

        ' RegistrarEquipo claims the first free row of CONFI_HORIZONTAL, which is station 1 here,
        ' and writes the computer name into it and into the globals.
        Assert.True(pConfiguracion.RegistrarEquipo())

        Assert.Equal(1, puestoId)
        Assert.Equal(My.Computer.Name, puestoNombre)
        Assert.Equal(My.Computer.Name, CStr(Escalar("SELECT NombrePC FROM CONFI_HORIZONTAL WHERE Estacion=1")))
        Assert.True(pConfiguracion.CargarPuesto())
    End Sub

    <Fact>
    Public Sub Puesto_SinPlazasLibres_NoSeRegistra()
        ' With every station row already holding another name there is no free slot. Registration
        ' fails and the computer name is written nowhere.
        Escalar("UPDATE CONFI_HORIZONTAL SET NombrePC='OTRO'")
        Assert.False(pConfiguracion.RegistrarEquipo())
        Assert.Equal(0, CInt(Escalar("SELECT COUNT(*) FROM CONFI_HORIZONTAL WHERE NombrePC='" & My.Computer.Name & "'")))
    End Sub

    <Fact>
    Public Sub Reloj_UltimaEjecucionPosteriorAHoy_SeDetecta()
        FechaHoy = Now.ToShortDateString
        ' As Sub Main reads it: a fresh database stores today as the last run.
        Assert.False(CDate(pConfiguracion.VerticalClave("FECHA ULTIMA EJECUCION", CStr(FechaHoy), False)) > FechaHoy)
        Assert.Equal(CStr(FechaHoy), pConfiguracion.Vertical("FECHA ULTIMA EJECUCION", False))

        ' Storing tomorrow makes the last run later than today, which is the condition this
        ' comparison detects.
        pConfiguracion("FECHA ULTIMA EJECUCION", "APLICACION", "TEXT") = DateAdd(DateInterval.Day, 1, FechaHoy).ToShortDateString
        Assert.True(CDate(pConfiguracion.VerticalClave("FECHA ULTIMA EJECUCION", CStr(FechaHoy), False)) > FechaHoy)
    End Sub

    ' ---------------------------------------------------------------- users

    <Fact>
    Public Sub Usuarios_NuevoUsuario_OcupaLaPrimeraPlazaLibre()
        Dim id As Integer = NuevoUsuario("ANA", "clave")

        ' The first user inserted into the blank database gets Id 1.
        Assert.Equal(1, id)
        Assert.True(CargaUsuarios())
        Assert.Equal(1, DScomun.Tables("USUARIOS").Rows.Count)
        Dim otro As New ClassUsuario
        otro.eUsuario.Nombre = "Otra"
        otro.eUsuario.NombreCorto = "ANA"
        otro.eUsuario.Iniciales = "OT"
        ' A second user with the same NombreCorto counts as existing, even with a different name
        ' and initials.
        Assert.True(otro.ComprobarExistencia(False))
    End Sub

    <Fact>
    Public Sub Usuarios_GrabarDetalle_ConservaLosTratamientos()
        Dim id As Integer = NuevoUsuario("ANA", "clave")
        ' Tratamientos is set directly in the table; the save below must not overwrite it.
        Escalar("UPDATE Usuarios SET Tratamientos='T_ATS' WHERE Id=" & id)
        ' The Especialidades table must load before the detail form opens.
        Assert.NotNull((New ClassBD).ObtenerTabla(ccLanteVia, "Especialidades", True, True))
        Dim f As New FormUsuarioDetalle
        Assert.True(f.cUsuario.ObtenerUsuario(id))
        f.Show()
        f.TextBoxNotas.Text = "Recepción"
        f.ButtonGrabar.PerformClick()

        ' Saving changes only the edited notes, and the earlier Tratamientos value survives the
        ' write.
        Assert.True(f.seGrabo)
        Assert.Equal("T_ATS", CStr(Escalar("SELECT Tratamientos FROM Usuarios WHERE Id=" & id)))
        Assert.Equal("Recepción", CStr(Escalar("SELECT Notas FROM Usuarios WHERE Id=" & id)))
    End Sub

    <Fact>
    Public Sub CambioClave_ClaveActualIncorrecta_Rechazada()
        Dim id As Integer = NuevoUsuario("ANA", "vieja")
        ' The change-key form works on the logged-in user's Id.
        UsuarioApp.Id = id

        Dim f As New FormCambiaClave
        f.Show()
        f.TextBoxClaveActual.Text = "otra"
        f.TextBoxClaveNueva.Text = "nueva"
        f.TextBoxClaveRepita.Text = "nueva"
        f.ButtonAceptar.PerformClick()
        Assert.False(f.claveCambiada)
        Assert.Equal("LA CONTRASEÑA ACTUAL NO ES CORRECTA", f.LabelMensaje.Text)

        ' The same form instance is reused. After a correct current key, the new key validates and
        ' the old one stops working.
        f.TextBoxClaveActual.Text = "vieja"
        f.TextBoxClaveNueva.Text = "nueva"
        f.TextBoxClaveRepita.Text = "nueva"
        f.ButtonAceptar.PerformClick()
        Assert.True(f.claveCambiada)
        Assert.True((New FormClave).ComprobarClave(id, "nueva"))
        Assert.False((New FormClave).ComprobarClave(id, "vieja"))
    End Sub

    ' ---------------------------------------------------------------- configuration

    <Fact>
    Public Sub ConfiguracionVertical_AlCerrar_GrabaYAplica()
        ' The flag starts False so that a True value afterwards can only come from closing the
        ' form.
        mostrarInfoEconomica = False
        Dim f As New FormConfiVertical
        f.Show()
        ' The edit goes into the shared DScomun table the form shows. Closing the form writes it
        ' to the database and applies it to mostrarInfoEconomica.
        DScomun.Tables("CONFI_VERTICAL").Select("CLAVE='INFO ECONOMICA'")(0)("VALOR1") = "1"
        f.Close()

        Assert.Equal("1", CStr(Escalar("SELECT VALOR1 FROM CONFI_VERTICAL WHERE CLAVE='INFO ECONOMICA'")))
        Assert.True(mostrarInfoEconomica)
    End Sub

    <Fact>
    Public Sub ConfiguracionHorizontal_GrabaLosDatosDelPuesto()
        Dim f As New FormConfiHorizontal
        f.Show()
        Dim tabla As DataTable = CType(f.Dgv.DataSource, DataTable)
        ' The grid has one row per allowed computer, LimiteOrdenadores rows, whether or not each
        ' station is registered.
        Assert.Equal(LimiteOrdenadores, tabla.Rows.Count)
        tabla.Select("Estacion=2")(0)("ImpresoraRecetas") = "PDF"

        Assert.True(f.GrabarCambios())
        Assert.Equal("PDF", CStr(Escalar("SELECT ImpresoraRecetas FROM CONFI_HORIZONTAL WHERE Estacion=2")))
    End Sub

    <Fact>
    Public Sub RutaDatos_SeGuardaEnSetupLanteVia()
        Dim otra As String = Path.Combine(carpeta, "otra")
        Directory.CreateDirectory(otra)
        Dim f As New FormConfiLocal
        f.Show()
        ' GrabarRuta rejects a folder that does not exist and a folder with no LanteVia.accdb in
        ' it.
        Assert.False(f.GrabarRuta(Path.Combine(carpeta, "no existe"), False))
        Assert.False(f.GrabarRuta(otra, False))
        File.Copy(carpeta & "LanteVia.accdb", Path.Combine(otra, "LanteVia.accdb"))

        Assert.True(f.GrabarRuta(otra, False))

        ' A saved path does not change the live globals. They change only when
        ' CargarSetUpPuestoXml rereads the setup, which yields the folder with a trailing
        ' backslash.
        Assert.Equal(carpeta, carpetaDatosLanteVia)
        Assert.True(CargarSetUpPuestoXml())
        Assert.Equal(otra & "\", carpetaDatosLanteVia)
        Assert.Contains(otra & "\LanteVia.accdb", ccLanteVia)
    End Sub

    <Fact>
    Public Sub Aseguradoras_NuevaAseguradora_LaOfreceLaFicha()
        ' The insurer list must be loaded before the form opens. After saving, the new name
        ' appears in dicAseguradoras, which other forms use.
        Assert.True(CargarAseguradoras())
        Dim f As New FormAseguradoras
        f.Show()
        f.TextBoxNueva.Text = "MUTUA EJEMPLO"
        f.ButtonAnadir.PerformClick()

        Assert.True(f.GrabarCambios())
        Assert.Contains("MUTUA EJEMPLO", dicAseguradoras.Values)
    End Sub

    ' ---------------------------------------------------------------- backup and scripts

    <Fact>
    Public Sub CopiaSeguridad_LlegaAlDestinoYSeRecuerda()
        ' stubs/cmd stands in for Windows' cmd and robocopy, as the start script puts it on PATH.
        Dim stubs As String = AppDomain.CurrentDomain.BaseDirectory
        ' Walks up from the output folder until stubs/cmd/cmd is found. That folder is then put
        ' first on PATH, so the backup's commands resolve to it.
        Do Until File.Exists(Path.Combine(stubs, "stubs", "cmd", "cmd"))
            stubs = Path.GetDirectoryName(stubs.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Environment.SetEnvironmentVariable("PATH", Path.Combine(stubs, "stubs", "cmd") & Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
        ' The destination lies outside carpeta, so the Finally block removes it separately.
        Dim destino As String = Path.Combine(Path.GetTempPath(), "lantevia_copia_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(destino)
        Try
            Dim f As New FormBackup
            f.Show()
            f.LabelDestino.Text = destino
            f.ButtonCopia.PerformClick()
            f.Close()

            Assert.True(File.Exists(Path.Combine(destino, "LanteVia.accdb")))
            ' Weekday with vbSunday returns 1 for Sunday, so subtracting 1 indexes the array; a
            ' Wednesday gives 4 - 1 = 3, "miercoles". The names have no accents, matching the
            ' folder names the backup creates.
            Dim dia As String = {"domingo", "lunes", "martes", "miercoles", "jueves", "viernes", "sabado"}(Weekday(Now, vbSunday) - 1)
            Assert.True(File.Exists(Path.Combine(destino, "_BBDD", dia, "LanteVia.accdb")))
            ' A successful copy also remembers its destination in RUTA COPIA SEGURIDAD.
            Assert.Equal(destino, CStr(pConfiguracion.VerticalClave("RUTA COPIA SEGURIDAD", "?", False)))
        Finally
            ' The Finally block removes the destination even when an assert fails.
            Directory.Delete(destino, True)
        End Try
    End Sub

    <Fact>
    Public Sub Scripts_SeSaltaElYaAplicado()
        ' Marks script 1 as already applied, so running the list should skip it.
        pConfiguracion("ID_ULTIMO_SCRIPT", "_OCULTO", "NUMERO") = 1
        Directory.CreateDirectory(carpeta & "scripts")
        File.WriteAllText(Path.Combine(carpeta, "scripts", "lantevia-001.sql"), "CREATE TABLE Script001 (Id INTEGER)")
        File.WriteAllText(Path.Combine(carpeta, "scripts", "lantevia-002.sql"), "CREATE TABLE Script002 (Id INTEGER)")

        Dim f As New FormScriptBd
        f.Show()
        ' The files are added to the list directly instead of through the form's folder selection.
        f.ListBoxArchivosScripts.Items.Add(Path.Combine(carpeta, "scripts", "lantevia-001.sql"))
        f.ListBoxArchivosScripts.Items.Add(Path.Combine(carpeta, "scripts", "lantevia-002.sql"))
        f.ButtonEjecutarScript.PerformClick()

        ' Script 001 is skipped and 002 runs, the counter moves to 2, and exactly one .bak copy of
        ' the database appears in Base\BBDD.
        Assert.False((New ClassBD).ComprobarExistenciaTabla("Script001", "Id"))
        Assert.True((New ClassBD).ComprobarExistenciaTabla("Script002", "Id"))
        Assert.Equal("2", pConfiguracion.Vertical("ID_ULTIMO_SCRIPT", False))
        Assert.Single(Directory.GetFiles(Path.Combine(carpeta, "Base", "BBDD"), "*.bak"))
    End Sub

    ' ---------------------------------------------------------------- logo

    <Fact>
    Public Sub CargarLogotipo_SeGuardaReducidoEnLaCarpetaDeDatos()
        ' The data folder ends in a backslash, as CargarSetUpPuestoXml leaves it.
        carpetaDatosLanteVia = carpeta.TrimEnd(Path.DirectorySeparatorChar) & "\"
        ' The second logo copy is written into RecetatorUSB, so that folder must already exist.
        Directory.CreateDirectory(carpeta & "RecetatorUSB")
        Dim original As String = carpeta & "consulta.png"
        ' A 400×100 image that ends up 200×50 shows the logo is halved with its 4:1 ratio kept.
        Using imagen As New Bitmap(400, 100)
            imagen.Save(original, Imaging.ImageFormat.Png)
        End Using
        ' Mono's file dialog and message box are forms: the file name is typed and both are answered.
        Dim reloj As New System.Windows.Forms.Timer With {.Interval = 50}
        ' The menu handler blocks inside modal dialogs, so this timer polls every 50 ms and
        ' answers them. It finds Mono's dialogs by their internal type names, DialogForm and
        ' MessageBoxForm.
        AddHandler reloj.Tick, Sub()
                                   For Each dialogo As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible).ToList()
                                       Dim controles As List(Of Control) = dialogo.Controls.Cast(Of Control).ToList()
                                       If dialogo.GetType.Name = "DialogForm" Then
                                           ' Types the full file path into the editable combo box
                                           ' and presses Open.
                                           controles.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = original
                                           controles.OfType(Of Button).First(Function(b) b.Text = "Open").PerformClick()
                                       ElseIf dialogo.GetType.Name = "MessageBoxForm" Then
                                           ' Setting DialogResult closes the modal message box.
                                           dialogo.DialogResult = DialogResult.OK
                                       End If
                                   Next
                               End Sub
        reloj.Start()
        Using f As New FormMain
            f.MenuCargarLogo.PerformClick()
        End Using
        ' The timer is disposed only after the menu handler has returned, once every dialog has
        ' been answered.
        reloj.Dispose()

        ' Loading the image inside Using releases the file, so Dispose can delete the folder.
        Using logo As Image = Image.FromFile(carpeta & "Logo.png")
            Assert.Equal(New Size(200, 50), logo.Size)
        End Using
        Assert.True(File.Exists(Path.Combine(carpeta, "RecetatorUSB", "LogoColegiado.png")))
    End Sub
End Class
