' Reads and writes warehouse articles and their linked rows (supplier references, barcodes and
' composite parts) through the data-access members inherited from ClassBD. Each method follows the
' same pattern: it writes SQL text into comandoSql, rebuilds listaParametros, then runs one of
' EjecutarComando, EjecutarEscalar, EjecutarConsulta, ObtenerRegistro or ObtenerTabla. The public
' entidad object is both input and output. Callers fill its Id or Codigo before a call and read
' loaded or generated values from it afterwards. comandoSql and listaParametros are shared
' instance state, and helpers such as ComprobarExisteArticuloCodigo and ObtenerArticulo overwrite
' them, so a caller builds its own command only after such a helper returns. The last routine
' merges an external treatment table into the articles of one family and saves them in a single
' batch.
Imports System.Text.RegularExpressions

''' <summary>
''' Uses the inherited comandoSql, listaParametros, respComando, respEscalar, respObtenerRegistro,
''' drRegistro, tResp and dsBD as scratch state, and every public method here overwrites some of
''' them.
''' </summary>
Public Class ClassAlmacen
    Inherits ClassBD

    ''' <summary>
    ''' The one article every method works on: lookups fill it, and inserts and updates read their
    ''' values from it, so callers must set Id or Codigo before calling.
    ''' </summary>
    Public entidad As ClassEntidadArticulo
    ''' <summary>
    ''' Shared by the INSERT and, with Id put in front, by the SELECT in ObtenerArticulo. It holds
    ''' 27 column names, and they must stay in the same order as valores because the INSERT pairs
    ''' columns and parameters by position.
    ''' </summary>
    Private ReadOnly campos As String
    Private ReadOnly valores As String
    ''' <summary>
    ''' SET clause used only by ActualizarRegistro. It leaves out Stock, UltimoProveedor,
    ''' FechaUltimaCompra, NumDocUltimaCompra and IdUltimaCompra, so an update never changes those
    ''' columns.
    ''' </summary>
    Private ReadOnly camposValores As String

    Public Sub New()
        Me.entidad = New ClassEntidadArticulo
        Me.campos = "Codigo, IdAlmacen, Descripcion, Stock, IdFamilia, IdSubFamilia, PVP1, PVP2, PVP3, PVP4, PC, IgicVenta, IgicCompra, Detalles, Ubicacion, FechaModificacion, Imagen, Web, Obsoleto, Similares, UltimoProveedor, ControlStock, StockMinimo, Tipo, FechaUltimaCompra, NumDocUltimaCompra, IdUltimaCompra"
        Me.valores = "@pCodigo, @pIdAlmacen, @pDescripcion, @pStock, @pIdFamilia, @pIdSubFamilia, @pPVP1, @pPVP2, @pPVP3, @pPVP4, @pPC, @pIgicVenta, @pIgicCompra, @pDetalles, @pUbicacion, @pFechaModificacion, @pImagen, @pWeb, @pObsoleto, @pSimilares, @pUltimoProveedor, @pControlStock, @pStockMinimo, @pTipo, @pFechaUltimaCompra, @pNumDocUltimaCompra, @pIdUltimaCompra"
        Me.camposValores = "Codigo=@pCodigo, IdAlmacen=@pIdAlmacen, Descripcion=@pDescripcion, IdFamilia=@pIdFamilia, " &
                           "IdSubFamilia=@pIdSubFamilia, PVP1=@pPVP1, PVP2=@pPVP2, PVP3=@pPVP3, PVP4=@pPVP4, PC=@pPC, " &
                           "IgicVenta=@pIgicVenta, IgicCompra=@pIgicCompra, Detalles=@pDetalles, Ubicacion=@pUbicacion, " &
                           "FechaModificacion=@pFechaModificacion, Imagen=@pImagen, Web=@pWeb, Obsoleto=@pObsoleto, " &
                           "Similares=@pSimilares, ControlStock=@pControlStock, StockMinimo=@pStockMinimo, Tipo=@pTipo"
    End Sub

    ''' <summary>
    ''' Inserts entidad as a new ALMACEN row after refusing any duplicate Codigo. On success the
    ''' generated value is stored in entidad.Id, so inserts of references, barcodes or parts that
    ''' need the article Id can follow.
    ''' </summary>
    Public Function InsertarRegistro() As Boolean
        ' False makes the check scan every row, since a new article has no Id of its own to
        ' exclude.
        Dim sExisteCodigo As String =
            ComprobarExisteArticuloCodigo(False)
        If sExisteCodigo = "ERROR" Then
            Return False
        ElseIf sExisteCodigo = "EXISTE" Then
            ' The user is told about the duplicate here, so callers only see False and need not
            ' show a second message.
            MessageBox.Show(
                "Atendiendo al código el artículo ya existe en el almacén",
                "Comprobaciones",
                MessageBoxButtons.OK,
                MessageBoxIcon.Information)
            Return False
        End If
        Me.comandoSql = $"INSERT INTO ALMACEN ({Me.campos}) VALUES ({Me.valores})"
        Me.listaParametros =
                    New Dictionary(Of String, Object) From
                    {
                        {"@pCodigo", Me.entidad.Codigo},
                        {"@pIdAlmacen", Me.entidad.IdAlmacen},
                        {"@pDescripcion", Me.entidad.Descripcion},
                        {"@pStock", Me.entidad.Stock},
                        {"@pIdFamilia", Me.entidad.IdFamilia},
                        {"@pIdSubFamilia", Me.entidad.IdSubfamilia},
                        {"@pPVP1", Me.entidad.PVP1},
                        {"@pPVP2", Me.entidad.PVP2},
                        {"@pPVP3", Me.entidad.PVP3},
                        {"@pPVP4", Me.entidad.PVP4},
                        {"@pPC", Me.entidad.PC},
                        {"@pIgicVenta", Me.entidad.IgicVenta},
                        {"@pIgicCompra", Me.entidad.IgicCompra},
                        {"@pDetalles", Me.entidad.Detalles},
                        {"@pUbicacion", Me.entidad.Ubicacion},
                        {"@pFechaModificacion", Me.entidad.FechaModificacion},
                        {"@pImagen", Me.entidad.Imagen},
                        {"@pWeb", Me.entidad.Web},
                        {"@pObsoleto", Me.entidad.Obsoleto},
                        {"@pSimilares", Me.entidad.Similares},
                        {"@pUltimoProveedor", Me.entidad.UltimoProveedor},
                        {"@pControlStock", Me.entidad.ControlStock},
                        {"@pStockMinimo", Me.entidad.StockMinimo},
                        {"@pTipo", Me.entidad.Tipo},
                        {"@pFechaUltimaCompra", Me.entidad.FechaUltimaCompra},
                        {"@pNumDocUltimaCompra", Me.entidad.NumDocUltimaCompra},
                        {"@IdUltimaCompra", Me.entidad.IdUltimaCompra}
                    }
        ' The True argument is what sets this call apart from the plain commands. A positive
        ' result is taken as the new row's identity: a result of 145 becomes entidad.Id = 145,
        ' while 0 or less means nothing was inserted and entidad.Id is left unchanged.
        respComando = Me.EjecutarComando(True, "")
        If Me.respComando > 0 Then
            Me.entidad.Id = Me.respComando
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Loads a whole article into entidad. It looks the article up by entidad.Codigo when porCodigo
    ''' is True and by entidad.Id otherwise. Both queries add Obsoleto=False, so an article marked
    ''' obsolete is reported as not found.
    ''' </summary>
    Public Function ObtenerArticulo(Optional porCodigo As Boolean = False) As Boolean
        Dim sCampos As String = $"Id, {Me.campos}"
        Me.listaParametros = New Dictionary(Of String, Object)
        If porCodigo Then
            Me.comandoSql = $"SELECT {sCampos} FROM ALMACEN WHERE ((Obsoleto=@Obsoleto) AND (Codigo=@pCodigo))"
            Me.listaParametros.Add("@Obsoleto", False)
            Me.listaParametros.Add("@pCodigo", Me.entidad.Codigo)
        Else
            Me.comandoSql = $"SELECT {sCampos} FROM ALMACEN WHERE ((Obsoleto=@Obsoleto) AND (Id=@pId))"
            Me.listaParametros.Add("@Obsoleto", False)
            Me.listaParametros.Add("@pId", Me.entidad.Id)
        End If

        ' ObtenerRegistro returns a pair: a True Key means the query failed, and Value holds the
        ' row read or Nothing. Both failure cases return False without touching entidad.
        respObtenerRegistro = ObtenerRegistro()
        If respObtenerRegistro.Key Then Return False
        drRegistro = respObtenerRegistro.Value
        If drRegistro IsNot Nothing Then
            ' Id is copied back even in the Id lookup, so a lookup by Codigo also leaves
            ' entidad.Id filled for the methods that key on it.
            Me.entidad.Id = drRegistro("Id")
            Me.entidad.Codigo = drRegistro("Codigo")
            Me.entidad.IdAlmacen = drRegistro("IdAlmacen")
            Me.entidad.Descripcion = drRegistro("Descripcion")
            Me.entidad.Stock = drRegistro("Stock")
            Me.entidad.IdFamilia = drRegistro("IdFamilia")
            Me.entidad.IdSubfamilia = drRegistro("IdSubfamilia")
            Me.entidad.PVP1 = drRegistro("PVP1")
            Me.entidad.PVP2 = drRegistro("PVP2")
            Me.entidad.PVP3 = drRegistro("PVP3")
            Me.entidad.PVP4 = drRegistro("PVP4")
            Me.entidad.PC = drRegistro("PC")
            Me.entidad.IgicVenta = drRegistro("IgicVenta")
            Me.entidad.IgicCompra = drRegistro("IgicCompra")
            Me.entidad.Detalles = drRegistro("Detalles")
            Me.entidad.Ubicacion = drRegistro("Ubicacion")
            Me.entidad.FechaModificacion = drRegistro("FechaModificacion")
            Me.entidad.Imagen = drRegistro("Imagen")
            Me.entidad.Web = drRegistro("Web")
            Me.entidad.Obsoleto = drRegistro("Obsoleto")
            Me.entidad.Similares = drRegistro("Similares")
            Me.entidad.UltimoProveedor = drRegistro("UltimoProveedor")
            Me.entidad.ControlStock = drRegistro("ControlStock")
            Me.entidad.StockMinimo = drRegistro("StockMinimo")
            Me.entidad.Tipo = drRegistro("Tipo")
            Me.entidad.FechaUltimaCompra = drRegistro("FechaUltimaCompra")
            Me.entidad.NumDocUltimaCompra = drRegistro("NumDocUltimaCompra")
            Me.entidad.IdUltimaCompra = drRegistro("IdUltimaCompra")
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Lists the supplier references of entidad.Id. The table EjecutarConsulta produces replaces
    ''' the empty DataTable created just before and is returned as is.
    ''' </summary>
    Public Function ObtenerReferenciasProveedor() As DataTable
        Me.comandoSql = "SELECT * FROM V_REFERENCIAS_PROVEEDOR WHERE ((IdArticulo=@pIdArticulo))"
        Me.listaParametros = New Dictionary(Of String, Object)
        Me.listaParametros.Add("@pIdArticulo", Me.entidad.Id)
        Me.tResp = New DataTable
        Me.tResp = Me.EjecutarConsulta("", "", False, "")
        Return Me.tResp
    End Function

    ''' <summary>
    ''' Treats the current article as the composite side (IdCompuesto) of COMPUESTOS, so the rows
    ''' listed are its parts, the same rows InsertarCompuesto adds.
    ''' </summary>
    Public Function ObtenerCompuesto() As DataTable
        Me.comandoSql = "SELECT * FROM V_COMPUESTOS WHERE ((IdCompuesto=@IdCompuesto))"
        Me.listaParametros = New Dictionary(Of String, Object)
        Me.listaParametros.Add("@IdCompuesto", Me.entidad.Id)
        Me.tResp = New DataTable
        Me.tResp = Me.EjecutarConsulta("", "", False, "")
        Return Me.tResp
    End Function

    ''' <summary>
    ''' Lists the barcode rows for the current article, the counterpart of InsertarBarra.
    ''' </summary>
    Public Function ObtenerCodigosBarra() As DataTable
        Me.comandoSql = "SELECT * FROM CODIGOS_BARRA WHERE ((IdArticulo=@pIdArticulo))"
        Me.listaParametros = New Dictionary(Of String, Object)
        Me.listaParametros.Add("@IdArticulo", Me.entidad.Id)
        Me.tResp = New DataTable
        Me.tResp = Me.EjecutarConsulta("", "", False, "")
        Return Me.tResp
    End Function

    ''' <summary>
    ''' Writes only the Obsoleto flag of entidad to the row entidad.Id, so set entidad.Obsoleto
    ''' first. Because the readers here filter on Obsoleto=False, setting it True hides the article
    ''' from ObtenerArticulo and ObtenerArticuloFactura.
    ''' </summary>
    Public Function ModificarObsoleto() As Boolean
        Me.comandoSql = "UPDATE ALMACEN SET " &
                        "Obsoleto=@pObsoleto " &
                        "WHERE ((Id=@pId))"
        Me.listaParametros =
            New Dictionary(Of String, Object) From
                {
                    {"@pObsoleto", Me.entidad.Obsoleto},
                    {"@pId", Me.entidad.Id}
                }
        ' True only when at least one row changed; an Id that no longer exists gives 0 and
        ' therefore False.
        Me.respComando = Me.EjecutarComando(False, "")
        If Me.respComando > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Links entidad.Id to a supplier code. entidad.Id must already belong to a saved article, for
    ''' example the Id set by InsertarRegistro. ObtenerArticuloPorReferencia later finds the article
    ''' through this pair.
    ''' </summary>
    Public Function InsertarReferencia(ByVal idProveedor As Integer, referencia As String) As Boolean
        Me.comandoSql = "INSERT INTO REFERENCIAS_PROVEEDOR " &
                        "(IdArticulo, IdProveedor, Referencia) " &
                        "VALUES " &
                        "(@pIdArticulo, @pIdProveedor, @pReferencia)"
        Me.listaParametros =
            New Dictionary(Of String, Object) From
            {
                {"@pIdArticulo", Me.entidad.Id},
                {"@pIdProveedor", idProveedor},
                {"@pReferencia", referencia}
            }
        Me.respComando = Me.EjecutarComando(False, "")
        If Me.respComando > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Deletes one row by Id from a table named by the caller. A table name cannot be a SQL
    ''' parameter, so it is built into the text, and the pattern first limits it to letters, digits
    ''' and underscores, not starting with a digit. CODIGOS_BARRA passes; an empty name, or one with
    ''' a space or a semicolon, returns False without running any command.
    ''' </summary>
    Public Function EliminarAdjunto(ByVal tabla As String, ByVal id As Integer) As Boolean
        If String.IsNullOrEmpty(tabla) OrElse Not Regex.IsMatch(tabla, "^[A-Za-z_][A-Za-z0-9_]*$") Then Return False
        Me.comandoSql = $"DELETE * FROM {tabla} WHERE ((Id=@pId))"
        Me.listaParametros = New Dictionary(Of String, Object)
        Me.listaParametros.Add("@pId", id)
        Me.respComando = Me.EjecutarComando(False, "")
        If Me.respComando > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Adds a barcode for entidad.Id. ObtenerArticuloPorBarra can then find the article by this
    ''' code.
    ''' </summary>
    Public Function InsertarBarra(ByVal codigo As String) As Boolean
        Me.comandoSql = "INSERT INTO CODIGOS_BARRA (IdArticulo, Codigo) VALUES (@pIdArticulo, @pCodigo)"
        Me.listaParametros =
            New Dictionary(Of String, Object) From
            {
                {"@pIdArticulo", Me.entidad.Id},
                {"@pCodigo", codigo}
            }
        Me.respComando = Me.EjecutarComando(False, "")
        If Me.respComando > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Adds a part to the current article: entidad.Id is the composite, and idArticulo with
    ''' cantidad is the part it contains. ComprobarParticipacionEnCompuesto looks at the other
    ''' column, IdArticulo.
    ''' </summary>
    Public Function InsertarCompuesto(ByVal idArticulo As Integer, ByVal cantidad As Integer) As Boolean
        Me.comandoSql = "INSERT INTO COMPUESTOS (IdCompuesto, Cantidad, IdArticulo) VALUES (@pIdCompuesto, @pCantidad, @pIdArticulo)"
        Me.listaParametros =
            New Dictionary(Of String, Object) From
            {
                {"@pIdCompuesto", Me.entidad.Id},
                {"@pCantidad", cantidad},
                {"@pIdArticulo", idArticulo}
            }
        Me.respComando = Me.EjecutarComando(False, "")
        If Me.respComando > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Saves only the Imagen column, so a photo change skips the duplicate-code check and the full
    ''' rewrite of ActualizarRegistro.
    ''' </summary>
    Public Function ActualizarFoto() As Boolean
        Me.comandoSql = "UPDATE ALMACEN SET Imagen=@pImagen WHERE Id=@pId"
        Me.listaParametros =
            New Dictionary(Of String, Object) From
            {
                {"@pImagen", Me.entidad.Imagen},
                {"@pId", Me.entidad.Id}
            }
        Me.respComando = Me.EjecutarComando(False, "")
        If Me.respComando > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Función que nos permite obtener un artículo a partir de un código de barras determinado. En caso de que no exista ninguno, retornará False.
    ''' </summary>
    ''' <param name="codigo">Obligatorio. El código de barras a considerar para hacer la comprobación y posterior búsqueda del artículo de forma directa.</param>
    ''' <returns>Retorna True y carga el artículo en la entidad cuando el código de barras coincide con alguno. En caso de que no coincida con ninguno, retorna False.</returns>
    Public Function ObtenerArticuloPorBarra(ByVal codigo As String) As Boolean
        ' Starts at 0, so a missing, non-numeric or non-positive scalar falls through every guard
        ' to the final False.
        Dim idRegistro As Integer = 0
        Me.comandoSql = "SELECT IdArticulo FROM CODIGOS_BARRA WHERE ((Obsoleto=@pObsoleto) AND (Codigo=@pCodigo))"
        Me.listaParametros = New Dictionary(Of String, Object)
        Me.listaParametros.Add("@pObsoleto", False)
        Me.listaParametros.Add("@pCodigo", codigo)
        ' The barcode query runs first, then ObtenerArticulo replaces comandoSql and
        ' listaParametros with its own. Example: a barcode row with IdArticulo 57 sets entidad.Id
        ' to 57 before the load. If article 57 is obsolete the load fails and False is returned,
        ' but entidad.Id stays 57.
        Me.respEscalar = Me.EjecutarEscalar("")
        If Me.respEscalar IsNot Nothing Then
            If IsNumeric(Me.respEscalar) Then
                idRegistro = Me.respEscalar
                If idRegistro > 0 Then
                    Me.entidad.Id = idRegistro
                    If Me.ObtenerArticulo(False) Then
                        Return True
                    End If
                End If
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Rewrites row entidad.Id with the columns of camposValores, but only after checking that no
    ''' other article already uses the same Codigo.
    ''' </summary>
    Public Function ActualizarRegistro() As Boolean
        ' True excludes the article's own Id. Saving an article that keeps its current code is
        ' then not reported as a duplicate; only another row with that Codigo is.
        Dim sExisteCodigo As String =
            ComprobarExisteArticuloCodigo(True)
        If sExisteCodigo = "ERROR" Then
            Return False
        ElseIf sExisteCodigo = "EXISTE" Then
            MessageBox.Show(
                "Atendiendo al código el artículo ya existe en el almacén",
                "Comprobaciones",
                MessageBoxButtons.OK,
                MessageBoxIcon.Information)
            Return False
        End If
        Me.comandoSql = $"UPDATE ALMACEN SET {Me.camposValores} WHERE Id=@pId"
        Me.listaParametros = New Dictionary(Of String, Object)
        With listaParametros
            .Add("@pCodigo", Me.entidad.Codigo)
            .Add("@pIdAlmacen", Me.entidad.IdAlmacen)
            .Add("@pDescripcion", Me.entidad.Descripcion)
            .Add("@pIdFamilia", Me.entidad.IdFamilia)
            .Add("@pIdSubFamilia", Me.entidad.IdSubfamilia)
            .Add("@pPVP1", Me.entidad.PVP1)
            .Add("@pPVP2", Me.entidad.PVP2)
            .Add("@pPVP3", Me.entidad.PVP3)
            .Add("@pPVP4", Me.entidad.PVP4)
            .Add("@pPC", Me.entidad.PC)
            .Add("@pIgicVenta", Me.entidad.IgicVenta)
            .Add("@pIgicCompra", Me.entidad.IgicCompra)
            .Add("@pDetalles", Me.entidad.Detalles)
            .Add("@pUbicacion", Me.entidad.Ubicacion)
            .Add("@pFechaModificacion", Me.entidad.FechaModificacion)
            .Add("@pImagen", Me.entidad.Imagen)
            .Add("@pWeb", Me.entidad.Web)
            .Add("@pObsoleto", Me.entidad.Obsoleto)
            .Add("@pSimilares", Me.entidad.Similares)
            .Add("@pControlStock", Me.entidad.ControlStock)
            .Add("@pStockMinimo", Me.entidad.StockMinimo)
            .Add("@pTipo", Me.entidad.Tipo)
            .Add("@Id", Me.entidad.Id)
        End With
        ' 0 affected rows, for example an Id that no longer exists, gives False with no message,
        ' unlike the duplicate case above.
        Me.respComando = Me.EjecutarComando(False, "")
        If Me.respComando > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Función que nos permite obtener un artículo a partir de un proveedor y una referencia de proveedor.
    ''' La función nos permite saber el artículo afecto a una referencia de proveedor. En caso de que no exista, retornará <see cref="False"/>.
    ''' </summary>
    ''' <param name="idProveedor">Obligatorio. Número entero que representa al proveedor.</param>
    ''' <param name="referencia">Obligatorio. Especifica el código de la referencia de proveedor a considerar.</param>
    ''' <returns>Nos retorna <see cref="True"/> en caso de que se haya encontrado el artículo perteneciente a la referencia y proveedor especificado, y <see cref="False"/> en caso de que no lo haya encontrado.
    ''' </returns>
    Public Function ObtenerArticuloPorReferencia(ByVal idProveedor As Integer, ByVal referencia As String) As Boolean
        ' Looks up a non-obsolete supplier reference by supplier and code. It fills only
        ' IdReferencia, Referencia and Id in entidad, and the other fields keep their old values,
        ' so call ObtenerArticulo afterwards to load the article itself.
        Me.comandoSql = "SELECT Id, IdArticulo FROM REFERENCIAS_PROVEEDOR WHERE ((Obsoleto=@pObsoleto) AND " &
            "(IdProveedor=@pIdProveedor) AND " &
            "(Referencia=@pReferencia))"
        Me.listaParametros = New Dictionary(Of String, Object)
        With Me.listaParametros
            .Add("@pObsoleto", False)
            .Add("@pIdProveedor", idProveedor)
            .Add("@pReferencia", referencia)
        End With
        ' A failed query (Key True) and no matching reference (Value Nothing) both return False
        ' and leave entidad as it was.
        respObtenerRegistro = ObtenerRegistro()
        If respObtenerRegistro.Key Then Return False
        Me.drRegistro = respObtenerRegistro.Value
        If Me.drRegistro IsNot Nothing Then
            Me.entidad.IdReferencia = Me.drRegistro("Id")
            Me.entidad.Referencia = referencia
            Me.entidad.Id = Me.drRegistro("IdArticulo")
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Con esta función obtendré los movimientos de venta del artículo indicado entre dos fechas.
    ''' </summary>
    ''' <param name="fechaDesde">Obligatorio. Fecha inicial a considerar, a partir de la cual se obtendrán los movimientos</param>
    ''' <param name="fechaHasta">Obligatorio. Fecha final, hasta la cual se obtendrán los movimientos</param>
    ''' <param name="articuloId">Obligatorio. Identificador numérico de relación con el artículo a consultar.</param>
    ''' <returns>Retorna <see cref="True"/> en caso de que se obtengan los movimientos, de lo contrario devolvería <see cref="False"/>.</returns>
    Public Function ObtenerMovimientosVentas(ByVal fechaDesde As Date, ByVal fechaHasta As Date, ByVal articuloId As Integer) As Boolean
        ' The article comes from articuloId, not from entidad, so no earlier load is needed.
        ' BETWEEN includes both limits, so the first and last dates of the range are part of the
        ' result.
        Me.comandoSql = "SELECT * FROM V_MOVIMIENTOS_ARTICULOS_VENTAS WHERE"
        Me.comandoSql &= " (Fecha BETWEEN @pFecha1 AND @pFecha2) AND (IdArticulo=@pIdArticulo)"
        Me.listaParametros = New Dictionary(Of String, Object)
        Me.listaParametros.Add("@pFecha1", fechaDesde)
        Me.listaParametros.Add("@pFecha2", fechaHasta)
        Me.listaParametros.Add("@pIdArticulo", articuloId)
        Me.tResp = New DataTable
        ' Only whether a table came back is reported. Any returned table, even one with no rows,
        ' gives True; only Nothing from EjecutarConsulta gives False.
        Using Me.tResp
            Me.tResp = Me.EjecutarConsulta("LOCAL", "MOVIMIENTOS_ARTICULOS_VENTAS", False, "")
            If Me.tResp IsNot Nothing Then Return True
        End Using
        Return False
    End Function

    ''' <summary>
    ''' Same shape as ObtenerMovimientosVentas, but it reads the purchases view and asks for its own
    ''' result name. The date range is likewise inclusive at both ends.
    ''' </summary>
    Public Function ObtenerMovimientosCompras(ByVal fechaDesde As Date, ByVal fechaHasta As Date, ByVal articuloId As Integer) As Boolean
        Me.comandoSql = "SELECT * FROM V_MOVIMIENTOS_ARTICULOS_COMPRAS WHERE"
        Me.comandoSql &= " (Fecha BETWEEN @pFecha1 AND @pFecha2) AND (IdArticulo=@pIdArticulo)"
        Me.listaParametros = New Dictionary(Of String, Object)
        Me.listaParametros.Add("@pFecha1", fechaDesde)
        Me.listaParametros.Add("@pFecha2", fechaHasta)
        Me.listaParametros.Add("@pIdArticulo", articuloId)
        Me.tResp = New DataTable
        Using Me.tResp
            Me.tResp = Me.EjecutarConsulta("LOCAL", "MOVIMIENTOS_ARTICULOS_COMPRAS", False, "")
            If Me.tResp IsNot Nothing Then Return True
        End Using
        Return False
    End Function

    ''' <summary>
    ''' Returns the whole V_ARTICULOS_BAJO_MINIMO view through ObtenerTabla, without parameters and
    ''' without using entidad.
    ''' </summary>
    Public Function ObtenerArticulosBajoMinimo() As DataTable
        Me.tResp = New DataTable
        Me.tResp = Me.ObtenerTabla("V_ARTICULOS_BAJO_MINIMO", False, False, "", "")
        Return Me.tResp
    End Function

    ''' <summary>
    ''' Same as ObtenerArticulosBajoMinimo, but it reads the V_ARTICULOS_BAJA view.
    ''' </summary>
    Public Function ObtenerArticulosBaja() As DataTable
        Me.tResp = New DataTable
        Me.tResp = Me.ObtenerTabla("V_ARTICULOS_BAJA", False, False, "", "")
        Return Me.tResp
    End Function

    ''' <summary>
    ''' Obtiene los datos referentes al stock de un articulo del almacén y los campos 'Tipo' y 'ControlStock', para
    ''' conseguir comprobar si es comprobable o no y si podemos restar
    ''' </summary>
    ''' <returns>Retorna False en caso de que no haya obtenido datos del llamado</returns>
    Public Function ObtenerArticuloFactura() As Boolean
        ' Reads just the four columns needed to decide whether an invoice line may subtract stock.
        ' The other entidad fields are not touched, so a caller that needs them must use
        ' ObtenerArticulo.
        Me.comandoSql = "SELECT Stock,ControlStock,StockMinimo,Tipo FROM ALMACEN WHERE ((Obsoleto=@pObsoleto) AND (Id=@pId))"
        Me.listaParametros = New Dictionary(Of String, Object)
        Me.listaParametros.Add("@pObsoleto", False)
        Me.listaParametros.Add("@pId", Me.entidad.Id)
        respObtenerRegistro = ObtenerRegistro()
        If respObtenerRegistro.Key Then Return False
        Me.drRegistro = respObtenerRegistro.Value
        If Me.drRegistro IsNot Nothing Then
            Me.entidad.Stock = Me.drRegistro("Stock")
            Me.entidad.ControlStock = Me.drRegistro("ControlStock")
            Me.entidad.StockMinimo = Me.drRegistro("StockMinimo")
            Me.entidad.Tipo = Me.drRegistro("Tipo")
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns "EXISTE" when entidad.Codigo is already used and "NO EXISTE" otherwise. Example: a
    ''' scalar Id of 12 gives EXISTE; Nothing, DBNull or a numeric 0 give NO EXISTE; a non-numeric,
    ''' non-null value also counts as EXISTE. It overwrites comandoSql and listaParametros, which is
    ''' why callers build their own command after calling it.
    ''' </summary>
    Private Function ComprobarExisteArticuloCodigo(ByVal evitarPropio As Boolean) As String
        Dim sRes As String = "NO EXISTE"
        Me.listaParametros = New Dictionary(Of String, Object)
        If evitarPropio Then
            ' The row with entidad.Id is left out, so an update can keep its own code. With
            ' evitarPropio False, any row carrying the code counts.
            Me.comandoSql = "SELECT Id FROM ALMACEN WHERE (Id<>@pId) AND (Codigo=@pCodigo)"
            Me.listaParametros.Add("@pId", Me.entidad.Id)
        Else
            Me.comandoSql = "SELECT Id FROM ALMACEN WHERE Codigo=@pCodigo"
        End If
        Me.listaParametros.Add("@pCodigo", Me.entidad.Codigo)
        Me.respEscalar = Me.EjecutarEscalar("")
        If Me.respEscalar IsNot Nothing Then
            If Not IsDBNull(Me.respEscalar) Then
                If IsNumeric(Me.respEscalar) Then
                    Dim exist As Integer = Me.respEscalar
                    If exist > 0 Then sRes = "EXISTE"
                Else
                    sRes = "EXISTE"
                End If
            End If
        End If
        Return sRes
    End Function

    ''' <summary>
    ''' Tells whether the current article is used as a part in any composite, by counting COMPUESTOS
    ''' rows where it appears as IdArticulo. A count of 3 gives True, 0 gives False, and a null
    ''' scalar also leaves False.
    ''' </summary>
    Public Function ComprobarParticipacionEnCompuesto() As Boolean
        Dim bRes As Boolean = False
        Me.comandoSql = "SELECT COUNT(Id) FROM COMPUESTOS WHERE IdArticulo=@pIdArticulo"
        Me.listaParametros =
            New Dictionary(Of String, Object) From
            {{"@pIdArticulo", Me.entidad.Id}}
        Me.respEscalar = Me.EjecutarEscalar("")
        If Me.respEscalar IsNot Nothing Then
            If Not IsDBNull(Me.respEscalar) Then
                If IsNumeric(Me.respEscalar) Then
                    Dim exist As Integer = Me.respEscalar
                    If exist > 0 Then bRes = True
                Else
                    Return True 'La comprobación la considero positiva para que no permita pasar al siguiente paso
                End If
            End If
        End If
        Return bRes
    End Function


    ''' <summary>
    ''' Syncs articles with the rows of tTratamientos, which must have columns C_SubGrupo, SubGrupo,
    ''' Importe and PC. All these articles belong to one family whose Descripcion is ODONGES,
    ''' created here if it is absent. Each treatment is matched to an article by Codigo =
    ''' C_SubGrupo, then added or updated, and the changes are saved in one batch.
    ''' </summary>
    Public Function ActualizaAlmacenDesdeTratamientos(ByVal tTratamientos As DataTable) As Boolean

        Dim bRes As Boolean = False
        Try
            Dim idFamilia As Integer = 0
            ' The family is looked up by description first, so repeated runs reuse the same family
            ' instead of inserting a new one each time.
            Me.comandoSql = "SELECT Id FROM FAMILIAS WHERE Descripcion=@pDescripcion"
            Me.listaParametros =
                New Dictionary(Of String, Object) From
                {{"@pDescripcion", "ODONGES"}}
            Me.respEscalar = Me.EjecutarEscalar("")
            If Me.respEscalar IsNot Nothing Then
                If IsNumeric(Me.respEscalar) Then
                    If CInt(Me.respEscalar) > 0 Then
                        idFamilia = Me.respEscalar
                    End If
                End If
            End If
            If idFamilia = 0 Then
                Me.comandoSql = "INSERT INTO FAMILIAS (Descripcion) VALUES (@pDescripcion)"
                Me.listaParametros =
                New Dictionary(Of String, Object) From
                {{"@pDescripcion", "ODONGES"}}
                ' As in InsertarRegistro, True makes the positive result the new family Id. 0 or
                ' less returns False before any article is touched.
                Me.respComando = Me.EjecutarComando(True, "")
                If Me.respComando > 0 Then
                    idFamilia = Me.respComando
                Else
                    Return bRes
                End If
            End If
            ' Only articles already in that family are loaded, into the dataset table named
            ' ODONGES, so treatments are never matched against articles of other families.
            Me.comandoSql = "SELECT * FROM ALMACEN WHERE IdFamilia=@pIdFamilia"
            Me.listaParametros =
                New Dictionary(Of String, Object) From
                {{"@pIdFamilia", idFamilia}}
            Me.tResp = New DataTable
            Using Me.tResp
                Me.tResp = Me.EjecutarConsulta("LOCAL", "ODONGES", False, "")
            End Using
            ' A primary key on Codigo is what lets Rows.Find look up an article by code; without a
            ' key, Find throws.
            Dim pk(1) As DataColumn
            pk(0) = Me.dsBD.Tables("ODONGES").Columns("Codigo")
            Me.dsBD.Tables("ODONGES").PrimaryKey = pk
            Dim drBuscado As DataRow = Nothing
            Dim codOdonges As String = ""
            Dim drODONGES As DataRow = Nothing
            ' A treatment whose code is missing becomes a new row with defaults (stock 0, no tax,
            ' stock control off) and all four prices taken from Importe. A treatment that is found
            ' only overwrites Descripcion, PC and PVP1. Example: code T1 with Importe 40 creates
            ' an article with PVP1 to PVP4 all at 40; run again with Importe 45, only PVP1 becomes
            ' 45.
            For Each dr As DataRow In tTratamientos.Rows
                codOdonges = dr("C_SubGrupo").ToString
                drBuscado = Me.dsBD.Tables("ODONGES").Rows.Find(codOdonges)
                If drBuscado Is Nothing Then
                    drODONGES = Me.dsBD.Tables("ODONGES").NewRow
                    drODONGES("Codigo") = codOdonges
                    drODONGES("IdAlmacen") = 1
                    drODONGES("Descripcion") = dr("SubGrupo")
                    drODONGES("Stock") = 0
                    drODONGES("IdFamilia") = idFamilia
                    drODONGES("IdSubFamilia") = 1
                    drODONGES("PVP1") = dr("Importe")
                    drODONGES("PVP2") = dr("Importe")
                    drODONGES("PVP3") = dr("Importe")
                    drODONGES("PVP4") = dr("Importe")
                    drODONGES("PC") = dr("PC")
                    drODONGES("IgicVenta") = 0
                    drODONGES("IgicCompra") = 0
                    drODONGES("Detalles") = String.Empty
                    drODONGES("Ubicacion") = String.Empty
                    ' FechaModificacion and FechaUltimaCompra both get today's date as a short
                    ' date string.
                    drODONGES("FechaModificacion") = Now.ToShortDateString
                    drODONGES("Imagen") = String.Empty
                    drODONGES("Web") = String.Empty
                    drODONGES("Obsoleto") = 0
                    drODONGES("Similares") = String.Empty
                    drODONGES("UltimoProveedor") = String.Empty
                    drODONGES("ControlStock") = False
                    drODONGES("StockMinimo") = 0
                    drODONGES("ComisionVenta") = 0
                    drODONGES("Tipo") = 0
                    drODONGES("FechaUltimaCompra") = Now.ToShortDateString
                    drODONGES("NumDocUltimaCompra") = "0"
                    drODONGES("IdUltimaCompra") = 0
                    Me.dsBD.Tables("ODONGES").Rows.Add(drODONGES)
                Else
                    drBuscado("Descripcion") = dr("SubGrupo")
                    drBuscado("PC") = dr("PC")
                    drBuscado("PVP1") = dr("Importe")
                End If
            Next
            ' The unparameterised SELECT of all ALMACEN columns is passed with the ODONGES table
            ' of dsBD and the ACTUALIZAR mode to GrabaConjuntoRegistros, and its Boolean becomes
            ' the result.
            Me.comandoSql = "SELECT * FROM ALMACEN"
            Me.listaParametros = Nothing
            bRes = Me.GrabaConjuntoRegistros("ODONGES", Me.comandoSql, Me.listaParametros, "ACTUALIZAR", True, True, True, True, Nothing, Me.dsBD)
        Catch ex As Exception
            MsgBox("Se ha producido un error al actualizar los tratamientos al programa de facturación", MsgBoxStyle.Critical)
            SalvarError(ex.Message)
        End Try
        Return bRes
    End Function

End Class
