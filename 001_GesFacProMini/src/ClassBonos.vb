''' <summary>
''' Venta de bonos de sesiones (tabla BONOS). Cada venta emite su factura.
''' </summary>
Public Class ClassBonos
    Inherits ClassBD

    Public entidad As New ClassEntidadBono

    ''' <summary>
    ''' Factura el bono al cliente y lo graba con esa factura. Deja Id e IdFactura en entidad.
    ''' </summary>
    Public Function Vender(ByVal cliente As ClassEntidadCliente, ByVal idUsuario As Integer) As Boolean
        If cliente.Id <= 0 OrElse Me.entidad.Sesiones <= 0 Then Return False
        Dim cFactura As New ClassDFactura
        cFactura.entidad.IdUsuario = idUsuario
        cFactura.AnadirLinea(0, "BONO", $"BONO {Me.entidad.Descripcion} ({Me.entidad.Sesiones} SESIONES)", 1, Me.entidad.Importe, 0)
        If Not cFactura.Grabar(cliente) Then Return False
        Me.entidad.IdCliente = cliente.Id
        Me.entidad.IdFactura = cFactura.entidad.Id
        Me.comandoSql = "INSERT INTO BONOS (IdCliente, IdFactura, Fecha, Descripcion, Sesiones, SesionesConsumidas, Importe) " &
            "VALUES (@pIdCliente, @pIdFactura, @pFecha, @pDescripcion, @pSesiones, @pSesionesConsumidas, @pImporte)"
        Me.listaParametros = New Dictionary(Of String, Object) From {
            {"@pIdCliente", Me.entidad.IdCliente},
            {"@pIdFactura", Me.entidad.IdFactura},
            {"@pFecha", Me.entidad.Fecha},
            {"@pDescripcion", Me.entidad.Descripcion},
            {"@pSesiones", Me.entidad.Sesiones},
            {"@pSesionesConsumidas", 0},
            {"@pImporte", Me.entidad.Importe}
        }
        Me.respComando = Me.EjecutarComando(True, "")
        If Me.respComando <= 0 Then Return False
        Me.entidad.Id = Me.respComando
        Return True
    End Function

End Class
