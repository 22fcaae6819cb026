''' <summary>
''' ClassAlmacen's jobs on a database made from the shipped schema.
''' </summary>
Public Class AlmacenTests

    ''' <summary>
    ''' Each test instance starts from a fresh copy of the database, so articles made in one test
    ''' are not seen in another.
    ''' </summary>
    Public Sub New()
        Preparar()
    End Sub

    ''' <summary>
    ''' Inserts an article with stock 5, IGIC 7 and last purchase document "C-1". Later tests
    ''' compare against these values to see what an update leaves alone. The insert is asserted, so
    ''' a failed insert stops the test here.
    ''' </summary>
    Private Shared Function NuevoArticulo(codigo As String, Optional pvp As Double = 10) As ClassAlmacen
        Dim c As New ClassAlmacen
        With c.entidad
            .Codigo = codigo
            .Descripcion = "ARTICULO " & codigo
            .Stock = 5
            .PVP1 = pvp
            .IgicVenta = 7
            .UltimoProveedor = "PROVEEDOR"
            .NumDocUltimaCompra = "C-1"
        End With
        Assert.True(c.InsertarRegistro())
        Return c
    End Function

    <Fact>
    Public Sub InsertarYObtenerPorIdYCodigo()
        Dim c As ClassAlmacen = NuevoArticulo("A1", 12.5)
        Assert.True(c.entidad.Id > 0)
        Dim porId As New ClassAlmacen
        porId.entidad.Id = c.entidad.Id
        ' With no argument the lookup uses entidad.Id. ObtenerArticulo(True) uses entidad.Codigo
        ' instead, and an unknown code returns False.
        Assert.True(porId.ObtenerArticulo())
        Assert.Equal("A1", porId.entidad.Codigo)
        Assert.Equal(12.5, porId.entidad.PVP1)
        Dim porCodigo As New ClassAlmacen
        porCodigo.entidad.Codigo = "A1"
        Assert.True(porCodigo.ObtenerArticulo(True))
        Assert.Equal(c.entidad.Id, porCodigo.entidad.Id)
        porCodigo.entidad.Codigo = "NO-EXISTE"
        Assert.False(porCodigo.ObtenerArticulo(True))
    End Sub

    <Fact>
    Public Sub CodigoDuplicadoSeRechaza()
        NuevoArticulo("A1")
        Dim otro As New ClassAlmacen
        otro.entidad.Codigo = "A1"
        Dim r As Boolean = True
        ' The refusal shows a message box, and ConMensaje closes it so the test does not hang.
        ' After the refusal the Id stays 0.
        ConMensaje(Sub() r = otro.InsertarRegistro())
        Assert.False(r)
        Assert.Equal(0, otro.entidad.Id)
        ' Updating another article to a code already in use is refused too.
        Dim b As ClassAlmacen = NuevoArticulo("B1")
        b.entidad.Codigo = "A1"
        ConMensaje(Sub() r = b.ActualizarRegistro())
        Assert.False(r)
    End Sub

    <Fact>
    Public Sub ActualizarNoTocaStockNiUltimaCompra()
        Dim c As ClassAlmacen = NuevoArticulo("A1")
        c.entidad.Descripcion = "NUEVA"
        ' Stock and NumDocUltimaCompra are changed only in memory. The reload still reads 5 and
        ' "C-1" while the description does change, so the update does not write those two fields.
        c.entidad.Stock = 99
        c.entidad.NumDocUltimaCompra = "OTRO"
        Assert.True(c.ActualizarRegistro())
        Dim l As New ClassAlmacen
        l.entidad.Id = c.entidad.Id
        Assert.True(l.ObtenerArticulo())
        Assert.Equal("NUEVA", l.entidad.Descripcion)
        Assert.Equal(5.0, l.entidad.Stock)
        Assert.Equal("C-1", l.entidad.NumDocUltimaCompra)
    End Sub

    <Fact>
    Public Sub ObsoletoYaNoSeCarga()
        Dim c As ClassAlmacen = NuevoArticulo("A1")
        c.entidad.Obsoleto = True
        ' Once the article is marked obsolete, both lookups by Id return False and the article is
        ' listed among the withdrawn articles instead.
        Assert.True(c.ModificarObsoleto())
        Dim l As New ClassAlmacen
        l.entidad.Id = c.entidad.Id
        Assert.False(l.ObtenerArticulo())
        Assert.False(l.ObtenerArticuloFactura())
        Assert.Equal(1, l.ObtenerArticulosBaja().Rows.Count)
    End Sub

    <Fact>
    Public Sub CodigoDeBarrasYReferenciaDeProveedor()
        Dim c As ClassAlmacen = NuevoArticulo("A1")
        ' A barcode and a reference for supplier 3 are attached. A lookup by reference needs both
        ' supplier and reference to match, so supplier 4 fails, and an unknown barcode also fails.
        Assert.True(c.InsertarBarra("8400000000017"))
        Assert.True(c.InsertarReferencia(3, "REF-1"))
        Assert.Equal(1, c.ObtenerCodigosBarra().Rows.Count)
        Assert.Equal("REF-1", c.ObtenerReferenciasProveedor().Rows(0)("Referencia"))
        Dim l As New ClassAlmacen
        Assert.True(l.ObtenerArticuloPorBarra("8400000000017"))
        Assert.Equal("A1", l.entidad.Codigo)
        Dim r As New ClassAlmacen
        Assert.True(r.ObtenerArticuloPorReferencia(3, "REF-1"))
        Assert.Equal(c.entidad.Id, r.entidad.Id)
        Assert.False(r.ObtenerArticuloPorReferencia(4, "REF-1"))
        Assert.False(l.ObtenerArticuloPorBarra("0000"))
    End Sub

    <Fact>
    Public Sub CompuestoYParticipacion()
        Dim pack As ClassAlmacen = NuevoArticulo("PACK")
        Dim parte As ClassAlmacen = NuevoArticulo("PARTE")
        ' Before it is added to a pack, the part reports no participation. After InsertarCompuesto
        ' with quantity 2 it does, and the pack's component list shows its code.
        Assert.False(parte.ComprobarParticipacionEnCompuesto())
        Assert.True(pack.InsertarCompuesto(parte.entidad.Id, 2))
        Dim t As DataTable = pack.ObtenerCompuesto()
        Assert.Equal(1, t.Rows.Count)
        Assert.Equal("PARTE", t.Rows(0)("Codigo"))
        Assert.True(parte.ComprobarParticipacionEnCompuesto())
    End Sub

    <Fact>
    Public Sub ActualizarFoto()
        Dim c As ClassAlmacen = NuevoArticulo("A1")
        c.entidad.Imagen = "foto.jpg"
        Assert.True(c.ActualizarFoto())
        Dim l As New ClassAlmacen
        l.entidad.Id = c.entidad.Id
        Assert.True(l.ObtenerArticulo())
        Assert.Equal("foto.jpg", l.entidad.Imagen)
    End Sub

    <Fact>
    Public Sub MovimientosEntreFechas()
        Dim c As ClassAlmacen = NuevoArticulo("A1")
        Dim f As New ClassDFactura
        ' Saving an invoice with 2 units of A1 records a sale movement. A query over the invoice's
        ' month finds one row and a query over the next month finds none. The purchases table
        ' stays empty because no purchase was made.
        f.entidad.Fecha = New Date(2026, 3, 10)
        Assert.True(f.AnadirArticulo("A1", 2))
        Assert.True(f.Grabar(New ClassEntidadCliente With {.Id = 1, .NombreRazon = "CLIENTE"}))
        Assert.True(c.ObtenerMovimientosVentas(New Date(2026, 3, 1), New Date(2026, 3, 31), c.entidad.Id))
        Assert.Equal(1, c.dsBD.Tables("MOVIMIENTOS_ARTICULOS_VENTAS").Rows.Count)
        Assert.True(c.ObtenerMovimientosVentas(New Date(2026, 4, 1), New Date(2026, 4, 30), c.entidad.Id))
        Assert.Equal(0, c.dsBD.Tables("MOVIMIENTOS_ARTICULOS_VENTAS").Rows.Count)
        Assert.True(c.ObtenerMovimientosCompras(New Date(2026, 3, 1), New Date(2026, 3, 31), c.entidad.Id))
        Assert.Equal(0, c.dsBD.Tables("MOVIMIENTOS_ARTICULOS_COMPRAS").Rows.Count)
    End Sub

    <Fact>
    Public Sub BajoMinimoYDatosDeStockParaFactura()
        Dim c As ClassAlmacen = NuevoArticulo("A1")
        c.entidad.ControlStock = True
        ' With stock control on and a minimum of 10, stock 5 is below the minimum. B1 has no
        ' control set, so only A1 is listed.
        c.entidad.StockMinimo = 10
        Assert.True(c.ActualizarRegistro())
        NuevoArticulo("B1")
        Dim t As DataTable = c.ObtenerArticulosBajoMinimo()
        Assert.Equal(1, t.Rows.Count)
        Assert.Equal("A1", t.Rows(0)("Codigo"))
        Dim l As New ClassAlmacen
        l.entidad.Id = c.entidad.Id
        Assert.True(l.ObtenerArticuloFactura())
        Assert.True(l.entidad.ControlStock)
        Assert.Equal(10.0, l.entidad.StockMinimo)
        ' ObtenerArticuloFactura loads the stock control fields but leaves Codigo empty, as this
        ' asserts.
        Assert.Equal("", l.entidad.Codigo)
    End Sub

    <Fact>
    Public Sub ActualizaAlmacenDesdeTratamientos()
        Dim t As New DataTable
        t.Columns.Add("C_SubGrupo")
        t.Columns.Add("SubGrupo")
        t.Columns.Add("Importe", GetType(Double))
        t.Columns.Add("PC", GetType(Double))
        ' Each row holds a subgroup code, a name, Importe and PC, and the code becomes the article
        ' Codigo. After a second run with the name and Importe changed, article 12 has the new
        ' name, PVP1 45 and PVP2 40.
        t.Rows.Add("12", "LIMPIEZA", 40, 5)
        Dim c As New ClassAlmacen
        Assert.True(c.ActualizaAlmacenDesdeTratamientos(t))
        t.Rows(0)("SubGrupo") = "LIMPIEZA BUCAL"
        t.Rows(0)("Importe") = 45
        t.Rows.Add("13", "EMPASTE", 60, 8)
        ' A new ClassAlmacen runs the same table again. It updates the existing code 12 and
        ' inserts the new code 13.
        Assert.True(New ClassAlmacen().ActualizaAlmacenDesdeTratamientos(t))
        Dim l As New ClassAlmacen
        l.entidad.Codigo = "12"
        Assert.True(l.ObtenerArticulo(True))
        Assert.Equal("LIMPIEZA BUCAL", l.entidad.Descripcion)
        Assert.Equal(45.0, l.entidad.PVP1)
        Assert.Equal(40.0, l.entidad.PVP2)
        l.entidad.Codigo = "13"
        Assert.True(l.ObtenerArticulo(True))
    End Sub

    <Fact>
    Public Sub EliminarAdjuntoCompruebaElNombreDeTabla()
        Dim c As ClassAlmacen = NuevoArticulo("A1")
        Assert.True(c.InsertarBarra("111"))
        Dim idBarra As Integer = CInt(c.ObtenerCodigosBarra().Rows(0)("Id"))
        ' A table name carrying extra SQL, or an empty name, is refused and the barcode is kept.
        ' Only the plain table name deletes it.
        Assert.False(c.EliminarAdjunto("CODIGOS_BARRA; DELETE FROM ALMACEN", idBarra))
        Assert.False(c.EliminarAdjunto("", idBarra))
        Assert.Equal(1, c.ObtenerCodigosBarra().Rows.Count)
        Assert.True(c.EliminarAdjunto("CODIGOS_BARRA", idBarra))
        Assert.Equal(0, c.ObtenerCodigosBarra().Rows.Count)
    End Sub

End Class
