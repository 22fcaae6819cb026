''' <summary>
''' Activación de la aplicación con el código de licencia que corresponde al CIF de la empresa
''' (valorAcodificar). Un código válido se guarda como CLAVE SECUNDARIA; uno que no corresponde se
''' rechaza.
''' </summary>
Public Class FormRegistro
    Public valorAcodificar As String = ""
    Public AppRegistrada As Boolean = False

    Private Sub FormRegistro_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = My.Settings.ColorFormPrincipal
        For Each ctl As Control In Me.Controls
            If TypeOf ctl Is Label AndAlso ctl.Name <> "LabelMensaje" Then ctl.ForeColor = My.Settings.ColorLabelPrincipal
        Next
        LabelCIF.Text = "CIF / NIF: " & CifNormalizado()
        LabelMensaje.Text = ""
        LinkLabelLicencia.Text = miEmpresaUrlActivacion
    End Sub

    ''' <summary>
    ''' El CIF sin espacios ni guiones, como lo compara Proteccion.
    ''' </summary>
    Private Function CifNormalizado() As String
        Return If(valorAcodificar, "").Trim.Replace(" ", "").Replace("-", "")
    End Function

    ''' <summary>
    ''' True si el código corresponde al CIF.
    ''' </summary>
    Public Function ComprobarCodigo(ByVal codigo As String) As Boolean
        Dim cif As String = CifNormalizado()
        If String.IsNullOrEmpty(cif) Then Return False
        Dim claseProteccion As New claseRegistro
        Return claseProteccion.Desencriptar(If(codigo, "").Trim) = cif
    End Function

    Private Sub ButtonActivar_Click(sender As Object, e As EventArgs) Handles ButtonActivar.Click
        If ComprobarCodigo(TextBoxCodigo.Text) Then
            pConfiguracion("CLAVE SECUNDARIA", "_OCULTO", "TEXT") = TextBoxCodigo.Text.Trim
            AppRegistrada = True
            RegistradoOK = True
            DemoFinalizada = False
            LabelMensaje.ForeColor = Color.Green
            LabelMensaje.Text = "APLICACIÓN ACTIVADA"
            ButtonActivar.Enabled = False
        Else
            AppRegistrada = False
            LabelMensaje.ForeColor = Color.Red
            LabelMensaje.Text = "EL CÓDIGO DE LICENCIA NO ES VÁLIDO"
        End If
    End Sub

    Private Sub ButtonCerrar_Click(sender As Object, e As EventArgs) Handles ButtonCerrar.Click
        Me.Close()
    End Sub

    Private Sub LinkLabelLicencia_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabelLicencia.LinkClicked
        Try
            System.Diagnostics.Process.Start(miEmpresaUrlActivacion)
        Catch ex As Exception
            SalvarError("FormRegistro :: LinkLabelLicencia" & vbNewLine & ex.Message)
        End Try
    End Sub
End Class
