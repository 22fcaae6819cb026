' Runs LanteVia's user and patient code with the invoicing module linked, against private copies
' of both databases in a unique temp folder. The constructor sets the culture and points the
' module globals and the invoicing module's path at that folder. It requires the invoicing
' initialisation to return OK and only then switches creaGestionPresente on. Dispose switches the
' flag off before closing the link. Tests check what LanteVia's saves leave in the invoicing
' tables through EscalarGesFac, which queries the invoicing module's own connection string.
Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports LanteVia

''' <summary>
''' LanteVia working with the invoicing program (CREAGESTION on, issue 5): the link opened at the
''' start, users copied into OPERARIOS, patients' client accounts, and merging two patients' accounts.
''' Each test has its own copies of the blank LanteVia database and of the invoicing database.
''' </summary>
Public Class GesFacTests
    Implements IDisposable

    Private ReadOnly carpeta As String

    Public Sub New()
        ' The thread culture is fixed to es-ES, so formatting does not depend on the machine
        ' running the tests.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("es-ES")
        carpeta = Path.Combine(Path.GetTempPath(), "lantevia_gesfac_" & Guid.NewGuid.ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(carpeta)
        Dim origen As String = AppDomain.CurrentDomain.BaseDirectory
        File.Copy(Path.Combine(origen, "LanteViaInicial.accdb"), carpeta & "LanteVia.accdb")
        ' The invoicing database sits in the same folder because rutaBD is pointed at it below.
        File.Copy(Path.Combine(origen, "GesFacProMini.accdb"), carpeta & "GesFacProMini.accdb")
        carpetaDatosLanteVia = carpeta
        carpetaLocal = carpeta
        ccLanteVia = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & carpeta & "LanteVia.accdb;" & pCredenciales
        DScomun = New DataSet
        ' The current user, with Id 1.
        UsuarioApp = New ClassEntidadUsuario With {.Id = 1}
        ' The start: the invoicing program's database beside the program, here the test's folder.
        GesFacProMini.ModuleMain.rutaBD = carpeta
        ' The link must be open before creaGestionPresente is set, since the tests expect
        ' LanteVia's saves to reach the invoicing tables as well.
        Assert.Equal("OK", GesFacProMini.ModuleMain.InicializarGesFacProMini())
        creaGestionPresente = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Cleared before the link closes, in reverse order to the constructor.
        creaGestionPresente = False
        GesFacProMini.ModuleMain.CerrarCreagestion()
        ' Deletion is best effort: a file still held open must not fail the test.
        Try
            Directory.Delete(carpeta, True)
        Catch
        End Try
    End Sub

    Private Shared Function EscalarGesFac(sql As String) As Object
        ' Uses a new ClassBD with the invoicing connection string, not ccLanteVia.
        Return (New ClassBD).EjecutarEscalar(GesFacProMini.ModuleMain.ccMain, sql, Nothing)
    End Function

    ''' <summary>
    ''' Address and phone come from the name, so two calls with the same name give the same name and
    ''' address. InsertarPaciente must succeed.
    ''' </summary>
    Private Shared Function NuevoPaciente(nombre As String, nif As String) As ClasePaciente
        Dim p As New ClasePaciente
        With p.EntidadPaciente
            .PacienteNombre = nombre
            .PacienteApellidos = "PRUEBA"
            .PacienteNif = nif
            .PacienteDireccion = "CALLE " & nombre
            .PacienteTelefono = "922000000"
        End With
        Assert.True(p.InsertarPaciente())
        Return p
    End Function

    <Fact>
    Public Sub GuardarUnUsuarioActualizaSuOperario()
        Dim cUsuario As New ClassUsuario
        With cUsuario.eUsuario
            .Nombre = "Ana Nombre"
            .NombreCorto = "ANA"
            .Iniciales = "ANA"
            .Clave = "x1"
            .EjecutarPrograma = True
            .Activo = True
        End With
        Assert.True(cUsuario.InsertarUsuario())
        Dim id As Integer = cUsuario.eUsuario.Id
        ' OPERARIOS stores the user's short name, not the full name, under the same Id as the
        ' user.
        Assert.Equal("ANA", EscalarGesFac("SELECT Nombre FROM OPERARIOS WHERE Id=" & id))
        cUsuario.eUsuario.NombreCorto = "ANA B"
        Assert.True(cUsuario.ActualizarUsuario())
        ' After the update the operator is found through IdUsuarioAppVinculada and carries the new
        ' short name.
        Assert.Equal("ANA B", EscalarGesFac("SELECT Nombre FROM OPERARIOS WHERE IdUsuarioAppVinculada=" & id))
    End Sub

    <Fact>
    Public Sub LaCuentaDelPacienteSeCreaUnaVez()
        Dim p As ClasePaciente = NuevoPaciente("LUIS", "12345678Z")
        Assert.Equal("OK", p.CrearCuentaContable())
        Dim cuenta As Integer = p.EntidadPaciente.PacienteCuentaId
        Assert.True(cuenta > 0)
        ' The client row points back to the patient through IdAppVinculada = cp, and the patient
        ' row stores the client Id in CuentaId.
        Assert.Equal(p.EntidadPaciente.PacienteCp, CInt(EscalarGesFac("SELECT IdAppVinculada FROM CLIENTES WHERE Id=" & cuenta)))
        Assert.Equal(cuenta, CInt((New ClassBD).EjecutarEscalar(ccLanteVia, "SELECT CuentaId FROM Paciente WHERE cp=" & p.EntidadPaciente.PacienteCp, Nothing)))
        ' A second patient with the same NIF, or without NIF and the same name and address, gets no account.
        Assert.Equal("LA CUENTA CONTABLE, ATENDIENDO AL NIF, YA EXISTE", NuevoPaciente("OTRO", "12345678Z").CrearCuentaContable())
        ' An empty NIF passes the NIF check, so the first such patient gets an account. The second
        ' one with the same name and address is refused with the name-and-address message.
        Assert.Equal("OK", NuevoPaciente("SIN", "").CrearCuentaContable())
        Assert.Equal("LA CUENTA CONTABLE, ATENDIENDO A NOMBRE Y DIRECCIÓN, YA EXISTE", NuevoPaciente("SIN", "").CrearCuentaContable())
    End Sub

    <Fact>
    Public Sub FusionarPasaLosDocumentosALaCuentaQuePermanece()
        Dim a As ClasePaciente = NuevoPaciente("A", "1A")
        Dim b As ClasePaciente = NuevoPaciente("B", "2B")
        Assert.Equal("OK", a.CrearCuentaContable())
        Assert.Equal("OK", b.CrearCuentaContable())
        Dim titular As New GesFacProMini.ClassEntidadCliente With {.Id = a.EntidadPaciente.PacienteCuentaId}
        Dim f As New GesFacProMini.ClassDFactura
        ' A one-line invoice of 60 and a bono of 3 sessions for 90, both on a's account.
        f.AnadirLinea(0, "", "CONSULTA", 1, 60, 0)
        Assert.True(f.Grabar(titular))
        Dim bono As New GesFacProMini.ClassBonos
        bono.entidad.Sesiones = 3
        bono.entidad.Importe = 90
        Assert.True(bono.Vender(titular, 1))

        ' The arguments are a's cp, b's cp, a's account and b's account, in that order.
        Assert.True(a.Fusionar(a.EntidadPaciente.PacienteCp, b.EntidadPaciente.PacienteCp, a.EntidadPaciente.PacienteCuentaId, b.EntidadPaciente.PacienteCuentaId))
        ' b's account is the one that remains: a's invoice and bono move to it and a's client is
        ' set inactive.
        Dim queda As Integer = b.EntidadPaciente.PacienteCuentaId
        Assert.Equal(queda, CInt(EscalarGesFac("SELECT IdCliente FROM D_FACTURAS WHERE Id=" & f.entidad.Id)))
        Assert.Equal(queda, CInt(EscalarGesFac("SELECT IdCliente FROM BONOS WHERE Id=" & bono.entidad.Id)))
        Assert.False(CBool(EscalarGesFac("SELECT Activo FROM CLIENTES WHERE Id=" & a.EntidadPaciente.PacienteCuentaId)))
    End Sub

End Class
