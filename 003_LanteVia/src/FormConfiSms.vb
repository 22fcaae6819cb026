' Edits the SMS settings (message template, sender, user and key), starting from the values in the
' shared MensatekDatos object. On load, and after every edit to the message, CalcularLongitudes
' estimates the final character count and the number of credits it costs. The insert and remove
' buttons add or take out bracketed parameters such as [FECHA] at the caret, and listaParametros
' records which ones the message holds. Saving writes the four values to SetupSMS.xml in the data
' folder and only then replaces MensatekDatos.
Imports vb = Microsoft.VisualBasic
Imports System.Xml

Public Class FormConfiSms
    ''' <summary>
    ''' Holds parameter names without brackets. It is filled at load from the saved message and
    ''' changed only by the two parameter buttons, so tags typed by hand are not tracked.
    ''' </summary>
    Private listaParametros As New List(Of String)

    Private Sub FormConfiSms_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = My.Settings.ColorFormPrincipal

        ' Only direct children of the form are recolored; controls placed inside containers keep
        ' their own colors.
        For Each c As Control In Me.Controls
            If TypeOf (c) Is Label Or TypeOf (c) Is RadioButton Then
                c.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        Location = New Point(0, 0)
        TextBoxMensaje.Text = MensatekDatos.Mensaje
        TextBoxRemitente.Text = MensatekDatos.Remitente
        TextBoxUsuario.Text = MensatekDatos.Usuario
        TextBoxClave.Text = MensatekDatos.Clave

        If vb.InStr(MensatekDatos.Mensaje, "[FECHA]") > 0 Then
            listaParametros.Add("FECHA")
        End If
        If vb.InStr(MensatekDatos.Mensaje, "[HORA]") > 0 Then
            listaParametros.Add("HORA")
        End If
        If vb.InStr(MensatekDatos.Mensaje, "[EMPRESA]") > 0 Then
            listaParametros.Add("EMPRESA")
        End If

        ' Called explicitly because assigning text equal to the current text raises no
        ' TextChanged, which would leave both labels unset.
        CalcularLongitudes()
    End Sub

    Private Sub CalcularLongitudes()
        Dim bEmpresa As Boolean = False

        ' Only the presence of the tag matters, so a second [EMPRESA] adds no further length.
        If vb.InStr(TextBoxMensaje.Text, "[EMPRESA]") > 0 Then
            bEmpresa = True
        End If

        Dim longMensaje As Integer = TextBoxMensaje.Text.Length

        If bEmpresa Then
            ' Longitud formato final = longitud mensaje - 22 (longuitud parámetos completos [EMPRESA] + longitud texto)
            '   + 15 (valor empresa). Este valor depende de configuración.
            longMensaje = longMensaje - 22 + 15 + pConfiguracion.Vertical("EMPRESA", False).Length
        Else
            ' Worked example: a 100-character message without [EMPRESA] is shown as 102
            ' characters.
            longMensaje = longMensaje - 13 + 15
        End If

        LabelNumCaracteres.Text = String.Format("Nº caracteres: {0}", longMensaje.ToString)
        ' Credits round up: 160 characters cost 1 credit and 161 characters cost 2.
        Dim numSms As Integer = CInt(Math.Ceiling(longMensaje / 160))
        LabelNumCreditos.Text = String.Format("Nº créditos: {0} (160 caracteres = 1 crédito)", numSms.ToString)
    End Sub

    Private Sub TextBoxMensaje_TextChanged(sender As Object, e As EventArgs) Handles TextBoxMensaje.TextChanged
        CalcularLongitudes()
    End Sub

    Private Sub SalvarConfi()
        Try
            Dim sett As New XmlWriterSettings
            sett.Indent = True
            sett.IndentChars = ""

            Using w As XmlWriter = XmlWriter.Create(carpetaDatosLanteVia & "SetupSMS.xml", sett)
                w.WriteStartElement("configuracion")
                w.WriteElementString("mensaje", TextBoxMensaje.Text)
                w.WriteElementString("remitente", TextBoxRemitente.Text)
                w.WriteElementString("usuario", TextBoxUsuario.Text)
                w.WriteElementString("clave", TextBoxClave.Text)
                w.Flush()
            End Using

            ' Reached only after the file has been written, so a failed write leaves MensatekDatos
            ' as it was. A new instance is assigned instead of changing the old one.
            MensatekDatos = New ClassMensatek
            With MensatekDatos
                .Mensaje = TextBoxMensaje.Text
                .Remitente = TextBoxRemitente.Text
                .Usuario = TextBoxUsuario.Text
                .Clave = TextBoxClave.Text
            End With

        Catch ex As Exception
            Dim m As String = ex.Message
            SalvarError("FormConfiSms->SalvarConfi" & vbCrLf & m)
            MsgBox("SE HA PRODUCIDO UN ERROR AL GRABAR EL ARCHIVO DE CONFIGURACIÓN DE SMS")
        End Try
    End Sub

    Private Sub ButtonGrabar_Click(sender As Object, e As EventArgs) Handles ButtonGrabar.Click
        SalvarConfi()
    End Sub

    Private Sub ButtonInsertarParametro_Click(sender As Object, e As EventArgs) Handles ButtonInsertarParametro.Click
        Dim parametro As String = CStr(ComboBoxParametros.SelectedItem)
        If parametro Is Nothing Then
            Return
        End If
        ' Keeps each parameter to a single copy inserted through this button.
        If listaParametros.Contains(parametro) Then
            Return
        End If
        Dim pComp As String = String.Format("[{0}]", parametro)
        ' Inserts at the caret position. Replacing Text raises TextChanged, which refreshes the
        ' counts.
        TextBoxMensaje.Text = TextBoxMensaje.Text.Insert(TextBoxMensaje.SelectionStart, pComp)
        listaParametros.Add(parametro)
    End Sub

    Private Sub ButtonQuitarParametro_Click(sender As Object, e As EventArgs) Handles ButtonQuitarParametro.Click
        Dim parametro As String = CStr(ComboBoxParametros.SelectedItem)
        If parametro Is Nothing Then
            Return
        End If

        If Not listaParametros.Contains(parametro) Then
            Return
        End If
        Dim pComp As String = String.Format("[{0}]", parametro)
        ' InStr is 1-based and returns the first match, so pos - 1 gives the 0-based index that
        ' Remove needs. If the tag was already edited out of the text, nothing changes and the
        ' list keeps its entry.
        Dim pos As Integer = vb.InStr(TextBoxMensaje.Text, pComp)
        If pos > 0 Then
            TextBoxMensaje.Text = TextBoxMensaje.Text.Remove(pos - 1, pComp.Length)
            listaParametros.Remove(parametro)
        End If
    End Sub
End Class
