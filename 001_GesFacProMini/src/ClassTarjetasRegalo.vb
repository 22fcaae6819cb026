''' <summary>
''' Venta de tarjetas regalo (tabla TARJETAS_REGALO). Cada venta emite su factura; el saldo empieza
''' en el importe.
''' </summary>
Public Class ClassTarjetasRegalo
    Inherits ClassBD

    Public entidad As New ClassEntidadTarjetaRegalo

    ''' <summary>
    ''' A client without an Id, or a zero or negative amount, is rejected before anything is
    ''' written.
    ''' </summary>
    Public Function Vender(ByVal cliente As ClassEntidadCliente, ByVal idUsuario As Integer) As Boolean
        If cliente.Id <= 0 OrElse Me.entidad.Importe <= 0 Then Return False
        Dim cFactura As New ClassDFactura
        cFactura.entidad.IdUsuario = idUsuario
        ' A single line with article Id 0, quantity 1, the card amount as its price and 0 % IGIC.
        ' A 25.00 card therefore gives base 25.00, IGIC 0 and total 25.00.
        cFactura.AnadirLinea(0, "TARJETA", $"TARJETA REGALO {Me.entidad.Codigo}", 1, Me.entidad.Importe, 0)
        ' The invoice is written first. If it fails, no card row is inserted.
        If Not cFactura.Grabar(cliente) Then Return False
        Me.entidad.IdCliente = cliente.Id
        Me.entidad.IdFactura = cFactura.entidad.Id
        ' The balance starts equal to the amount sold.
        Me.entidad.Saldo = Me.entidad.Importe
        Me.comandoSql = "INSERT INTO TARJETAS_REGALO (IdCliente, IdFactura, Fecha, Codigo, Importe, Saldo) " &
            "VALUES (@pIdCliente, @pIdFactura, @pFecha, @pCodigo, @pImporte, @pSaldo)"
        Me.listaParametros = New Dictionary(Of String, Object) From {
            {"@pIdCliente", Me.entidad.IdCliente},
            {"@pIdFactura", Me.entidad.IdFactura},
            {"@pFecha", Me.entidad.Fecha},
            {"@pCodigo", Me.entidad.Codigo},
            {"@pImporte", Me.entidad.Importe},
            {"@pSaldo", Me.entidad.Saldo}
        }
        Me.respComando = Me.EjecutarComando(True, "")
        If Me.respComando <= 0 Then Return False
        ' The card's Id comes from @@IDENTITY through EjecutarComando.
        Me.entidad.Id = Me.respComando
        Return True
    End Function

End Class
