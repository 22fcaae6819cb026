' Exercises the program's clinical windows and data classes against a private copy of the demo
' database. The constructor builds a temporary data folder and points the program's shared globals
' at it. It sets two private module fields by reflection, loads configuration, places the clock
' inside the demo period, logs in user 2 and inserts the single patient every test reuses. Modal
' windows are answered by AlMostrarse, a timer armed before the blocking call that finds the
' window by type name; ResponderMensaje and ElegirPrimero are built on it. Tests drive forms
' through their controls and then check the stored rows with Escalar, and Dispose closes all open
' forms and deletes the folder.
Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports System.Xml
Imports LanteVia

''' <summary>
''' Clinical jobs (issues 12 and 13): processes and their visits, the single history, predefined
''' texts, medicines and prescriptions, reports, biopsy and test requests, control of tests and
''' nursing. Each test works on its own data folder with a copy of the demo database the build
''' makes, inside the demo period, logged in as the demo doctor (Id 2, specialty 1).
''' </summary>
Public Class ClinicalTests
    Implements IDisposable

    ''' <summary>
    ''' Per-test temporary folder, built with a trailing separator so file and subfolder names can
    ''' be appended with &amp;; Dispose deletes it.
    ''' </summary>
    Private ReadOnly carpeta As String
    ''' <summary>
    ''' Key of the patient inserted by the constructor; every test starts with this one patient and
    ''' no processes.
    ''' </summary>
    Private ReadOnly pacienteId As Integer

    Public Sub New()
        ' Set on the test thread before any form is created, so Format, ToShortDateString and the
        ' forms' own date and number text follow Spanish conventions.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("es-ES")
        ' The GUID in "N" format has no hyphens or braces and makes each test's folder unique.
        carpeta = Path.Combine(Path.GetTempPath(), "lantevia_cli_" & Guid.NewGuid.ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(carpeta)
        Dim origen As String = AppDomain.CurrentDomain.BaseDirectory
        ' The demo database is looked for under Base\BBDD next to the test binaries, then in the
        ' base directory itself; if neither exists, File.Copy throws and the test fails during
        ' setup.
        Dim bd As String = Path.Combine(origen, "Base", "BBDD", "LanteViaDemo.accdb")
        If Not File.Exists(bd) Then bd = Path.Combine(origen, "LanteViaDemo.accdb")
        File.Copy(bd, carpeta & "LanteVia.accdb")
        ' The forms write into these subfolders; the report and request tests look for their
        ' output in Informes and Pruebas.
        For Each sub_ As String In {"Informes", "Plantillas", "Pruebas", "Documentos"}
            Directory.CreateDirectory(carpeta & sub_)
        Next
        ' The visit template is copied so the Word report test has a template to fill.
        File.Copy(Path.Combine(origen, "Plantillas", "_plantilla_visita.dot"), Path.Combine(carpeta, "Plantillas", "_plantilla_visita.dot"))

        ' The folder globals and the connection string all point at the copy, so every ClassBD
        ' call made from here on reads and writes only this test's database.
        carpetaDatosLanteVia = carpeta
        carpetaLocal = carpeta
        nombreBBDD = "LanteVia.accdb"
        ccLanteVia = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & carpeta & "LanteVia.accdb;" & pCredenciales
        ' A fresh DataSet keeps tables loaded by an earlier test, such as Laboratorios, from
        ' carrying over into this one.
        DScomun = New DataSet
        UsuarioApp = New ClassEntidadUsuario
        RegistradoOK = False
        ' The module type is found by its full name; if that name changes, GetType returns Nothing
        ' and the next line throws NullReferenceException.
        Dim modulo As Type = GetType(ClassUsuario).Assembly.GetType("LanteVia.ModuleLanteVia")
        ' claseBD and Fcarga are non-public static fields of the module, so they are reached by
        ' reflection with NonPublic and Static binding flags.
        modulo.GetField("claseBD", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, New ClassBD)
        modulo.GetField("Fcarga", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, New FormCarga)
        pConfiguracion = New ClaseSetup
        ' CargarVertical must succeed before the indexer below writes the first-run value into the
        ' loaded setup.
        Assert.True(pConfiguracion.CargarVertical())
        ' Inside the demo period: the first run was yesterday (as PrimeraEjecucion stores it).
        pConfiguracion("CLAVE PRIMARIA", "_OCULTO", "TEXT") = (New claseRegistro).Encriptar(Format(DateAdd(DateInterval.Day, -1, Now), "ddMMyyyyHHmmss"))
        ' Proteccion runs only after the first-run value is stored; the assertion that follows
        ' checks that it left DemoFinalizada False.
        Proteccion()
        Assert.False(DemoFinalizada)
        ' Users, dictionaries, specialties, laboratories and test types are loaded into shared
        ' state before any form opens, because the forms read them, such as the laboratory
        ' selector in the biopsy test.
        Assert.True(CargaUsuarios())
        CrearDiccionarios()
        CargarEspecialidades()
        CargarLaboratorios()
        CargarTiposPruebas()
        ' Logs in as user 2. The tests expect this user as MedicoId, IdUltimoUsuario and
        ' IdOperario 2.
        Assert.True((New FormClave).ComprobarClave(2, "demo"))

        ' The birth date is bound as @p0 because Escalar names its first value @p0.
        Escalar("INSERT INTO Paciente (Nombre, Apellidos, Sexo, FechaN, NIF) VALUES ('Ana', 'García Pérez', 'M', @p0, '12345678Z')", New Date(1980, 5, 20))
        ' MAX(cp) returns the row just inserted, because the copy is private to this test and the
        ' insert is its only write so far.
        pacienteId = CInt(Escalar("SELECT MAX(cp) FROM Paciente"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' ToList takes a snapshot first, because disposing a form removes it from
        ' Application.OpenForms, and enumerating a collection while it changes would throw.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
        ' Deletion is best effort: if a file is still locked, Directory.Delete throws, and the
        ' empty Catch keeps cleanup from failing a test that passed.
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
        ' A Windows Forms timer ticks through the UI thread's message loop, so it still fires
        ' while a modal ShowDialog or message box is pumping messages. That is why it must be
        ' armed before the blocking call.
        Dim reloj As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler reloj.Tick, Sub()
                                   ' Matches by simple type name and visibility, so a form that
                                   ' has been created but not yet shown is not picked; if several
                                   ' match, the first in OpenForms order is used.
                                   Dim f As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.GetType.Name = nombreTipo AndAlso x.Visible)
                                   If f IsNot Nothing Then
                                       ' The timer is stopped and disposed before the action runs,
                                       ' so the action runs once even if it opens another modal
                                       ' loop.
                                       reloj.Stop()
                                       reloj.Dispose()
                                       accion(f)
                                   End If
                               End Sub
        reloj.Start()
    End Sub

    Private Shared Sub ResponderMensaje(respuesta As DialogResult)
        ' Setting DialogResult on a modal window closes it and returns that value to the code that
        ' showed it, which answers the pending question.
        AlMostrarse("MessageBoxForm", Sub(f) f.DialogResult = respuesta)
    End Sub

    ''' <summary>
    ''' Clicks the first item the selector lists.
    ''' </summary>
    Private Shared Sub ElegirPrimero()
        AlMostrarse("FormSeleccionador", Sub(f)
                                              ' Takes the first Label among the selector's direct
                                              ' controls; First throws if there is none, and the
                                              ' test fails.
                                              Dim etiqueta As Label = f.Controls.OfType(Of Label).First()
                                              ' OnClick is protected, so it is invoked by
                                              ' reflection to raise the label's Click event as a
                                              ' user click would.
                                              GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(etiqueta, {EventArgs.Empty})
                                          End Sub)
    End Sub

    ''' <summary>
    ''' Clicks a button whose handler ends opening a file with the system's viewer: here no viewer
    ''' may be installed, and only the file written before that matters.
    ''' </summary>
    Private Shared Sub PulsarAbriendoFichero(boton As Button)
        ' Only Win32Exception is swallowed. Any other exception from the click handler still fails
        ' the test.
        Try
            boton.PerformClick()
        Catch ex As ComponentModel.Win32Exception
        End Try
    End Sub

    ''' <summary>
    ''' Opens a process form for the fixed patient in specialty 1 and saves it with only the motive
    ''' filled in. The form is left open so callers can read procesoId and LabelMensajin, edit it
    ''' further, or close it.
    ''' </summary>
    Private Function NuevoProceso(motivo As String) As FormProceso
        Dim f As New FormProceso With {.especialidadId = 1, .especialidad = "MEDICINA GENERAL", .pacienteId = pacienteId,
                                       .pacienteNombre = "Ana García Pérez", .pacienteAlertas = New Hashtable}
        f.Show()
        f.TextBoxMotivoConsulta.Text = motivo
        f.ButtonGrabar.PerformClick()
        Return f
    End Function

    ' ---------------------------------------------------------------- processes

    <Fact>
    Public Sub Proceso_NuevoYEditado_SeGrabaYSeLista()
        Dim f As FormProceso = NuevoProceso("Dolor lumbar")
        Assert.Equal("GRABACIÓN SATISFACTORIA", f.LabelMensajin.Text)
        Dim id As Integer = f.procesoId
        Assert.True(id > 0)
        ' MedicoId and EspecialidadId are checked in the database; the form is never given a
        ' doctor, so 2 can only come from the logged-in user.
        Assert.Equal(2, CInt(Escalar("SELECT MedicoId FROM Procesos WHERE Id=" & id)))
        Assert.Equal(1, CInt(Escalar("SELECT EspecialidadId FROM Procesos WHERE Id=" & id)))

        f.TexDiagnostico.Text = "Lumbalgia"
        ' A second save from the same form updates the existing row, so the count below stays at
        ' 1.
        f.ButtonGrabar.PerformClick()
        Assert.Equal("Lumbalgia", Escalar("SELECT Diagnostico FROM Procesos WHERE Id=" & id))
        Assert.Equal(1, CInt(Escalar("SELECT COUNT(*) FROM Procesos")))
        f.Close()

        ' Opening with an existing procesoId loads the stored process instead of starting a new
        ' one.
        Dim edicion As New FormProceso With {.especialidadId = 1, .pacienteId = pacienteId, .procesoId = id, .pacienteAlertas = New Hashtable}
        edicion.Show()
        Assert.Equal("Dolor lumbar", edicion.TextBoxMotivoConsulta.Text)
        Assert.Equal("Marta López Ruiz", edicion.LabelMedicoAlta.Text)
    End Sub

    <Fact>
    Public Sub Proceso_SinDatos_NoSeGraba()
        ' One process is saved first, so a count of 1 afterwards shows that the blank attempt
        ' added nothing.
        Dim f As FormProceso = NuevoProceso("x")
        f.Close()
        Dim g As New FormProceso With {.especialidadId = 1, .pacienteId = pacienteId, .pacienteAlertas = New Hashtable}
        g.Show()
        ' A motive made only of spaces counts as empty.
        g.TextBoxMotivoConsulta.Text = "   "
        g.ButtonGrabar.PerformClick()
        Assert.Equal("DEBE CUMPLIMENTAR AL MENOS UNA DE LAS SOLAPAS", g.LabelMensajin.Text)
        Assert.Equal(0, g.procesoId)
        Assert.Equal(1, CInt(Escalar("SELECT COUNT(*) FROM Procesos")))
    End Sub

    <Fact>
    Public Sub Proceso_FueraDelPeriodoDemo_NoSeGraba()
        ' The demo is marked as ended after setup has run. The message box the save raises is
        ' answered in advance so the click does not block.
        DemoFinalizada = True
        ResponderMensaje(DialogResult.OK)
        Dim f As FormProceso = NuevoProceso("Dolor")
        Assert.Equal("LA LICENCIA DE LA APLICACIÓN NO ESTÁ EN VIGOR", f.LabelMensajin.Text)
        Assert.Equal(0, CInt(Escalar("SELECT COUNT(*) FROM Procesos")))
    End Sub

    <Fact>
    Public Sub Proceso_Listado_DelPacienteYEspecialidad()
        NuevoProceso("Primero").Close()
        NuevoProceso("Segundo").Close()
        ' Moves the second process to another specialty, so the specialty filter must drop it.
        Escalar("UPDATE Procesos SET EspecialidadId=9 WHERE Motivo='Segundo'")
        Dim t As DataTable = (New ClassBD).EjecutarConsulta(Nothing, "SELECT * FROM V_PROCESOS WHERE (EspecialidadId=@p1) AND (PacienteId=@p2) ORDER BY FechaAlta DESC", Nothing,
                                                            New Dictionary(Of String, Object) From {{"@p1", 1}, {"@p2", pacienteId}}, False, False)
        Assert.Equal(1, t.Rows.Count)
        Assert.Equal("Primero", t.Rows(0)("Motivo"))
        Assert.Equal("Marta López Ruiz", t.Rows(0)("Medico"))

        Dim lista As New FormProcesos With {.especialidadId = 1, .especialidad = "MEDICINA GENERAL", .pacienteId = pacienteId, .pacienteAlertas = New Hashtable}
        lista.Show()
        ' Grids are looked for only one level below PanelGranContenedor, in the children of its
        ' direct controls.
        Dim rejillas = lista.PanelGranContenedor.Controls.Cast(Of Control).SelectMany(Function(c) c.Controls.OfType(Of DataGridView)).ToList()
        Assert.Contains(rejillas, Function(d) d.Rows.Cast(Of DataGridViewRow).Any(Function(r) CStr(r.Cells("Motivo").Value) = "Primero"))
        ' The Columns.Contains guard skips grids without a Motivo column, which would otherwise
        ' throw when reading the cell.
        Assert.DoesNotContain(rejillas, Function(d) d.Columns.Contains("Motivo") AndAlso d.Rows.Cast(Of DataGridViewRow).Any(Function(r) CStr(r.Cells("Motivo").Value) = "Segundo"))
    End Sub

    ' ---------------------------------------------------------------- follow-up visits

    <Fact>
    Public Sub VisitaEvolucion_NuevaEditadaYBorradaConSuProceso()
        Dim p As FormProceso = NuevoProceso("Control")
        Dim procesoId As Integer = p.procesoId
        p.Close()

        ' visitaFecha is a short-date string in the Spanish culture set by the constructor.
        Dim v As New FormVisitaEvolucion With {.procesoId = procesoId, .pacienteId = pacienteId, .visitaFecha = Now.ToShortDateString}
        v.Show()
        v.TexEvolucion.Text = "Mejor"
        v.ButtonGrabar.PerformClick()
        Assert.True(v.seGrabo)
        Dim visitaId As Integer = v.visitaId
        ' A second save from the same window updates the visit it just created; that is why the
        ' treatment is read back using the same visitaId.
        v.TexTratamiento.Text = "Seguir igual"
        v.ButtonGrabar.PerformClick()
        Assert.Equal("Seguir igual", Escalar("SELECT Tratamiento FROM ProcesosVisitas WHERE Id=" & visitaId))
        ' The confirmation must be answered before the delete click, because that click blocks
        ' until it is answered.
        ResponderMensaje(DialogResult.Yes)
        v.ButtonBorrar.PerformClick()
        Assert.Equal(0, CInt(Escalar("SELECT COUNT(*) FROM ProcesosVisitas")))

        ' A visit is inserted directly so that deleting the process can be seen to remove its
        ' visits too.
        Escalar("INSERT INTO ProcesosVisitas (ProcesoId, Evolucion) VALUES (" & procesoId & ", 'a')")
        Dim edicion As New FormProceso With {.especialidadId = 1, .pacienteId = pacienteId, .procesoId = procesoId, .pacienteAlertas = New Hashtable}
        edicion.Show()
        Assert.Equal(1, edicion.DgvEvolucion.Rows.Count)
        ResponderMensaje(DialogResult.Yes)
        edicion.ButtonBorrar.PerformClick()
        Assert.Equal(0, CInt(Escalar("SELECT COUNT(*) FROM Procesos")))
        Assert.Equal(0, CInt(Escalar("SELECT COUNT(*) FROM ProcesosVisitas")))
    End Sub

    ' ---------------------------------------------------------------- single history

    <Fact>
    Public Sub HistoriaUnica_CreadaAlAbrirGrabadaYAccesoSellado()
        Dim f As New FormHCU With {.pacienteCp = pacienteId, .pacienteNombre = "Ana García Pérez", .pacienteAlertas = New Hashtable}
        f.Show()
        ' Just opening the history window creates the row for specialty 1.
        Assert.Equal(1, CInt(Escalar("SELECT COUNT(*) FROM HC WHERE PacienteId=" & pacienteId & " AND EspecialidadId=1")))
        f.TexReconocimiento.Text = "Exploración normal"
        f.ButtonSalvar.PerformClick()

        Dim hc As New ClassHC
        Assert.True(hc.ObtenerHC(pacienteId, 1))
        Assert.Equal("Exploración normal", hc.EntidadHC.Reconocimiento)
        Assert.Equal(2, hc.EntidadHC.IdUltimoUsuario)
        ' The patient has no history in specialty 9, so ObtenerHC returns False.
        Assert.False(hc.ObtenerHC(pacienteId, 9))

        ' With no WHERE clause, this stamps every history row with user 1 and an old date;
        ' ActualizarAcceso must then bring back the current user and today.
        Escalar("UPDATE HC SET IdUltimoUsuario=1, FechaUltimoAcceso=@p0", New Date(2020, 1, 1, 10, 0, 0))
        Assert.True(hc.ActualizarAcceso(pacienteId))
        Assert.True(hc.ObtenerHC(pacienteId, 1))
        Assert.Equal(2, hc.EntidadHC.IdUltimoUsuario)
        Assert.Equal(Now.Date, hc.EntidadHC.FechaUltimoAcceso.Date)
    End Sub

    ' ---------------------------------------------------------------- predefined texts

    <Fact>
    Public Sub TextosPredefinidos_SeGuardanPorVentanaYCampoYSeEligen()
        ' With LimiteTexto -1, the chosen text comes back whole.
        Dim f As New FormOpciones With {.Ventana = "FormProceso", .Campo = "ProcesoMotivo", .Titulo = "Proceso. Motivo", .LimiteTexto = -1}
        f.Show()
        f.TexNuevo.Text = "Revisión anual"
        f.BtnAnadir.PerformClick()
        Assert.Equal(1, f.LstTextos.Items.Count)
        f.LstTextos.SelectedIndex = 0
        f.BtnAceptar.PerformClick()
        Assert.Equal("Revisión anual", f.ValorRetornado)

        ' Same window but a different field: the empty list shows that texts are kept per window
        ' and field pair.
        Dim otroCampo As New FormOpciones With {.Ventana = "FormProceso", .Campo = "ProcesoDiagnostico", .LimiteTexto = 5}
        otroCampo.Show()
        Assert.Equal(0, otroCampo.LstTextos.Items.Count)
        ' Accepting with nothing selected returns an empty string.
        otroCampo.BtnAceptar.PerformClick()
        Assert.Equal("", otroCampo.ValorRetornado)

        Escalar("INSERT INTO Predefinidos (Ventana, Campo, Texto) VALUES ('FormProceso', 'ProcesoDiagnostico', 'Hipertensión')")
        Dim limitado As New FormOpciones With {.Ventana = "FormProceso", .Campo = "ProcesoDiagnostico", .LimiteTexto = 5}
        limitado.Show()
        limitado.LstTextos.SelectedIndex = 0
        limitado.BtnAceptar.PerformClick()
        ' With LimiteTexto 5, only the first five characters are returned: "Hipertensión" becomes
        ' "Hiper".
        Assert.Equal("Hiper", limitado.ValorRetornado)
    End Sub

    ' ---------------------------------------------------------------- medicines and prescriptions

    <Fact>
    Public Sub Medicamentos_EnModoCaptura_DevuelveLasFilasElegidas()
        ' Capture mode: ShowDialog blocks, so the answering handler is armed before it.
        Dim f As New FormMedicamentos With {.modoCaptura = True}
        Dim soloLectura As Boolean = False
        AlMostrarse("FormMedicamentos", Sub(m)
                                            Dim fm As FormMedicamentos = CType(m, FormMedicamentos)
                                            soloLectura = fm.Dgv.ReadOnly
                                            ' Nothing chosen yet: the window stays open.
                                            fm.BtnAceptar.PerformClick()
                                            ' The filter text leaves the paracetamol row first in
                                            ' the grid, and selecting it lets the second accept
                                            ' close the window.
                                            fm.TexBuscar.Text = "PARA"
                                            fm.Dgv.Rows(0).Selected = True
                                            fm.BtnAceptar.PerformClick()
                                        End Sub)
        f.ShowDialog()
        Assert.True(soloLectura)
        ' Exactly one chosen row comes back, carrying the catalogue's name, RMO flag and usage.
        Dim fila As DataGridViewRow = Assert.Single(f.lMedicamentosSeleccionados)
        Assert.Equal("PARACETAMOL 1 G COMPRIMIDOS", fila.Cells("Nombre Comercial").Value)
        Assert.False(CBool(fila.Cells("RMO").Value))
        Assert.Equal("1 comprimido cada 8 horas", fila.Cells("Modo de Empleo").Value)
    End Sub

    <Fact>
    Public Sub Medicamentos_Catalogo_LosCambiosSeGuardanAlCerrar()
        Dim f As New FormMedicamentos
        f.Show()
        Dim t As DataTable = CType(f.Dgv.DataSource, DataTable)
        ' A row is added straight to the grid's bound table with no Id value; closing must save it
        ' as a new medicine.
        t.Rows.Add(Nothing, "IBUPROFENO 600 MG", False, "1 cada 8 horas")
        ' Edits the first row of the bound table, which the final assertion shows is the
        ' amoxicillin one.
        t.Rows(0)("Modo de Empleo") = "1 cápsula cada 12 horas"
        ' Closing asks whether to save the changes; Yes is armed beforehand.
        ResponderMensaje(DialogResult.Yes)
        f.Close()
        ' The count of 3 includes the added row.
        Assert.Equal(3, CInt(Escalar("SELECT COUNT(*) FROM Medicamentos")))
        Assert.Equal("1 cápsula cada 12 horas", Escalar("SELECT [Modo de Empleo] FROM Medicamentos WHERE [Nombre Comercial]='AMOXICILINA 500 MG CAPSULAS'"))
    End Sub

    <Fact>
    Public Sub Laboratorios_NuevoGuardadoAlCerrarYOfrecidoEnLasSolicitudes()
        Dim f As New FormLaboratorios
        f.Show()
        ' Adds directly to the shared Laboratorios table the form shows, which is the same table
        ' the request windows offer.
        DScomun.Tables("Laboratorios").Rows.Add(Nothing, "LABORATORIO NORTE")
        ResponderMensaje(DialogResult.Yes)
        f.Close()
        Assert.Equal(1, CInt(Escalar("SELECT COUNT(*) FROM Laboratorios WHERE Nombre='LABORATORIO NORTE'")))
        ' After the save, the shared table holds the new laboratory, giving 2 rows.
        Assert.Equal(2, DScomun.Tables("Laboratorios").Rows.Count)
    End Sub

    <Fact>
    Public Sub Receta_MedicamentoDelCatalogo_PasaAlTextoDeLaReceta()
        Dim f As New FormReceta With {.pacienteNombre = "Ana García Pérez"}
        f.Show()
        AlMostrarse("FormMedicamentos", Sub(m)
                                            Dim fm As FormMedicamentos = CType(m, FormMedicamentos)
                                            fm.TexBuscar.Text = "PARACETAMOL"
                                            fm.Dgv.Rows(0).Selected = True
                                            fm.BtnAceptar.PerformClick()
                                        End Sub)
        ' The button opens the medicines selector; the chosen row is added to the prescription
        ' text as "name: usage".
        f.BtnRecetas.PerformClick()
        Assert.Equal("PARACETAMOL 1 G COMPRIMIDOS: 1 comprimido cada 8 horas", f.TextBox1.Text)
    End Sub

    <Fact>
    Public Sub RecetaOficial_TraspasoEnElFormatoQueLeeRecetatorUSB()
        Dim dt As New DataTable
        dt.Columns.Add("Id_medicamento", GetType(Integer))
        dt.Columns.Add("Nombre Comercial", GetType(String))
        ' RMO is an Integer column, and -1 is True in Visual Basic.
        dt.Columns.Add("RMO", GetType(Integer))
        dt.Rows.Add(2, "AMOXICILINA 500 MG CAPSULAS", -1)
        ' Printer setting the window reads when it writes the transfer file.
        puestoImpresoraRecetas = "RecetasPDF"
        Dim f As New FormImpRecetaOficial With {.dtMedicamentos = dt, .pacienteNombre = "Ana García Pérez", .pacienteDni = "12345678Z", .pacienteAnyoNacimiento = "1980"}
        f.Show()
        ' Each medicine line starts with one package.
        Assert.Equal("1", f.dtMedicamentosOficiales.Rows(0)("numeroenvases"))
        f.dtMedicamentosOficiales.Rows(0)("psologia") = "1-1-1"
        ' The transfer folder sits under the data folder and is named after the logged-in user's
        ' Id, 2.
        Assert.Equal(carpeta & "RecetatorUSB\2\", f.CarpetaRecetator())

        ' Writes Traspaso_Recetator.xml into the folder passed in.
        f.CrearXMLtraspaso(carpeta)
        Dim xml As New XmlDocument
        xml.Load(carpeta & "Traspaso_Recetator.xml")
        Assert.Equal("RecetasPDF", xml.SelectSingleNode("/documento/nombreimpresorarecetas").InnerText)
        Assert.Equal("Ana García Pérez", xml.SelectSingleNode("/documento/paciente/nombrepaciente").InnerText)
        Assert.Equal("12345678Z", xml.SelectSingleNode("/documento/paciente/nifpaciente").InnerText)
        ' One medicine in the table gives exactly one medicine node.
        Dim medicamento As XmlNode = Assert.Single(xml.SelectNodes("/documento/medicamento").Cast(Of XmlNode))
        Assert.Equal("AMOXICILINA 500 MG CAPSULAS", medicamento("nombremedicamento").InnerText)
        Assert.Equal("1-1-1", medicamento("psologia").InnerText)

        ' A reprint keeps the lines as the doctor left them.
        Dim reimpresion As New FormImpRecetaOficial With {.dtMedicamentosOficiales = f.dtMedicamentosOficiales}
        ' When dtMedicamentosOficiales is set beforehand, PrepararMedicamentosOficiales keeps that
        ' same table instance, as Assert.Same checks, instead of rebuilding it.
        reimpresion.PrepararMedicamentosOficiales()
        Assert.Same(f.dtMedicamentosOficiales, reimpresion.dtMedicamentosOficiales)
        Assert.False(reimpresion.seImprimio)
    End Sub

    ' ---------------------------------------------------------------- reports

    <Fact>
    Public Sub InformeWord_DelProceso_RellenaLosCamposDeLaPlantilla()
        Dim f As FormProceso = NuevoProceso("Dolor")
        ' The semicolon is written out as a comma in the report, as the Contains check below
        ' expects.
        f.TexExploracion.Text = "Contractura; paravertebral"
        f.TexDiagnostico.Text = "Lumbalgia"
        f.BtnInforme.PerformClick()
        ' The pattern must match exactly one generated Word report.
        Dim informe As String = Assert.Single(Directory.GetFiles(carpeta & "Informes", "INFORME_*.doc"))
        Dim texto As String = File.ReadAllText(informe)
        Assert.Contains("PACIENTE: Dña. Ana García Pérez.", texto)
        Assert.Contains("Contractura, paravertebral", texto)
        Assert.Contains("Lumbalgia", texto)
        Assert.Contains("DRA. DÑA. MARTA LÓPEZ RUIZ", texto)
        ' No bracket may remain, so every bracketed field of the template must have been replaced.
        Assert.DoesNotContain("[", texto)
    End Sub

    <Fact>
    Public Sub InformePDF_DelProcesoYDeLaHistoria()
        Dim f As FormProceso = NuevoProceso("Dolor")
        ' The first button opens the PDF options and the second writes the file before trying to
        ' open it.
        f.ButtonInformePDF.PerformClick()
        PulsarAbriendoFichero(f.ButtonGenerarPDF)
        Assert.Single(Directory.GetFiles(carpeta & "Informes", "INFORME_*.pdf"))

        ' The history is made on first open; its report is offered from then on.
        Dim primera As New FormHCU With {.pacienteCp = pacienteId, .pacienteNombre = "Ana García Pérez", .pacienteAlertas = New Hashtable}
        primera.Show()
        ' The first opening creates the history, so its PDF report is not yet offered.
        Assert.False(primera.ButtonInformePDF.Enabled)
        primera.Dispose()
        Dim h As New FormHCU With {.pacienteCp = pacienteId, .pacienteNombre = "Ana García Pérez", .pacienteAlertas = New Hashtable}
        h.Show()
        h.TexReconocimiento.Text = "Normal"
        ' The process PDF written earlier is removed so that Assert.Single counts only the
        ' history's report.
        For Each pdf As String In Directory.GetFiles(carpeta & "Informes", "*.pdf")
            File.Delete(pdf)
        Next
        h.ButtonInformePDF.PerformClick()
        PulsarAbriendoFichero(h.ButtonGenerarPDF)
        Dim informe As String = Assert.Single(Directory.GetFiles(carpeta & "Informes", "INFORME_*.pdf"))
        Assert.True(New FileInfo(informe).Length > 0)
    End Sub

    ' ---------------------------------------------------------------- biopsies and tests

    <Fact>
    Public Sub Biopsia_SeGrabaYDaLaSolicitudEnPDF()
        Dim f As New FormBiopsia With {.PacienteId = pacienteId, .PacienteNombre = "Ana García Pérez", .PacienteNacimiento = "1980", .Medico = "Marta López Ruiz", .MedicoId = 2}
        f.Show()
        f.TextBoxDatos.Text = "Lesión pigmentada"
        ' Saving without a laboratory is refused.
        f.ButtonListo.PerformClick()
        Assert.Equal("FALTA LABORATORIO", f.LabelMensajin.Text)

        ' The selector's answer is armed before the double-click that opens it.
        ElegirPrimero()
        ' OnDoubleClick is protected, so it is invoked by reflection on the laboratory label.
        GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.LabelLaboratorio, {EventArgs.Empty})
        PulsarAbriendoFichero(f.ButtonListo)
        ' Laboratory 1 is the first entry the selector lists; test type 1 and doctor 2 come from
        ' the window and the login.
        Assert.Equal(1, CInt(Escalar("SELECT COUNT(*) FROM Biopsias WHERE IdTipoPrueba=1 AND LaboratorioId=1 AND MedicoId=2")))
        Assert.Single(Directory.GetFiles(carpeta & "Pruebas", "Solicitud biopsia *.pdf"))
    End Sub

    <Fact>
    Public Sub ControlDePruebas_EnvioResultadoEInformado()
        Dim c As New ClaseLaboratorio
        ' NuevoRegistro returns the new Id of the request.
        Dim id As Integer = c.NuevoRegistro(New EntidadLaborario With {.PacienteId = pacienteId, .MedicoId = 2, .LaboratorioId = 1, .Datos = "d", .IdTipoPrueba = 1})
        Assert.True(id > 0)

        ' The administrator (no collegiate number) sees what awaits a result.
        Assert.True((New FormClave).ComprobarClave(1, "admin"))
        ' DevolverListadoBiopsias depends on who is logged in. After logging in as user 1, it
        ' lists the request still waiting for a result.
        Assert.Equal(id, CInt(Assert.Single(c.DevolverListadoBiopsias().Rows.Cast(Of DataRow))("Id")))
        Assert.Equal(1, c.ActualizarFecha("ENVIO", Now, id))
        Assert.Equal(1, c.ActualizarFecha("RESULTADO", Now, id))
        ' Once the result date is set, the request no longer waits for a result, so user 1's list
        ' is empty.
        Assert.Empty(c.DevolverListadoBiopsias().Rows)

        ' The doctor sees her results not yet told to the patient, marked as new.
        Assert.True((New FormClave).ComprobarClave(2, "demo"))
        ' Back as user 2: a result not yet told to the patient counts as news for that doctor.
        Assert.True(c.ComprobarNovedadesMedico(2))
        Assert.Equal("García Pérez, Ana", Assert.Single(c.DevolverListadoBiopsias().Rows.Cast(Of DataRow))("Paciente"))
        ' Setting the informed date takes the request out of the doctor's list and clears the
        ' news.
        Assert.Equal(1, c.ActualizarFecha("INFORMADO", Now, id))
        Assert.Empty(c.DevolverListadoBiopsias().Rows)
        Assert.False(c.ComprobarNovedadesMedico(2))
        ' ActualizarDocumento returns the number of rows it changed, here 1.
        Assert.Equal(1, c.ActualizarDocumento(id, 7))
        Assert.Equal(7, CInt(Escalar("SELECT IdDocumento FROM Biopsias WHERE Id=" & id)))
    End Sub

    ' ---------------------------------------------------------------- nursing

    <Fact>
    Public Sub Enfermeria_VisitasGrabadasEditadasYBorradas()
        Dim c As New ClassEnfermeria
        ' An Id of 0 makes SaveVisita insert a new visit and return its new Id.
        Dim primera As Integer = c.SaveVisita(0, New ClassEntidadVisitaEnfermeria With {.IdPaciente = pacienteId, .Fecha = Now, .Motivo = "CURA", .IdOperario = 2})
        Dim segunda As Integer = c.SaveVisita(0, New ClassEntidadVisitaEnfermeria With {.IdPaciente = pacienteId, .Fecha = Now, .Motivo = "TOMA DE TENSION", .IdOperario = 2})
        Assert.NotEqual(primera, segunda)
        Assert.Equal(segunda, CInt(Escalar("SELECT MAX(Id) FROM Enfermeria_Historico")))

        ' Saving the second visit again updates that visit, not the first one.
        Assert.Equal(segunda, c.SaveVisita(segunda, New ClassEntidadVisitaEnfermeria With {.Motivo = "TOMA DE TENSION", .Nota = "130/80", .IdOperario = 2}))
        ' The update targeted only the second visit, so the first keeps its motive.
        Assert.Equal("130/80", c.GetVisita(segunda).Nota)
        Assert.Equal("CURA", c.GetVisita(primera).Motivo)
        ' Operario is filled from IdOperario 2 when the visit is read back.
        Assert.Equal("DRA. LOPEZ", c.GetVisita(primera).Operario)

        ' DeleteVisita returns the rows removed; afterwards GetVisita returns Nothing for that Id.
        Assert.Equal(1, c.DeleteVisita(primera))
        Assert.Null(c.GetVisita(primera))
        Assert.Equal(1, c.ObtenerHistorico(pacienteId).Rows.Count)

        ' A patient with no observations gets an empty string, not Nothing.
        Assert.Equal("", c.GetObservaciones(pacienteId))
        Assert.True(c.SaveObservaciones(pacienteId, "Alergia al látex"))
        ' Saving again replaces the stored observations instead of adding a second entry.
        Assert.True(c.SaveObservaciones(pacienteId, "Alergia al látex y yodo"))
        Assert.Equal("Alergia al látex y yodo", c.GetObservaciones(pacienteId))
    End Sub

End Class
