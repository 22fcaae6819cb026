''' <summary>
''' Documento de venta (cabecera y líneas). La cabecera guarda una copia de los datos del titular;
''' cada línea, su importe sin impuesto y el porcentaje de IGIC del artículo.
''' </summary>
Public Class ClassDocumentoVenta
    Inherits ClassBD

    ''' <summary>
    ''' Holds the header values. Grabar fills in Numero, IdCliente, the totals and, once every line
    ''' is written, Id.
    ''' </summary>
    Public entidad As ClassEntidadDocumento
    ''' <summary>
    ''' Lives only in memory. AnadirLinea and AnadirArticulo add rows, and Grabar inserts each row
    ''' that is not marked Deleted into the detail table.
    ''' </summary>
    Public lineas As DataTable
    ''' <summary>
    ''' Written unchanged to the Origen column of the header. It stays empty unless the caller sets
    ''' it before Grabar.
    ''' </summary>
    Public origen As String = ""
    ''' <summary>
    ''' Both table names are set once by the subclass constructor and interpolated straight into the
    ''' SQL text of Grabar.
    ''' </summary>
    Private ReadOnly tablaCabecera As String
    Private ReadOnly tablaLineas As String

    ''' <summary>
    ''' The column order matters: AnadirLinea passes its values by position in exactly this order.
    ''' </summary>
    Public Sub New(ByVal cabecera As String, ByVal detalle As String)
        Me.tablaCabecera = cabecera
        Me.tablaLineas = detalle
        Me.entidad = New ClassEntidadDocumento
        Me.lineas = New DataTable("LINEAS")
        With Me.lineas.Columns
            .Add("IdArticulo", GetType(Integer)).DefaultValue = 0
            .Add("Codigo", GetType(String)).DefaultValue = ""
            .Add("Descripcion", GetType(String)).DefaultValue = ""
            .Add("Cantidad", GetType(Double)).DefaultValue = 1
            .Add("Precio", GetType(Double)).DefaultValue = 0
            .Add("Igic", GetType(Double)).DefaultValue = 0
            ' Importe is an expression column, recomputed whenever Cantidad or Precio changes (3 ×
            ' 4.20 gives 12.60). It cannot be assigned, so rows are added with only the first six
            ' values.
            .Add("Importe", GetType(Double), "Cantidad * Precio")
        End With
    End Sub

    ''' <summary>
    ''' Añade una línea con el artículo de ese código (precio PVP1). False si no existe o está obsoleto.
    ''' </summary>
    Public Function AnadirArticulo(ByVal codigo As String, ByVal cantidad As Double) As Boolean
        ' ObtenerArticulo(True) looks the article up by the code set just above.
        Dim cAlmacen As New ClassAlmacen
        cAlmacen.entidad.Codigo = codigo
        If Not cAlmacen.ObtenerArticulo(True) Then Return False
        ' The line takes a copy of the article's Id, code, description, PVP1 price and IgicVenta
        ' percentage as they are at this moment.
        AnadirLinea(cAlmacen.entidad.Id, cAlmacen.entidad.Codigo, cAlmacen.entidad.Descripcion, cantidad, cAlmacen.entidad.PVP1, cAlmacen.entidad.IgicVenta)
        Return True
    End Function

    Public Sub AnadirLinea(ByVal idArticulo As Integer, ByVal codigo As String, ByVal descripcion As String, ByVal cantidad As Double, ByVal precio As Double, ByVal igic As Double)
        ' No checks are made here, so zero or negative quantities and prices are accepted.
        Me.lineas.Rows.Add(idArticulo, codigo, descripcion, cantidad, precio, igic)
    End Sub

    ''' <summary>
    ''' Base, IGIC y total de las líneas, redondeados a céntimos.
    ''' </summary>
    Public Sub CalcularTotales()
        Dim base As Double = 0
        Dim igic As Double = 0
        For Each dr As DataRow In Me.lineas.Rows
            ' A Deleted row's current values cannot be read, so these rows are left out of the
            ' totals.
            If dr.RowState = DataRowState.Deleted Then Continue For
            base += CDbl(dr("Importe"))
            ' The tax is computed on each unrounded line amount, and only the sums are rounded.
            ' For 2 × 3.50 at 7 % plus 1 × 4.20 at 0 %: base 11.20, IGIC 0.49, total 11.69.
            igic += CDbl(dr("Importe")) * CDbl(dr("Igic")) / 100
        Next
        Me.entidad.BaseImponible = Math.Round(base, 2)
        Me.entidad.Igic = Math.Round(igic, 2)
        ' Total is built from the two rounded parts, so it always equals base plus IGIC to the
        ' cent.
        Me.entidad.Total = Me.entidad.BaseImponible + Me.entidad.Igic
    End Sub

    ''' <summary>
    ''' Graba el documento a nombre del titular con el número siguiente de su tabla y deja su Id en
    ''' entidad.Id. Sin líneas no se graba.
    ''' </summary>
    Public Function Grabar(ByVal titular As ClassEntidadCliente) As Boolean
        ' An empty line table returns False before any query runs.
        If Me.lineas.Rows.Count = 0 Then Return False
        ' The totals are recomputed here, so the header matches the current lines whatever was
        ' calculated earlier.
        CalcularTotales()
        Me.comandoSql = $"SELECT MAX(Numero) FROM {Me.tablaCabecera}"
        Me.listaParametros = Nothing
        Me.respEscalar = Me.EjecutarEscalar("")
        ' On an empty table, MAX returns DBNull, which IsNumeric rejects. EjecutarEscalar returns
        ' Nothing on error. In both cases numbering starts at 1. Otherwise a maximum of 41 gives
        ' 42. The maximum covers the whole header table.
        If Me.respEscalar IsNot Nothing AndAlso IsNumeric(Me.respEscalar) Then
            Me.entidad.Numero = CInt(Me.respEscalar) + 1
        Else
            Me.entidad.Numero = 1
        End If
        Me.entidad.IdCliente = titular.Id
        Me.comandoSql = $"INSERT INTO {Me.tablaCabecera} (Numero, Fecha, IdCliente, IdOperario, IdUsuario, Nif, NombreRazon, Telefono, Movil, Direccion, Localidad, Postal, Provincia, NotasPublicas, BaseImponible, Igic, Total, Origen) " &
            "VALUES (@pNumero, @pFecha, @pIdCliente, @pIdOperario, @pIdUsuario, @pNif, @pNombreRazon, @pTelefono, @pMovil, @pDireccion, @pLocalidad, @pPostal, @pProvincia, @pNotasPublicas, @pBaseImponible, @pIgic, @pTotal, @pOrigen)"
        ' OleDb binds parameters by position, so the dictionary order must follow the VALUES list
        ' exactly.
        Me.listaParametros = New Dictionary(Of String, Object) From {
            {"@pNumero", Me.entidad.Numero},
            {"@pFecha", Me.entidad.Fecha},
            {"@pIdCliente", titular.Id},
            {"@pIdOperario", Me.entidad.IdOperario},
            {"@pIdUsuario", Me.entidad.IdUsuario},
            {"@pNif", titular.Nif},
            {"@pNombreRazon", titular.NombreRazon},
            {"@pTelefono", titular.Telefono},
            {"@pMovil", titular.Movil},
            {"@pDireccion", titular.Direccion},
            {"@pLocalidad", titular.Localidad},
            {"@pPostal", titular.Postal},
            {"@pProvincia", titular.Provincia},
            {"@pNotasPublicas", Me.entidad.NotasPublicas},
            {"@pBaseImponible", Me.entidad.BaseImponible},
            {"@pIgic", Me.entidad.Igic},
            {"@pTotal", Me.entidad.Total},
            {"@pOrigen", Me.origen}
        }
        ' With retornarId, this is the @@IDENTITY of the new header. It is -1 on error and 0 if no
        ' row was inserted.
        Dim idDocumento As Integer = Me.EjecutarComando(True, "")
        If idDocumento <= 0 Then Return False
        ' Every line is linked to the header through IdDocumento.
        For Each dr As DataRow In Me.lineas.Rows
            If dr.RowState = DataRowState.Deleted Then Continue For
            Me.comandoSql = $"INSERT INTO {Me.tablaLineas} (IdDocumento, IdArticulo, Codigo, Descripcion, Cantidad, Precio, Igic, Importe) " &
                "VALUES (@pIdDocumento, @pIdArticulo, @pCodigo, @pDescripcion, @pCantidad, @pPrecio, @pIgic, @pImporte)"
            Me.listaParametros = New Dictionary(Of String, Object) From {
                {"@pIdDocumento", idDocumento},
                {"@pIdArticulo", dr("IdArticulo")},
                {"@pCodigo", dr("Codigo")},
                {"@pDescripcion", dr("Descripcion")},
                {"@pCantidad", dr("Cantidad")},
                {"@pPrecio", dr("Precio")},
                {"@pIgic", dr("Igic")},
                {"@pImporte", dr("Importe")}
            }
            ' Returns False at the first line that fails, and entidad.Id is left unset.
            If Me.EjecutarComando(False, "") <= 0 Then Return False
        Next
        ' Id is set only after all lines are written. Callers such as Vender read it as the
        ' invoice Id.
        Me.entidad.Id = idDocumento
        Return True
    End Function

End Class

''' <summary>
''' Facturas (D_FACTURAS y sus líneas).
''' </summary>
Public Class ClassDFactura
    Inherits ClassDocumentoVenta
    ''' <summary>
    ''' Invoices use the D_FACTURAS header table and the D_FACTURAS_LINEAS detail table.
    ''' </summary>
    Public Sub New()
        MyBase.New("D_FACTURAS", "D_FACTURAS_LINEAS")
    End Sub
End Class

''' <summary>
''' Presupuestos (D_PRESUPUESTOS y sus líneas).
''' </summary>
Public Class ClassDPresupuesto
    Inherits ClassDocumentoVenta
    ''' <summary>
    ''' Quotes use the D_PRESUPUESTOS header table and the D_PRESUPUESTOS_LINEAS detail table.
    ''' </summary>
    Public Sub New()
        MyBase.New("D_PRESUPUESTOS", "D_PRESUPUESTOS_LINEAS")
    End Sub
End Class
