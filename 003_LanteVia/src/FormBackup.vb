' Lets the user pick a backup destination folder and copies the application's data there by
' generating and running a batch file of robocopy commands. On load, the saved destination is read
' from the configuration into both the label and destinoOld. The copy button builds the script
' from the label's current path, runs it in a visible console and waits for it. On closing, the
' path is written back to the configuration only if it differs from the value loaded.
Imports System.IO

Public Class FormBackup

    Private Sub FormBackup_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.BackColor = My.Settings.ColorFormPrincipal

        For Each c As Control In Me.Controls
            ' LabelDestino is skipped so it keeps its own colour while showing the path.
            If TypeOf c Is Label AndAlso c.Name <> "LabelDestino" Then c.ForeColor = My.Settings.ColorLabelPrincipal
        Next
        destinoOld = pConfiguracion.VerticalExiste(ccLanteVia, "RUTA COPIA SEGURIDAD", "", "TEXT", "APLICACION")
        LabelDestino.Text = destinoOld
    End Sub

    ''' <summary>
    ''' Holds the path as loaded, so the closing handler can tell whether the user changed it.
    ''' </summary>
    Private destinoOld As String = ""

    Private Sub ButtonExaminar_Click(sender As Object, e As EventArgs) Handles ButtonExaminar.Click
        If Fbd.ShowDialog = DialogResult.OK Then LabelDestino.Text = Fbd.SelectedPath
    End Sub

    Private Sub ButtonCopia_Click(sender As Object, e As EventArgs) Handles ButtonCopia.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            If Directory.Exists(LabelDestino.Text) Then
                Dim ficheroBatch As String = Path.Combine(carpetaLocal, "backup.bat")
                Dim fs As FileStream = File.Create(ficheroBatch)
                ' With vbSunday as the first day, Sunday is 1. For example, a Wednesday gives 4,
                ' which selects "miercoles".
                Dim i As Integer = Weekday(Now, vbSunday)
                Dim s As String = ""
                Select Case i
                    Case 1 : s = "domingo"
                    Case 2 : s = "lunes"
                    Case 3 : s = "martes"
                    Case 4 : s = "miercoles"
                    Case 5 : s = "jueves"
                    Case 6 : s = "viernes"
                    Case 7 : s = "sabado"
                End Select
                ' One folder per weekday means each database copy replaces the one from seven days
                ' earlier, keeping a rolling week of copies.
                Dim carpetaDestinoDia As String = Path.Combine(LabelDestino.Text, "_BBDD", s)
                Directory.CreateDirectory(carpetaDestinoDia)

                Dim contenido As String = "@echo off"
                contenido &= vbCrLf & "echo ""Haciendo copia de seguridad..."""
                ' The trailing backslash is trimmed because "dir\" would escape the closing quote
                ' on the robocopy command line.
                contenido &= String.Format("{0}robocopy ""{1}"" ""{2}"" /s /r:0 /w:0", vbCrLf, carpetaDatosLanteVia.TrimEnd("\"c), LabelDestino.Text)
                ' Only the nombreBBDD file is copied into the weekday folder.
                contenido &= String.Format("{0}robocopy ""{1}"" ""{2}"" {3} /s /r:0 /w:0", vbCrLf, carpetaDatosLanteVia.TrimEnd("\"c), carpetaDestinoDia, nombreBBDD)
                contenido &= vbCrLf & "echo ""FIN DE LA COPIA"""
                contenido &= vbCrLf & "pause"
                Dim utf8 As System.Text.UTF8Encoding = New System.Text.UTF8Encoding(True)
                Dim escribe() As Byte = utf8.GetBytes(contenido)
                fs.Write(escribe, 0, escribe.Length)
                ' The file is closed before cmd starts so the script is complete on disk.
                fs.Close()
                If IO.File.Exists(ficheroBatch) Then
                    Dim proc As New Process
                    With proc.StartInfo
                        .FileName = "cmd"
                        .Arguments = String.Format("/c ""{0}""", ficheroBatch)
                        .UseShellExecute = True
                        .CreateNoWindow = False
                    End With
                    proc.Start()
                    ' This blocks the form until the console closes, which only happens after the
                    ' user dismisses the final pause.
                    proc.WaitForExit()
                    Mensajin.MostrarMensajin("FIN", "V", 3000)
                End If
            Else
                Mensajin.MostrarMensajin("NO EXISTE EL DESTINO DE LA COPIA", "R", 3000)
            End If
        Catch ex As Exception
            Mensajin.MostrarMensajin(ex.Message, "R", 3000)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub FormBackup_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If destinoOld <> LabelDestino.Text Then
            pConfiguracion("RUTA COPIA SEGURIDAD", "APLICACION", "TEXT") = LabelDestino.Text
        End If

    End Sub
End Class
