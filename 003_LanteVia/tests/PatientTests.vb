' Exercises the application's patient windows and classes end to end: each fact opens real forms,
' fills their controls, clicks their buttons and then reads the Access copy back through Escalar
' or ClassBD to check what was stored. The constructor must run first, because it points every
' shared global (folder, connection string, DataSet, user, configuration) at a fresh per-test copy
' of the demo database. Modal windows cannot be driven directly, so AlMostrarse arms a timer
' before the click that opens one, and that timer answers the window from inside its message loop.
' Dispose closes the forms and removes the folder.
Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports LanteVia

''' <summary>
''' Patient jobs (issues 9 and 10): search, record, new patient and its rules, merge, alerts,
''' history, evolution, tutor, capture mode; documents, images, consent texts and the consent PDF,
''' treatment sheets. Each test works on its own data folder with a copy of the demo database the
''' build makes (patients 1 JUAN GARCÍA PÉREZ with an alert and a history, 2 ANA MARTÍN SÁNCHEZ,
''' 3 LUCÍA RUIZ GÓMEZ, 4 PABLO LÓPEZ RUIZ, a minor whose tutor is 3), inside the demo period,
''' logged in as the demo doctor (Id 2).
''' </summary>
Public Class PatientTests
    Implements IDisposable

    ''' <summary>
    ''' Per-test working folder that always ends in a directory separator, because the setup and the
    ''' code under test build paths by plain concatenation such as carpeta &amp; "LanteVia.accdb".
    ''' </summary>
    Private ReadOnly carpeta As String

    ''' <summary>
    ''' Builds an isolated environment for one fact, and the order matters: files first, then the
    ''' globals that point at them, then the module fields, configuration, protection check,
    ''' catalogues and finally the login.
    ''' </summary>
    Public Sub New()
        ' The culture is set before anything reads dates or formats text, so FechaHoy, the
        ' "dd/MM/yyyy" visit date used in the image fact and the Spanish messages all match the
        ' assertions.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("es-ES")
        ' A new GUID per instance keeps facts that run side by side from sharing a database file.
        carpeta = Path.Combine(Path.GetTempPath(), "lantevia_pac_" & Guid.NewGuid.ToString("N")) & Path.DirectorySeparatorChar
        ' The consent PDF is written into this subfolder, and the consent facts look for it there.
        Directory.CreateDirectory(carpeta & "Consentimientos")
        Dim origen As String = AppDomain.CurrentDomain.BaseDirectory
        ' The demo database is looked for under Base\BBDD next to the test binaries first and then
        ' in the binaries folder itself; File.Copy throws if neither exists, which fails the fact
        ' at once.
        Dim bd As String = Path.Combine(origen, "Base", "BBDD", "LanteViaDemo.accdb")
        If Not File.Exists(bd) Then bd = Path.Combine(origen, "LanteViaDemo.accdb")
        File.Copy(bd, carpeta & "LanteVia.accdb")

        carpetaDatosLanteVia = carpeta
        carpetaLocal = carpeta
        nombreBBDD = "LanteVia.accdb"
        ' Every later query, including Escalar, goes through this connection string, so all reads
        ' and writes hit the copy and not the original demo file.
        ccLanteVia = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & carpeta & "LanteVia.accdb;" & pCredenciales
        ' The shared DataSet, the user and the feature flags are reset because they are
        ' process-wide globals, and a value left over from an earlier fact (for example usoHC or
        ' dniObligatorio set to True) would change validation.
        DScomun = New DataSet
        UsuarioApp = New ClassEntidadUsuario
        RegistradoOK = False
        FechaHoy = Now.ToShortDateString
        dniObligatorio = False
        usoHC = False
        creaGestionPresente = False
        ' These two module fields are not public, so reflection is the only way to replace them
        ' with fresh instances for this fact.
        Dim modulo As Type = GetType(ClassUsuario).Assembly.GetType("LanteVia.ModuleLanteVia")
        modulo.GetField("claseBD", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, New ClassBD)
        modulo.GetField("Fcarga", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, New FormCarga)
        pConfiguracion = New ClaseSetup
        Assert.True(pConfiguracion.CargarVertical())
        ' Inside the demo period: the first run was yesterday (as PrimeraEjecucion stores it).
        pConfiguracion("CLAVE PRIMARIA", "_OCULTO", "TEXT") = (New claseRegistro).Encriptar(Format(DateAdd(DateInterval.Day, -1, Now), "ddMMyyyyHHmmss"))
        ' Protection runs only after the first-run key has been written, and the next assertion
        ' expects that key to place the run inside the demo period.
        Proteccion()
        Assert.False(DemoFinalizada)
        ' The users, dictionaries, specialities, insurers, document types, consent parameters and
        ' treatments are loaded here because the forms fill their combos and toolbars from these
        ' shared catalogues when they load.
        Assert.True(CargaUsuarios())
        CrearDiccionarios()
        CargarEspecialidades()
        CargarAseguradoras()
        CargarTiposDocumento()
        CargarParametrosConsentimientos()
        CargaTratamientos()
        ' Logs in as user 2, the doctor that the record and consent facts expect as the selected
        ' doctor.
        Assert.True((New FormClave).ComprobarClave(2, "demo"))
    End Sub

    ''' <summary>
    ''' Tears down in order: forms first, so nothing still holds the database or image files open,
    ''' then the folder.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' The open forms are copied to a list first, because disposing a form takes it out of
        ' Application.OpenForms while that collection is being walked.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
        ' Deletion can still fail if a file is held by another process; the folder is then left in
        ' the temp path instead of failing a fact that already passed.
        Try
            Directory.Delete(carpeta, True)
        Catch
        End Try
    End Sub

    Private Function Escalar(sql As String, ParamArray valores() As Object) As Object
        Dim parametros As New Dictionary(Of String, Object)
        For i As Integer = 0 To valores.Length - 1
            parametros.Add("@p" & i, valores(i))
        Next
        Return (New ClassBD).EjecutarEscalar(ccLanteVia, sql, parametros)
    End Function

    ''' <summary>
    ''' Answers a modal window (or message box) of type nombreTipo as soon as it shows.
    ''' </summary>
    Private Shared Sub AlMostrarse(nombreTipo As String, accion As Action(Of Form))
        ' A Windows Forms timer ticks on the UI thread only while a message loop runs, which is
        ' exactly what happens inside the ShowDialog or message box opened by the next click; it
        ' must therefore be armed before that click and not after.
        Dim reloj As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler reloj.Tick, Sub()
                                   ' The window is matched by type name and must already be
                                   ' visible, so a hidden instance of the same type left from
                                   ' earlier is ignored.
                                   Dim f As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.GetType.Name = nombreTipo AndAlso x.Visible)
                                   If f IsNot Nothing Then
                                       ' The timer is stopped and disposed before the action runs,
                                       ' so the action fires once even when it opens further
                                       ' windows that pump messages.
                                       reloj.Stop()
                                       reloj.Dispose()
                                       accion(f)
                                   End If
                               End Sub
        reloj.Start()
    End Sub

    ''' <summary>
    ''' Setting DialogResult on the modal form closes it and returns that value to the code that
    ''' showed it, for example Yes to a delete confirmation.
    ''' </summary>
    Private Shared Sub ResponderMensaje(respuesta As DialogResult)
        AlMostrarse("MessageBoxForm", Sub(f) f.DialogResult = respuesta)
    End Sub

    ''' <summary>
    ''' Extracts the text of a PDF with the pdftotext command-line tool, which must be on the PATH;
    ''' the "-" argument sends the text to standard output.
    ''' </summary>
    Private Shared Function TextoPdf(ruta As String) As String
        Dim psi As New ProcessStartInfo("pdftotext", """" & ruta & """ -") With {.RedirectStandardOutput = True, .UseShellExecute = False}
        Using p As Process = Process.Start(psi)
            ' Standard output is read to the end before WaitForExit, so a large PDF cannot fill
            ' the pipe and leave both processes waiting on each other.
            Dim texto As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return texto
        End Using
    End Function

    ''' <summary>
    ''' Opens a blank patient record in capture mode and fills the minimum a new patient needs; the
    ''' form is shown first so its load step has run before the fields are set, and a mobile number
    ''' is always filled so the phone check passes unless a fact clears it.
    ''' </summary>
    Private Function FichaNueva(nombre As String, apellidos As String, nif As String, nacimiento As Date) As FormPaciente
        Dim f As New FormPaciente With {.ModoCaptura = True}
        f.Show()
        f.TexNombre.Text = nombre
        f.TexApellidos.Text = apellidos
        f.TexNIF.Text = nif
        f.TexMovil.Text = "600111222"
        f.DTPfechaN.Value = nacimiento
        Return f
    End Function

    ''' <summary>
    ''' Writes a small file into the test folder so the document window has a real source file to
    ''' copy.
    ''' </summary>
    Private Function FicheroDePrueba(nombre As String, contenido As Byte()) As String
        Dim ruta As String = Path.Combine(carpeta, nombre)
        File.WriteAllBytes(ruta, contenido)
        Return ruta
    End Function

    ' ---------------------------------------------------------------- search, record, capture

    <Fact>
    Public Sub Buscar_PorApellidosYPorApellidosComaNombre()
        ' Surnames containing RUIZ in either position match; the grid is sorted here because only
        ' the set of rows is checked, not their order.
        Dim f As New FormPacientes
        f.Show()
        f.TextBoxApellidos.Text = "RUIZ"
        f.ButtonBuscar.PerformClick()
        Assert.Equal({"LÓPEZ RUIZ", "RUIZ GÓMEZ"}, f.Dgv.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Apellidos").Value)).OrderBy(Function(x) x))

        ' "Apellidos, Nombre": either part matches.
        f.TextBoxApellidos.Text = "SÁNCHEZ, ANA"
        ' With "Apellidos, Nombre" only patient 2 comes back, and the record counter label
        ' reflects that single row.
        f.ButtonBuscar.PerformClick()
        Assert.Equal(2, CInt(Assert.Single(f.Dgv.Rows.Cast(Of DataGridViewRow)).Cells("cp").Value))
        Assert.Equal("Nº Registros: 1", f.LabelNumRegistros.Text)
    End Sub

    <Fact>
    Public Sub Buscar_NoEncuentraBajasNiNombresAjenos()
        ' Patient 3 is marked as removed first, so a search for its exact surnames must return
        ' nothing.
        Escalar("UPDATE Paciente SET Baja=True WHERE cp=3")
        Dim f As New FormPacientes
        f.Show()
        f.TextBoxApellidos.Text = "RUIZ GÓMEZ"
        f.ButtonBuscar.PerformClick()
        Assert.Equal(0, f.Dgv.Rows.Count)
        Assert.Equal("NO SE HAN ENCONTRADO REGISTROS", f.LabelMensajin.Text)

        Dim c As New ClasePaciente
        c.EntidadPaciente.PacienteNombre = "MARTÍN SÁNCHEZ, ANA"
        ' BuscarPacientePorNombre returns 1 and fills PacienteCp when the "SURNAMES, NAME" form
        ' matches, here patient 2, and returns -1 when the text has no comma.
        Assert.Equal(1, c.BuscarPacientePorNombre())
        Assert.Equal(2, c.EntidadPaciente.PacienteCp)
        c.EntidadPaciente.PacienteNombre = "SIN COMA"
        Assert.Equal(-1, c.BuscarPacientePorNombre())
    End Sub

    <Fact>
    Public Sub Ficha_AbreElPacienteConSusDatos()
        Dim f As New FormPaciente
        ' The patient number is set before Show, because the record is read from the database
        ' while the form loads.
        f.ClasePaciente.EntidadPaciente.PacienteCp = 1
        f.Show()
        Assert.Equal("JUAN", f.TexNombre.Text)
        Assert.Equal("GARCÍA PÉREZ", f.TexApellidos.Text)
        Assert.Equal("ALÉRGICO A LA PENICILINA", f.TextBoxAlerta1.Text)
        Assert.Equal("HOMBRE", f.ComboBoxSexo.Text)
        Assert.Equal(1, f.ComboBoxAseguradoras.SelectedValue)
        Assert.Equal(2, f.ComboBoxMedicos.SelectedValue)
        ' The caption is built as surnames followed by the name, and the tutor picker stays hidden
        ' for an adult patient.
        Assert.Equal("Paciente: GARCÍA PÉREZ JUAN", f.Text)
        Assert.True(f.ToolStrip1.Visible)
        Assert.False(f.ButtonSeleccionarTutor.Visible)
    End Sub

    <Fact>
    Public Sub ModoCaptura_DevuelveElPacienteElegidoTrasMostrarSuAlerta()
        ' Capture mode opens the list with a preset search; choosing the patient first shows its
        ' alert as a message, which is answered OK here, and then hides the list with the chosen
        ' patient's data.
        Dim f As New FormPacientes With {.modoCaptura = True, .cadenaBusqueda = "GARCÍA"}
        f.Show()
        ResponderMensaje(DialogResult.OK)
        f.ButtonCaptura.PerformClick()

        Assert.Equal(1, f.ePacienteSeleccionado.PacienteCp)
        Assert.Equal("ALÉRGICO A LA PENICILINA", f.ePacienteSeleccionado.PacienteAleta1)
        Assert.Equal(1, f.ePacienteSeleccionado.PacienteAseguradoraId)
        Assert.False(f.Visible)
    End Sub

    ' ---------------------------------------------------------------- new patient and its rules

    <Fact>
    Public Sub Nuevo_SeGrabaConNumeroDeHistoria()
        ' With clinical history numbers enabled, the number button proposes the next free number,
        ' which is 5 with the demo data.
        usoHC = True
        Dim f As FormPaciente = FichaNueva("Eva", "Sanz Gil", "11111111H", New Date(1990, 3, 4))
        f.BtnNumero.PerformClick()
        Assert.Equal("5", f.TexHC.Text)
        f.ComboBoxSexo.SelectedIndex = 0
        f.ComboBoxAseguradoras.SelectedValue = 2
        f.ComboBoxMedicos.SelectedValue = 2
        ' Names and surnames are stored in upper case, the first sex option is stored as "M", and
        ' the insurer chosen in the combo is saved.
        f.ButtonGrabar.PerformClick()

        Assert.True(f.SeGrabo)
        Dim cp As Integer = f.ClasePaciente.EntidadPaciente.PacienteCp
        Dim fila As DataRow = (New ClassBD).ObtenerRegistro(ccLanteVia, "SELECT * FROM Paciente WHERE cp=@p", New Dictionary(Of String, Object) From {{"@p", cp}})
        Assert.Equal("EVA", fila("Nombre"))
        Assert.Equal("SANZ GIL", fila("Apellidos"))
        Assert.Equal("M", fila("Sexo"))
        Assert.Equal(New Date(1990, 3, 4), fila("FechaN"))
        Assert.Equal(2, CInt(fila("AseguradoraId")))
        Assert.Equal(5, CInt(fila("HC")))

        ' Reopening the patient from its new number checks that it is found again, and that the
        ' last-update date is today.
        Dim otra As New FormPaciente
        otra.ClasePaciente.EntidadPaciente.PacienteCp = cp
        otra.Show()
        Assert.Equal("SANZ GIL", otra.TexApellidos.Text)
        Assert.Equal(Now.Date, otra.ClasePaciente.EntidadPaciente.PacienteFultAct)
        Assert.Equal(False, fila("Baja"))
    End Sub

    <Fact>
    Public Sub Nuevo_DniObligatorioVacioORepetido_NoSeGraba()
        ' With the ID document required, an empty NIF is rejected first; the NIF already used by
        ' patient 2 is rejected next, and the patient count stays at the demo's four.
        dniObligatorio = True
        Dim f As FormPaciente = FichaNueva("Eva", "Sanz Gil", "", New Date(1990, 3, 4))
        f.ButtonGrabar.PerformClick()
        Assert.False(f.SeGrabo)
        Assert.Equal("ERROR. COMPROBAR DNI PACIENTE", f.LabelMensajin.Text)

        f.TexNIF.Text = "00000002W"
        f.ButtonGrabar.PerformClick()
        Assert.False(f.SeGrabo)
        Assert.Equal("YA EXISTE UN PACIENTE CON EL MISMO NÚMERO DE IDENTIDAD", f.LabelMensajin.Text)
        Assert.Equal(4, CInt(Escalar("SELECT COUNT(*) FROM Paciente")))

        ' An edited patient does not clash with its own DNI.
        Dim c As New ClasePaciente
        ' ComprobarPacienteUnicoPorDNI returns True when some patient other than the given number
        ' already has the NIF: excluding patient 2 gives False, while -1 excludes nobody and gives
        ' True.
        Assert.False(c.ComprobarPacienteUnicoPorDNI("00000002W", 2))
        Assert.True(c.ComprobarPacienteUnicoPorDNI("00000002W", -1))
    End Sub

    <Fact>
    Public Sub Nuevo_SinNombreOSinTelefonos_NoSeGraba()
        ' The name is checked before the phones, so the phone message only appears once a name is
        ' present.
        Dim f As FormPaciente = FichaNueva("", "Sanz Gil", "", New Date(1990, 3, 4))
        f.ButtonGrabar.PerformClick()
        Assert.Equal("ERROR. COMPROBAR NOMBRE PACIENTE", f.LabelMensajin.Text)
        f.TexNombre.Text = "Eva"
        f.TexMovil.Text = ""
        f.ButtonGrabar.PerformClick()
        Assert.Equal("ERROR. COMPROBAR TELÉFONOS", f.LabelMensajin.Text)
        Assert.False(f.SeGrabo)
    End Sub

    <Fact>
    Public Sub Editar_SeGrabaElMedicoYLaAseguradora()
        Dim f As New FormPaciente
        f.ClasePaciente.EntidadPaciente.PacienteCp = 2
        f.Show()
        ' The profession is stored in upper case, and the insurer change is written in the same
        ' save.
        f.TexProfesion.Text = "Jueza"
        f.ComboBoxAseguradoras.SelectedValue = 1
        f.ButtonGrabar.PerformClick()

        Assert.True(f.SeGrabo)
        Assert.Equal("GRABACIÓN OK", f.LabelMensajin.Text)
        Assert.Equal("JUEZA", Escalar("SELECT Profesion FROM Paciente WHERE cp=2"))
        Assert.Equal(1, CInt(Escalar("SELECT AseguradoraId FROM Paciente WHERE cp=2")))
    End Sub

    <Fact>
    Public Sub Editar_FueraDelPeriodoDemo_NoSeGraba()
        ' Once the demo period is over, saving is refused behind a message answered OK, and the
        ' stored profession keeps its demo value.
        DemoFinalizada = True
        Dim f As New FormPaciente
        f.ClasePaciente.EntidadPaciente.PacienteCp = 2
        f.Show()
        f.TexProfesion.Text = "Jueza"
        ResponderMensaje(DialogResult.OK)
        f.ButtonGrabar.PerformClick()

        Assert.False(f.SeGrabo)
        Assert.Equal("ABOGADA", Escalar("SELECT Profesion FROM Paciente WHERE cp=2"))
    End Sub

    <Fact>
    Public Sub BarraDeLaFicha_AbreSusPantallas()
        ' The user's treatments are set to one table name so the record's toolbar gets a button
        ' whose Tag is that table.
        UsuarioApp.Tratamientos = "T_ESTETICA"
        Dim f As New FormPaciente
        f.ClasePaciente.EntidadPaciente.PacienteCp = 1
        f.Show()
        f.TsbDocumentos.PerformClick()
        f.TsbAntecedentes.PerformClick()
        f.TsbProcesos.PerformClick()
        f.ToolStrip1.Items.OfType(Of ToolStripButton).Single(Function(b) CStr(b.Tag) = "T_ESTETICA").PerformClick()

        ' Each toolbar button opens an MDI child of the main window, named after the patient
        ' number or the treatment, which is how each one is found here.
        Dim hijas As Form() = LanteVia.My.MyProject.Forms.FormMain.MdiChildren
        Assert.Equal(1, hijas.OfType(Of FormGestionDocumental).Single(Function(x) x.Name = "FormGD1").pacienteId)
        Assert.Equal(1, hijas.OfType(Of FormAntecedentes).Single(Function(x) x.Name = "Antecedentes1").pacienteId)
        Assert.Equal(1, hijas.OfType(Of FormProcesos).Single(Function(x) x.Name = "1FormProcesos1").pacienteId)
        Assert.Equal("T_ESTETICA", hijas.OfType(Of FormATS).Single(Function(x) x.Name = "FormEstetica1").NombreTabla)
    End Sub

    ' ---------------------------------------------------------------- tutor of a minor

    <Fact>
    Public Sub Tutor_DelMenorSeMuestraYSeEligeOtro()
        Dim f As New FormPaciente
        ' Patient 4 is a minor, so the tutor box and the button to open the tutor's record are
        ' shown, filled with patient 3.
        f.ClasePaciente.EntidadPaciente.PacienteCp = 4
        f.Show()
        Assert.True(f.TextBoxTutor.Visible)
        Assert.Equal("RUIZ GÓMEZ, LUCÍA", f.TextBoxTutor.Text)
        Assert.True(f.ButtonVerFichaTutor.Visible)
        f.ButtonVerFichaTutor.PerformClick()
        Assert.Equal(3, LanteVia.My.MyProject.Forms.FormMain.MdiChildren.OfType(Of FormPaciente).Single(Function(x) x.Name = "FormPaciente3").ClasePaciente.EntidadPaciente.PacienteCp)

        ' The tutor picker opens the patient list modally; the armed handler searches, then
        ' captures the first result, and the record shows it as the new tutor.
        AlMostrarse("FormPacientes", Sub(p)
                                          Dim lista As FormPacientes = CType(p, FormPacientes)
                                          lista.TextBoxApellidos.Text = "MARTÍN"
                                          lista.ButtonBuscar.PerformClick()
                                          lista.ButtonCaptura.PerformClick()
                                      End Sub)
        f.ButtonSeleccionarTutor.PerformClick()
        Assert.Equal("MARTÍN SÁNCHEZ, ANA", f.TextBoxTutor.Text)
        ' The new tutor reaches the database only when the record is saved.
        f.ButtonGrabar.PerformClick()
        Assert.Equal(2, CInt(Escalar("SELECT TutorId FROM Paciente WHERE cp=4")))
    End Sub

    ' ---------------------------------------------------------------- alerts, history, evolution

    <Fact>
    Public Sub Alertas_SeGrabanEnElPacienteYEnLaTablaDelLlamador()
        ' The alerts table is keyed 1 to 4 and belongs to the caller; the window writes the edited
        ' alerts back into this same Hashtable as well as into the patient row.
        Dim alertas As New Hashtable From {{1, "ALÉRGICO A LA PENICILINA"}, {2, ""}, {3, ""}, {4, ""}}
        Dim f As New FormPacienteAlertas With {.pacienteCp = 1, .pacienteNombre = "GARCÍA PÉREZ JUAN", .htAlertas = alertas, .modo = True}
        f.Show()
        Assert.Equal("ALÉRGICO A LA PENICILINA", f.TextBoxAlerta1.Text)
        f.TextBoxAlerta3.Text = "MARCAPASOS"
        f.ButtonGrabar.PerformClick()

        Assert.True(f.seGrabo)
        Assert.Equal("MARCAPASOS", alertas(3))
        Assert.Equal("MARCAPASOS", Escalar("SELECT Alerta3 FROM Paciente WHERE cp=1"))
        Assert.Equal("ALÉRGICO A LA PENICILINA", Escalar("SELECT Alerta1 FROM Paciente WHERE cp=1"))
    End Sub

    <Fact>
    Public Sub Antecedentes_SeCreanYSeVuelvenALeer()
        ' The first save creates the history row for patient 2; reopening with only the patient
        ' number must read it back, and the count shows the second window did not add another row.
        Dim f As New FormAntecedentes With {.pacienteId = 2, .pacienteNombre = "ANA MARTÍN SÁNCHEZ", .pacienteEdad = "41"}
        f.Show()
        f.TextBoxPersonales.Text = "ASMA"
        f.ButtonGrabar.PerformClick()
        Assert.Equal("GRABACIÓN SATISFACTORIA", f.LabelMensajin.Text)
        f.Close()

        Dim g As New FormAntecedentes With {.pacienteId = 2}
        g.Show()
        Assert.Equal("ASMA", g.TextBoxPersonales.Text)
        Assert.Equal(1, CInt(Escalar("SELECT COUNT(*) FROM Antecedentes WHERE PacienteId=2")))
    End Sub

    <Fact>
    Public Sub Evolucion_SeGrabaEnElPaciente()
        ' The window fills its patient label from the database given only the patient number.
        Dim f As New FormEvolucion With {.pacienteId = 1}
        f.Show()
        Assert.Equal("GARCÍA PÉREZ JUAN", f.LabelPaciente.Text)
        f.TextBoxEvolucion.Text = "Mejora clara"
        f.ButtonGrabar.PerformClick()
        Assert.Equal("Mejora clara", Escalar("SELECT Evolucion FROM Paciente WHERE cp=1"))
        f.Close()
        Assert.False(f.Visible)
    End Sub

    ' ---------------------------------------------------------------- merge

    <Fact>
    Public Sub Fusionar_MueveLasFilasYAñadeLosAntecedentesAlPacienteQueQueda()
        ' The kept patient's history row (Id 2) is not numbered as the patient (cp 3).
        Escalar("INSERT INTO Antecedentes (PacienteId, Medicacion, Personales, Familiares, Biologicos) VALUES (3, 'A', 'B', 'C', 'D')")
        ' Patient 2 is the one being merged away, and its history texts begin with "+" so the
        ' concatenation order can be seen: kept text first, then the merged one.
        Escalar("INSERT INTO Antecedentes (PacienteId, Medicacion, Personales, Familiares, Biologicos) VALUES (2, '+a', '+b', '+c', '+d')")
        Escalar("INSERT INTO Gestion_Documental (PacienteId, TipoId, Nota, Extension) VALUES (2, 1, 'x', '.pdf')")
        Escalar("INSERT INTO Imagenes (Cp, Tabla) VALUES (2, 'Procesos')")
        Escalar("INSERT INTO Agenda_Citacion (Fecha, Hora, Nombre, cp) VALUES (@p0, '10:00', 'MARTÍN SÁNCHEZ, ANA', 2)", New Date(2026, 12, 16))

        ' Fusionar(2, 3, ...) moves patient 2's rows into patient 3: each history field becomes
        ' kept plus merged, for example "A" & "+a" gives "A+a"; documents, images and appointments
        ' change patient number; patient 2 is marked removed while its own history row stays as it
        ' was.
        Assert.True((New ClasePaciente).Fusionar(2, 3, 0, 0))

        Assert.Equal("A+a", Escalar("SELECT Medicacion FROM Antecedentes WHERE PacienteId=3"))
        Assert.Equal("D+d", Escalar("SELECT Biologicos FROM Antecedentes WHERE PacienteId=3"))
        Assert.Equal("+a", Escalar("SELECT Medicacion FROM Antecedentes WHERE PacienteId=2"))
        Assert.Equal(1, CInt(Escalar("SELECT COUNT(*) FROM Gestion_Documental WHERE PacienteId=3")))
        Assert.Equal(1, CInt(Escalar("SELECT COUNT(*) FROM Imagenes WHERE Cp=3")))
        Assert.Equal(1, CInt(Escalar("SELECT COUNT(*) FROM Agenda_Citacion WHERE cp=3")))
        Assert.Equal(True, Escalar("SELECT Baja FROM Paciente WHERE cp=2"))
        Assert.Equal(False, Escalar("SELECT Baja FROM Paciente WHERE cp=3"))
    End Sub

    <Fact>
    Public Sub Fusionar_SinAntecedentesEnElQueQueda_SeLeTraspasan()
        ' When the kept patient has no history row, the merged patient's row is reassigned to it
        ' instead of being concatenated, so patient 1 is left with none.
        Assert.True((New ClasePaciente).Fusionar(1, 2, 0, 0))
        Assert.Equal("ENALAPRIL 10 MG", Escalar("SELECT Medicacion FROM Antecedentes WHERE PacienteId=2"))
        Assert.Equal(0, CInt(Escalar("SELECT COUNT(*) FROM Antecedentes WHERE PacienteId=1")))
    End Sub

    ' ---------------------------------------------------------------- documents

    <Fact>
    Public Sub Documentos_SeAñadenListanEditanCapturanYBorran()
        ' The new document is copied into a Documentos folder under the data folder, named doc_,
        ' the patient name without spaces, the patient number and the new Id.
        Dim origen As String = FicheroDePrueba("informe.pdf", {37, 80, 68, 70})
        Dim alta As New FormGesDocDetalle With {.PacienteId = 1, .PacienteNombre = "GARCÍA PÉREZ JUAN", .Archivo = origen}
        alta.Show()
        alta.ComboBoxTipo.SelectedValue = 2
        alta.TextBoxNota.Text = "Informe de alta"
        alta.ButtonGrabar.PerformClick()
        Assert.True(alta.SeGrabo)
        Dim copia As String = Path.Combine(carpeta, "Documentos", $"doc_GARCÍAPÉREZJUAN_1_{alta.Id}.pdf")
        Assert.True(File.Exists(copia))
        Assert.Equal(Path.GetFileName(copia), (New ClassGestorDocumental).ObtenerNombreDocumento(alta.Id))

        Dim lista As New FormGestionDocumental With {.pacienteId = 1, .pacienteNombre = "GARCÍA PÉREZ JUAN", .ModoCaptura = True}
        lista.Show()
        Dim fila As DataGridViewRow = Assert.Single(lista.Dgv.Rows.Cast(Of DataGridViewRow))
        Assert.Equal("INFORME", fila.Cells("Tipo").Value)

        ' Editing goes through a new detail window given the existing Id; the open list only shows
        ' the change after RecargarDatos.
        Dim edicion As New FormGesDocDetalle With {.Id = alta.Id, .PacienteId = 1, .TipoId = 2, .Nota = "Informe de alta"}
        edicion.Show()
        edicion.ComboBoxTipo.SelectedValue = 4
        edicion.TextBoxNota.Text = "Otro"
        edicion.ButtonGrabar.PerformClick()
        lista.RecargarDatos()
        Assert.Equal("OTROS", lista.Dgv.Rows(0).Cells("Tipo").Value)
        Assert.Equal("Otro", lista.Dgv.Rows(0).Cells("Nota").Value)

        ' In capture mode the list returns the Id of the selected document instead of opening it.
        lista.ButtonCapturar.PerformClick()
        Assert.Equal(alta.Id, lista.DocumentoId)

        Dim otra As New FormGestionDocumental With {.pacienteId = 1, .pacienteNombre = "GARCÍA PÉREZ JUAN"}
        otra.Show()
        ' Deleting asks for confirmation, answered Yes, and removes both the grid row and the
        ' table row.
        ResponderMensaje(DialogResult.Yes)
        otra.ButtonEliminar.PerformClick()
        Assert.Equal(0, otra.Dgv.Rows.Count)
        Assert.Equal(0, CInt(Escalar("SELECT COUNT(*) FROM Gestion_Documental")))
    End Sub

    <Fact>
    Public Sub Documentos_SinArchivoOSinTipo_NoSeGraban()
        ' The type is checked before the file, and a path that does not exist counts as no file,
        ' so nothing is saved.
        Dim f As New FormGesDocDetalle With {.PacienteId = 1, .PacienteNombre = "GARCÍA PÉREZ JUAN", .Archivo = Path.Combine(carpeta, "no_existe.pdf")}
        f.Show()
        f.ButtonGrabar.PerformClick()
        Assert.Equal("SELECCIONE EL TIPO DE DOCUMENTO", f.LabelMensajin.Text)
        f.ComboBoxTipo.SelectedValue = 1
        f.ButtonGrabar.PerformClick()
        Assert.Equal("SELECCIONE EL ARCHIVO DEL DOCUMENTO", f.LabelMensajin.Text)
        Assert.False(f.SeGrabo)
        Assert.Equal(0, CInt(Escalar("SELECT COUNT(*) FROM Gestion_Documental")))
    End Sub

    <Fact>
    Public Sub TiposDeDocumento_SeGuardanAlCerrar()
        Dim f As New FormGesDocTipos
        f.Show()
        ' The new type is added straight to the shared DataSet table the window is bound to;
        ' closing asks whether to save, answered Yes, and the save must also refresh the type
        ' dictionary.
        Dim nueva As DataRow = DScomun.Tables("Gestion_Documental_Tipos").NewRow()
        nueva("Tipo") = "RADIOGRAFÍA"
        DScomun.Tables("Gestion_Documental_Tipos").Rows.Add(nueva)
        ResponderMensaje(DialogResult.Yes)
        f.Close()

        Assert.Equal(1, CInt(Escalar("SELECT COUNT(*) FROM Gestion_Documental_Tipos WHERE Tipo='RADIOGRAFÍA'")))
        Assert.Contains("RADIOGRAFÍA", dicTiposDocumentos.Values)
    End Sub

    ' ---------------------------------------------------------------- images

    <Fact>
    Public Sub Imagenes_SeAñadenYSeVenPorTablaYVisita()
        Dim png As String = Path.Combine(carpeta, "foto.png")
        ' A tiny 8 by 6 PNG is enough: the width read back later proves the stored copy is the
        ' same picture.
        Using b As New Bitmap(8, 6)
            b.Save(png, Imaging.ImageFormat.Png)
        End Using
        Dim f As New FormImagenes With {.pacienteCp = 1, .pacienteNombre = "GARCÍA PÉREZ JUAN", .TABLA = "Procesos", .TablaDescripcion = "Historia Clínica",
                                        .visitaId = 7, .visitaFecha = "14/12/2026", .especialidadId = 1, .especialidad = "MEDICINA GENERAL"}
        f.Show()
        f.TextBoxObservaciones.Text = "Lesión en el brazo"
        ' AgregarImagen stores the row with the window's table, visit, date and notes, copies the
        ' file as img_ plus the Id under an Imagenes folder, and returns the Id.
        Dim id As Integer = f.AgregarImagen(png)
        Assert.True(id > 0)
        Assert.True(File.Exists(Path.Combine(carpeta, "Imagenes", $"img_{id}.png")))

        ' A second window filtered by the same table and visit lists that single image and
        ' preloads it; the "14/12/2026" visit date is read back as a date under the es-ES culture.
        Dim otra As New FormImagenes With {.pacienteCp = 1, .TABLA = "Procesos", .visitaId = 7, .imagenPrecargar = id}
        otra.Show()
        Assert.Equal("Lesión en el brazo", Assert.Single(otra.Dgv.Rows.Cast(Of DataGridViewRow)).Cells("Observaciones").Value)
        Assert.Equal(8, otra.PictureBoxImagen.Image.Width)
        Assert.Equal(New Date(2026, 12, 14), otra.Dgv.Rows(0).Cells("Fecha").Value)

        ' The filters are exclusive: another visit or another table finds nothing, while TODAS
        ' ignores the table and finds the one image.
        Assert.Equal(0, (New FormImagenes With {.pacienteCp = 1, .TABLA = "Procesos", .visitaId = 8}).CargarImagenes())
        Assert.Equal(0, (New FormImagenes With {.pacienteCp = 1, .TABLA = "VisitasG"}).CargarImagenes())
        Assert.Equal(1, (New FormImagenes With {.pacienteCp = 1, .TABLA = "TODAS"}).CargarImagenes())
        Assert.Equal("GARCÍA PÉREZ, JUAN", Escalar("SELECT paciente FROM V_FOTOS_POR_PATOLOGIA WHERE Id_Imagen=@p0", id))
    End Sub

    ' ---------------------------------------------------------------- consents

    <Fact>
    Public Sub ConsentimientosTxt_SeGuardanConSusParametrosYSeCapturan()
        Dim f As New FormConsentimientosTxt
        f.Show()
        f.TextBoxTitulo.Text = "VACUNACIÓN"
        ' The [DOCTOR] placeholder in the text is tied to the DOCTOR parameter by checking it, and
        ' the save stores one link row for it.
        f.TextBoxContenido.Text = "Informado por [DOCTOR]."
        f.CheckedListBoxParametros.SetItemChecked(f.CheckedListBoxParametros.Items.IndexOf("DOCTOR"), True)
        f.ButtonGrabar.PerformClick()
        Assert.Equal("GRABACIÓN SATISFACTORIA", f.LabelMensajin.Text)
        Dim id As Integer = CInt(Escalar("SELECT Id FROM CONSENTIMIENTOS_TXT WHERE TITULO='VACUNACIÓN'"))
        Assert.Equal(1, CInt(Escalar("SELECT COUNT(*) FROM CONSENTIMIENTOS_TXT_RELACION_PARAMETROS WHERE CONSENTIMIENTO_ID=@p0", id)))

        ' Selecting a row in capture mode re-checks the parameters saved with that consent, and
        ' capture returns its Id and raw text with the placeholder untouched.
        Dim captura As New FormConsentimientosTxt With {.modoCaptura = True}
        captura.Show()
        Dim fila As DataGridViewRow = captura.Dgv.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("TITULO").Value) = "VACUNACIÓN")
        captura.Dgv.CurrentCell = fila.Cells("TITULO")
        Assert.True(captura.CheckedListBoxParametros.GetItemChecked(captura.CheckedListBoxParametros.Items.IndexOf("DOCTOR")))
        captura.ButtonCapturar.PerformClick()
        Assert.Equal(id, captura.idCapturado)
        Assert.Equal("Informado por [DOCTOR].", captura.contenidoCapturado)
    End Sub

    <Fact>
    Public Sub ConsentimientoPdf_DelMenorLleveElBloqueDelTutorYLosParametros()
        Dim ficha As New FormPaciente
        ficha.ClasePaciente.EntidadPaciente.PacienteCp = 4
        ficha.Show()
        ' The toolbar passes the minor's sex and tutor number to the consent window, which the
        ' copy below reuses.
        ficha.TsbConsentimientosTxt.PerformClick()
        Dim hija As FormGenerarConsentimientoTxt = LanteVia.My.MyProject.Forms.FormMain.MdiChildren.OfType(Of FormGenerarConsentimientoTxt).Single()
        Assert.Equal("HOMBRE", hija.pacienteSexo)
        Assert.Equal(3, hija.tutorId)
        ' The main window is not shown here: the same consent window is used on its own.
        Dim f As New FormGenerarConsentimientoTxt With {.pacienteNombre = hija.pacienteNombre, .pacienteNIF = hija.pacienteNIF,
                                                        .pacienteEdad = hija.pacienteEdad, .pacienteSexo = hija.pacienteSexo, .tutorId = hija.tutorId}
        f.Show()

        ' The consent is chosen twice: its parameter boxes are not repeated.
        For vez As Integer = 1 To 2
            AlMostrarse("FormConsentimientosTxt", Sub(c)
                                                      Dim lista As FormConsentimientosTxt = CType(c, FormConsentimientosTxt)
                                                      lista.Dgv.CurrentCell = lista.Dgv.Rows(0).Cells("TITULO")
                                                      lista.ButtonCapturar.PerformClick()
                                                  End Sub)
            f.ButtonSeleccionarConsentimiento.PerformClick()
        Next
        Assert.Equal({"TextBoxZONA", "TextBoxCOMPLICACIONES"}, f.GroupBox1.Controls.OfType(Of TextBox).Select(Function(t) t.Name).ToArray())
        f.GroupBox1.Controls("TextBoxZONA").Text = "ANTEBRAZO IZQUIERDO"

        ' The doctor chooser lists doctors as labels, and Label has no PerformClick, so its
        ' protected OnClick is invoked by reflection to raise the click.
        AlMostrarse("FormSeleccionador", Sub(s)
                                              Dim etiqueta As Label = s.Controls.OfType(Of Label).First(Function(l) l.Text.Contains("López"))
                                              GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(etiqueta, {EventArgs.Empty})
                                          End Sub)
        f.ButtonSeleccionarMedico.PerformClick()
        ' After writing the PDF the window tries to open it, which throws Win32Exception when no
        ' viewer is registered; the file is already written by then.
        Try
            f.ButtonGenerar.PerformClick()
        Catch ex As ComponentModel.Win32Exception
            ' No PDF viewer here; only the file matters.
        End Try

        ' The text shows the tutor signing as legal representative, the filled zone, and a
        ' parameter left empty removed rather than printed as its placeholder.
        Dim texto As String = TextoPdf(Path.Combine(carpeta, "Consentimientos", "Consentimiento.pdf"))
        Assert.Contains("PACIENTE: D. PABLO LÓPEZ RUIZ", texto)
        Assert.Contains("Dña. LUCÍA RUIZ GÓMEZ", texto)
        Assert.Contains("como representante legal del paciente señalado", texto)
        Assert.Contains("la Dra. Dña. Marta López Ruiz", texto)
        Assert.Contains("ANTEBRAZO IZQUIERDO", texto)
        Assert.DoesNotContain("[COMPLICACIONES]", texto)
        Assert.Contains("Fdo.: LUCÍA RUIZ GÓMEZ", texto)
        Assert.Contains("En Villaejemplo, a ", texto)
    End Sub

    <Fact>
    Public Sub ConsentimientoPdf_SinMedicoOSinConsentimiento_NoSeGenera()
        ' Without a doctor chosen, generation stops at the first check and writes no PDF.
        Dim f As New FormGenerarConsentimientoTxt With {.pacienteNombre = "JUAN GARCÍA PÉREZ", .pacienteSexo = "HOMBRE"}
        f.Show()
        f.ButtonGenerar.PerformClick()
        Assert.Equal("NO HA SELECCIONADO EL MEDICO", f.LabelMensajin.Text)
        Assert.False(File.Exists(Path.Combine(carpeta, "Consentimientos", "Consentimiento.pdf")))
    End Sub

    ' ---------------------------------------------------------------- treatment sheets

    <Fact>
    Public Sub HojaDeTratamiento_SeCreaYSeGrabaPorSecciones()
        ' The table name is bracketed because it contains a space; the window opens on its first
        ' section, and each section button switches the shared text box to another field.
        Dim f As New FormATS With {.NombreTabla = "[T_LASER ALEJANDRITA]", .CampoClave = "cp", .pacienteId = 1, .Paciente = "GARCÍA PÉREZ JUAN", .Titulo = "Alejandrita"}
        f.Show()
        Assert.Equal("Resumen", f.ButtonInicial.Text)
        f.TextBoxContenido.Text = "Fototipo III"
        Dim zonas As Button = f.PanelLeft.Controls.OfType(Of Button).First(Function(b) b.Text = "Zonas Tratadas")
        zonas.PerformClick()
        f.TextBoxContenido.Text = "Axilas"
        ' One save writes every section into a single row for the patient, each in the column
        ' named after its button with spaces turned into underscores, for example "Zonas Tratadas"
        ' into Zonas_Tratadas.
        f.ButtonSalvar.PerformClick()
        Assert.Equal("OK", f.LabelMensajin.Text)

        Assert.Equal(1, CInt(Escalar("SELECT COUNT(*) FROM [T_LASER ALEJANDRITA] WHERE cp=1")))
        Assert.Equal("Fototipo III", Escalar("SELECT Resumen FROM [T_LASER ALEJANDRITA] WHERE cp=1"))
        Assert.Equal("Axilas", Escalar("SELECT Zonas_Tratadas FROM [T_LASER ALEJANDRITA] WHERE cp=1"))
    End Sub

End Class
