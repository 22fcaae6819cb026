''' <summary>
''' Runs the first-start setup dialog: it validates the company details, can replace the active
''' database with an empty template, stores the details in pConfiguracion and can post them to the
''' registration URL. BtnSiguiente_Click performs these steps in that order, backing up any existing
''' database file before overwriting it. When registration is ticked, the form stays open to show
''' the web result, and the same button closes it on the next click. ButtonDemo_Click instead
''' installs the demo database without any validation. SelecionOK tells the caller that one of the
''' two paths completed, and soloRegistrar limits the dialog to saving data and registering.
''' </summary>
Public Class FormDatosIniciales
    ''' <summary>
    ''' Becomes True only after the company data has been stored or the demo database has been
    ''' installed; closing the form any other way leaves it False.
    ''' </summary>
    Public SelecionOK As Boolean = False
    ''' <summary>
    ''' Must be set before the form loads. Load reads it to hide the demo button and lock the
    ''' registration checkbox, and BtnSiguiente_Click reads it to skip the database reset.
    ''' </summary>
    Public soloRegistrar As Boolean = False
    ''' <summary>
    ''' Set after a web registration attempt so that the next click on the same button (then
    ''' labelled OK) only closes the form.
    ''' </summary>
    Private registro As Boolean = False
    Private appId As String = "lantevia"      'Identificador para la web.
    Private bdDemo As String = "LanteViaDemo.accdb"
    Private bdVacia As String = "LanteViaInicial.accdb"
    Private Sub BtnSiguiente_Click(sender As Object, e As EventArgs) Handles BtnSiguiente.Click
        ' Second click after registration: the message is already shown, so nothing is validated
        ' or saved again.
        If registro Then
            Me.Close()
            Exit Sub
        End If
        ' Or evaluates both sides. A blank or whitespace-only name fails the Trim test, and a name
        ' shorter than 3 characters (counted untrimmed) fails the length test.
        If TexEmpresa.Text.Trim = "" Or TexEmpresa.Text.Length < 3 Then
            MsgBox("Hay que indicar el nombre o razón social de la empresa.", MsgBoxStyle.Critical)
            TexEmpresa.Focus()
            Exit Sub
        End If
        If TexCIF.Text.Trim = "" Or TexCIF.Text.Length < 5 Then
            MsgBox("Hay que indicar el Número de Identificación Fiscal de la empresa (CIF o NIF)", MsgBoxStyle.Critical)
            TexCIF.Focus()
            Exit Sub
        End If

        If TexCorreoE.Text.Trim = "" Or TexCorreoE.Text.Length < 5 Then
            MsgBox("Hay que indicar el correo electrónico", MsgBoxStyle.Critical)
            TexCorreoE.Focus()
            Exit Sub
        End If
        ' This check only requires an "@" and a "." somewhere in the text, so "a.b@c" passes.
        If InStr(TexCorreoE.Text, "@") = 0 Or InStr(TexCorreoE.Text, ".") = 0 Then
            MsgBox("Hay que indicar el correo electrónico", MsgBoxStyle.Critical)
            TexCorreoE.Focus()
            Exit Sub
        End If

        ' DoEvents lets the wait cursor and the disabled button repaint before the blocking file
        ' copies and the web request.
        Cursor = Cursors.WaitCursor
        BtnSiguiente.Enabled = False
        Application.DoEvents()

        ' Strips spaces and common punctuation from the tax ID so it is stored and sent compactly,
        ' e.g. "B-12.345.678" becomes "B12345678".
        TexCIF.Text = TexCIF.Text.Replace(" ", "")
        TexCIF.Text = TexCIF.Text.Replace("-", "")
        TexCIF.Text = TexCIF.Text.Replace("/", "")
        TexCIF.Text = TexCIF.Text.Replace("-", "")
        TexCIF.Text = TexCIF.Text.Replace("!", "")
        TexCIF.Text = TexCIF.Text.Replace("""", "")
        TexCIF.Text = TexCIF.Text.Replace("'", "")
        TexCIF.Text = TexCIF.Text.Replace("·", "")
        TexCIF.Text = TexCIF.Text.Replace("$", "")
        TexCIF.Text = TexCIF.Text.Replace("%", "")
        TexCIF.Text = TexCIF.Text.Replace("&", "")
        TexCIF.Text = TexCIF.Text.Replace("(", "")
        TexCIF.Text = TexCIF.Text.Replace(")", "")
        TexCIF.Text = TexCIF.Text.Replace("=", "")
        TexCIF.Text = TexCIF.Text.Replace("?", "")
        TexCIF.Text = TexCIF.Text.Replace("¿", "")
        TexCIF.Text = TexCIF.Text.Replace("¡", "")
        TexCIF.Text = TexCIF.Text.Replace("*", "")
        TexCIF.Text = TexCIF.Text.Replace("+", "")
        TexCIF.Text = TexCIF.Text.Replace(";", "")
        TexCIF.Text = TexCIF.Text.Replace(".", "")
        TexCIF.Text = TexCIF.Text.Replace("_", "")

        ' In register-only mode the existing database is kept; otherwise it is replaced by the
        ' empty template.
        If Not soloRegistrar Then
            'Entonces, hay que eliminar la base de datos improvisada y generar otra adecuada.
            Try
                If My.Computer.FileSystem.FileExists(carpetaDatosLanteVia & nombreBBDD) Then
                    ' The backup name is the short date followed by the long time, with "/" and
                    ' ":" removed, so it depends on the current culture's formats and changes
                    ' every second.
                    Dim fechaHoy As String = (Now.ToShortDateString & Now.ToLongTimeString).Replace("/", "")
                    fechaHoy = fechaHoy.Replace(":", "")
                    ' CopyFile without overwrite throws if a backup with the same name exists,
                    ' which happens on a second reset within the same second; the Catch then ends
                    ' the program.
                    My.Computer.FileSystem.CopyFile(carpetaDatosLanteVia & nombreBBDD, carpetaBase & "BBDD\" & fechaHoy & ".bak") 'Genera copia de seguridad.
                End If
                'Copiar la base de datos vacía
                My.Computer.FileSystem.CopyFile(carpetaBase & "BBDD\" & bdVacia, carpetaDatosLanteVia & nombreBBDD, True)
                'copiar las selecciones ilimitadas (si corresponde) de la carpeta recetatorUSB
                Dim carpetaOpenRe As String = carpetaDatosLanteVia & "RecetatorUSB\1\"
                ' The Base folder is copied into RecetatorUSB\1 only when that folder is missing,
                ' so an existing folder and its contents are left as they are.
                If Not My.Computer.FileSystem.DirectoryExists(carpetaOpenRe) Then 'Si la carpeta no existe, vamos a ver si hay que copiarla.
                    My.Computer.FileSystem.CreateDirectory(carpetaOpenRe)
                    My.Computer.FileSystem.CopyDirectory(carpetaDatosLanteVia & "RecetatorUSB\Base", carpetaOpenRe, True)
                End If
            Catch ex As Exception
                ' Any failure in the backup, template copy or folder copy is logged, and End
                ' terminates the whole application, because no usable database is guaranteed.
                MsgBox("Error al inicializar la base de datos. El programa finalizará.", MsgBoxStyle.Critical)
                SalvarError("FormDatosIniciales->BtnSiguiente_Click" & vbNewLine & ex.Message)
                End
            End Try
        End If

        'Guardar datos de empresa en la variable, ya que puede ser usado más adelante.
        pConfiguracion.VerticalSet("EMPRESA", "DATOS EMPRESA", "TEXT") = TexEmpresa.Text
        ' Only the CIF is normalised to upper case; the other fields are stored exactly as typed.
        pConfiguracion.VerticalSet("CIF", "DATOS EMPRESA", "TEXT") = TexCIF.Text.ToUpper
        pConfiguracion.VerticalSet("DIRECCION", "DATOS EMPRESA", "TEXT") = TexDireccion.Text
        pConfiguracion.VerticalSet("LOCALIDAD", "DATOS EMPRESA", "TEXT") = TexLocalidad.Text
        pConfiguracion.VerticalSet("PROVINCIA", "DATOS EMPRESA", "TEXT") = TexProvincia.Text
        pConfiguracion.VerticalSet("CP", "DATOS EMPRESA", "TEXT") = TexCP.Text
        pConfiguracion.VerticalSet("TELEFONO", "DATOS EMPRESA", "TEXT") = TexTelefono.Text
        pConfiguracion.VerticalSet("CORREO ELECTRONICO", "DATOS EMPRESA", "TEXT") = TexCorreoE.Text

        ' SelecionOK is set before the web step, so a failed registration does not undo the local
        ' setup.
        SelecionOK = True

        ' The registration path keeps the form open to show the result; the Else path closes it
        ' immediately.
        If CheckBoxRegistrar.Checked Then 'Vamos a enviar los datos del cliente a la web.
            LabUnMomento.Visible = True
            Application.DoEvents()
            Dim mensajeWeb As String = ""
            Dim postData As String = ""
            Dim resultado As String = "" 'Mensaje aportado por la web donde si se introdujo o no.
            Dim respuesta As String = "" 'Código de respuesta del servidor.
            Try
                Dim request As System.Net.WebRequest
                ' Sends a form-urlencoded POST with every field escaped by Uri.EscapeDataString.
                ' The contact person is sent here but is not written to pConfiguracion.
                request = System.Net.WebRequest.Create(miEmpresaUrlRegistroPrimeraVez)
                request.Method = "POST"
                request.ContentType = "application/x-www-form-urlencoded"
                Dim requestStream As IO.Stream = request.GetRequestStream
                Dim encoding As New System.Text.UTF8Encoding
                postData = "aplicacion=" & Uri.EscapeDataString(appId) & "&nombre=" & Uri.EscapeDataString(TexEmpresa.Text) &
                                    "&telefono=" & Uri.EscapeDataString(TexTelefono.Text) & "&nif=" & Uri.EscapeDataString(TexCIF.Text) &
                                    "&correoe=" & Uri.EscapeDataString(TexCorreoE.Text) & "&direccion=" & Uri.EscapeDataString(TexDireccion.Text) &
                                    "&cp=" & Uri.EscapeDataString(TexCP.Text) & "&localidad=" & Uri.EscapeDataString(TexLocalidad.Text) &
                                    "&provincia=" & Uri.EscapeDataString(TexProvincia.Text) & "&personacontacto=" & Uri.EscapeDataString(TexContacto.Text)
                Dim byteData() As Byte = encoding.GetBytes(postData)
                requestStream.Write(byteData, 0, byteData.Length)
                requestStream.Close()
                ' HttpWebRequest usually raises a WebException for error statuses, so those
                ' failures reach the Catch below rather than the non-200 branch.
                Dim response As System.Net.HttpWebResponse = request.GetResponse
                respuesta = response.StatusCode
                resultado = response.StatusDescription 'Esto no suele funciona, así que sólo para el código OK.
                Dim reader As IO.StreamReader = New IO.StreamReader(request.GetResponse.GetResponseStream)
                mensajeWeb = reader.ReadToEnd
                response.Close()
                If respuesta = "200" Then 'El proceso fue correcto.
                    Dim inicio As Integer = 0
                    Dim CodigoAsignado As String = ""
                    ' The client code is read as the 4 characters after the marker. For a body
                    ' "...CODIGO_CLIENTE:0042", InStr returns the marker's 1-based position p, and
                    ' Mid(p + 15, 4) yields "0042".
                    inicio = InStr(mensajeWeb, "CODIGO_CLIENTE:") 'La cadena CODIGO_CLIENTE: (15 caracteres) va delante del código asignado.
                    If inicio > 0 Then
                        CodigoAsignado = Mid(mensajeWeb, inicio + 15, 4) 'El código son 4 cifras.
                        ' "0000" means the server did not assign a code. Non-numeric text makes
                        ' CInt throw, which the Catch reports as a failed registration.
                        If CInt(CodigoAsignado) = 0 Then 'El formato no es de 4 cifras. Se pone 0 si no se introdujo porque ya se había introducido.
                            mensajeWeb = "El registro en la web del desarrollador fracasó."
                        Else
                            ' The code is stored as the 4-character string with its leading zeros
                            ' kept, e.g. "0042", not 42.
                            pConfiguracion.VerticalSet("CODIGO CLIENTE APLIGESCAN", "APLICACION", "TEXT") = CodigoAsignado
                            mensajeWeb = "Registro en la web del desarrollador satisfactorio. Su código de cliente es " & CodigoAsignado
                        End If
                    Else
                        mensajeWeb = "El registro en la web del desarrollador fracasó."
                    End If
                Else
                    mensajeWeb = "El registro en la web del desarrollador fracasó."
                    SalvarError("FormDatosIniciales->BtnSiguiente->Registro web" & vbNewLine & "Codigo error: " & respuesta)
                End If
            Catch ex As Exception
                mensajeWeb = "El registro en la web del desarrollador fracasó."
                SalvarError("FormDatosIniciales->BtnSiguiente->Registro web" & vbNewLine & ex.Message)
            End Try

            ' Restores the UI whatever the outcome. The button is re-enabled as "OK", and registro
            ' routes the next click to Me.Close.
            LabUnMomento.Visible = False
            BtnSiguiente.Enabled = True
            LabelRegistro.Text = mensajeWeb
            LabelRegistro.Visible = True
            BtnSiguiente.Text = "OK"
            registro = True
            Cursor = Cursors.Default
        Else
            Cursor = Cursors.Default
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Moves the data-protection panel to a fixed spot and fills its text with the application
    ''' name, the responsible party and the web address.
    ''' </summary>
    Private Sub FormDatosIniciales_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        PanelLOPD.Location = New Point(13, 7)
        LabelLOPD.Text = "Esta es la primera vez que ejecuta la aplicación '" & nombreApp &
            "'. Por este motivo necesitamos unos datos necesarios para la configuración." & Environment.NewLine &
            "Atendiendo a la actual Ley de Protección de Datos, estos datos pasarán a un fichero informatizado cuyo responsable es " &
            miEmpresaLOPD & ". Estos datos se tratarán confidencialmente y nunca serán cedidos a un tercero salvo razón legal. " &
            "La finalidad es la gestión de la relación comercial y soporte técnico. Los datos se conservarán hasta que el interesado " &
            "revoque su consentimiento. Tiene derecho al acceso, rectificación o cancelación dirigiéndose al responsable." & Environment.NewLine &
            "Podrá recabar más información complementaria sobre nuestra política de datos en el sitio web " & miEmpresaWeb
        ' In register-only mode the demo database cannot be chosen, and registration cannot be
        ' switched off.
        If soloRegistrar Then
            ButtonDemo.Visible = False
            CheckBoxRegistrar.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Runs the same backup, copy and folder steps as BtnSiguiente_Click, but with the demo
    ''' database. No company data is validated or saved to pConfiguracion.
    ''' </summary>
    Private Sub ButtonDemo_Click(sender As Object, e As EventArgs) Handles ButtonDemo.Click
        'Vamos a cargar la base de datos funcional de ejemplo.
        Try
            If My.Computer.FileSystem.FileExists(carpetaDatosLanteVia & nombreBBDD) Then
                Dim fechaHoy As String = (Now.ToShortDateString & Now.ToLongTimeString).Replace("/", "")
                fechaHoy = fechaHoy.Replace(":", "")
                My.Computer.FileSystem.CopyFile(carpetaDatosLanteVia & nombreBBDD, carpetaBase & "BBDD\" & fechaHoy & ".bak") 'Genera copia de seguridad.
            End If
            My.Computer.FileSystem.CopyFile(carpetaBase & "BBDD\" & bdDemo, carpetaDatosLanteVia & nombreBBDD, True)
            Dim carpetaOpenRe As String = carpetaDatosLanteVia & "RecetatorUSB\1\"
            If Not My.Computer.FileSystem.DirectoryExists(carpetaOpenRe) Then 'Si la carpeta no existe, vamos a ver si hay que copiarla.
                My.Computer.FileSystem.CreateDirectory(carpetaOpenRe)
                My.Computer.FileSystem.CopyDirectory(carpetaDatosLanteVia & "RecetatorUSB\Base", carpetaOpenRe, True)
            End If
        Catch ex As Exception
            MsgBox("Error al copiar la base de datos demo como base de datos activa. La aplicación finalizará.", MsgBoxStyle.Critical)
            SalvarError("FormDatosIniciales :: ButtonDemo_Click" & vbNewLine & ex.Message)
            End
        End Try

        ' Reached only if the copy succeeded, since the Catch ends the application.
        SelecionOK = True
        Me.Close()

    End Sub

    Private Sub LabelSobreLOPD_Click(sender As Object, e As EventArgs) Handles LabelSobreLOPD.Click
        ' Toggles the data-protection panel. BringToFront makes it cover the input fields while it
        ' is shown.
        If PanelLOPD.Visible Then
            PanelLOPD.Visible = False
        Else
            PanelLOPD.Visible = True
            PanelLOPD.BringToFront()
        End If
    End Sub
End Class
