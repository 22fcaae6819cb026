' Runs a small UDP chat window in which this workstation broadcasts text to all listed
' workstations or to a chosen subset, and a background thread listens for messages addressed to
' it. Load binds two UdpClient sockets, builds one CheckBox per configured workstation and fills
' the sender combo from the USUARIOS table. Shown then starts the receive thread. Enviar packs the
' outgoing text as "destinations|sender workstation|user|text". HiloRecibiendoDatos unpacks that
' format and hands matching messages to ActualizarConsola, which marshals onto the UI thread.
' Closing the form only minimizes it unless OrdenCierreMDI is set, in which case Cerrar stops the
' thread and releases both sockets.
Imports System.ComponentModel
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Public Class FormMensajeriaUDP
    ''' <summary>
    ''' When False, FormClosing cancels the close and minimizes instead; ButtonCerrarMensajeria sets
    ''' it to True before calling Close.
    ''' </summary>
    Public OrdenCierreMDI As Boolean = False
    ' Puerto del servidor
    ReadOnly puerto As Integer = 59900
    ''' <summary>
    ''' Bound to puerto in Load and read only by the receive thread.
    ''' </summary>
    Private receptor As UdpClient
    ''' <summary>
    ''' Bound to puerto - 1 (59899) so it does not take the same local port as receptor; it is
    ''' reconnected to the destination on every send.
    ''' </summary>
    Private emisor As UdpClient
    Private HiloRecibir As Thread
    ''' <summary>
    ''' Loop condition of HiloRecibiendoDatos; Cerrar sets it to True.
    ''' </summary>
    Private Saliendo As Boolean = False
    ' Fichero de sonido que se reproduce al recibir un mensaje
    ReadOnly ficheroSonido As String = "ringout.wav"

    ''' <summary>
    ''' Holds whichever CheckBox Load created last; the handlers receive each box through sender.
    ''' </summary>
    Friend WithEvents R As CheckBox

    ''' <summary>
    ''' Filled once in Load and read by the receive thread for colours, by ObtenerIpPuesto and by
    ''' the font and colour test.
    ''' </summary>
    Private mensajeriaPuestos As Dictionary(Of String, ClaseMensajeriaUDP.PuestoMensajeria)
    Private pGrupo, pPuesto As String

    ' Permitir que reciba mensajes aunque esté maximizada
    Private mensajeriaEmergente As Boolean = True
    ''' <summary>
    ''' Set to True while BtnTodos and BtnNiguno change every box, so the per-box handler skips its
    ''' caption bookkeeping and LabCaption is set in one step.
    ''' </summary>
    Private evitar As Boolean = False
    Private respVertical As String
    Private reproducirSonido As Boolean = True

    ''' <summary>
    ''' Sockets must exist before Shown starts the receive thread, which reads receptor without
    ''' checking it.
    ''' </summary>
    Private Sub FrmMensajeriaUDP_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Crear las instancias de UdpClient
        receptor = New UdpClient(puerto)
        ' Both constructors throw a SocketException if the port is already bound, for example by a
        ' second copy of this form on the same machine.
        emisor = New UdpClient(puerto - 1)

        ' Si no existe el fichero de sonido deshabilitamos la reproducción de sonido
        If Not File.Exists(Path.Combine(carpetaLocal, ficheroSonido)) Then
            MessageBox.Show("No existe el fichero de sonido que usa el módulo de mensajería", "Mensajería", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Without the file, ActualizarConsola skips playback instead of trying to play a
            ' missing path.
            reproducirSonido = False
        End If

        ' Limitar el tiempo de espera para que no se congele la aplicación
        receptor.Client.ReceiveTimeout = 100

        ' Si es la primera vez almacena el Grupo, si no recupera de configuración el Grupo y lo asigna a la etiqueta del formulario
        pGrupo = pConfiguracion.Vertical("GRUPO UDP", False)
        ' On first use the default group name is stored back into configuration, so later loads
        ' read it from there.
        If pGrupo = "" Then
            pGrupo = "MENSAJERIA"
            pConfiguracion("GRUPO UDP", "CONSULTA", "TEXT") = pGrupo
        End If
        ' Recupera el puesto de trabajo de la variable de sesión, se guardó al inicio
        pPuesto = puestoNombre
        '
        LabGrupo.Text = pGrupo
        LabPuesto.Text = pPuesto
        LabPuerto.Text = puerto.ToString()
        ' Obtiene los puestos en red
        Dim mens = New ClaseMensajeriaUDP()
        ' Keys become each CheckBox Tag, and NombrePC becomes its visible text. Receivers compare
        ' that text with their own puestoNombre, so the two must match.
        mensajeriaPuestos = mens.RetornarMensajeriaPuestos()
        ' Crear los CheckBox para elegir puesto
        Dim preferidos As String = puestoPreferidosUDP
        If mensajeriaPuestos IsNot Nothing Then
            If mensajeriaPuestos.Count > 0 Then
                ' top stacks the boxes vertically. Each new box starts at the running sum of the
                ' heights of the earlier ones.
                Dim top = 0
                Dim indice = 0
                Dim ancho = PanDestinatarios.Width
                For Each puesto In mensajeriaPuestos
                    If Not String.IsNullOrEmpty(puesto.Key) Then
                        indice += 1
                        R = New CheckBox()
                        ' The handler is attached before Checked is set below, so a preferred
                        ' workstation checked here already appears in LabCaption.
                        AddHandler R.CheckedChanged, AddressOf Evento_CheckedChanged_ChexBoxDestinatarios
                        PanDestinatarios.Controls.Add(R)
                        R.Name = "CB" & Trim(CStr(indice))
                        R.Location = New Point(0, top)
                        R.Tag = puesto.Key
                        indice += 1
                        R.TabStop = True
                        R.Text = puesto.Value.NombrePC
                        R.Width = ancho
                        top += R.Height
                        R.BringToFront()
                        ' Substring match: any workstation whose NombrePC appears anywhere inside
                        ' puestoPreferidosUDP starts checked.
                        If InStr(preferidos, puesto.Value.NombrePC) > 0 Then R.Checked = True
                    End If
                Next
            Else
                ' Both branches show the same alert, whether the dictionary came back as Nothing
                ' or as empty.
                MsgBox("No se han especificado los ordenadores para la mensajeria.", MsgBoxStyle.Critical)
            End If
        Else
            MsgBox("No se han especificado los ordenadores para la mensajeria.", MsgBoxStyle.Critical)
        End If
        ' Usuarios
        Dim usuarios As New Dictionary(Of Integer, String)
        For Each reg As DataRow In DScomun.Tables("USUARIOS").Rows
            ' Only users flagged both to run the program and active are offered as senders.
            If CBool(reg("EjecutarPrograma")) And CBool(reg("Activo")) Then
                usuarios.Add(CInt(reg("Id")), CStr(reg("NombreCorto")))
            End If
        Next
        ComboBoxUsuarios.DisplayMember = "Value"
        ComboBoxUsuarios.ValueMember = "Key"
        ' A BindingSource over the dictionary makes each item a KeyValuePair, which Enviar casts
        ' back to read the short name. Id is the value and NombreCorto the display text.
        ComboBoxUsuarios.DataSource = New BindingSource(usuarios, Nothing)

        ' Seleccionar usuario de la session
        ComboBoxUsuarios.SelectedValue = UsuarioApp.Id

        ' Miramos en la config vertical si tiene mensajería emergente
        respVertical = pConfiguracion.Vertical("MENSAJERIA EMERGENTE EN: " & puestoNombre, False)
        ' An empty setting keeps pop-up mode. Only a value that converts to False switches to icon
        ' blinking instead.
        If Not String.IsNullOrEmpty(respVertical) Then
            If Not CBool(respVertical) Then mensajeriaEmergente = False
        End If
    End Sub

    ''' <summary>
    ''' Turns a user close into a minimize, so the listener keeps running while the rest of the
    ''' application is open.
    ''' </summary>
    Private Sub FrmMensajeriaUDP_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If OrdenCierreMDI Then
            Cerrar()
            ' Reseteamos la variable de sesión usada para evitar llamadas múltiples
            mensajeriaAbierta = False
        Else
            Me.WindowState = FormWindowState.Minimized
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Skipped when the thread has already ended. Setting Saliendo first lets the loop stop by
    ''' itself, and the timer is disabled so the icon stops blinking.
    ''' </summary>
    Private Sub Cerrar()
        If HiloRecibir.IsAlive Then
            Saliendo = True
            Timer500ms.Enabled = False
            HiloRecibir.Abort()
            receptor.Close()
            emisor.Close()
        End If
    End Sub

    ''' <summary>
    ''' Keeps LabCaption as a ";"-joined list of the checked workstation names, and colours checked
    ''' boxes yellow.
    ''' </summary>
    Private Sub Evento_CheckedChanged_ChexBoxDestinatarios(ByVal sender As Object, ByVal e As System.EventArgs)
        If evitar Then Exit Sub
        Dim miCheckBox As CheckBox = sender
        If miCheckBox.Checked = True Then
            ' Seleccionado
            miCheckBox.BackColor = Color.Yellow
            If LabCaption.Text = "TODOS" Then LabCaption.Text = ""
            If InStr(LabCaption.Text, miCheckBox.Text) = 0 Then
                If LabCaption.Text = "" Then
                    LabCaption.Text = miCheckBox.Text
                Else
                    LabCaption.Text = LabCaption.Text & ";" & miCheckBox.Text
                End If
            End If
            TxtMensaje.Focus()
        Else
            ' Quitamos de la selección
            miCheckBox.BackColor = PanDestinatarios.BackColor
            ' Rebuilds the caption without the unchecked name. For example, "A;B;C" with B
            ' unchecked becomes "A;C".
            Dim Vec() As String = Split(LabCaption.Text, ";")
            LabCaption.Text = ""
            For i = 0 To Vec.Length - 1
                If miCheckBox.Text <> Vec(i) Then
                    If LabCaption.Text <> "" Then
                        LabCaption.Text = LabCaption.Text & ";"
                    End If
                    LabCaption.Text = LabCaption.Text & Vec(i)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Sends only when both the text and LabCaption are non-empty. Otherwise it writes a local
    ''' notice to the console and sends nothing.
    ''' </summary>
    Private Sub Enviar(msg As String)
        Dim miDestino As String = ""
        Dim miMsg As String = ""
        If msg.Length > 0 And LabCaption.Text.Length > 0 Then
            Dim item = ComboBoxUsuarios.SelectedItem
            ' If no user is selected the KeyValuePair is left at its default, so the sender name
            ' is Nothing.
            Dim miUsuario = If(item Is Nothing, Nothing, DirectCast(item, KeyValuePair(Of Integer, String)))
            Dim miNombreUsuario = miUsuario.Value
            If LabCaption.Text = "TODOS" Then
                miDestino = String.Format("TODOS|{0}|{1}|{2}", puestoNombre, miNombreUsuario, msg)
                EnviarMensaje(miDestino)
            Else
                Dim pcDestinatarios As String = ""
                ' Assumes PanDestinatarios holds only the CheckBoxes created in Load, because
                ' every control is cast to CheckBox.
                For Each rbDestino As CheckBox In PanDestinatarios.Controls
                    If rbDestino.Checked Then
                        If String.IsNullOrEmpty(pcDestinatarios) Then
                            pcDestinatarios = rbDestino.Text
                        Else
                            pcDestinatarios = pcDestinatarios & String.Format("#{0}", rbDestino.Text)
                        End If
                    End If
                Next
                ' For example, with PC1 and PC2 checked, sender workstation RECEPCION, user U1 and
                ' text "Hola", the datagram text is "PC1#PC2|RECEPCION|U1|Hola".
                miMsg = miMsg & String.Format("{0}|{1}|{2}|{3}", pcDestinatarios, puestoNombre, miNombreUsuario, msg)
                EnviarMensaje(miMsg)
            End If
            ' The sender's own copy is echoed locally in black. It is not read back from the
            ' network, because receivers drop messages whose sender field equals their own name.
            With RichTextBox1
                .SelectionStart = .TextLength
                .SelectionColor = Color.FromName("Black")
                .AppendText(vbCrLf & "YO >> " & msg)
                .ScrollToCaret()
            End With
            TxtMensaje.Text = ""
        Else
            With RichTextBox1
                .SelectionStart = .TextLength
                .SelectionColor = Color.FromName("Black")
                ' Builds a notice from what is missing. Empty text with no recipient gives "NINGÚN
                ' MENSAJE QUE ENVIAR Y NINGÚN DESTINATARIO DEL MENSAJE". Text with no recipient
                ' gives only "NINGÚN DESTINATARIO DEL MENSAJE".
                If msg.Length = 0 Then
                    msg = "NINGÚN MENSAJE QUE ENVIAR"
                Else
                    msg = ""
                End If
                If LabCaption.Text.Length = 0 Then
                    If String.IsNullOrEmpty(msg) Then
                        msg = "NINGÚN DESTINATARIO DEL MENSAJE"
                    Else
                        msg = msg + " Y NINGÚN DESTINATARIO DEL MENSAJE"
                    End If
                End If
                .AppendText(vbCrLf & "YO >> " & msg)
                .ScrollToCaret()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Sends the whole message as one UTF-8 datagram to the endpoint chosen by DestinoMensajes.
    ''' </summary>
    Private Sub EnviarMensaje(ByVal mensaje As String)
        Dim remoto As IPEndPoint = DestinoMensajes()
        Dim mensajeEnviado As Byte() = Encoding.UTF8.GetBytes(mensaje)

        emisor.Connect(remoto)
        emisor.Send(mensajeEnviado, mensajeEnviado.Length)
    End Sub

    ''' <summary>
    ''' Destino de los mensajes: difusión a todo el segmento (255.255.255.255) en el puerto de la
    ''' mensajería, salvo que la clave "DestinoMensajeriaUDP" de App.config dé otra dirección
    ''' ("dirección" o "dirección:puerto").
    ''' </summary>
    Private Function DestinoMensajes() As IPEndPoint
        Dim destino As String = Global.System.Configuration.ConfigurationManager.AppSettings("DestinoMensajeriaUDP")
        If String.IsNullOrEmpty(destino) Then Return New IPEndPoint(IPAddress.Broadcast, puerto)
        Dim partes() As String = destino.Split(":"c)
        If partes.Length > 1 Then Return New IPEndPoint(IPAddress.Parse(partes(0)), CInt(partes(1)))
        Return New IPEndPoint(IPAddress.Parse(partes(0)), puerto)
    End Function

    ''' <summary>
    ''' Polls rather than blocks. Each pass reads at most one waiting datagram and then sleeps 5000
    ''' ms, so a queued message can wait up to about five seconds before it is shown.
    ''' </summary>
    Private Sub HiloRecibiendoDatos()
        CheckForIllegalCrossThreadCalls = False
        While Not Saliendo
            Try
                ' Mensajes recibidos post envío
                Dim remoto As New IPEndPoint(IPAddress.Any, puerto)
                ' La llamada a Receive() bloquea el bucle hasta que llega un mensaje, por eso comprobamos antes si está disponible
                If receptor.Available > 0 Then
                    Dim bytes As Byte() = receptor.Receive(remoto)
                    Dim miTexto As String = ""
                    Dim origen As String = remoto.Address.ToString
                    Dim vec() As String = Nothing
                    Dim mensaje As String = Encoding.UTF8.GetString(bytes)
                    ' Fields are read by position: destination list, sender workstation, user,
                    ' text.
                    vec = Split(mensaje, "|")

                    If mensaje.Length > 0 Then
                        ' Lo recibo a traves de "|" separador entre campos
                        Dim msgDestino As String = vec(0)
                        Dim msgNombre As String = vec(1)
                        Dim msgUsuario As String = vec(2)
                        Dim msgTexto As String = vec(3)

                        Dim PuestoRemoto = New ClaseMensajeriaUDP.PuestoMensajeria()

                        ' Messages from this same workstation are ignored in both branches, which
                        ' drops the copy of its own broadcast that it also receives.
                        If msgDestino = "TODOS" Then
                            If msgNombre <> puestoNombre Then
                                ' The leading line break is added only when the console is not at
                                ' the form's left edge.
                                If RichTextBox1.Left = 0 Then
                                    miTexto = String.Format("{0} - {1} - {2} >> {3}", Now.ToShortTimeString, msgNombre, msgUsuario, msgTexto)
                                Else
                                    miTexto = vbCrLf & String.Format("{0} - {1} - {2} >> {3}", Now.ToShortTimeString, msgNombre, msgUsuario, msgTexto)
                                End If
                                Dim miColor = "Black"
                                ' The sender's colour comes from the workstation table. Black is
                                ' used when no entry matches msgNombre.
                                If mensajeriaPuestos.TryGetValue(msgNombre, PuestoRemoto) Then miColor = PuestoRemoto.Color
                                ActualizarConsola(miColor, miTexto)
                            End If
                        ElseIf msgNombre <> puestoNombre Then
                            ' El mensaje era para varios y no lo envió este puesto
                            Dim puestosDestino() As String = Split(msgDestino, "#")
                            If puestosDestino.Length > 0 Then
                                For Each destino As String In puestosDestino
                                    If destino = puestoNombre Then
                                        If RichTextBox1.Left = 0 Then
                                            miTexto = String.Format("{0} - {1} - {2} >> {3}", Now.ToShortTimeString, msgNombre, msgUsuario, msgTexto)
                                        Else
                                            miTexto = vbCrLf & String.Format("{0} - {1} - {2} >> {3}", Now.ToShortTimeString, msgNombre, msgUsuario, msgTexto)
                                        End If
                                        Dim miColor = "Black"
                                        If mensajeriaPuestos.TryGetValue(msgNombre, PuestoRemoto) Then miColor = PuestoRemoto.Color
                                        ActualizarConsola(miColor, miTexto)
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                    End If
                End If
            Catch ex As SocketException
                ' Errors are reported in a message box and the loop carries on with the next pass.
                MsgBox("Error número " & CStr(ex.ErrorCode) & " de socket: " & ex.Message)
            Catch ex As ThreadAbortException
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            ' Runs after every pass, including passes that found nothing or failed.
            Thread.Sleep(5000)
        End While
    End Sub

    ''' <summary>
    ''' Called from the receive thread. When off the UI thread it re-invokes itself through the
    ''' delegate, and the UI work runs synchronously on the UI thread.
    ''' </summary>
    Private Sub ActualizarConsola(ByVal miColor As String, ByVal miTexto As String)
        If RichTextBox1.InvokeRequired Then
            Dim d As New actualizarConsolaDel(AddressOf ActualizarConsola)
            Me.Invoke(d, New Object() {miColor, miTexto})
        Else
            With RichTextBox1
                .SelectionStart = .TextLength
                .SelectionColor = Color.FromName(miColor)
                .AppendText(miTexto)
                .ScrollToCaret()
            End With
            ' In pop-up mode the window is restored and raised. Otherwise the timer blinks the
            ' taskbar icon until a Resize to a non-minimized state stops it.
            If mensajeriaEmergente Then
                Me.WindowState = FormWindowState.Normal
                Me.BringToFront()
            Else
                Timer500ms.Enabled = True
                Timer500ms.Start()
            End If

            If reproducirSonido Then
                My.Computer.Audio.Play(Path.Combine(carpetaLocal, ficheroSonido), AudioPlayMode.Background)
            End If
        End If
    End Sub

    Private Sub TxtMensaje_GotFocus(sender As Object, e As EventArgs) Handles TxtMensaje.GotFocus
        TxtMensaje.BackColor = Color.Yellow
    End Sub

    ''' <summary>
    ''' Enter sends the typed text through the same path as ButtonEnviar. Escape minimizes through
    ''' the minimize button.
    ''' </summary>
    Private Sub TxtMensaje_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMensaje.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Enviar(TxtMensaje.Text)
            Case Keys.Escape
                BtnMinimizar.PerformClick()
        End Select
    End Sub

    Private Sub FrmMensajeriaUDP_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If Me.WindowState = FormWindowState.Minimized Then
            ' The minimized title shows the shortcut text in place of the form name.
            Me.Text = "Ctrl+M"
        Else
            Me.Text = "Mensajería"
            ' Restoring the window ends the blinking started by ActualizarConsola.
            Timer500ms.Stop()
        End If
    End Sub

    ''' <summary>
    ''' The receive thread starts only once the form is visible, after Load has bound the sockets.
    ''' IsBackground keeps it from holding the process open.
    ''' </summary>
    Private Sub FrmMensajeriaUDP_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        CheckForIllegalCrossThreadCalls = False
        HiloRecibir = New Thread(New ThreadStart(AddressOf HiloRecibiendoDatos)) With {
            .IsBackground = True
        }
        HiloRecibir.Start()
        ' Damos el foco para mandar mensajes directamente
        TxtMensaje.Focus()
        ' Reset to False in FormClosing when the form really closes.
        mensajeriaAbierta = True
    End Sub

    Private Sub BtnTodos_Click(sender As Object, e As EventArgs) Handles BtnTodos.Click
        evitar = True
        For Each check As CheckBox In PanDestinatarios.Controls
            check.Checked = True
            check.Enabled = False
        Next
        LabCaption.Text = "TODOS"
        TxtMensaje.Focus()
        evitar = False
    End Sub

    Private Sub BtnNiguno_Click(sender As Object, e As EventArgs) Handles BtnNiguno.Click
        evitar = True
        For Each check As CheckBox In PanDestinatarios.Controls
            check.Checked = False
            ' Resets to the form colour, whereas the per-box handler uses the panel colour when a
            ' box is unchecked.
            check.BackColor = Me.BackColor
            check.Enabled = True
        Next
        LabCaption.Text = ""
        evitar = False
    End Sub

    Private Sub BtnMinimizar_Click(sender As Object, e As EventArgs) Handles BtnMinimizar.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub TxtMensaje_LostFocus(sender As Object, e As EventArgs) Handles TxtMensaje.LostFocus
        TxtMensaje.BackColor = Color.White
    End Sub

    Private Sub BtnBorrar_Click(sender As Object, e As EventArgs) Handles BtnBorrar.Click
        RichTextBox1.Text = ""
    End Sub

    ''' <summary>
    ''' Linear search that returns the dictionary key of the first workstation whose NombrePC equals
    ''' nombrePC, or "" if none matches.
    ''' </summary>
    Private Function ObtenerIpPuesto(nombrePC As String) As String
        Dim ipResult As String = ""
        Dim ipPuesto As String = ""
        Dim nombre As String = ""
        For Each puesto In mensajeriaPuestos
            ipPuesto = puesto.Key
            nombre = puesto.Value.NombrePC
            If nombrePC = nombre Then
                ipResult = ipPuesto
                Exit For
            End If
        Next
        Return ipResult
    End Function

    ''' <summary>
    ''' Flips on each timer tick, so the form icon alternates between the red and green resources.
    ''' </summary>
    Dim enables As Boolean

    Private Sub Timer500ms_Tick(sender As Object, e As EventArgs) Handles Timer500ms.Tick
        enables = Not enables
        If enables Then
            Me.Icon = My.Resources.IconRed
        Else
            Me.Icon = My.Resources.IconGreen
        End If
    End Sub

    ''' <summary>
    ''' Hidden diagnostic. It reveals the forced-close button and prints sample lines in sizes 8 to
    ''' 18, in every standard named colour, and in each configured workstation colour.
    ''' </summary>
    Private Sub PictureBox1_DoubleClick(sender As Object, e As EventArgs) Handles PictureBox1.DoubleClick
        ' Mostrar el botón para forzar el cierre
        ButtonCerrarMensajeria.Visible = True
        ' Probar tamaños de Fuente
        RichTextBox1.AppendText(vbCrLf & "Test de tamaño de fuente" & vbCrLf)
        For i As Byte = 8 To 18
            With RichTextBox1
                .SelectionStart = .TextLength
                .SelectionFont = New Font("Microsoft Sans Serif", CSng(i))
                .AppendText(i & " >> En una país multicolor nación una abeja bajo el ..." & vbCrLf)
                .ScrollToCaret()
            End With
        Next
        ' Probar Colores
        RichTextBox1.AppendText(vbCrLf & "Test de colores" & vbCrLf)
        For Each objColor As Color In TypeDescriptor.GetConverter(GetType(Color)).GetStandardValues()
            With RichTextBox1
                .SelectionStart = .TextLength
                .SelectionFont = New Font("Courier", 12)
                .SelectionColor = objColor
                .AppendText(objColor.Name & " >> En una país multicolor nación una abeja bajo el ..." & vbCrLf)
                .ScrollToCaret()
            End With
        Next
        ' Probar colores predefinidos
        For Each puesto In mensajeriaPuestos
            With RichTextBox1
                .SelectionStart = .TextLength
                .SelectionFont = New Font("Courier", 12)
                .SelectionColor = Color.FromName(puesto.Value.Color)
                .AppendText(puesto.Value.NombrePC & " >> En una país multicolor nación una abeja bajo el ..." & vbCrLf)
                .ScrollToCaret()
            End With
        Next
    End Sub
    ''' <summary>
    ''' Ids 1 to 4 send fixed texts through Enviar, so they use the current recipients and sender.
    ''' Any other id sends nothing.
    ''' </summary>
    Private Sub EnviarPreDefinidos(id As Byte)
        Select Case id
            Case 1
                Enviar("OK")
            Case 2
                Enviar("SIGUIENTE PACIENTE")
            Case 3
                Enviar("CUANDO PUEDA VENGA PARA LA CONSULTA")
            Case 4
                Enviar("GRACIAS")
        End Select
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        EnviarPreDefinidos(1)
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        EnviarPreDefinidos(2)
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        EnviarPreDefinidos(3)
    End Sub

    Private Sub ButtonEnviar_Click(sender As Object, e As EventArgs) Handles ButtonEnviar.Click
        Enviar(TxtMensaje.Text)
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        EnviarPreDefinidos(4)
    End Sub

    ''' <summary>
    ''' Setting the flag first makes FormClosing run Cerrar instead of cancelling the close.
    ''' </summary>
    Private Sub ButtonCerrarMensajeria_Click(sender As Object, e As EventArgs) Handles ButtonCerrarMensajeria.Click
        OrdenCierreMDI = True
        Close()
    End Sub

    ' Delegado para cuando debe llamar desde distintos hilos
    Public Delegate Sub actualizarConsolaDel(ByVal miColor As String, ByVal miTexto As String)

End Class
