''' <summary>
''' Ejemplo de uso de ClassAlmacen: sobre una copia nueva de la base de datos de facturación (la que
''' el build hace con el esquema) da de alta dos artículos, cada uno con un código de barras y una
''' referencia de proveedor, y los busca por código, por código de barras y por referencia.
''' </summary>
Module Ejemplo

    Function Main() As Integer
        Dim carpeta As String = Path.Combine(Path.GetTempPath(), "GesFacProMiniEjemplo")
        Directory.CreateDirectory(carpeta)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, nombreBBDD), Path.Combine(carpeta, nombreBBDD), True)
        rutaBD = carpeta
        Dim resp As String = InicializarGesFacProMini()
        If resp <> "OK" Then
            Console.WriteLine(resp)
            Return 1
        End If
        Console.WriteLine("Base de datos: " & Path.Combine(carpeta, nombreBBDD))

        Dim articulos = {
            New With {.Codigo = "CEP-01", .Descripcion = "CEPILLO DENTAL", .PVP = 3.5, .Barra = "8410000000011", .Referencia = "PR-778"},
            New With {.Codigo = "PAS-02", .Descripcion = "PASTA DE DIENTES", .PVP = 4.2, .Barra = "8410000000028", .Referencia = "PR-779"}
        }
        Const idProveedor As Integer = 1

        For Each a In articulos
            Dim alta As New ClassAlmacen
            alta.entidad.Codigo = a.Codigo
            alta.entidad.Descripcion = a.Descripcion
            alta.entidad.PVP1 = a.PVP
            If Not alta.InsertarRegistro() Then
                Console.WriteLine("No se ha podido dar de alta " & a.Codigo)
                Return 1
            End If
            alta.InsertarBarra(a.Barra)
            alta.InsertarReferencia(idProveedor, a.Referencia)
            Console.WriteLine($"Alta: Id {alta.entidad.Id}  {a.Codigo}  barras {a.Barra}  ref. {a.Referencia}")
        Next

        For Each a In articulos
            Dim porCodigo As New ClassAlmacen
            porCodigo.entidad.Codigo = a.Codigo
            Mostrar("Por código " & a.Codigo, porCodigo.ObtenerArticulo(True), porCodigo.entidad)

            Dim porBarra As New ClassAlmacen
            Mostrar("Por código de barras " & a.Barra, porBarra.ObtenerArticuloPorBarra(a.Barra), porBarra.entidad)

            Dim porReferencia As New ClassAlmacen
            Dim encontrado As Boolean = porReferencia.ObtenerArticuloPorReferencia(idProveedor, a.Referencia) AndAlso porReferencia.ObtenerArticulo()
            Mostrar("Por referencia " & a.Referencia, encontrado, porReferencia.entidad)
        Next
        Return 0
    End Function

    Sub Mostrar(busqueda As String, encontrado As Boolean, e As ClassEntidadArticulo)
        If encontrado Then
            Console.WriteLine($"{busqueda}: Id {e.Id}  {e.Codigo}  {e.Descripcion}  PVP1 {e.PVP1:N2}")
        Else
            Console.WriteLine($"{busqueda}: no encontrado")
        End If
    End Sub

End Module
