''' <summary>
''' Cuentas contables de clientes (tabla CLIENTES).
''' </summary>
Public Class ClassClientes
    Inherits ClassBD

    Public entidad As ClassEntidadCliente

    Public Sub New()
        Me.entidad = New ClassEntidadCliente
    End Sub

    ''' <summary>
    ''' True si ya hay un cliente sin NIF con el mismo nombre y dirección. Un error también cuenta
    ''' como existente, para que no se cree la cuenta.
    ''' </summary>
    Public Function ComprobarExistenciaClienteSinNif() As Boolean
        Me.comandoSql = "SELECT COUNT(Id) FROM CLIENTES WHERE ((Nif='' OR Nif IS NULL) AND (NombreRazon=@pNombreRazon) AND (Direccion=@pDireccion))"
        Me.listaParametros = New Dictionary(Of String, Object) From {
            {"@pNombreRazon", Me.entidad.NombreRazon},
            {"@pDireccion", Me.entidad.Direccion}
        }
        Return ComprobarCuenta()
    End Function

    ''' <summary>
    ''' True si ya hay un cliente con el mismo NIF. Un error también cuenta como existente.
    ''' </summary>
    Public Function ComprobarExistenciaCuentaContable() As Boolean
        Me.comandoSql = "SELECT COUNT(Id) FROM CLIENTES WHERE Nif=@pNif"
        Me.listaParametros = New Dictionary(Of String, Object) From {{"@pNif", Me.entidad.Nif}}
        Return ComprobarCuenta()
    End Function

    Private Function ComprobarCuenta() As Boolean
        Me.respEscalar = Me.EjecutarEscalar("")
        If Me.respEscalar Is Nothing OrElse IsDBNull(Me.respEscalar) OrElse Not IsNumeric(Me.respEscalar) Then Return True
        Return CInt(Me.respEscalar) > 0
    End Function

    ''' <summary>
    ''' Crea la cuenta del cliente con los datos de entidad y deja su Id en entidad.Id. Con idCuenta 0
    ''' la base de datos asigna el Id; otro valor crea la cuenta con ese Id.
    ''' </summary>
    Public Function CrearCuentaEnCreaGestion(ByVal idCuenta As Integer) As Boolean
        Dim campos As String = "Nif, NombreRazon, Telefono, Movil, Direccion, Localidad, Postal, Provincia, FechaAlta, FechaModificacion, FormaPago, IdUsuario, IdAppVinculada, Activo"
        Dim valores As String = "@pNif, @pNombreRazon, @pTelefono, @pMovil, @pDireccion, @pLocalidad, @pPostal, @pProvincia, @pFechaAlta, @pFechaModificacion, @pFormaPago, @pIdUsuario, @pIdAppVinculada, @pActivo"
        Me.listaParametros = New Dictionary(Of String, Object) From {
            {"@pNif", Me.entidad.Nif},
            {"@pNombreRazon", Me.entidad.NombreRazon},
            {"@pTelefono", Me.entidad.Telefono},
            {"@pMovil", Me.entidad.Movil},
            {"@pDireccion", Me.entidad.Direccion},
            {"@pLocalidad", Me.entidad.Localidad},
            {"@pPostal", Me.entidad.Postal},
            {"@pProvincia", Me.entidad.Provincia},
            {"@pFechaAlta", Me.entidad.FechaAlta},
            {"@pFechaModificacion", Me.entidad.FechaModificacion},
            {"@pFormaPago", Me.entidad.FormaPago},
            {"@pIdUsuario", Me.entidad.IdUsuario},
            {"@pIdAppVinculada", Me.entidad.IdAppVinculada},
            {"@pActivo", True}
        }
        If idCuenta > 0 Then
            campos &= ", Id"
            valores &= ", @pId"
            Me.listaParametros.Add("@pId", idCuenta)
        End If
        Me.comandoSql = $"INSERT INTO CLIENTES ({campos}) VALUES ({valores})"
        Me.respComando = Me.EjecutarComando(True, "")
        If Me.respComando > 0 Then
            Me.entidad.Id = If(idCuenta > 0, idCuenta, Me.respComando)
            Me.entidad.Activo = True
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Los clientes activos, por nombre.
    ''' </summary>
    Public Function ObtenerClientes() As DataTable
        Me.comandoSql = "SELECT Id, Nif, NombreRazon, Telefono, Movil, Direccion, Localidad, Postal, Provincia FROM CLIENTES WHERE Activo=@pActivo ORDER BY NombreRazon"
        Me.listaParametros = New Dictionary(Of String, Object) From {{"@pActivo", True}}
        Me.tResp = Me.EjecutarConsulta("", "", False, "")
        Return Me.tResp
    End Function

End Class
