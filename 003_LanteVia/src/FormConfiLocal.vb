Imports System.IO

''' <summary>
''' Administrador › Modificar ruta datos: la carpeta de los datos (y de la base de datos) que guarda
''' SetupLanteVia.xml en la carpeta local. El cambio se aplica al volver a iniciar el programa.
''' </summary>
Public Class FormConfiLocal

    Private Sub FormConfiLocal_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = My.Settings.ColorFormPrincipal
        For Each ctl As Control In Me.Controls
            If (TypeOf ctl Is Label Or TypeOf ctl Is CheckBox) AndAlso ctl.Name <> "LabelMensaje" Then ctl.ForeColor = My.Settings.ColorLabelPrincipal
        Next
        LabelMensaje.Text = ""
        LabelBaseDatos.Text = "Base de datos: " & nombreBBDD
        CheckBoxLocal.Checked = (rutaBD = "LOCAL" Or String.IsNullOrEmpty(rutaBD))
        TextBoxRuta.Text = carpetaDatosLanteVia
    End Sub

    Private Sub CheckBoxLocal_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxLocal.CheckedChanged
        TextBoxRuta.Enabled = Not CheckBoxLocal.Checked
        ButtonExaminar.Enabled = Not CheckBoxLocal.Checked
    End Sub

    Private Sub ButtonExaminar_Click(sender As Object, e As EventArgs) Handles ButtonExaminar.Click
        If FolderBrowserDialog1.ShowDialog = DialogResult.OK Then TextBoxRuta.Text = FolderBrowserDialog1.SelectedPath
    End Sub

    Private Sub ButtonGrabar_Click(sender As Object, e As EventArgs) Handles ButtonGrabar.Click
        If GrabarRuta(TextBoxRuta.Text, CheckBoxLocal.Checked) Then
            LabelMensaje.ForeColor = Color.Green
            LabelMensaje.Text = "GRABADO. REINICIE EL PROGRAMA PARA APLICAR LOS CAMBIOS"
        End If
    End Sub

    ''' <summary>
    ''' Escribe SetupLanteVia.xml con la nueva carpeta de datos ("LOCAL" con rutaLocal). La carpeta
    ''' debe existir y contener la base de datos. Los datos de esta sesión no cambian.
    ''' </summary>
    Public Function GrabarRuta(ByVal ruta As String, ByVal rutaLocal As Boolean) As Boolean
        Dim rutaNueva As String = ""
        LabelMensaje.ForeColor = Color.Red

        If Not rutaLocal Then
            rutaNueva = If(ruta, "").Trim
            If rutaNueva = "" OrElse Not Directory.Exists(rutaNueva) Then
                LabelMensaje.Text = "LA CARPETA NO EXISTE"
                Return False
            End If
            If Not File.Exists(Path.Combine(rutaNueva, nombreBBDD)) Then
                LabelMensaje.Text = String.Format("NO SE ENCUENTRA LA BASE DE DATOS {0} EN ESA CARPETA", nombreBBDD)
                Return False
            End If
            If Not rutaNueva.EndsWith("\") Then rutaNueva &= "\"
        End If

        Dim carpetaActual As String = carpetaDatosLanteVia
        Try
            carpetaDatosLanteVia = rutaNueva
            SalvarSetupPuestoXml()
            Return True
        Catch ex As Exception
            LabelMensaje.Text = "NO SE HA PODIDO GRABAR EL ARCHIVO DE CONFIGURACIÓN"
            SalvarError("FormConfiLocal :: GrabarRuta" & vbNewLine & ex.Message)
            Return False
        Finally
            carpetaDatosLanteVia = carpetaActual
        End Try
    End Function

    Private Sub ButtonCerrar_Click(sender As Object, e As EventArgs) Handles ButtonCerrar.Click
        Me.Close()
    End Sub
End Class
