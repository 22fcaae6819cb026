Imports System.Data.OleDb
Imports System.IO

''' <summary>
''' Datos globales de GesFacProMini cuando trabaja vinculado a otra aplicación.
''' </summary>
Public Module ModuleMain

    Public nombreApp As String = "CreaGestion"
    ' La base de datos de facturación se busca en la misma carpeta que el programa que la usa.
    Public rutaBD As String = AppDomain.CurrentDomain.BaseDirectory
    Public nombreBBDD As String = "GesFacProMini.accdb"
    Public ccMain As String = "" 'cadena de conexión a la base de datos de facturación

    '--> Módulos activos (CONFI_VERTICAL de la base de datos de facturación)
    Public UsoDeBonos As Boolean = False
    Public UsoDeTarjetasRegalo As Boolean = False

    ''' <summary>
    ''' Busca y abre la base de datos de facturación y carga su configuración. Devuelve "OK" o el
    ''' texto que hay que mostrar al usuario.
    ''' </summary>
    Public Function InicializarGesFacProMini() As String
        ccMain = ""
        UsoDeBonos = False
        UsoDeTarjetasRegalo = False
        Dim archivo As String = Path.Combine(rutaBD, nombreBBDD)
        If Not File.Exists(archivo) Then
            Return String.Format("No se ha encontrado la base de datos de {0}:", nombreApp) & vbNewLine & archivo &
                vbNewLine & String.Format("La vinculación con {0} queda desactivada.", nombreApp)
        End If
        Dim cc As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & archivo
        Try
            Using conexion As New OleDbConnection(cc)
                Using adaptador As New OleDbDataAdapter("SELECT CLAVE, VALOR1 FROM CONFI_VERTICAL", conexion)
                    Dim tConfi As New DataTable
                    adaptador.Fill(tConfi)
                    For Each dr As DataRow In tConfi.Rows
                        Select Case UCase(dr("CLAVE").ToString)
                            Case "USO DE BONOS"
                                UsoDeBonos = (dr("VALOR1").ToString = "1")
                            Case "USO DE TARJETAS REGALO"
                                UsoDeTarjetasRegalo = (dr("VALOR1").ToString = "1")
                        End Select
                    Next
                End Using
            End Using
        Catch ex As Exception
            SalvarError("ModuleMain :: InicializarGesFacProMini" & vbNewLine & ex.Message)
            Return String.Format("No se ha podido abrir la base de datos de {0}:", nombreApp) & vbNewLine & archivo &
                vbNewLine & ex.Message
        End Try
        ccMain = cc
        Return "OK"
    End Function

    ''' <summary>
    ''' Cierra la vinculación: deja sin cadena de conexión y sin módulos activos.
    ''' </summary>
    Public Sub CerrarCreagestion()
        ccMain = ""
        UsoDeBonos = False
        UsoDeTarjetasRegalo = False
    End Sub

    ''' <summary>
    ''' Vuelca un usuario de la aplicación vinculada en OPERARIOS con su mismo Id: lo actualiza o, si
    ''' no existe, lo crea.
    ''' </summary>
    Public Function ActualizarUsuario(ByVal eu As ClassEntidadUsuario) As Boolean
        Dim bd As New ClassBD
        bd.listaParametros = New Dictionary(Of String, Object) From {
            {"@pNombre", eu.Nombre},
            {"@pNivel", eu.Nivel},
            {"@pClave", eu.Clave},
            {"@pAcceso", eu.Acceso},
            {"@pActivo", eu.Activo},
            {"@pIdUsuarioApp", eu.IdUsuarioAppVinculada},
            {"@pId", eu.Id}
        }
        bd.comandoSql = "UPDATE OPERARIOS SET Nombre=@pNombre,Nivel=@pNivel,Clave=@pClave,Acceso=@pAcceso,Activo=@pActivo,IdUsuarioAppVinculada=@pIdUsuarioApp WHERE Id=@pId"
        bd.respComando = bd.EjecutarComando(False, "")
        If bd.respComando > 0 Then Return True
        If bd.respComando < 0 Then Return False
        bd.comandoSql = "INSERT INTO OPERARIOS (Nombre, Nivel, Clave, Acceso, Activo, IdUsuarioAppVinculada, Id) VALUES (@pNombre, @pNivel, @pClave, @pAcceso, @pActivo, @pIdUsuarioApp, @pId)"
        bd.respComando = bd.EjecutarComando(False, "")
        Return bd.respComando > 0
    End Function

    ''' <summary>
    ''' Anota un error en ErroresGesFacProMini.txt, en la carpeta de la base de datos.
    ''' </summary>
    Public Sub SalvarError(ByVal DescripcionError As String)
        Try
            Using fPlano As New StreamWriter(Path.Combine(rutaBD, "ErroresGesFacProMini.txt"), True)
                fPlano.WriteLine(Now.ToString & ": " & DescripcionError & vbNewLine & "----------------------------------------------------")
            End Using
        Catch ex As Exception
            Debug.WriteLine(ex.Message)
        End Try
    End Sub

End Module
