Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Runtime.Serialization.Json

Public Class ClassSMS : Inherits ClassBD
    Public Function ObtenerCitas(ByVal fecha As Date) As DataTable
        tResp = New DataTable

        comandoSql = "SELECT * FROM V_SMS WHERE (Fecha=@pFecha) AND (EstadoFinal<>@pEstadoFinal) AND (Paciente<>@pNombre) ORDER BY Agenda, Hora"
        listaParametros = New Dictionary(Of String, Object)

        listaParametros.Add("@pFecha", fecha)
        listaParametros.Add("@pEstadoFinal", "NOTA")
        listaParametros.Add("@pNombre", String.Empty)
        tResp = EjecutarConsulta(Nothing, comandoSql, Nothing, listaParametros, False, False)

        Return tResp
    End Function

    Public Class RespMensatek
        Public Property Res As String = ""
        Public Property Msgid As String = ""
        Public Property Cred As String = ""
        Public Property Mensajes As String = ""
        Public Property Destinatarios As String = ""
        Public Property NoEnviados As String = ""
        Public Property CreditosUsados As String = ""
        Public Property Duplicados As String = ""
        Public Property ListaNegra As String = ""
        Public Property FaltaCreditos As String = ""
        Public Property SuperaHoraLimite As String = ""
    End Class

    Public Function EnviarSMS(ByVal mensaje As String, ByVal destinatario As String) As RespMensatek
        Dim request As WebClient
        request = New WebClient()

        'Definimos los encabezados de la solicitud (Headers)
        request.Headers.Add("user-agent", "Mozilla/4.0 (compatible; MSIE 6.0; Windows NT 5.2; .NET CLR 1.0.3705;)")
        'Agregamos los datos en los Querystring
        request.QueryString.Add("Correo", MensatekDatos.Usuario)
        request.QueryString.Add("Passwd", MensatekDatos.Clave)
        request.QueryString.Add("Remitente", MensatekDatos.Remitente)
        request.QueryString.Add("Destinatarios", destinatario)
        request.QueryString.Add("Mensaje", mensaje)
        request.QueryString.Add("Descuento", "0")
        request.QueryString.Add("Resp", "JSON")

        Dim url As String
        url = UrlServicioSms() & "/sms/v5/enviar.php"
        'Obtenemos en respuesta la informacion/resultados que nos devuelve el API de Mensatek
        Dim webstream As Stream
        webstream = request.OpenRead(url)
        Dim sr As StreamReader
        sr = New StreamReader(webstream)
        Dim Json As String = sr.ReadToEnd()
        webstream.Close()
        sr.Close()
        'Los datos devueltos por el API de Mensatek, se devuelven en formato Json.
        'Debemos, en caso de estar utilizando el framework .Net 3.5 hacia adelante, 
        'convertirlos a una Clase para poder hacer referencia a sus valores
        Dim ms As MemoryStream
        ms = New MemoryStream(Encoding.UTF8.GetBytes(Json))
        Dim Resp As New RespMensatek

        Resp = New DataContractJsonSerializer(Resp.GetType()).ReadObject(ms)

        Return Resp
    End Function

    ''' <summary>
    ''' Dirección base del servicio de SMS (esquema, servidor y puerto). La clave "UrlServicioSms"
    ''' de App.config la cambia; sin ella se usa la del servicio de Mensatek.
    ''' </summary>
    Private Shared Function UrlServicioSms() As String
        Dim url As String = Global.System.Configuration.ConfigurationManager.AppSettings("UrlServicioSms")
        If String.IsNullOrEmpty(url) Then url = "https://api.mensatek.com"
        Return url.TrimEnd("/"c)
    End Function

    Public Class CreditosMensatek
        Public Property Cred As String = ""
    End Class

    Public Function ActualizarSmsEnAgenda(dic As Dictionary(Of Integer, RespMensatek)) As Boolean
        Dim r As Boolean = False

        For Each elem As KeyValuePair(Of Integer, RespMensatek) In dic
            If CInt(elem.Value.Res) > 0 Then
                comandoSql = "UPDATE Agenda_Citacion SET SMS=SMS+1 WHERE IDCita=@pIDCita"
                listaParametros = New Dictionary(Of String, Object)

                listaParametros.Add("@pIDCita", elem.Key)
                If EjecutarComando(ccLanteVia, comandoSql, listaParametros, False) > 0 Then
                    r = True
                End If
            End If
        Next

        Return r
    End Function

    Public Function ConsultaCredito() As CreditosMensatek
        Try
            Dim request As New WebClient()
            'Definimos los encabezados de la solicitud(Headers)
            request.Headers.Add("user-agent", "Mozilla/4.0 (compatible; MSIE 6.0; Windows NT 5.2; .NET CLR 1.0.3705;)")
            'Agregamos los datos en los Querystring
            request.QueryString.Add("Correo", MensatekDatos.Usuario)
            request.QueryString.Add("Passwd", MensatekDatos.Clave)
            request.QueryString.Add("Resp", "JSON")

            Dim url = UrlServicioSms() & "/v5/creditos.php"
            'Obtenemos en respuesta la informacion/resultados que nos devuelve el API de Mensatek
            Dim webstream = request.OpenRead(url)
            Dim sr = New StreamReader(webstream)
            Dim Json As String = sr.ReadToEnd()
            webstream.Close()
            sr.Close()
            'Los datos devueltos por el API de Mensatek, se devuelven en formato Json.
            'Debemos, en caso de estar utilizando el framework .Net 3.5 hacia adelante, 
            'convertirlos a una Clase para poder hacer referencia a sus valores
            Dim ms = New MemoryStream(Encoding.UTF8.GetBytes(Json))
            Dim Resp = New CreditosMensatek
            Resp = New DataContractJsonSerializer(Resp.GetType()).ReadObject(ms)

            Return Resp
        Catch ex As Exception
            MsgBox("SE HA PRODUCIDO UN ERROR AL CONSULTAR EL CRÉDITO CON MENSATEK")
        End Try

        Return Nothing
    End Function

    Public Function ActualizarEstadoCitacion(ByVal idCita As Integer, ByVal idEstado As Integer) As Boolean
        Dim r As Boolean = False
        comandoSql = "UPDATE Agenda_Citacion SET estadoModoCitacion=@pIdEstado,idUsuarioConfirma=@pIdUsuarioConfirma,idUsuarioUltimo=@pidUsuarioUltimo WHERE IDCita=@pIDCita"
        listaParametros = New Dictionary(Of String, Object)

        listaParametros.Add("@pIdEstado", idEstado)
        listaParametros.Add("@pIdUsuarioConfirma", UsuarioApp.Id)
        listaParametros.Add("@pidUsuarioUltimo", UsuarioApp.Id)
        listaParametros.Add("@pIDCita", idCita)
        If EjecutarComando(ccLanteVia, comandoSql, listaParametros, False) > 0 Then
            r = True
        End If
        Return r
    End Function
End Class
