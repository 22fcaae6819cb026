' Calls the module's start and close, operator sync, client account creation and document sales
' against a fresh database copy per test, then reads the stored rows back through positional
' scalar queries. Preparar runs in the constructor, so ccMain and the module flags come from the
' copied database before each test body runs. Tests that close the link or delete the file check
' that the module state is cleared and that a later call returns False.
Imports System.IO

''' <summary>
''' What the linked program calls: the start (ModuleMain), operators, client accounts and the
''' billing documents the screens save.
''' </summary>
Public Class FacturacionTests

    ''' <summary>
    ''' This is the folder of this test's database copy, returned by Preparar. Tests use it to check
    ''' the connection string and to delete the file.
    ''' </summary>
    Private ReadOnly carpeta As String

    Public Sub New()
        carpeta = Preparar()
    End Sub

    Private Shared Function Escalar(sql As String, ParamArray valores() As Object) As Object
        Dim bd As New ClassBD
        bd.comandoSql = sql
        bd.listaParametros = New Dictionary(Of String, Object)
        For i As Integer = 0 To valores.Length - 1
            bd.listaParametros.Add("@p" & i, valores(i))
        Next
        Return bd.EjecutarEscalar("")
    End Function

    <Fact>
    Public Sub InicializarLeeLosModulosActivos()
        Assert.Contains(carpeta, ccMain)
        ' The copied database has both modules switched on, so initialisation reads them as True.
        Assert.True(UsoDeBonos)
        Assert.True(UsoDeTarjetasRegalo)
        CerrarCreagestion()
        Assert.Equal("", ccMain)
        Assert.False(UsoDeBonos)
    End Sub

    <Fact>
    Public Sub InicializarSinBaseDeDatosDevuelveElMensaje()
        ' Re-initialising without the file returns a message containing the file name. It also
        ' leaves ccMain empty and the flags off, because they are reset before the existence
        ' check.
        File.Delete(Path.Combine(carpeta, nombreBBDD))
        Dim r As String = InicializarGesFacProMini()
        Assert.NotEqual("OK", r)
        Assert.Contains(nombreBBDD, r)
        Assert.Equal("", ccMain)
        Assert.False(UsoDeBonos)
    End Sub

    <Fact>
    Public Sub ActualizarUsuarioActualizaOCreaElOperario()
        Dim eu As New ClassEntidadUsuario With {.Id = 7, .Nombre = "ANA", .Nivel = 1, .Clave = "x", .Acceso = True, .Activo = True, .IdUsuarioAppVinculada = 7}
        ' The operator count is still 15 after both calls, so Id 7 already existed and was updated
        ' rather than added. Id 16 has no row, so the update matches nothing and the insert adds
        ' it.
        Assert.True(ActualizarUsuario(eu))
        Assert.Equal("ANA", Escalar("SELECT Nombre FROM OPERARIOS WHERE Id=@p0", 7))
        eu.Nombre = "ANA B"
        eu.Activo = False
        Assert.True(ActualizarUsuario(eu))
        Assert.Equal("ANA B", Escalar("SELECT Nombre FROM OPERARIOS WHERE Id=@p0", 7))
        Assert.Equal(15, CInt(Escalar("SELECT COUNT(Id) FROM OPERARIOS")))
        ' A user beyond the 15 slots gets a new operator with its Id.
        Assert.True(ActualizarUsuario(New ClassEntidadUsuario With {.Id = 16, .Nombre = "LUIS"}))
        Assert.Equal("LUIS", Escalar("SELECT Nombre FROM OPERARIOS WHERE Id=@p0", 16))
    End Sub

    <Fact>
    Public Sub ActualizarUsuarioSinBaseDeDatosFalla()
        ' With the connection string cleared, the call returns False.
        CerrarCreagestion()
        Assert.False(ActualizarUsuario(New ClassEntidadUsuario With {.Id = 1, .Nombre = "X"}))
    End Sub

    <Fact>
    Public Sub CuentaDeClienteYSusComprobaciones()
        Dim c As New ClassClientes
        With c.entidad
            .Nif = "12345678Z"
            .NombreRazon = "PEREZ LUIS"
            .Direccion = "CALLE 1"
            .IdAppVinculada = 33
        End With
        ' Before creation the account is not found. After creation it is, and IdAppVinculada 33 is
        ' stored with it.
        Assert.False(c.ComprobarExistenciaCuentaContable())
        Assert.True(c.CrearCuentaEnCreaGestion(0))
        Assert.True(c.entidad.Id > 0)
        Assert.True(c.ComprobarExistenciaCuentaContable())
        Assert.Equal(33, CInt(Escalar("SELECT IdAppVinculada FROM CLIENTES WHERE Id=@p0", c.entidad.Id)))
        ' Without NIF the account is matched by name and address.
        Dim s As New ClassClientes
        s.entidad.NombreRazon = "GOMEZ ANA"
        s.entidad.Direccion = "CALLE 2"
        Assert.False(s.ComprobarExistenciaClienteSinNif())
        Assert.True(s.CrearCuentaEnCreaGestion(0))
        Assert.True(s.ComprobarExistenciaClienteSinNif())
        ' The NIF account and the account without NIF make two clients in all.
        Assert.Equal(2, New ClassClientes().ObtenerClientes().Rows.Count)
    End Sub

    ''' <summary>
    ''' Creates a client account with only a NIF and a name, and returns its entity, whose Id is set
    ''' when the account is created.
    ''' </summary>
    Private Shared Function Cliente() As ClassEntidadCliente
        Dim c As New ClassClientes
        c.entidad.Nif = "1A"
        c.entidad.NombreRazon = "PEREZ LUIS"
        Assert.True(c.CrearCuentaEnCreaGestion(0))
        Return c.entidad
    End Function

    <Fact>
    Public Sub FacturaYPresupuestoSeGrabanConSusLineas()
        Dim titular As ClassEntidadCliente = Cliente()
        Dim f As New ClassDFactura
        f.entidad.IdUsuario = 1
        ' Worked example: 2 × 50 = 100, plus 7 % IGIC = 7, gives a total of 107. This first
        ' invoice gets number 1 and the next one gets 2.
        f.AnadirLinea(0, "", "CONSULTA", 2, 50, 7)
        Assert.True(f.Grabar(titular))
        Assert.True(f.entidad.Id > 0)
        Assert.Equal(1, f.entidad.Numero)
        Assert.Equal(107.0, f.entidad.Total)
        Assert.Equal(titular.Id, CInt(Escalar("SELECT IdCliente FROM D_FACTURAS WHERE Id=@p0", f.entidad.Id)))
        Assert.Equal(1, CInt(Escalar("SELECT COUNT(Id) FROM D_FACTURAS_LINEAS WHERE IdDocumento=@p0", f.entidad.Id)))
        Dim f2 As New ClassDFactura
        f2.AnadirLinea(0, "", "CONSULTA", 1, 50, 0)
        Assert.True(f2.Grabar(titular))
        Assert.Equal(2, f2.entidad.Numero)
        Dim p As New ClassDPresupuesto
        ' A budget with no lines is not saved. After one line of 900 at 0 % is added, the stored
        ' Total is 900.
        Assert.False(p.Grabar(titular))
        p.AnadirLinea(0, "", "IMPLANTE", 1, 900, 0)
        Assert.True(p.Grabar(titular))
        Assert.Equal(900.0, CDbl(Escalar("SELECT Total FROM D_PRESUPUESTOS WHERE Id=@p0", p.entidad.Id)))
    End Sub

    <Fact>
    Public Sub BonoYTarjetaRegaloSeFacturan()
        Dim titular As ClassEntidadCliente = Cliente()
        Dim b As New ClassBonos
        b.entidad.Descripcion = "FISIOTERAPIA"
        b.entidad.Sesiones = 5
        b.entidad.Importe = 150
        ' Selling a bono makes an invoice whose Total equals its amount of 150. The gift card
        ' starts with Saldo equal to its amount of 50 and gets its own invoice.
        Assert.True(b.Vender(titular, 1))
        Assert.True(b.entidad.Id > 0)
        Assert.Equal(150.0, CDbl(Escalar("SELECT Total FROM D_FACTURAS WHERE Id=@p0", b.entidad.IdFactura)))
        Dim t As New ClassTarjetasRegalo
        t.entidad.Codigo = "T1"
        t.entidad.Importe = 50
        Assert.True(t.Vender(titular, 1))
        Assert.Equal(50.0, CDbl(Escalar("SELECT Saldo FROM TARJETAS_REGALO WHERE Id=@p0", t.entidad.Id)))
        Assert.NotEqual(b.entidad.IdFactura, t.entidad.IdFactura)
        ' Nothing is sold without a client account.
        Assert.False(New ClassBonos With {.entidad = New ClassEntidadBono With {.Sesiones = 1, .Importe = 1}}.Vender(New ClassEntidadCliente, 1))
    End Sub

End Class
