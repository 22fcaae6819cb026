' Lets the user activate the program with a code tied to the medical registration number read from
' the recipes XML. The code can be typed in or fetched from the developer's web service, which
' fills the text box for the user to confirm. A code accepted by DeCodificaNumeroColegiado is
' saved to the settings, and the process then closes the shared connection and ends so the next
' run picks it up. Shift-clicking the form opens the configuration form.
Imports System.Text
Imports System.IO
Imports System.Net

Public Class FrmRegistro
    ''' <summary>
    ''' Public result flag for the caller: True after a successful activation, False after a
    ''' rejected code.
    ''' </summary>
    Public SeleccionOK As Boolean = False
    ''' <summary>
    ''' Sent as the codigoaplicacion parameter so the web service knows which application the code
    ''' is for.
    ''' </summary>
    Private IdUnicoApp As String = "REC"

    Private Sub BtnCancelar_Click(sender As Object, e As EventArgs) Handles BtnCancelar.Click
        Me.Close()
    End Sub

    Private Sub FrmRegistro_Click(sender As Object, e As EventArgs) Handles Me.Click
        ' Only a click with Shift held opens configuration; a plain click does nothing.
        If My.Computer.Keyboard.ShiftKeyDown Then
            FrmConfiguracion.Show()
        End If
    End Sub

    Private Sub FrmRegistro_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ' Draws a thick black frame along the four edges of the client area on every repaint.
        Dim p As New Pen(Brushes.Black, 6)

        e.Graphics.DrawLine(p, 0, 0, ClientRectangle.Width, 0)
        e.Graphics.DrawLine(p, 0, 0, 0, ClientRectangle.Height)
        e.Graphics.DrawLine(p, ClientRectangle.Width - 1, 0, ClientRectangle.Width - 1, ClientRectangle.Height - 1)
        e.Graphics.DrawLine(p, 0, ClientRectangle.Height - 1, ClientRectangle.Width - 1, ClientRectangle.Height - 1)
    End Sub

    Private Sub BtnActivarManual_Click(sender As Object, e As EventArgs) Handles BtnActivarManual.Click
        '** Comprobación collegiado nacional xml *****
        If Not ficheroRecetasXMLvalido Then
            MsgBox("Fichero de recetas XML no válido.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        '** HABILITAR PARA PROGRAMARME COLEGIADOS A LO BESTIA **
        If TexCodigo.Text = "<MAINTENANCE_CODE>" Then
            TexCodigo.Tag = TexCodigo.Text
            TexCodigo.Text = ""
            SaveSettingMV("confi_vertical", "NUMERO COLEGIADO NACIONAL", "")
            SaveSettingMV("confi_vertical", "NUMERO DE COLEGIADO", "")
            MsgBox("Pulsa Aceptar para cerrar el programa", MsgBoxStyle.OkOnly)
            pConexion.Close()
            End
        End If

        ' The typed code must decode to the registration number read from the XML; only then is it
        ' stored as the national registration number.
        If DeCodificaNumeroColegiado(Me.TexCodigo.Text, NumColegiado_XML) Then
            'CORRECTO matamos el programa para que vuelva a ejecutarse
            SaveSettingMV("confi_vertical", "NUMERO COLEGIADO NACIONAL", Me.TexCodigo.Text)
            MsgBox("Se ha activado el programa satisfactoriamente. Muchas gracias.", MsgBoxStyle.Information)
            SeleccionOK = True
            MsgBox("A continuación el programa se cerrará. Ejecútelo de nuevo para aplicar el cambio.", MsgBoxStyle.Information)
            pConexion.Close()
            End
        Else
            MsgBox("Código de activación no válido.", MsgBoxStyle.Critical)
            SeleccionOK = False
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        System.Diagnostics.Process.Start("http://www.proveedor.example/proyectos/recetatorusb/")
    End Sub

    Private Sub TexCodigo_KeyUp(sender As Object, e As KeyEventArgs) Handles TexCodigo.KeyUp
        ' Key code 13 is Enter, so pressing Enter in the box behaves like clicking the activate
        ' button.
        If e.KeyCode = 13 Then
            BtnActivarManual.PerformClick()
        End If
    End Sub

    Private Sub ButtonObtenerCodigo_Click(sender As Object, e As EventArgs) Handles ButtonObtenerCodigo.Click
        Me.Cursor = Cursors.WaitCursor

        ' Without a registration number there is nothing to send, so the request is skipped and
        ' the cursor restored.
        If String.IsNullOrEmpty(NumColegiado_XML) Then
            Me.Cursor = Cursors.Default
            MsgBox("El número de colegiado médico no está asignado.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If MessageBox.Show("Compruebe si su número de colegiado médico es correcto." & vbCr & vbLf & _
                           "A continuación el programa se conectará con la web del desarrollador para obtener el código de activación atendiendo a su número de colegiado." & vbCr & vbLf & _
                           "¿Desea continuar?", "Obtener código de activación", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If


        Try
            Dim datos As String = ""
            Dim soli As WebRequest = WebRequest.Create(miEmpresaUrlActivacion)
            soli.Method = "POST"
            soli.ContentType = "application/x-www-form-urlencoded"

            'escribir parámetros en post
            Dim sw As Stream = soli.GetRequestStream
            Dim encode As New UTF8Encoding

            ' Form-encoded body with the registration number as the client code and the
            ' application id.
            datos = String.Format("codigocliente={0}&codigoaplicacion={1}", NumColegiado_XML, IdUnicoApp)
            Dim bytes() As Byte = encode.GetBytes(datos)

            'escribir datos petición (parámetros)
            sw.Write(bytes, 0, bytes.Length)
            sw.Close()

            'recogemos resultados
            Dim respons As HttpWebResponse = soli.GetResponse
            Dim status As String = respons.StatusCode
            Dim statusDescrip As String = respons.StatusDescription
            Dim swr As StreamReader = New StreamReader(soli.GetResponse.GetResponseStream)

            Dim resultado As String = swr.ReadToEnd
            respons.Close()


            ' Only a 200 status is parsed; any other status shows the connection error.
            If status = "200" Then
                'todo ha ido OK, tratamos el resultado.
                Dim pPosicionLeida As Integer = 0
                Dim pPosicionLeida2 As Integer = 0
                Dim Codigo As String = ""

                ' The code sits between two markers, and both must be found. "CODIGO_ACTIVACION_1"
                ' is 19 characters long, so the text starts 19 characters after its position.
                pPosicionLeida = InStr(resultado, "CODIGO_ACTIVACION_1")
                pPosicionLeida2 = InStr(resultado, "2_CODIGO_ACTIVACION")

                If pPosicionLeida > 0 And pPosicionLeida2 > 0 Then
                    ' Example: for "CODIGO_ACTIVACION_1ABC2_CODIGO_ACTIVACION" the positions are 1
                    ' and 23, so Mid starts at 20 and takes 23-1-19 = 3 characters, giving "ABC".
                    Codigo = Mid(resultado, pPosicionLeida + 19, pPosicionLeida2 - pPosicionLeida - 19)
                End If

                If String.IsNullOrEmpty(Codigo) Then
                    MessageBox.Show("No existe el código de activación atendiendo a sus datos." & vbCr & vbLf & _
                                    "Puede ocurrir que sus datos no hayan sido actualizados aún en la web de Lanletec. Intente obtenerlo en otro momento.", _
                                    "Respuesta Lanletec", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    ' The server's invalid-client reply is turned into a readable message and
                    ' placed in the box instead of a code.
                    If Codigo = "CODIGO CLIENTE NO VALIDO" Then Codigo = "NÚMERO COLEGIADO NO VÁLIDO"
                    TexCodigo.Text = Codigo
                End If
            Else
                MsgBox("ERROR AL EJECUTAR LA CONSULTA AL SITIO WEB LANLETEC", MsgBoxStyle.Critical)
            End If
        Catch ex As Exception
            MsgBox("ERROR AL EJECUTAR LA CONSULTA AL SITIO WEB LANLETEC", MsgBoxStyle.Critical)
            ' Network or parsing failures are logged with the method name, as well as being shown
            ' to the user.
            SalvarError("FrmRegistro->ButtonObtenerCodigo_Click" & vbCr & vbLf & ex.Message)
        End Try

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub FrmRegistro_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Shows the registration number the activation code will be matched against, and starts
        ' with an empty code box.
        LabelNumColegiado.Text = String.Format("Su nº colegiado: {0}", NumColegiado_XML)
        TexCodigo.Text = ""
    End Sub

End Class
