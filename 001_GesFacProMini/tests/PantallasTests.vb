''' <summary>
''' The billing screens driven as LanteVia's agenda and patient form use them: each saves its
''' document in the invoicing database and hands back the Id its caller stores.
''' </summary>
Public Class PantallasTests
    Implements IDisposable

    ''' <summary>
    ''' This is the client account made for each test, and its Id is what the forms receive.
    ''' </summary>
    Private ReadOnly titular As ClassEntidadCliente

    Public Sub New()
        Preparar()
        Dim c As New ClassClientes
        c.entidad.Nif = "12345678Z"
        c.entidad.NombreRazon = "PEREZ LUIS"
        Assert.True(c.CrearCuentaEnCreaGestion(0))
        titular = c.entidad
    End Sub

    ''' <summary>
    ''' Disposing every open form keeps forms shown by one test out of Application.OpenForms in the
    ''' next.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' Finds the button by name among the form's direct controls and clicks it, which runs the same
    ''' handler as a user click. A name not found there gives Nothing, and the call throws.
    ''' </summary>
    Private Shared Sub PulsarBoton(f As Form, nombre As String)
        CType(f.Controls(nombre), Button).PerformClick()
    End Sub

    <Fact>
    Public Sub FacturaDesdeLaCita()
        Dim a As New ClassAlmacen
        a.entidad.Codigo = "CONS"
        a.entidad.Descripcion = "CONSULTA"
        a.entidad.PVP1 = 60
        Assert.True(a.InsertarRegistro())
        Dim f As New FormDFactura
        f.ModoModal = True
        f.quienLlama = "GESFACPROMINI"
        f.cFactura.entidad.IdUsuario = 2
        f.eTitularDesdeVinculada.Id = titular.Id
        f.eTitularDesdeVinculada.NombreRazon = titular.NombreRazon
        f.cFactura.entidad.NotasPublicas = "CONSULTA MÉDICA REALIZADA AL MENOR X"
        ' Show runs Load, which binds the lines grid and puts the preset notes in TextBoxNotas, so
        ' those notes are saved back.
        f.Show()
        f.Controls("TextBoxCodigo").Text = "CONS"
        PulsarBoton(f, "ButtonAnadir")
        PulsarBoton(f, "ButtonGrabar")
        Assert.True(f.cFactura.entidad.Id > 0)
        ' In ModoModal the save closes the form, and a shown form disposes itself on closing, so
        ' either check passes.
        Assert.True(f.IsDisposed OrElse Not f.Visible)
        Dim bd As New ClassBD
        bd.comandoSql = "SELECT NotasPublicas FROM D_FACTURAS WHERE Id=@pId"
        bd.listaParametros = New Dictionary(Of String, Object) From {{"@pId", f.cFactura.entidad.Id}}
        Assert.Equal("CONSULTA MÉDICA REALIZADA AL MENOR X", bd.EjecutarEscalar(""))
    End Sub

    <Fact>
    Public Sub PresupuestoDesdeLaCita()
        Dim f As New FormDPresupuesto
        f.ModoModal = True
        f.eTitularDesdeVinculada.Id = titular.Id
        f.Show()
        ' With an empty code box the button adds a blank line. The test then fills its description
        ' and price in the table, and at 0 % IGIC the total is 900.
        PulsarBoton(f, "ButtonAnadir")
        f.cPresupuesto.lineas.Rows(0)("Descripcion") = "IMPLANTE"
        f.cPresupuesto.lineas.Rows(0)("Precio") = 900
        PulsarBoton(f, "ButtonGrabar")
        Assert.True(f.cPresupuesto.entidad.Id > 0)
        Assert.Equal(900.0, f.cPresupuesto.entidad.Total)
    End Sub

    <Fact>
    Public Sub BonoYTarjetaRegaloDesdeLaCita()
        Dim b As New FormBonoVenta
        b.Cliente.Id = titular.Id
        b.ModoModal = True
        b.Show()
        b.Controls("TextBoxDescripcion").Text = "FISIOTERAPIA"
        b.Controls("TextBoxImporte").Text = "150"
        PulsarBoton(b, "ButtonVender")
        Assert.True(b.Bono.Id > 0)
        Assert.True(b.Bono.IdFactura > 0)
        Dim t As New FormTarjetaRegaloVenta
        t.Cliente.Id = titular.Id
        t.ModoModal = True
        t.Show()
        t.Controls("TextBoxCodigo").Text = "T-1"
        t.Controls("TextBoxImporte").Text = "50"
        PulsarBoton(t, "ButtonVender")
        Assert.True(t.Tarjeta.Id > 0)
        ' Each sale makes its own invoice.
        Assert.NotEqual(b.Bono.IdFactura, t.Tarjeta.IdFactura)
    End Sub

    <Fact>
    Public Sub ClienteElegidoParaUnPaciente()
        Dim f As New FormClientes
        f.modoCaptura = True
        f.Show()
        ' In capture mode the select button fills clienteSeleccionado with the chosen row. The
        ' only account is the test's client, so its Id comes back.
        PulsarBoton(f, "ButtonSeleccionar")
        Assert.NotNull(f.clienteSeleccionado)
        Assert.Equal(titular.Id, CInt(f.clienteSeleccionado("Id")))
    End Sub

End Class
