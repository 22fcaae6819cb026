' xUnit tests that run the agenda against a private copy of the database. The constructor copies
' the database into a fresh temp folder, seeds users and a template through the sqlite3 tool, and
' sets the module-level globals the forms read; all of this must happen before any form is
' created. Each test then drives the forms by raising protected or private handlers through
' reflection, and timers answer modal dialogs and message boxes while the test waits. Results are
' checked by querying the database as text. Dispose closes the forms the tests opened and deletes
' the folder.
Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Threading

''' <summary>
''' Pruebas de la agenda (issue 11): cada una recorre un trabajo de la agenda a través de las clases
''' del programa (FormAgenda, FormCita, FormCalendario, FormFestivos, FormEspera, FormVistaH,
''' ClaseAgenda, ClassAgenda2017, ClassPDF, ClasePrintDGV) sobre una base de datos nueva creada con
''' LanteViaInicial.sql. El titular de agenda 1 tiene una plantilla de lunes a viernes de 09:00 a
''' 10:00 cada 15 minutos.
''' </summary>
Public Class AgendaTests
    Implements IDisposable

    ''' <summary>
    ''' Unique per test instance and ending in a separator, so file names are appended with a plain
    ''' "&amp;".
    ''' </summary>
    Private ReadOnly carpeta As String
    Private ReadOnly baseDatos As String
    ''' <summary>El próximo lunes (o el de dentro de una semana si hoy es lunes).</summary>
    Private ReadOnly lunes As Date
    ''' <summary>
    ''' Every form a test opens is added here so that Dispose can release it.
    ''' </summary>
    Private ReadOnly formularios As New List(Of Form)

    Public Sub New()
        ' The Spanish culture makes dates render as "<day> de <month>" in LabFecha, and it drives
        ' ToShortDateString in the justificante test.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("es-ES")
        ' A new Guid per constructor call gives each test its own folder and database, so tests
        ' never see each other's rows.
        carpeta = Path.Combine(Path.GetTempPath(), "agenda_" & Guid.NewGuid.ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(carpeta)
        Directory.CreateDirectory(carpeta & "Justificantes")
        baseDatos = carpeta & "LanteVia.accdb"

        ' The search starts at tomorrow, so a test run on a Monday uses the following Monday. For
        ' example, a run on a Wednesday gives today plus 5 days.
        lunes = Today.AddDays(1)
        Do While lunes.DayOfWeek <> DayOfWeek.Monday
            lunes = lunes.AddDays(1)
        Loop

        ' The template database is copied from the test output folder, so every test starts from
        ' the same content.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LanteViaInicial.accdb"), baseDatos)
        ' User 1 becomes the doctor and user 2 the administrator, and both have an agenda.
        ' Template 1 is for user 1 from Monday to Friday, and both 09:00 and 10:00 are included,
        ' which gives five rows per weekday.
        Sqlite("UPDATE Usuarios SET Nombre='DRA. LOPEZ', NombreCorto='DRA.LOPEZ', Iniciales='DL', EjecutarPrograma=1, EsMedico=1, TieneAgenda=1, Activo=1 WHERE Id=1;" &
               "UPDATE Usuarios SET Nombre='RECEPCION', NombreCorto='RECEPCION', Iniciales='RC', EjecutarPrograma=1, EsAdministrador=1, TieneAgenda=1, Activo=1 WHERE Id=2;" &
               "INSERT INTO Agenda_Plantillas (Id, Intervalo, Desde, Hasta, Operario, Dias, Huecos) VALUES (1, 15, '09:00', '10:00', 1, 'L,M,X,J,V', 0);" &
               "INSERT INTO Agenda_Plantilla_Horas (Plantilla_ID, Hora, Estado) VALUES (1, '09:00', 'Disponible'), (1, '09:15', 'Disponible'), (1, '09:30', 'Disponible'), (1, '09:45', 'Disponible'), (1, '10:00', 'Disponible');")

        ' Estado del programa tras el arranque (ModuleLanteVia.Main), dentro del periodo de demostración
        ccLanteVia = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & baseDatos & ";"
        ' The program writes Citas.txt and reads Logo.png from this folder. The tests read and
        ' write those files under carpeta.
        carpetaDatosLanteVia = carpeta
        ' A fresh shared DataSet. The loaders below fill it, and FormLeyendasModoCitacion edits
        ' its leyendasModoCitacion table.
        DScomun = New DataSet
        ' El ClassBD propio de Sub Main es privado del módulo
        GetType(ClassBD).Assembly.GetType("LanteVia.ModuleLanteVia").GetField("claseBD", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, New ClassBD)
        ' Configuration is loaded first. Then each loader whose result is asserted must return
        ' True, so a failed setup stops the test in the constructor.
        pConfiguracion = New ClaseSetup
        pConfiguracion.CargarVertical()
        Assert.True(CargaUsuarios())
        CrearDiccionarios()
        Assert.True(CargarPlantillas())
        CreaDiccionarioAgendaPlantilla()
        Assert.True(pConfiguracion.CargarLeyedasModoCitacion())
        Assert.True(ObtenerFestivos())
        ' The acting user is 2, which is why saved rows expect 2 in idUsuarioCita,
        ' idUsuarioUltimo, idUsuarioConfirma and BloqueadaUsuario.
        UsuarioApp = New ClassEntidadUsuario With {.Id = 2, .Nombre = "RECEPCION", .NombreCorto = "RECEPCION", .Iniciales = "RC", .EsMedico = False}
        ' Unregistered and inside the demo period, so saving is allowed.
        ' CitarFueraDelPeriodoDemo_SeRechaza turns DemoFinalizada on.
        RegistradoOK = False
        DemoFinalizada = False
        FechaHoy = Today
        ' The cut/copy buffer of the agenda starts empty in every test.
        ppAgenda = New ExtPorta
    End Sub

    ''' <summary>
    ''' xUnit calls this after each test. Forms are disposed before the folder is removed, and any
    ''' error while deleting is ignored so cleanup never fails a test.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In formularios
            f.Dispose()
        Next
        Try
            Directory.Delete(carpeta, True)
        Catch
        End Try
    End Sub

#Region "Utilidades"

    ''' <summary>Ejecuta SQL directamente en la base de datos de la prueba (preparación y comprobación).</summary>
    Private Function Sqlite(sql As String) As String
        ' The database path is quoted. The SQL goes in on stdin, so one call can run several
        ' statements separated by ";".
        Dim psi As New ProcessStartInfo("sqlite3", """" & baseDatos & """") With {
            .RedirectStandardInput = True, .RedirectStandardOutput = True, .RedirectStandardError = True, .UseShellExecute = False}
        Using p As Process = Process.Start(psi)
            p.StandardInput.Write(sql)
            p.StandardInput.Close()
            ' sqlite3 prints one line per row with columns joined by "|". For example, a query for
            ' Hora and Fila returns "09:00|-1".
            Dim salida As String = p.StandardOutput.ReadToEnd()
            Dim errores As String = p.StandardError.ReadToEnd()
            p.WaitForExit()
            ' A non-zero exit fails the test and shows what sqlite3 wrote to stderr.
            Assert.True(p.ExitCode = 0, errores)
            Return salida.Trim
        End Using
    End Function

    ''' <summary>
    ''' The date text the tests store in and compare against Fecha columns, always at midnight.
    ''' </summary>
    Private Shared Function Fecha(d As Date) As String
        Return d.ToString("yyyy-MM-dd 00:00:00")
    End Function

    ''' <summary>
    ''' Inserts an appointment for doctor 1 with confirmation state 1, created by user 1. estado is
    ''' "0" for an appointment and "NOTA" for a note. The values are inlined, so texts must not
    ''' contain a single quote. MAX(IDCita) is the new row only because nothing else writes to this
    ''' database.
    ''' </summary>
    Private Function NuevaCitaBD(dia As Date, hora As String, nombre As String, Optional cp As Integer = 0, Optional estado As String = "0") As Integer
        Sqlite(String.Format("INSERT INTO Agenda_Citacion (Fecha, Hora, Nombre, cp, C_Medico, EstadoFinal, estadoModoCitacion, idUsuarioCita) VALUES ('{0}', '{1}', '{2}', {3}, 1, '{4}', 1, 1);", Fecha(dia), hora, nombre, cp, estado))
        Return CInt(Sqlite("SELECT MAX(IDCita) FROM Agenda_Citacion;"))
    End Function

    ''' <summary>Abre la agenda del titular 1 en el día indicado como lo hace AbrirFormularioAgenda.</summary>
    Private Function AbrirAgenda(dia As Date) As FormAgenda
        ' Opens the agenda of doctor 1 on the given day as a child of the main window.
        ' CargaFormulario is expected to return False on a normal load.
        Dim f As New FormAgenda
        f.C_Medico = 1
        f.FechaSel = dia
        f.MdiParent = LanteVia.My.MyProject.Forms.FormMain
        formularios.Add(f)
        Assert.False(f.CargaFormulario())
        f.Show()
        ' DoEvents runs the window messages queued by Show before the caller reads the grid.
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' A linear search on the hora cell. A missing hour throws, so the test fails with that hour in
    ''' the message.
    ''' </summary>
    Private Shared Function Fila(f As FormAgenda, hora As String) As DataGridViewRow
        For Each r As DataGridViewRow In f.DGV.Rows
            If CStr(r.Cells("hora").Value) = hora Then Return r
        Next
        Throw New Exception("No hay fila para " & hora)
    End Function

    ''' <summary>
    ''' Setting CurrentCell selects that cell, and the row is then marked too. Callers add rows to
    ''' the selection with Fila(...).Selected = True.
    ''' </summary>
    Private Shared Sub Seleccionar(f As FormAgenda, hora As String, Optional columna As String = "paciente")
        Dim r As DataGridViewRow = Fila(f, hora)
        f.DGV.ClearSelection()
        f.DGV.CurrentCell = r.Cells(columna)
        r.Selected = True
    End Sub

    ''' <summary>Pulsa un botón como el usuario (PerformClick solo actúa con el formulario principal visible).</summary>
    Private Shared Sub Pulsar(boton As Button)
        ' OnClick is protected, so reflection raises Click directly. DoEvents then lets whatever
        ' the handler queued run.
        GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(boton, {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Polls every 20 ms for up to 5 seconds while pumping messages. It returns silently on
    ''' timeout, so the caller asserts afterwards.
    ''' </summary>
    Private Shared Sub Esperar(condicion As Func(Of Boolean))
        Dim limite As Date = Now.AddSeconds(5)
        Do Until condicion() OrElse Now > limite
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>
    ''' Ejecuta una acción que abre un diálogo modal de tipo T y lo maneja con rellenar cuando aparece.
    ''' </summary>
    Private Shared Sub ConDialogo(Of T As Form)(accion As Action, rellenar As Action(Of T))
        ' The WinForms timer keeps ticking while the dialog's modal loop runs, because that loop
        ' pumps messages. hecho makes rellenar run only once, and only after the dialog is
        ' visible.
        Dim hecho As Boolean = False
        Dim tm As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler tm.Tick, Sub()
                                If hecho Then Exit Sub
                                Dim d As T = Application.OpenForms.OfType(Of T).FirstOrDefault
                                If d IsNot Nothing AndAlso d.Visible Then
                                    hecho = True
                                    rellenar(d)
                                End If
                            End Sub
        tm.Start()
        Try
            accion()
        Finally
            tm.Stop()
            tm.Dispose()
        End Try
        ' Fails the test when accion ended without the expected dialog ever showing.
        Assert.True(hecho)
    End Sub

    ''' <summary>
    ''' Finds a public or private instance method by name, such as a grid event handler, and invokes
    ''' it with the given arguments.
    ''' </summary>
    Private Shared Function Llamar(objeto As Object, metodo As String, ParamArray argumentos() As Object) As Object
        Return objeto.GetType().GetMethod(metodo, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(objeto, argumentos)
    End Function

    ''' <summary>Escribe en la celda Paciente como el usuario y la valida (DGV.CellValidated).</summary>
    Private Shared Sub Escribir(f As FormAgenda, hora As String, texto As String)
        Seleccionar(f, hora)
        f.DGV.CurrentCell.Value = texto
        ' The value is set directly, so the private CellValidated handler is raised by hand with
        ' the paciente column and the current row, as when leaving the cell.
        Llamar(f, "DGV_CellValidated", f.DGV, New DataGridViewCellEventArgs(f.DGV.Columns("paciente").Index, f.DGV.CurrentRow.Index))
    End Sub

    ''' <summary>
    ''' Ejecuta una acción respondiendo a los MessageBox que muestre (por defecto Cancelar); devuelve sus títulos.
    ''' </summary>
    Private Shared Function ConMensajes(accion As Action, Optional respuesta As DialogResult = DialogResult.Cancel) As List(Of String)
        ' Every 100 ms any open window whose type name contains "MessageBox" has its title
        ' recorded. Setting DialogResult closes it with the given answer. The titles come back in
        ' the order they were seen.
        Dim titulos As New List(Of String)
        Dim t As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each m As Form In Application.OpenForms.Cast(Of Form).ToList
                                   If m.GetType.Name.Contains("MessageBox") Then
                                       titulos.Add(m.Text)
                                       m.DialogResult = respuesta
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            accion()
        Finally
            t.Stop()
            t.Dispose()
        End Try
        Return titulos
    End Function

#End Region

#Region "Abrir y recorrer días"

    <Fact>
    Public Sub AbrirDia_PresentaLasHorasDeLaPlantillaConSusCitas()
        ' One appointment in the five-hour template, so the counters expect 1 occupied and 4 free.
        NuevaCitaBD(lunes, "09:15", "GARCIA, ANA", 7)
        ' Como desde los botones de agenda de la ventana principal
        AbrirFormularioAgenda(lunes, 1, True)
        ' The agenda of doctor 1 is named Agenda1. Single fails if none or more than one is open.
        Dim f As FormAgenda = LanteVia.My.MyProject.Forms.FormMain.MdiChildren.OfType(Of FormAgenda).Single(Function(x) x.Name = "Agenda1")
        formularios.Add(f)
        Application.DoEvents()
        Assert.Equal({"09:00", "09:15", "09:30", "09:45", "10:00"}, f.DGV.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("hora").Value)).ToArray)
        Assert.Equal("GARCIA, ANA", Fila(f, "09:15").Cells("paciente").Value)
        Assert.Equal("1", f.LabHuecosOcupados.Text)
        Assert.Equal("4", f.LabHuecosLibres.Text)
    End Sub

    <Fact>
    Public Sub CambiarDeDia_SaltaFestivosYDiasSinPlantilla()
        ' Tuesday is a holiday for agenda 1, so one step forward from Monday lands on Wednesday,
        ' lunes + 2.
        Dim festivos As New FormFestivos
        formularios.Add(festivos)
        Assert.True(festivos.AñadirFestivo(lunes.AddDays(1), 1))
        Dim f As FormAgenda = AbrirAgenda(lunes)
        Pulsar(f.BtnDiaMas)
        Assert.Contains(lunes.AddDays(2).Day & " de ", f.LabFecha.Text)
        ' Del viernes se pasa al lunes: sábado y domingo no tienen plantilla ni citas
        Pulsar(f.BtnDiaMas) : Pulsar(f.BtnDiaMas)
        Pulsar(f.BtnDiaMas)
        Assert.Contains(lunes.AddDays(7).Day & " de ", f.LabFecha.Text)
        ' Going back skips the weekend as well and lands on Friday, lunes + 4.
        Pulsar(f.BtnDiaMenos)
        Assert.Contains(lunes.AddDays(4).Day & " de ", f.LabFecha.Text)
    End Sub

    <Fact>
    Public Sub Refrescar_PresentaLasCitasGrabadasDesdeOtroPuesto()
        Dim f As FormAgenda = AbrirAgenda(lunes)
        ' The row is inserted after the agenda has loaded, so only a reload from the database can
        ' show it.
        NuevaCitaBD(lunes, "09:30", "PEREZ, LUIS")
        Pulsar(f.BtnRefrescar)
        Assert.Equal("PEREZ, LUIS", Fila(f, "09:30").Cells("paciente").Value)
    End Sub

    <Fact>
    Public Sub ColumnasExtendidas_MuestranEstadoCitaYUsuarios()
        NuevaCitaBD(lunes, "09:00", "GARCIA, ANA", 7)
        Dim f As FormAgenda = AbrirAgenda(lunes)
        ' The extra columns are hidden until the mode button toggles them.
        Assert.False(f.DGV.Columns("estadoModoCitacion").Visible)
        Pulsar(f.ButtonPermutarModoAgenda)
        Assert.True(f.DGV.Columns("estadoModoCitacion").Visible)
        Assert.True(f.DGV.Columns("usuarioCita").Visible)
        ' State 1 shows its legend text, and usuarioCita shows the initials of user 1, who created
        ' the row.
        Assert.Equal("NO CONFIRMADA", Fila(f, "09:00").Cells("estadoModoCitacion").Value)
        Assert.Equal("DL", Fila(f, "09:00").Cells("usuarioCita").Value)
    End Sub

#End Region

#Region "Citar"

    <Fact>
    Public Sub CitaRapida_ApellidosNombreEsCitaYOtroTextoEsNota()
        Dim f As FormAgenda = AbrirAgenda(lunes)
        ' A "surname, name" text becomes an appointment in capitals with state 0 and user 2. A
        ' text without that form is saved as a NOTA. Each new appointment adds a "+ ALTA" line,
        ' with the hour between tabs, to Citas.txt.
        Escribir(f, "09:00", "garcia, ana")
        Escribir(f, "09:15", "llamar a proveedor")
        Assert.Equal("GARCIA, ANA|0|2", Sqlite("SELECT Nombre, EstadoFinal, idUsuarioCita FROM Agenda_Citacion WHERE Hora='09:00';"))
        Assert.Equal("LLAMAR A PROVEEDOR|NOTA", Sqlite("SELECT Nombre, EstadoFinal FROM Agenda_Citacion WHERE Hora='09:15';"))
        Assert.Contains("+ ALTA", File.ReadAllText(carpeta & "Citas.txt"))
        Assert.Contains(vbTab & "09:00" & vbTab, File.ReadAllText(carpeta & "Citas.txt"))
    End Sub

    <Fact>
    Public Sub CitarYMultiCitaDesdeLaAgenda_AbrenElDialogoYRecarganElDia()
        Dim f As FormAgenda = AbrirAgenda(lunes)
        Seleccionar(f, "09:30")
        ' The dialog must open on the selected hour. Accepting it reloads the day, so the grid
        ' shows the new patient.
        ConDialogo(Of FormCita)(Sub() f.MenCitarUno.PerformClick(),
                                Sub(c)
                                    Assert.Equal("09:30", c.LabelHora.Text)
                                    c.TextBoxPaciente.Text = "GARCIA, ANA"
                                    Pulsar(c.ButtonAceptar)
                                End Sub)
        Assert.Equal("GARCIA, ANA", Fila(f, "09:30").Cells("paciente").Value)
        Seleccionar(f, "09:00")
        ' With 09:00 and 09:15 selected, multi-booking saves the first hour with Fila -1. The
        ' second hour gets the IDCita of the first in Fila, which is what the expected text on the
        ' next assert is built from.
        Fila(f, "09:15").Selected = True
        ConDialogo(Of FormCita)(Sub() f.MenCitarMulti.PerformClick(),
                                Sub(c)
                                    c.TextBoxPaciente.Text = "PEREZ, LUIS"
                                    Pulsar(c.ButtonAceptar)
                                End Sub)
        Assert.Equal("09:00|-1" & vbLf & "09:15|" & Sqlite("SELECT IDCita FROM Agenda_Citacion WHERE Fila=-1;"), Sqlite("SELECT Hora, Fila FROM Agenda_Citacion WHERE Nombre='PEREZ, LUIS' ORDER BY Hora;"))
        Assert.Equal("PEREZ, LUIS", Fila(f, "09:15").Cells("paciente").Value)
    End Sub

    <Fact>
    Public Sub CitaPorDialogo_GrabaLaCitaConSusDatos()
        Dim f As New FormCita
        formularios.Add(f)
        f.EntidadCita.Fecha = lunes
        f.EntidadCita.Hora = "09:45"
        f.EntidadCita.Medico = 1
        f.titularAgendaNombre = "DRA.LOPEZ"
        f.Intervalo = 15
        f.Show()
        f.TextBoxPaciente.Text = "Garcia, Ana"
        f.TextBoxMotivo.Text = "REVISION"
        f.TextBoxMovil.Text = "611111111"
        f.CheckBoxPrimeraVez.Checked = True
        Pulsar(f.ButtonAceptar)
        Assert.True(f.SeleccionOK)
        ' A single appointment keeps Fila 0 and EstadoFinal 0, and the name is saved in capitals.
        Assert.Equal(Fecha(lunes) & "|09:45|GARCIA, ANA|REVISION|611111111|1|0|0", Sqlite("SELECT Fecha, Hora, Nombre, motivoC, Movil, PrimeraVez, EstadoFinal, Fila FROM Agenda_Citacion;"))
    End Sub

    <Fact>
    Public Sub CitarOtraHora_EligeUnaHoraFueraDeLaPlantilla()
        Dim f As New FormCita
        formularios.Add(f)
        f.EntidadCita.Fecha = lunes
        f.EntidadCita.Hora = "09:15"
        f.EntidadCita.Medico = 1
        f.Intervalo = 15
        ' With the hour selector on, the chosen time replaces the slot time. That time, 09:20, is
        ' not in the template, yet the agenda still shows a row for it.
        f.seleccionarHora = True
        f.Show()
        Application.DoEvents()
        ' El selector propone la hora del hueco más 5 minutos
        Assert.True(f.UcSeleccionarHora1.Visible)
        f.UcSeleccionarHora1.ButtonOk.PerformClick()
        Assert.Equal("09:20", f.LabelHora.Text)
        f.TextBoxPaciente.Text = "PEREZ, LUIS"
        Assert.True(f.GrabarCita())
        Dim a As FormAgenda = AbrirAgenda(lunes)
        Assert.Equal("PEREZ, LUIS", Fila(a, "09:20").Cells("paciente").Value)
    End Sub

    <Fact>
    Public Sub CitarFueraDelPeriodoDemo_SeRechaza()
        Dim f As FormAgenda = AbrirAgenda(lunes)
        ' The demo ends after the agenda has loaded. Both the quick entry in the grid and
        ' GrabarCita must then refuse to save, and no row is written.
        DemoFinalizada = True
        Dim mensajes = ConMensajes(Sub() Escribir(f, "09:00", "GARCIA, ANA"))
        Assert.Contains("Comprobando licenciamiento...", mensajes)
        Assert.Null(Fila(f, "09:00").Cells("paciente").Value)
        Dim c As New FormCita
        formularios.Add(c)
        c.EntidadCita.Fecha = lunes
        c.EntidadCita.Hora = "09:15"
        c.EntidadCita.Medico = 1
        c.Show()
        c.TextBoxPaciente.Text = "GARCIA, ANA"
        mensajes = ConMensajes(Sub() Assert.False(c.GrabarCita()))
        Assert.Contains("Comprobando licenciamiento...", mensajes)
        Assert.Equal("0", Sqlite("SELECT COUNT(*) FROM Agenda_Citacion;"))
    End Sub

    <Fact>
    Public Sub CitaPorDialogo_EnHoraOcupadaSeRechaza()
        ' 09:15 is already taken, so saving there must fail and the count stays at 1.
        NuevaCitaBD(lunes, "09:15", "PEREZ, LUIS")
        Dim c As New FormCita
        formularios.Add(c)
        c.EntidadCita.Fecha = lunes
        c.EntidadCita.Hora = "09:15"
        c.EntidadCita.Medico = 1
        c.Show()
        c.TextBoxPaciente.Text = "GARCIA, ANA"
        Dim mensajes = ConMensajes(Sub() Assert.False(c.GrabarCita()))
        Assert.Contains("Comprobando hora disponible...", mensajes)
        Assert.Equal("1", Sqlite("SELECT COUNT(*) FROM Agenda_Citacion;"))
    End Sub

    <Fact>
    Public Sub MultiCita_GrabaLaPrimeraHoraYLasSecundariasEnlazadas()
        Dim f As New FormCita
        formularios.Add(f)
        f.EntidadCita.Fecha = lunes
        f.EntidadCita.Hora = "09:00"
        f.EntidadCita.HoraF = "09:30"
        f.EntidadCita.Medico = 1
        ' The hours are given out of order on purpose. Three 15-minute slots make the 45 minutes
        ' shown.
        f.HorasStrip = New List(Of String) From {"09:30", "09:15", "09:00"}
        f.Intervalo = 15
        f.Show()
        Assert.Contains("45 minutos", f.LabelDuracion.Text)
        f.TextBoxPaciente.Text = "GARCIA, ANA"
        Assert.True(f.GrabarCita())
        Dim id As String = Sqlite("SELECT IDCita FROM Agenda_Citacion WHERE Fila=-1 AND Hora='09:00';")
        ' Both secondary hours point to the IDCita of the 09:00 row.
        Assert.Equal("09:15|" & id & vbLf & "09:30|" & id, Sqlite("SELECT Hora, Fila FROM Agenda_Citacion WHERE Fila>0 ORDER BY Hora;"))
        ' Anular la multicita borra también sus horas secundarias
        Assert.True(New ClaseAgenda().BorrarHorasSecundariasMulticita(CInt(id)))
        Assert.Equal("1", Sqlite("SELECT COUNT(*) FROM Agenda_Citacion;"))
    End Sub

    <Fact>
    Public Sub EditarCita_CargaYActualizaLaCita()
        Dim id As Integer = NuevaCitaBD(lunes, "09:30", "GARCIA, ANA", 7)
        Dim f As New FormCita
        formularios.Add(f)
        ' Only the Id is set, so the form must load the rest of the appointment from the database.
        f.EntidadCita.Id = id
        f.Show()
        Assert.Equal("GARCIA, ANA", f.TextBoxPaciente.Text)
        Assert.Equal("09:30", f.LabelHora.Text)
        f.TextBoxMotivo.Text = "CONTROL"
        f.TextBoxNotas.Text = "Trae analítica"
        Pulsar(f.ButtonAceptar)
        Assert.True(f.SeleccionOK)
        ' cp stays at 7, and the last user to touch the row becomes 2.
        Assert.Equal("CONTROL|Trae analítica|7|2", Sqlite("SELECT motivoC, Notas, cp, idUsuarioUltimo FROM Agenda_Citacion WHERE IDCita=" & id & ";"))
    End Sub

    <Fact>
    Public Sub VincularPaciente_GuardaElPacienteEnLaCita()
        Dim id As Integer = NuevaCitaBD(lunes, "09:30", "GARCIA ANA")
        Dim campos As New Hashtable From {{"Nombre", "GARCIA, ANA"}, {"cp", 7}, {"Telefono", "911111111"}}
        ' Only the columns in the Hashtable are updated, and the result is the number of affected
        ' rows.
        Assert.Equal(1, New ClaseAgenda().ActualizarFragmentosCita(campos, id))
        Assert.Equal("GARCIA, ANA|7|911111111|2", Sqlite("SELECT Nombre, cp, Telefono, idUsuarioUltimo FROM Agenda_Citacion;"))
    End Sub

    <Fact>
    Public Sub CortarCopiarYPegar_MueveODuplicaLaCita()
        NuevaCitaBD(lunes, "09:15", "GARCIA, ANA", 7)
        ' Confirmation state 2 is set before cutting, so the test can check that pasting keeps it.
        Sqlite("UPDATE Agenda_Citacion SET estadoModoCitacion=2;")
        Dim f As FormAgenda = AbrirAgenda(lunes)
        Seleccionar(f, "09:15")
        f.MenCortarCita.PerformClick()
        ' Cutting copies the patient into ppAgenda. Pasting moves the row and empties the buffer.
        Assert.Equal("GARCIA, ANA", ppAgenda.Paciente)
        Seleccionar(f, "09:45")
        f.MenPegarCita.PerformClick()
        ' Cortar y pegar conserva la confirmación de la cita
        Assert.Equal("09:45|GARCIA, ANA|7|2", Sqlite("SELECT Hora, Nombre, cp, estadoModoCitacion FROM Agenda_Citacion;"))
        Assert.Equal("", ppAgenda.Paciente)
        ' Copiar deja la cita original
        Seleccionar(f, "09:45")
        f.MenCopiarCita.PerformClick()
        Seleccionar(f, "10:00")
        f.MenPegarCita.PerformClick()
        Assert.Equal("09:45|GARCIA, ANA" & vbLf & "10:00|GARCIA, ANA", Sqlite("SELECT Hora, Nombre FROM Agenda_Citacion ORDER BY Hora;"))
    End Sub

    <Fact>
    Public Sub AnularCita_BorraLaCitaYLoAnota()
        NuevaCitaBD(lunes, "09:15", "GARCIA, ANA", 7)
        Dim f As FormAgenda = AbrirAgenda(lunes)
        ' Deletes the row of that grid line and writes a "- BAJA" line to Citas.txt.
        Assert.True(f._BorrarCitaBaseDatos(Fila(f, "09:15")))
        Assert.Equal("0", Sqlite("SELECT COUNT(*) FROM Agenda_Citacion;"))
        Assert.Contains("- BAJA", File.ReadAllText(carpeta & "Citas.txt"))
    End Sub

#End Region

#Region "Estados, color, confirmación, bloqueos"

    <Fact>
    Public Sub EstadosDeLlegada_CuentanLaSalaDeEspera()
        Dim id As Integer = NuevaCitaBD(lunes, "09:15", "GARCIA, ANA", 7)
        Dim f As FormAgenda = AbrirAgenda(lunes)
        ' From the "llego" column, Espera sets state 1 and counts the patient as waiting. Consulta
        ' sets state 2, stores cp 7 as the doctor's next patient and empties the waiting count.
        Seleccionar(f, "09:15", "llego")
        f.ToolStripMenuItemEspera.PerformClick()
        Assert.Equal("1", Sqlite("SELECT EstadoFinal FROM Agenda_Citacion;"))
        Assert.Equal("1", f.LabHanLLegado.Text)
        f.ToolStripMenuItemConsulta.PerformClick()
        Assert.Equal("2", Sqlite("SELECT EstadoFinal FROM Agenda_Citacion;"))
        Assert.Equal("7", Sqlite("SELECT IdSiguientePaciente FROM Usuarios WHERE Id=1;"))
        Assert.Equal("0", f.LabHanLLegado.Text)
        Pulsar(f.BtnRefrescar)
        Assert.Equal("2", Fila(f, "09:15").Cells("llego").Tag)
    End Sub

    <Fact>
    Public Sub ColorDeLaCita_SeGuardaYSeVeAlRecargar()
        NuevaCitaBD(lunes, "09:15", "GARCIA, ANA", 7)
        Dim f As FormAgenda = AbrirAgenda(lunes)
        Seleccionar(f, "09:15", "ColorLedBtn")
        ' Each colour item stores its own ColorLed number, for example item 1 stores 1. After a
        ' reload the cell Tag shows the stored value.
        f.ToolStripMenuItem1.PerformClick()
        Assert.Equal("1", Sqlite("SELECT ColorLed FROM Agenda_Citacion;"))
        ' Rosa se guarda como 0, el valor que al recargar se presenta en rosa
        f.ToolStripMenuItem7.PerformClick()
        Assert.Equal("0", Sqlite("SELECT ColorLed FROM Agenda_Citacion;"))
        Pulsar(f.BtnRefrescar)
        Assert.Equal("0", Fila(f, "09:15").Cells("ColorLedBtn").Tag)
    End Sub

    <Fact>
    Public Sub ModoCitacion_GuardaLaConfirmacionConSuLeyenda()
        Dim id As Integer = NuevaCitaBD(lunes, "09:15", "GARCIA, ANA", 7)
        ' Sets confirmation state 2, records user 2 as the one who confirmed, and returns 1
        ' affected row.
        Assert.Equal(1, New ClaseAgenda().ActualizarEstadoCitacion(id, 2))
        Assert.Equal("2|2", Sqlite("SELECT estadoModoCitacion, idUsuarioConfirma FROM Agenda_Citacion;"))
        Dim f As FormAgenda = AbrirAgenda(lunes)
        Assert.Equal("CONFIRMADA", Fila(f, "09:15").Cells("estadoModoCitacion").Value)
    End Sub

    <Fact>
    Public Sub LeyendasModoCitacion_SeEditanYSeVenEnLaAgenda()
        NuevaCitaBD(lunes, "09:15", "GARCIA, ANA", 7)
        Sqlite("UPDATE Agenda_Citacion SET estadoModoCitacion=2;")
        Dim l As New FormLeyendasModoCitacion
        formularios.Add(l)
        l.Show()
        ' The legend is edited in the shared table. Closing the form asks once whether to save;
        ' with Yes the database and the agenda both show the new text.
        DScomun.Tables("leyendasModoCitacion").Select("Id=2")(0)("Leyenda") = "CONFIRMADA POR SMS"
        Assert.Single(ConMensajes(Sub() l.Close(), DialogResult.Yes))
        Assert.Equal("CONFIRMADA POR SMS", Sqlite("SELECT Leyenda FROM leyendasModoCitacion WHERE Id=2;"))
        Dim f As FormAgenda = AbrirAgenda(lunes)
        Assert.Equal("CONFIRMADA POR SMS", Fila(f, "09:15").Cells("estadoModoCitacion").Value)
    End Sub

    <Fact>
    Public Sub NoCitar_BloqueaLosHuecosSeleccionados()
        Dim f As FormAgenda = AbrirAgenda(lunes)
        Seleccionar(f, "09:30")
        Fila(f, "09:45").Selected = True
        f.MenNocitar.PerformClick()
        ' Each selected slot gets its own "NO CITAR" note.
        Assert.Equal("09:30|NO CITAR|NOTA" & vbLf & "09:45|NO CITAR|NOTA", Sqlite("SELECT Hora, Nombre, EstadoFinal FROM Agenda_Citacion ORDER BY Hora;"))
        Assert.Equal("NO CITAR", Fila(f, "09:45").Cells("paciente").Value)
    End Sub

    <Fact>
    Public Sub BloquearDiaYObservaciones_SeGuardanEnAgendaDia()
        Dim f As FormAgenda = AbrirAgenda(lunes)
        ' The button toggles the lock. The first press writes Bloqueada 1 with user 2; the second
        ' sets it back to 0. The observations go into the same AgendaDia row, so the count stays
        ' at 1.
        Pulsar(f.ButtonBloquear)
        Assert.Equal("1|2", Sqlite("SELECT Bloqueada, BloqueadaUsuario FROM AgendaDia;"))
        Pulsar(f.ButtonBloquear)
        Assert.Equal("0", Sqlite("SELECT Bloqueada FROM AgendaDia;"))
        f.TextBoxObservaciones.Text = "Llega tarde"
        Pulsar(f.ButtonGrabarObservaciones)
        Assert.Equal("1|Llega tarde", Sqlite("SELECT COUNT(*), Observaciones FROM AgendaDia;"))
    End Sub

#End Region

#Region "Plantillas, festivos, calendario"

    <Fact>
    Public Sub PlantillaSemanal_DaLasHorasDisponiblesDeCadaDia()
        ' 09:45 is marked unavailable and the templates are reloaded. ObtenerPlantilla then lists
        ' four hours, and a Saturday ("S") has no template, so it gives 0.
        Sqlite("UPDATE Agenda_Plantilla_Horas SET Estado='No disponible' WHERE Hora='09:45';")
        Assert.True(CargarPlantillas())
        Dim c As New ClassAgenda2017
        Assert.Equal(1, c.ObtenerPlantillaId(1, Nothing, lunes))
        Assert.Equal(0, c.ObtenerPlantillaId(1, "S", Nothing))
        Assert.Equal({"09:00", "09:15", "09:30", "10:00"}, c.ObtenerPlantilla(1).Keys.ToArray)
        ' Una hora sin valor en Activo cuenta como hueco activo
        Assert.Equal(5, c.ObtenerHuecosLibresPlantilla(1))
    End Sub

    <Fact>
    Public Sub PlantillaSemanal_SeGeneraYGrabaDesdeSuPantalla()
        Dim p As New FormPlantillaAgenda
        formularios.Add(p)
        p.Show()
        Application.DoEvents()
        p.ComboBoxOperarios.SelectedValue = 1
        ' Item 5 of the day list is Saturday. From 16:00 to 17:00 every 30 minutes, both ends
        ' included, gives 3 rows.
        p.ClbDias.SetItemChecked(5, True)
        p.TextBoxDesde.Text = "16:00"
        p.TextBoxHasta.Text = "17:00"
        p.ComboBoxIntervalo.SelectedItem = "30"
        Pulsar(p.ButtonGenerarPlantilla)
        Assert.Equal(3, p.DgvPlantilla.Rows.Count)
        Dim mensajes = ConMensajes(Sub() Pulsar(p.ButtonGrabar))
        ' Saving shows exactly one message.
        Assert.Single(mensajes)
        Assert.Equal("S|16:00|17:00|30", Sqlite("SELECT Dias, Desde, Hasta, Intervalo FROM Agenda_Plantillas WHERE Id<>1;"))
        Assert.Equal("16:00,16:30,17:00", Sqlite("SELECT group_concat(Hora) FROM (SELECT Hora FROM Agenda_Plantilla_Horas WHERE Plantilla_ID<>1 ORDER BY Hora);"))
        ' Al cerrar, las agendas ya usan la plantilla del sábado
        p.Close()
        Dim sabado As FormAgenda = AbrirAgenda(lunes.AddDays(5))
        Assert.Equal({"16:00", "16:30", "17:00"}, sabado.DGV.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("hora").Value)).ToArray)
    End Sub

    <Fact>
    Public Sub PlantillaDiaEspecifico_DaLasHorasDeUnSabado()
        Dim sabado As Date = lunes.AddDays(5)
        ' A day-specific template of 10:00–11:00 every 30 minutes with PlantillaHuecos 1 gives
        ' three hours plus one extra row labelled "U 1".
        Sqlite(String.Format("INSERT INTO AgendaDia (Fecha, IdMedico, Plantilla, PlantillaDesde, PlantillaHasta, PlantillaIntervalo, PlantillaHuecos) VALUES ('{0}', 1, 1, '10:00', '11:00', 30, 1);", Fecha(sabado)))
        Dim f As FormAgenda = AbrirAgenda(sabado)
        Assert.Equal({"10:00", "10:30", "11:00", "U 1"}, f.DGV.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("hora").Value)).ToArray)
    End Sub

    <Fact>
    Public Sub IntervaloExtra_SeAñadeALaPlantillaDelDiaAunqueElDiaEsteBloqueado()
        Dim f As FormAgenda = AbrirAgenda(lunes)
        Pulsar(f.ButtonBloquear)
        Dim p As New FormPlantillaDia
        formularios.Add(p)
        p.Fecha = lunes
        p.MedicoId = 1
        ' INTERVALO adds 17:00–17:30 every 15 minutes on top of template 1. The AgendaDia row
        ' stays locked and records SubPlantilla 1, and after a reload the grid shows the five base
        ' hours plus three.
        p.TipoPlantilla = "INTERVALO"
        p.IdPlantillaBase = 1
        p.Show()
        p.LabelDesde.Text = "17:00"
        p.LabelHasta.Text = "17:30"
        p.ComboBoxIntervalo.SelectedItem = "15"
        Pulsar(p.ButtonGenerarPlantilla)
        Assert.Equal("ACTUALIZADO", p.BorradoActualizado)
        Assert.Equal("1|0|1", Sqlite("SELECT Bloqueada, Plantilla, SubPlantilla FROM AgendaDia;"))
        Pulsar(f.BtnRefrescar)
        Assert.Equal({"09:00", "09:15", "09:30", "09:45", "10:00", "17:00", "17:15", "17:30"}, f.DGV.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("hora").Value)).ToArray)
    End Sub

    <Fact>
    Public Sub Festivos_DeUnaAgendaODeTodas()
        Dim f As New FormFestivos
        formularios.Add(f)
        f.Show()
        Assert.True(f.AñadirFestivo(lunes, 1))
        ' A holiday with user 0 applies to every agenda, while user 1 applies only to that agenda.
        Assert.True(f.AñadirFestivo(lunes.AddDays(1), 0))
        f.CargarFestivos()
        Assert.Equal(2, f.DGV.Rows.Count)
        Dim c As New ClassAgenda2017
        Assert.True(c.ComprobarDiaFestivo(lunes, 1))
        Assert.False(c.ComprobarDiaFestivo(lunes, 2))
        Assert.True(c.ComprobarDiaFestivo(lunes.AddDays(1), 2))
        ' The grid lists the Monday entry first. Once it is removed, Monday is a working day again
        ' for agenda 1.
        Assert.True(f.EliminarFestivo(CInt(f.DGV.Rows(0).Cells("Id").Value)))
        Assert.False(c.ComprobarDiaFestivo(lunes, 1))
    End Sub

    <Fact>
    Public Sub Calendario_HuecosLibresPorDiaYFestivos()
        NuevaCitaBD(lunes, "09:15", "GARCIA, ANA", 7)
        ' The holiday is inserted after the constructor loaded the holidays, so ObtenerFestivos
        ' must run again.
        Sqlite(String.Format("INSERT INTO Agenda_Festivos (Fecha, UsuarioId) VALUES ('{0}', 0);", Fecha(lunes.AddDays(1))))
        Assert.True(ObtenerFestivos())
        Dim f As New FormCalendario With {.medicoId = 1, .fecha = lunes}
        formularios.Add(f)
        f.Show()
        ' Only day cells carry a date in Tag. Monday shows 5 − 1 = 4 free, Wednesday 5, and
        ' Saturday 0 because it has no template.
        Dim celdas = f.DGV.Rows.Cast(Of DataGridViewRow).SelectMany(Function(r) r.Cells.Cast(Of DataGridViewCell)).Where(Function(c) c.Tag IsNot Nothing).ToDictionary(Function(c) CDate(c.Tag), Function(c) CStr(c.Value))
        Assert.EndsWith("4 libres", celdas(lunes))
        Assert.EndsWith("Festivo", celdas(lunes.AddDays(1)))
        Assert.EndsWith("5 libres", celdas(lunes.AddDays(2)))
        Assert.EndsWith("0 libres", celdas(lunes.AddDays(5)))
    End Sub

#End Region

#Region "Imprimir, justificante, lista de espera, listado de citas"

    <Fact>
    Public Sub ImprimirDia_SaleEnLaImpresoraConLasColumnasDeLaCabecera()
        NuevaCitaBD(lunes, "09:15", "GARCIA, ANA", 7)
        Dim f As FormAgenda = AbrirAgenda(lunes)
        ' Each header word is matched to a grid column, and "@" stands for a space inside a title.
        ' CT, CF and UT give no column, so only five names come back.
        Dim columnas = ClasePrintDGV.SeleccionarColumnas(f.DGV, "Hora Paciente Motivo@Consulta Teléfono Móvil CT CF UT")
        Assert.Equal({"hora", "paciente", "motivoC", "telefono", "movil"}, columnas.Select(Function(c) c.Name).ToArray)
        ' La impresora PDF de CUPS (stubs/printer/setup-printer.sh) deja cada trabajo en /tmp/recetas-pdf
        Dim salida As New DirectoryInfo("/tmp/recetas-pdf")
        ' One second of slack for timestamp precision when picking the PDF the printer just wrote.
        Dim antes As Date = Now.AddSeconds(-1)
        Pulsar(f.BtnImprimir)
        Dim pdf As FileInfo = Nothing
        Esperar(Function()
                    salida.Refresh()
                    pdf = If(salida.Exists, salida.GetFiles("*.pdf").Where(Function(x) x.LastWriteTime >= antes AndAlso x.Length > 0).OrderBy(Function(x) x.LastWriteTime).LastOrDefault, Nothing)
                    Return pdf IsNot Nothing
                End Function)
        Assert.NotNull(pdf)
        ' A short pause so the PDF is complete before pdftotext reads it. "-layout" keeps the
        ' columns on one line, and "-" sends the text to stdout.
        Thread.Sleep(500)
        Dim psi As New ProcessStartInfo("pdftotext", "-layout """ & pdf.FullName & """ -") With {.RedirectStandardOutput = True, .UseShellExecute = False}
        Dim texto As String
        Using p As Process = Process.Start(psi)
            texto = p.StandardOutput.ReadToEnd
        End Using
        Assert.Contains("Motivo Consulta", texto)
        Assert.Contains("GARCIA, ANA", texto)
    End Sub

    <Fact>
    Public Sub JustificanteAsistencia_EscribeElPdfDelPaciente()
        ' A blank 200×100 logo is saved in the data folder before the justificante is generated.
        Dim logo As New Bitmap(200, 100)
        logo.Save(carpeta & "Logo.png", Imaging.ImageFormat.Png)
        Dim r As KeyValuePair(Of Boolean, String) = New ClassPDF().JustificanteAsistencia("ANA GARCIA", "12345678Z", "M", lunes.ToShortDateString)
        Assert.True(r.Key)
        Assert.True(File.Exists(r.Value))
        ' Backslashes in the returned path are turned into "/" before the path is passed to
        ' pdftotext.
        Dim psi As New ProcessStartInfo("pdftotext", """" & r.Value.Replace("\", "/") & """ -") With {.RedirectStandardOutput = True, .UseShellExecute = False}
        Dim texto As String
        Using p As Process = Process.Start(psi)
            texto = p.StandardOutput.ReadToEnd
        End Using
        Assert.True(texto.Contains("JUSTIFICANTE ASISTENCIA CONSULTA"), texto)
        Assert.Contains("La paciente ANA GARCIA con DNI 12345678Z", texto)
    End Sub

    <Fact>
    Public Sub ListaEspera_CopiarYPegarEnLaAgenda()
        Sqlite("INSERT INTO Agenda_ListaEspera (PacienteId, Paciente, Telefono, Movil, Motivo, TitularId, Notas) VALUES (7, 'GARCIA, ANA', '911111111', '611111111', 'ADELANTAR', 1, 'Cualquier mañana');")
        Dim e As New FormEspera
        formularios.Add(e)
        e.Show()
        Application.DoEvents()
        Assert.Equal(1, e.Dgv.Rows.Count)
        e.Dgv.CurrentCell = e.Dgv.Rows(0).Cells("Paciente")
        ' The copied waiting-list entry fills the agenda buffer. Pasting it into 09:30 carries
        ' over the patient, cp, reason and mobile.
        Pulsar(e.ButtonCopiar)
        Dim f As FormAgenda = AbrirAgenda(lunes)
        Seleccionar(f, "09:30")
        f.MenPegarCita.PerformClick()
        Assert.Equal("09:30|GARCIA, ANA|7|ADELANTAR|611111111", Sqlite("SELECT Hora, Nombre, cp, motivoC, Movil FROM Agenda_Citacion;"))
    End Sub

    <Fact>
    Public Sub ListadoDeCitas_PorFechaYPorPaciente()
        NuevaCitaBD(lunes, "09:15", "GARCIA, ANA", 7)
        NuevaCitaBD(lunes, "09:30", "PEREZ, LUIS")
        NuevaCitaBD(lunes, "09:45", "NO CITAR", 0, "NOTA")
        Dim v As New FormVistaH
        formularios.Add(v)
        v.SqlString = "SELECT * FROM V_CITAS"
        v.SqlStringInicial = "SELECT * FROM V_CITAS WHERE (FECHA>=@p1) AND (PACIENTE LIKE @p2)"
        ' From today, with a patient starting with "GAR", only one of the three rows matches.
        v.listaParametros = New Dictionary(Of String, Object) From {{"@p1", Today}, {"@p2", "GAR%"}}
        v.NombreTabla = "V_CITAS"
        v.Titulo = "CONSULTA DE CITAS"
        v.AnchosColumnas = New Hashtable From {{"paciente", 300}, {"motivo", 250}, {"hora", 50}}
        v.CamposEnLosQueBuscar = New Dictionary(Of String, String) From {{"PACIENTE", "CADENA"}, {"TITULAR", "CADENA"}, {"TELEFONO", "CADENA"}, {"MOVIL", "CADENA"}}
        v.PanelFechasVisibles = True
        v.FechaDesde = Today
        v.FechaHasta = Nothing
        v.CampoFecha = "FECHA"
        v.CamposOcultos = New List(Of String) From {"c_medico"}
        v.cadenaBuscar = "GAR"
        v.OcultarFechaHasta = True
        v.verRegistroSeleccionado = "CITA"
        v.Show()
        ' Waits up to 5 seconds for the grid to fill before counting rows.
        Esperar(Function() v.DGV.Rows.Count > 0)
        Assert.Equal(1, v.DGV.Rows.Count)
        Assert.Equal("DRA.LOPEZ", v.DGV.Rows(0).Cells("TITULAR").Value)
        ' "Vista" abre la agenda de ese día
        v.DGV.CurrentCell = v.DGV.Rows(0).Cells("PACIENTE")
        Pulsar(v.BtnVista)
        ' Vista opens the agenda of that day as the last child of the main window.
        Dim agenda As FormAgenda = LanteVia.My.MyProject.Forms.FormMain.MdiChildren.OfType(Of FormAgenda).Last
        formularios.Add(agenda)
        Assert.Equal("GARCIA, ANA", Fila(agenda, "09:15").Cells("paciente").Value)
        ' Three rows were inserted, but the view returns 2 for that day, so the NOTA row is not in
        ' it.
        Assert.Equal("2", Sqlite(String.Format("SELECT COUNT(*) FROM V_CITAS WHERE FECHA BETWEEN '{0}' AND '{0}';", Fecha(lunes))))
    End Sub

#End Region

#Region "Reglas"

    <Fact>
    Public Sub HoraOcupada_LasNotasSoloCuentanSiSePide()
        NuevaCitaBD(lunes, "09:30", "NO CITAR", 0, "NOTA")
        ' With "0" the note counts as taken (1), with "1" it does not (0), and for doctor 2 the
        ' hour is free (0).
        Assert.Equal(1, ComprobarHoraCitaLibre(lunes, "09:30", "09:30", 1, "0"))
        Assert.Equal(0, ComprobarHoraCitaLibre(lunes, "09:30", "09:30", 1, "1"))
        Assert.Equal(0, ComprobarHoraCitaLibre(lunes, "09:30", "09:30", 2, "0"))
    End Sub

    <Fact>
    Public Sub SelectorDeHora_DaLaVueltaAlReloj()
        Dim u As New UcSeleccionarHora With {.HoraInicial = "01:02", .SumarMinuto = False, .Intervalo = 5}
        Dim f As New Form
        formularios.Add(f)
        f.Controls.Add(u)
        f.Show()
        u.Carga()
        Pulsar(u.ButtonHoraMenosTres)
        Pulsar(u.ButtonMinutosMenos)
        Pulsar(u.ButtonOk)
        ' Hours and minutes wrap on their own. 01 minus 3 gives 22, and 02 minus 5 gives 57
        ' without changing the hour, so the result is 22:57.
        Assert.Equal("22:57", u.HoraSeleccionada)
    End Sub

#End Region

End Class
