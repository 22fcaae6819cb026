' Drives the program's forms and shared module through their own buttons, fields and methods. Each
' test runs against a private copy of the database and the demo batch file in a new temporary
' folder. The constructor points every path, the connection, the factory and DSrecetator at that
' folder, empties dtRecetas, drops the default form instances and resets the access flags. Helpers
' then load the demo batch and show the main form. ControladorCaptura turns printed pages into
' bitmaps, so the printing tests can count pages, read pixels and check Recetas_Impresas and the
' counter. Protected event methods such as OnKeyDown and OnClick are invoked by reflection to
' imitate keyboard and mouse input.
Imports System.IO
Imports System.Reflection
Imports System.Data.Common
Imports System.Drawing.Printing
Imports System.Globalization
Imports System.Threading
Imports RecetatorUSB

''' <summary>
''' Prints the pages of a PrintDocument into bitmaps, so the tests see what the viewer draws.
''' </summary>
Friend Class ControladorCaptura
    Inherits PrintController

    ''' <summary>
    ''' One bitmap per printed page, in print order.
    ''' </summary>
    Public Paginas As New List(Of Bitmap)
    ''' <summary>
    ''' Graphics of the page being drawn, disposed when that page ends.
    ''' </summary>
    Private g As Graphics

    ''' <summary>
    ''' The returned Graphics becomes e.Graphics in PrintPage, so the viewer draws straight into
    ''' this bitmap, which is the same 794 × 1123 size as its preview.
    ''' </summary>
    Public Overrides Function OnStartPage(document As PrintDocument, e As PrintPageEventArgs) As Graphics
        Dim b As New Bitmap(794, 1123)
        Paginas.Add(b)
        g = Graphics.FromImage(b)
        g.Clear(Color.White)
        Return g
    End Function

    ''' <summary>
    ''' Only the Graphics is released; the bitmap stays in Paginas.
    ''' </summary>
    Public Overrides Sub OnEndPage(document As PrintDocument, e As PrintPageEventArgs)
        g.Dispose()
    End Sub
End Class

''' <summary>
''' Each test starts as the program does after its first run with the DEMO batch (Main, then
''' FormPrimeraVez2's DEMO button): a fresh Recetario database, the 50 demo prescriptions in
''' dtRecetas and the counter at 1.
''' </summary>
Public Class RecetatorTests
    Implements IDisposable

    Private ReadOnly carpeta As String

    Public Sub New()
        ' Spanish culture for every test, so formatting follows Spanish conventions, such as day
        ' before month, as the date test expects.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("es-ES")
        carpeta = Path.Combine(Path.GetTempPath(), "recetator_" & Guid.NewGuid.ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(carpeta)
        Dim origen As String = AppDomain.CurrentDomain.BaseDirectory
        File.Copy(Path.Combine(origen, "Recetario.accdb"), carpeta & "Recetario.accdb")
        File.Copy(Path.Combine(origen, "Recetas_De_Pruebas.xml"), carpeta & "Recetas_De_Pruebas.xml")

        ' Every program path points to the temporary folder, so logos, the transfer file and the
        ' data are read and written there.
        rutaDatos = carpeta
        rutaApp = carpeta
        rutaLogotipos = carpeta
        rutaDatosPorComando = ""
        pCadenaConexion = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & carpeta & "Recetario.accdb;"
        ' OleDbFactory is taken from the program's assembly by reflection and its Instance field
        ' is read, giving the factory from the program's own assembly.
        Dim tipoFabrica As Type = GetType(basRecetator).Assembly.GetType("System.Data.OleDb.OleDbFactory")
        pFabrica = CType(tipoFabrica.GetField("Instance").GetValue(Nothing), DbProviderFactory)
        pConexion = pFabrica.CreateConnection
        pConexion.ConnectionString = pCadenaConexion
        pConexion.Open()

        DSrecetator = New DataSet
        Dim da As DbDataAdapter = pFabrica.CreateDataAdapter
        da.SelectCommand = Comando("SELECT * FROM confi_vertical")
        da.Fill(DSrecetator, "confi_vertical")

        ' An empty two-column table; loading the demo batch or pressing the DEMO button fills it
        ' with the batch's numbers and CVEs.
        dtRecetas = New DataTable
        dtRecetas.Columns.Add("NumReceta")
        dtRecetas.Columns.Add("CBreceta")
        ' The main form and the viewer are the program's default instances: each test gets new ones.
        Global.RecetatorUSB.My.MyProject.Forms.FrmDatosReceta = Nothing
        Global.RecetatorUSB.My.MyProject.Forms.FrmVisorReceta = Nothing
        ' PuedeImprimir refuses on the trial only when PasadoDeTiempo is True and RegistradoOK is
        ' False, so these values let printing through. The prescriber values start empty until a
        ' batch is loaded.
        PasadoDeTiempo = False
        RegistradoOK = False
        NombreImpresoraRecetaOficial = ""
        Especialidad_XML = ""
        NumColegiado_XML = ""
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        pConexion.Close()
        ' A failed delete is ignored so that cleanup cannot fail a test.
        Try
            Directory.Delete(carpeta, True)
        Catch
        End Try
    End Sub

    Private Function Comando(sql As String) As DbCommand
        Dim c As DbCommand = pFabrica.CreateCommand
        c.Connection = pConexion
        c.CommandText = sql
        Return c
    End Function

    Private Function Escalar(sql As String) As String
        ' Prefixing "" turns a Nothing result into an empty string, and counts come back as text,
        ' e.g. "1".
        Return "" & Comando(sql).ExecuteScalar()
    End Function

    ''' <summary>
    ''' Printing needs a printer even when the pages are captured: the CUPS PDF queue of
    ''' stubs/printer/setup-printer.sh.
    ''' </summary>
    Private Shared Sub RequiereImpresora()
        ' IsValid is False when no installed printer matches the settings, here the default one.
        Assert.True(New PrinterSettings().IsValid, "No printer: run stubs/printer/setup-printer.sh first.")
    End Sub

    Private Sub CargarLoteDemo()
        ' The assertion stops the test at once if the demo batch file is refused.
        conRecetasDePrueba = True
        Assert.True(AbrirXMLrecetasYcomprobarColegiado(carpeta & "Recetas_De_Pruebas.xml"))
    End Sub

    ''' <summary>The main form as Main runs it (default instance), shown and loaded.</summary>
    Private Function FormularioPrincipal() As FrmDatosReceta
        CargarLoteDemo()
        ' Uses the default instance that the constructor reset, so each test gets a fresh main
        ' form; DoEvents lets the messages queued by Show be handled before the test clicks.
        Dim f As FrmDatosReceta = Global.RecetatorUSB.My.MyProject.Forms.FrmDatosReceta
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Private Shared Sub PulsarTecla(caja As Control, tecla As Keys)
        ' OnKeyDown is protected; calling it raises KeyDown on the control as a key press would,
        ' without a real keyboard.
        Dim m As MethodInfo = GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance)
        m.Invoke(caja, {New KeyEventArgs(tecla)})
    End Sub

    '-----------------------------------------------------------------
    ' Printing
    '-----------------------------------------------------------------
    <Fact>
    Public Sub ImprimirReceta_DibujaNumeroYCodigoDeBarras_GrabaLaRecetaYAvanzaElContador()
        ' The main form's print button opens the viewer with the test data. The capture controller
        ' goes in after the viewer is shown and before its print button is pressed. That button
        ' prints one copy, records it, moves the counter from 1 to 2 and closes the viewer.
        RequiereImpresora()
        Dim f As FrmDatosReceta = FormularioPrincipal()
        f.BtnTest.PerformClick()
        f.BtnImprimir.PerformClick()
        Dim visor As FrmVisorReceta = Global.RecetatorUSB.My.MyProject.Forms.FrmVisorReceta
        Assert.True(visor.Visible)
        Dim captura As New ControladorCaptura
        visor.PrintDocument1.PrintController = captura

        visor.BtnImprimir.PerformClick()

        Assert.Single(captura.Paginas)
        Assert.Contains("Lucía Fernández Gil", visor.TextosImpresos)
        Assert.Contains("Nº 99-100001", visor.TextosImpresos)
        ' The CVE of row 0, because the counter was 1 when printing.
        Assert.Contains(CStr(dtRecetas.Rows(0)("CBreceta")), visor.TextosImpresos)
        Assert.Contains("MEDICO DE PRUEBAS", visor.TextosImpresos)
        Assert.Equal(New ClaseCB128().CodigoBarraCerosYunos("99-100001", "b"), visor.BarrasImpresas)
        ' The bars stand at the top right of the page: dark pixels there.
        Dim pagina As Bitmap = captura.Paginas(0)
        Dim oscuros As Integer = 0
        ' At 96 DPI the bars (300 × 42 hundredths at x 465, y 36 on the point-unit page) cover
        ' about x 446–734 and y 35–75 in pixels, so row 60 from x 480 to 760 crosses them.
        For x As Integer = 480 To 760
            If pagina.GetPixel(x, 60).GetBrightness < 0.5 Then oscuros += 1
        Next
        Assert.True(oscuros > 50)

        Assert.Equal("1", Escalar("SELECT COUNT(*) FROM Recetas_Impresas"))
        Assert.Equal("Lucía Fernández Gil", Escalar("SELECT NombrePaciente FROM Recetas_Impresas"))
        Assert.StartsWith("Zitromax 250 mg", Escalar("SELECT NombreMedicamento FROM Recetas_Impresas"))
        Assert.Equal(2, ContadorRecetas_Setup)
        Assert.Equal("2", Escalar("SELECT valor1 FROM confi_vertical WHERE clave='CONTADOR DE RECETAS'"))
        ' The main form's label now shows the number for counter 2.
        Assert.Equal("99-100002", f.LabeRecetaActual.Text)
        Assert.False(visor.Visible)
        f.Hide()
    End Sub

    <Fact>
    Public Sub ImprimirReceta_SeNiegaConLaPruebaCaducadaOConElTalonarioAgotado()
        ' A viewer created directly is never shown, so Load does not run and its page fields stay
        ' empty; only the refusals are exercised.
        CargarLoteDemo()
        ContadorRecetas_Setup = 1
        Dim visor As New FrmVisorReceta
        Dim captura As New ControladorCaptura
        visor.PrintDocument1.PrintController = captura

        ' An expired trial with RegistradoOK False is refused before any page is drawn.
        PasadoDeTiempo = True
        Assert.False(visor.ImprimirRecetas())
        Assert.Contains("no está activado", visor.MensajeError)

        PasadoDeTiempo = False
        ' A counter equal to NumRectasLote counts as a used-up batch.
        ContadorRecetas_Setup = NumRectasLote
        Assert.False(visor.ImprimirRecetas())
        Assert.Contains("agotado el talonario", visor.MensajeError)

        ' Neither refusal printed, recorded or moved the stored counter.
        Assert.Empty(captura.Paginas)
        Assert.Equal("0", Escalar("SELECT COUNT(*) FROM Recetas_Impresas"))
        Assert.Equal("1", Escalar("SELECT valor1 FROM confi_vertical WHERE clave='CONTADOR DE RECETAS'"))
    End Sub

    <Fact>
    Public Sub RecetasEnBlanco_GastanUnNumeroCadaUnaSinGrabarPaciente()
        RequiereImpresora()
        Dim f As FrmDatosReceta = FormularioPrincipal()
        ' Button1 opens the blank-copies panel; asking there for 2 opens the viewer in blank mode.
        f.Button1.PerformClick()
        Assert.True(f.PanNumeroRecetas.Visible)
        f.TexNumRecetas.Text = "2"
        f.BtnImprimirNumRecetas.PerformClick()
        Dim visor As FrmVisorReceta = Global.RecetatorUSB.My.MyProject.Forms.FrmVisorReceta
        Assert.True(visor.enBlanco)
        Dim captura As New ControladorCaptura
        visor.PrintDocument1.PrintController = captura

        visor.BtnImprimir.PerformClick()

        Assert.Equal(2, captura.Paginas.Count)
        ' TextosImpresos keeps only the last page's texts: the first copy used 99-100001 and the
        ' second 99-100002.
        Assert.Contains("Nº 99-100002", visor.TextosImpresos)
        Assert.Contains("MEDICO DE PRUEBAS", visor.TextosImpresos)
        Assert.DoesNotContain("Lucía Fernández Gil", visor.TextosImpresos)
        ' Two copies move the counter from 1 to 3, and blank copies record no rows.
        Assert.Equal(3, ContadorRecetas_Setup)
        Assert.Equal("0", Escalar("SELECT COUNT(*) FROM Recetas_Impresas"))
        f.Hide()
    End Sub

    <Fact>
    Public Sub Traspaso_ImprimeCadaMedicamentoDelFicheroYLoBorra()
        RequiereImpresora()
        CargarLoteDemo()
        ' The transfer file is written one element per line, then read by the module's private
        ' AbrirXMLtraspaso through reflection before the viewer prints it.
        Dim traspaso As String = carpeta & "Traspaso_Recetator.xml"
        ' One element a line, as the other program writes it (CrearXMLtraspaso's template).
        Dim lineas As New List(Of String) From {"<?xml version=""1.0""?>", "<documento>", "<nombreimpresorarecetas></nombreimpresorarecetas>", "<paciente>",
            "<nombrepaciente>Ana Ruiz Soto</nombrepaciente>", "<nacimiento>1970</nacimiento>", "<nifpaciente>12345678Z</nifpaciente>", "</paciente>"}
        For Each med As String() In {New String() {"Ibuprofeno 600 mg", "1-1-1", "Con comida"}, New String() {"Omeprazol 20 mg", "1-0-0", "En ayunas"}}
            lineas.AddRange({"<medicamento>", "<nombremedicamento>" & med(0) & "</nombremedicamento>", "<numeroenvases>1</numeroenvases>",
                "<duraciontratamiento>5 DIAS</duraciontratamiento>", "<psologia>" & med(1) & "</psologia>", "<unidades>1</unidades>", "<pauta>8 H</pauta>",
                "<fechaprescripcion>01/02/2026</fechaprescripcion>", "<numerodeordendedispensacion>1</numerodeordendedispensacion>",
                "<fechaprevistadispensacion>01/02/2026</fechaprevistadispensacion>", "<informacionalfarmaceutico></informacionalfarmaceutico>",
                "<instruccionesalpaciente>" & med(2) & "</instruccionesalpaciente>", "<diagnostico>Dolor</diagnostico>", "</medicamento>"})
        Next
        lineas.Add("</documento>")
        File.WriteAllLines(traspaso, lineas)
        Dim abrir As MethodInfo = GetType(basRecetator).GetMethod("AbrirXMLtraspaso", BindingFlags.NonPublic Or BindingFlags.Static)
        Assert.True(CBool(abrir.Invoke(Nothing, {traspaso})))

        Dim visor As New FrmVisorReceta
        Dim captura As New ControladorCaptura
        visor.PrintDocument1.PrintController = captura
        ' ImprimirDesdeTraspaso reads the stored counter (1), so the two medicines take the first
        ' two numbers, and the last page's texts show the second number and medicine.
        visor.ImprimirDesdeTraspaso()

        Assert.Equal(2, captura.Paginas.Count)
        Assert.Contains("Nº 99-100002", visor.TextosImpresos)
        Assert.Contains("Omeprazol 20 mg", visor.TextosImpresos)
        Assert.Equal("2", Escalar("SELECT COUNT(*) FROM Recetas_Impresas WHERE NombrePaciente='Ana Ruiz Soto'"))
        ' Two rows for the transfer patient, the stored counter at 3 and the file removed.
        Assert.Equal("3", Escalar("SELECT valor1 FROM confi_vertical WHERE clave='CONTADOR DE RECETAS'"))
        Assert.False(File.Exists(traspaso))
    End Sub

    '-----------------------------------------------------------------
    ' Start: first run, access check, main window
    '-----------------------------------------------------------------
    <Fact>
    Public Sub PrimeraVez_DemoCargaElLoteDePruebas()
        Dim f As New FormPrimeraVez2
        f.Show()
        ' The DEMO button stores USUARIO FICTICIO as "1", loads the 50-prescription batch and the
        ' test prescriber's number, and marks the batch file as valid.
        f.ButtonDemo.PerformClick()

        Assert.Equal("1", GetSettingMV("confi_vertical", "USUARIO FICTICIO", False, ""))
        Assert.Equal(50, dtRecetas.Rows.Count)
        Assert.Equal("XX0000001", NumColegiado_XML)
        Assert.True(ficheroRecetasXMLvalido)
        ' A file that is not a batch XML is refused.
        File.WriteAllText(carpeta & "malo.xml", "esto no es XML")
        Assert.False(AbrirXMLrecetasYcomprobarColegiado(carpeta & "malo.xml"))
    End Sub

    <Fact>
    Public Sub ControlAcceso_RechazaUnaClaveErroneaYAceptaLaConfigurada()
        Dim f As New FrmControlAcceso
        f.Show()
        ' A wrong key leaves ClaveOK False, shows the message and keeps the window open; the
        ' configured key then sets ClaveOK.
        f.TexClave.Text = "9999"
        f.BtnAceptar.PerformClick()
        Assert.False(f.ClaveOK)
        Assert.Equal("Clave de acceso incorrecta.", f.LabMensaje.Text)
        Assert.True(f.Visible)

        f.TexClave.Text = "1234"
        f.BtnAceptar.PerformClick()
        Assert.True(f.ClaveOK)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub VentanaPrincipal_MuestraContadorPrescriptorYPruebaYLimpia()
        Dim f As FrmDatosReceta = FormularioPrincipal()
        ' With the demo batch at counter 1, the window shows the first number, the count out of 50
        ' and the demo prescriber.
        Assert.Equal("1 de 50 recetas", f.LabNumRecetas.Text)
        Assert.Equal("99-100001", f.LabeRecetaActual.Text)
        Assert.Equal("Versión de pruebas con colegiado de pruebas.", f.Lab60dias.Text)
        Assert.Equal("XX0000001", f.TexNumColegiado.Text)
        Assert.Equal("Medicina Familiar y Comunitaria", f.TexEspecialidad.Text)

        ' BtnTest fills the form; BtnLimpiar must then clear the patient, medicine and pharmacist
        ' fields.
        f.BtnTest.PerformClick()
        f.BtnLimpiar.PerformClick()
        Assert.Equal("", f.TexNombrePaciente.Text)
        Assert.Equal("", f.TexMedicamento.Text)
        Assert.Equal("", f.TexInstruccionesFarmacia.Text)

        ' Printing without patient nor medicine: the message label shows, then hides itself.
        f.BtnImprimir.PerformClick()
        Assert.True(f.LabMsg.Visible)
        Assert.True(f.Timer2Sgs.Enabled)
        ' Waits up to 4 seconds, pumping messages so that Timer2Sgs can tick and hide the label.
        Dim hasta As Date = Now.AddSeconds(4)
        While f.LabMsg.Visible And Now < hasta
            Application.DoEvents()
            Thread.Sleep(50)
        End While
        Assert.False(f.LabMsg.Visible)
        f.Hide()
    End Sub

    <Fact>
    Public Sub VentanaPrincipal_EnterPasaDeCajaCompletaElNifYLaFechaYSeArrastra()
        Dim f As FrmDatosReceta = FormularioPrincipal()
        ' Enter on an 8-digit NIF must complete it with its letter and move focus to the medicine
        ' box; Enter on the date must pad day and month to two digits and move on.
        f.TexNIFpaciente.Text = "12345678"
        f.TexNIFpaciente.Focus()
        PulsarTecla(f.TexNIFpaciente, Keys.Enter)
        Assert.Equal("12345678Z", f.TexNIFpaciente.Text)
        Assert.Same(f.TexMedicamento, f.ActiveControl)

        f.TexfechaPrescipcion.Text = "1/2/2026"
        PulsarTecla(f.TexfechaPrescipcion, Keys.Enter)
        Assert.Equal("01/02/2026", f.TexfechaPrescipcion.Text)
        Assert.Same(f.TexFechaPrevista, f.ActiveControl)

        ' The borderless window moves with the mouse dragged on its top bar.
        Dim izquierda As Integer = f.Left
        Dim abajo As MethodInfo = GetType(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim mueve As MethodInfo = GetType(Control).GetMethod("OnMouseMove", BindingFlags.NonPublic Or BindingFlags.Instance)
        ' A mouse down at x 10 and a move to x 14 on the top bar must shift the window 4 pixels to
        ' the right.
        abajo.Invoke(f.PanTop, {New MouseEventArgs(MouseButtons.Left, 1, 10, 5, 0)})
        mueve.Invoke(f.PanTop, {New MouseEventArgs(MouseButtons.Left, 0, 14, 5, 0)})
        Assert.Equal(izquierda + 4, f.Left)
        f.Hide()
    End Sub

    <Fact>
    Public Sub Registro_ArrancaLaPruebaDe30DiasYRechazaUnCodigoErroneo()
        NumRectasLote = 50
        NumColegiado_XML = "280000001"

        ' The first registration check, with nothing stored, starts the 30-day trial and stores
        ' the national prescriber number; the second reports 29 days left with the trial not past.
        ' A wrong registration code is refused.
        Assert.False(ComprobarRegistro())
        Assert.Equal("Versión de pruebas. 30 días.", Global.RecetatorUSB.My.MyProject.Forms.FrmDatosReceta.Lab60dias.Text)
        Assert.NotEqual("", GetSettingMV("confi_vertical", "NUMERO COLEGIADO NACIONAL", False, ""))

        Assert.False(ComprobarRegistro())
        Assert.Equal("Versión de pruebas. Le quedan 29 días.", Global.RecetatorUSB.My.MyProject.Forms.FrmDatosReceta.Lab60dias.Text)
        Assert.False(PasadoDeTiempo)

        Assert.False(CBool(DeCodificaNumeroColegiado("Z1X2CV", NumColegiado_XML)))
    End Sub

    '-----------------------------------------------------------------
    ' Patients, medicines, printed prescriptions
    '-----------------------------------------------------------------
    <Fact>
    Public Sub Pacientes_AltaExigeNombreAnyoYDni_RechazaDniRepetido_YBusca()
        Dim f As New FrmBuscarPacientes
        f.Show()
        ' Adding a patient asks first for the birth year, then for the DNI, and saves only after
        ' both; a second patient with the same DNI is refused, leaving one row.
        f.ButtonNuevo.PerformClick()
        f.TextBoxNombre.Text = "Lucía Fernández Gil"
        f.ButtonAceptaPaciente.PerformClick()
        Assert.Equal("AÑO NACIMIENTO OBLIGATORIO", f.LabelMensajin.Text)
        f.TextBoxAnyo.Text = "1964"
        f.ButtonAceptaPaciente.PerformClick()
        Assert.Equal("DNI OBLIGATORIO", f.LabelMensajin.Text)
        f.TextBoxDNI.Text = "00000000T"
        f.ButtonAceptaPaciente.PerformClick()
        Assert.NotNull(f.filaRetornada)
        Assert.Equal("Lucía Fernández Gil", CStr(f.filaRetornada("Nombre")))

        Dim f2 As New FrmBuscarPacientes
        f2.Show()
        f2.ButtonNuevo.PerformClick()
        f2.TextBoxNombre.Text = "Otro"
        f2.TextBoxAnyo.Text = "1980"
        f2.TextBoxDNI.Text = "00000000T"
        f2.ButtonAceptaPaciente.PerformClick()
        Assert.Equal("PACIENTE EXISTENTE SEGÚN SU DNI", f2.LabelMensajin.Text)
        Assert.Equal("1", Escalar("SELECT COUNT(*) FROM Pacientes"))

        f2.PanelPaciente.Visible = False
        ' The search text sits inside the stored name, not at its start: no row is found without
        ' CheckBox1, and one with it.
        f2.TexBuscar.Text = "ern"
        f2.BtnBuscar.PerformClick()
        Assert.Equal(0, f2.DGV.Rows.Count)
        f2.CheckBox1.Checked = True
        f2.BtnBuscar.PerformClick()
        Assert.Equal(1, f2.DGV.Rows.Count)
        f2.Dispose()

        ' From the main form, by DNI.
        Dim principal As FrmDatosReceta = FormularioPrincipal()
        ' Searching by DNI from the main form fills the name and birth year.
        principal.TexNIFpaciente.Text = "00000000T"
        principal.ButtonBuscarPorDNI.PerformClick()
        Assert.Equal("Lucía Fernández Gil", principal.TexNombrePaciente.Text)
        Assert.Equal("1964", principal.TexNacimiento.Text)
        principal.Hide()
    End Sub

    <Fact>
    Public Sub Medicamentos_AltaExigeNombreYRechazaUnoRepetido()
        Dim f As New FrmMedicamentos
        f.Show()
        ' A medicine needs a name, and a repeated name is refused; medicines are stored in the
        ' Recetas table.
        f.ButtonNuevo.PerformClick()
        f.ButtonAceptaMedicamento.PerformClick()
        Assert.Equal("NOMBRE MEDICAMENTO OBLIGATORIO", f.LabelMensajin.Text)
        f.TextBoxNombre.Text = "Ibuprofeno 600 mg"
        f.TextBoxEnvases.Text = "1"
        f.TextBoxPosologia.Text = "1-1-1"
        f.ButtonAceptaMedicamento.PerformClick()
        Assert.NotNull(f.filaRetornada)
        Assert.Equal("1-1-1", CStr(f.filaRetornada("psologia")))

        Dim f2 As New FrmMedicamentos
        f2.Show()
        f2.ButtonNuevo.PerformClick()
        f2.TextBoxNombre.Text = "Ibuprofeno 600 mg"
        f2.ButtonAceptaMedicamento.PerformClick()
        Assert.Equal("MEDICAMENTO DUPLICADO", f2.LabelMensajin.Text)
        Assert.Equal("1", Escalar("SELECT COUNT(*) FROM Recetas"))
        f2.Dispose()
    End Sub

    <Fact>
    Public Sub RecetasImpresas_ListaLasDelPacienteYBuscaPorMedicamento()
        For Each datos As String() In {New String() {"Lucía Fernández Gil", "Zitromax 250 mg"}, New String() {"Ana Ruiz Soto", "Ibuprofeno 600 mg"}}
            ' Two printed rows are added with positional ? parameters, one per patient.
            Dim c As DbCommand = Comando("INSERT INTO Recetas_Impresas (NombrePaciente, NombreMedicamento) VALUES (?, ?)")
            For Each valor As String In datos
                Dim p As DbParameter = c.CreateParameter
                p.Value = valor
                c.Parameters.Add(p)
            Next
            c.ExecuteNonQuery()
        Next
        Dim f As New FrmRecetasImpresas
        ' Opening filtered by part of a patient's name lists that patient's one row; the search
        ' then finds the other patient's row by its medicine.
        f.NombrePaciente = "Lucía"
        f.Show()
        Assert.Equal(1, CType(f.DGV.DataSource, DataTable).Rows.Count)
        f.TexBuscar.Text = "%600"
        f.BtnBuscar.PerformClick()
        Dim encontradas As DataTable = CType(f.DGV.DataSource, DataTable)
        Assert.Equal(1, encontradas.Rows.Count)
        Assert.Equal("Ana Ruiz Soto", CStr(encontradas.Rows(0)("NombrePaciente")))
        f.Dispose()
    End Sub

    '-----------------------------------------------------------------
    ' Specialties, batches, numbering, logos, configuration
    '-----------------------------------------------------------------
    <Fact>
    Public Sub Especialidades_LaNuevaSeGuardaEnLaTablaYSeElige()
        Dim f As FrmDatosReceta = FormularioPrincipal()
        ' A new specialty is saved in Especialidades, put in the box and in the ESPECIALIDAD
        ' COLEGIADO setting, and gets its own button in the panel, which chooses it and hides the
        ' panel.
        f.BtnEspecialidad.PerformClick()
        Assert.True(f.PanEspecialidades.Visible)
        f.BtnAñadirEspecialidad.PerformClick()
        f.TexNuevaEspecialidad.Text = "Dermatología"
        f.BtnAceptarNuevaEspecialidad.PerformClick()

        Assert.Equal("1", Escalar("SELECT COUNT(*) FROM Especialidades WHERE Especialidad='Dermatología'"))
        Assert.Equal("Dermatología", f.TexEspecialidad.Text)
        Assert.Equal("Dermatología", GetSettingMV("confi_vertical", "ESPECIALIDAD COLEGIADO", False, ""))
        Dim boton As Button = f.PanEspecialidades.Controls.OfType(Of Button).First(Function(b) b.Text = "Dermatología")
        f.TexEspecialidad.Text = ""
        boton.PerformClick()
        Assert.Equal("Dermatología", f.TexEspecialidad.Text)
        Assert.False(f.PanEspecialidades.Visible)
        f.Hide()
    End Sub

    <Fact>
    Public Sub NuevoLote_SustituyeLasRecetasYQuedaAnotadoComoUsado()
        CargarLoteDemo()
        ' A 20-prescription batch in the cgcom namespace, with batch number 777 and a prescriber
        ' number; with conRecetasDePrueba False it loads as a non-demo batch.
        Dim lote As String = "<?xml version=""1.0""?><cgcom:ConjuntoRecetas xmlns:cgcom=""urn:cgcom.es:vuds.1.0""><cgcom:NumeroLote>777</cgcom:NumeroLote>" &
            "<cgcom:Colegiado><cgcom:NumeroColegiado>280000001</cgcom:NumeroColegiado></cgcom:Colegiado>"
        For n As Integer = 1 To 20
            lote &= "<cgcom:Receta><cgcom:Numero>28-" & n & "</cgcom:Numero><cgcom:CVE>" & n & "k+4E</cgcom:CVE></cgcom:Receta>"
        Next
        File.WriteAllText(carpeta & "recetas.xml", lote & "</cgcom:ConjuntoRecetas>")
        conRecetasDePrueba = False

        ' Loading replaces the demo rows, and NumRectasLote follows the new size; the batch counts
        ' as unused until AnotarLoteUsado writes its number into the comment of NUMERO DE LOTE.
        Assert.True(AbrirXMLrecetasYcomprobarColegiado(carpeta & "recetas.xml"))
        Assert.Equal(20, dtRecetas.Rows.Count)
        Assert.Equal("28-1", CStr(dtRecetas.Rows(0)("NumReceta")))
        Assert.Equal(20, NumRectasLote)
        Assert.False(ComprobarLoteUsado())
        AnotarLoteUsado()
        Assert.Contains("777", Escalar("SELECT comentario FROM confi_vertical WHERE clave='NUMERO DE LOTE'"))
    End Sub

    <Fact>
    Public Sub CambioDeNumeracion_MasYMenosDentroDelLote()
        Dim f As FrmDatosReceta = FormularioPrincipal()
        Dim clic As MethodInfo = GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance)
        ' OnClick on the label opens the numbering panel and disables printing while the panel is
        ' open.
        clic.Invoke(f.LabelPresentarCambioNumeracion, {EventArgs.Empty})
        Assert.True(f.PanNumReceta.Visible)
        Assert.False(f.BtnImprimir.Enabled)
        f.BtnMas.PerformClick()
        Assert.Equal("99-100002", f.LabeRecetaActual.Text)
        Assert.Equal("2 de 50 recetas", f.LabNumRecetas.Text)
        ' Starting from 2, two presses of BtnMenos stop at 1: the number does not go below the
        ' batch's first, and the panel's Tag holds that counter.
        f.BtnMenos.PerformClick()
        f.BtnMenos.PerformClick()
        Assert.Equal("99-100001", f.LabeRecetaActual.Text)
        Assert.Equal(1, CInt(f.PanNumReceta.Tag))
        ' Closing the panel re-enables printing.
        f.BtnCerrarPanNumRecetas.PerformClick()
        Assert.False(f.PanNumReceta.Visible)
        Assert.True(f.BtnImprimir.Enabled)
        f.Hide()
    End Sub

    <Fact>
    Public Sub Logos_SeMuestranEnLaVentana()
        ' Only a college logo file is placed in the logos folder; it appears at its own 40 × 20
        ' size and the prescriber logo stays empty.
        Using logo As New Bitmap(40, 20)
            logo.Save(carpeta & "LogoColegio.png", Imaging.ImageFormat.Png)
        End Using
        Dim f As FrmDatosReceta = FormularioPrincipal()
        Assert.Equal(New Size(40, 20), f.PicLogo.Image.Size)
        Assert.Null(f.PicLogoColegiado.Image)
        f.Hide()
    End Sub

    <Fact>
    Public Sub Configuracion_ClaveListadoYRecetasDelLote()
        CargarLoteDemo()
        Dim f As New FrmConfiguracion
        f.Show()
        ' A wrong key clears the box and keeps the window at its short height of 275; the
        ' configured key enlarges it to 500.
        f.TexClave.Text = "0000"
        f.BtnAceptar.PerformClick()
        Assert.Equal("", f.TexClave.Text)
        Assert.Equal(275, f.Height)
        f.TexClave.Text = "1234"
        f.BtnAceptar.PerformClick()
        Assert.Equal(500, f.Height)
        f.Dispose()

        Dim listado As New FrmConfiVerticalListado
        listado.Show()
        ' The listing shows one grid row per confi_vertical row, and the batch window reports the
        ' demo batch's 50 prescriptions.
        Assert.Equal(CInt(Escalar("SELECT COUNT(*) FROM confi_vertical")), listado.DGV.Rows.Count)
        listado.Dispose()

        Dim xml As New FormRecetasXML
        xml.Show()
        Assert.Equal("50", xml.Label1.Text)
        xml.Dispose()
    End Sub

End Class
