' Stand-in for the SMS gateway (Mensatek HTTP API) that LanteVia's ClassSMS calls; the real service
' can't be had here. A small HTTP server on this machine (HttpListener, 127.0.0.1) answering the two
' calls ClassSMS makes, in the JSON ClassSMS reads (RespMensatek, CreditosMensatek):
'   GET /sms/v5/enviar.php?Correo&Passwd&Remitente&Destinatarios&Mensaje&Descuento&Resp=JSON
'   GET /v5/creditos.php?Correo&Passwd&Resp=JSON
' It keeps one account (user, password, credit balance), takes one credit per message part of 160
' characters, records each accepted message in a text file (one line, tab separated) and refuses a
' wrong user or password (Res -1) and a message the balance does not cover (Res 0, FaltaCreditos 1).
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading

''' <summary>
''' Answers the gateway's send and balance requests from a local HttpListener, keeping the balance
''' in memory. Iniciar must run before requests are served: it starts the listener, then a
''' background thread loops on GetContext until Detener stops it. Responder picks the JSON by path,
''' and an unknown path gets a 404. A send needs a matching user and password and keeps only
''' recipients of at least 9 digits. It charges ceil(length/160) credits, at least 1, per recipient
''' under the lock that Creditos also takes, so a 200-character text to 3 numbers costs 6.
''' </summary>
Public Class Pasarela

    Public ReadOnly Property Puerto As Integer
    Public ReadOnly Property Usuario As String
    Public ReadOnly Property Clave As String
    Public ReadOnly Property FicheroRegistro As String
    Public ReadOnly Property Creditos As Integer
        Get
            SyncLock bloqueo
                Return saldo
            End SyncLock
        End Get
    End Property

    Private saldo As Integer
    Private ultimoId As Integer = 0
    Private ReadOnly bloqueo As New Object
    Private ReadOnly escucha As New HttpListener
    Private hilo As Thread

    Public Sub New(puerto As Integer, usuario As String, clave As String, creditos As Integer, ficheroRegistro As String)
        Me.Puerto = puerto
        Me.Usuario = usuario
        Me.Clave = clave
        Me.FicheroRegistro = ficheroRegistro
        saldo = creditos
        escucha.Prefixes.Add($"http://127.0.0.1:{puerto}/")
    End Sub

    Public Sub Iniciar()
        escucha.Start()
        hilo = New Thread(AddressOf Atender) With {.IsBackground = True}
        hilo.Start()
    End Sub

    Public Sub Detener()
        escucha.Stop()
        escucha.Close()
    End Sub

    Private Sub Atender()
        While escucha.IsListening
            Dim contexto As HttpListenerContext
            Try
                contexto = escucha.GetContext()
            Catch
                Exit While
            End Try
            Try
                Dim json As String = Responder(contexto.Request.Url.AbsolutePath, contexto.Request.QueryString)
                Dim cuerpo As Byte()
                If json Is Nothing Then
                    contexto.Response.StatusCode = 404
                    cuerpo = Encoding.UTF8.GetBytes("Not Found")
                Else
                    contexto.Response.ContentType = "application/json; charset=utf-8"
                    cuerpo = Encoding.UTF8.GetBytes(json)
                End If
                contexto.Response.ContentLength64 = cuerpo.Length
                contexto.Response.OutputStream.Write(cuerpo, 0, cuerpo.Length)
                contexto.Response.OutputStream.Close()
            Catch ex As Exception
                Console.Error.WriteLine(ex.Message)
            End Try
        End While
    End Sub

    ''' <summary>
    ''' The JSON answer for a path and its query, or Nothing for an unknown path.
    ''' </summary>
    Public Function Responder(ruta As String, datos As Specialized.NameValueCollection) As String
        Select Case ruta
            Case "/sms/v5/enviar.php"
                Return Enviar(datos("Correo"), datos("Passwd"), datos("Remitente"), datos("Destinatarios"), datos("Mensaje"))
            Case "/v5/creditos.php"
                If datos("Correo") <> Usuario OrElse datos("Passwd") <> Clave Then Return Rechazo()
                Return $"{{""Cred"":{Creditos}}}"
        End Select
        Return Nothing
    End Function

    Private Function Rechazo() As String
        Return "{""Res"":-1,""Error"":""Usuario o clave incorrectos""}"
    End Function

    Private Function Enviar(correo As String, clave As String, remitente As String, destinatarios As String, mensaje As String) As String
        If correo <> Usuario OrElse clave <> Me.Clave Then Return Rechazo()
        If mensaje Is Nothing Then mensaje = ""
        Dim numeros As New List(Of String)
        Dim noEnviados As Integer = 0
        For Each numero As String In If(destinatarios, "").Split(New Char() {","c, ";"c}, StringSplitOptions.RemoveEmptyEntries)
            numero = numero.Trim
            If numero.Length >= 9 AndAlso numero.All(AddressOf Char.IsDigit) Then
                numeros.Add(numero)
            Else
                noEnviados += 1
            End If
        Next
        Dim partes As Integer = Math.Max(1, CInt(Math.Ceiling(mensaje.Length / 160)))
        SyncLock bloqueo
            Dim necesarios As Integer = partes * numeros.Count
            If numeros.Count = 0 OrElse necesarios > saldo Then
                Dim falta As Integer = If(numeros.Count > 0, 1, 0)
                Return $"{{""Res"":0,""Msgid"":0,""Cred"":{saldo},""Mensajes"":0,""Destinatarios"":{numeros.Count + noEnviados},""NoEnviados"":{numeros.Count + noEnviados},""CreditosUsados"":0,""Duplicados"":0,""ListaNegra"":0,""FaltaCreditos"":{falta},""SuperaHoraLimite"":0}}"
            End If
            saldo -= necesarios
            ultimoId += 1
            Dim linea As New StringBuilder
            For Each numero As String In numeros
                linea.Append(String.Join(vbTab, {Now.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture), ultimoId.ToString, If(remitente, ""), numero, partes.ToString, saldo.ToString, mensaje.Replace(vbCr, "").Replace(vbLf, "\n")}))
                linea.Append(Environment.NewLine)
            Next
            If Not String.IsNullOrEmpty(FicheroRegistro) Then File.AppendAllText(FicheroRegistro, linea.ToString, New UTF8Encoding(False))
            Console.Write(linea.ToString)
            Return $"{{""Res"":{numeros.Count},""Msgid"":{ultimoId},""Cred"":{saldo},""Mensajes"":{numeros.Count},""Destinatarios"":{numeros.Count + noEnviados},""NoEnviados"":{noEnviados},""CreditosUsados"":{necesarios},""Duplicados"":0,""ListaNegra"":0,""FaltaCreditos"":0,""SuperaHoraLimite"":0}}"
        End SyncLock
    End Function

End Class

''' <summary>
''' mono PasarelaSms.exe [--puerto 59980] [--usuario clinica] [--clave clave] [--creditos 100] [--registro mensajes_sms.txt]
''' </summary>
Public Module Programa
    Public Sub Main(args As String())
        Dim opciones As New Dictionary(Of String, String) From {
            {"--puerto", "59980"}, {"--usuario", "clinica"}, {"--clave", "clave"}, {"--creditos", "100"}, {"--registro", "mensajes_sms.txt"}}
        For i As Integer = 0 To args.Length - 2 Step 2
            If Not opciones.ContainsKey(args(i)) Then
                Console.Error.WriteLine("Opción desconocida: " & args(i))
                Environment.Exit(2)
            End If
            opciones(args(i)) = args(i + 1)
        Next
        Dim p As New Pasarela(CInt(opciones("--puerto")), opciones("--usuario"), opciones("--clave"), CInt(opciones("--creditos")), Path.GetFullPath(opciones("--registro")))
        p.Iniciar()
        Console.WriteLine($"Pasarela SMS en http://127.0.0.1:{p.Puerto}/ usuario {p.Usuario}, {p.Creditos} créditos, registro {p.FicheroRegistro}")
        Dim fin As New ManualResetEvent(False)
        AddHandler Console.CancelKeyPress, Sub(s, e)
                                               e.Cancel = True
                                               fin.Set()
                                           End Sub
        fin.WaitOne()
        p.Detener()
    End Sub
End Module
