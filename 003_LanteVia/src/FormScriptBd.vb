' Lets the user pick SQL script files and runs those whose number in the path is above the last
' recorded script id, logging each result in TextBoxContenidoScript. The database file is copied
' to a timestamped backup before any script runs. idUltimoScriptOld is loaded from configuration
' when the form opens, can be overridden by double-clicking Label2, and filters the scripts to
' run. After a complete run, the highest number that executed successfully is written back to
' configuration. Files must be selected first, because only a successful selection enables the
' execute button.
Imports System.IO

Public Class FormScriptBd
    ''' <summary>
    ''' Highest script number already applied. Scripts numbered at or below it are skipped, and it
    ''' stays 0 if configuration holds no numeric value.
    ''' </summary>
    Dim idUltimoScriptOld As Integer = 0

    Private Sub ButtonSeleccionarScript_Click(sender As Object, e As EventArgs) Handles ButtonSeleccionarScript.Click
        If OpenFileDialog1.ShowDialog = DialogResult.OK Then
            Dim infoArchivo As FileInfo
            Try
                ' Clearing first makes each selection replace the previous list instead of adding
                ' to it.
                ListBoxArchivosScripts.Items.Clear()
                For Each archivo As String In OpenFileDialog1.FileNames
                    infoArchivo = New FileInfo(archivo)
                    ListBoxArchivosScripts.Items.Add(infoArchivo.DirectoryName & "\" & infoArchivo.Name)
                Next
                ButtonEjecutarScript.Enabled = True
            Catch ex As Exception
                MsgBox("Error al seleccionar los archivos de script.", MsgBoxStyle.Critical)
                ButtonEjecutarScript.Enabled = False
            End Try
        End If
    End Sub

    Private Sub ButtonEjecutarScript_Click(sender As Object, e As EventArgs) Handles ButtonEjecutarScript.Click
        Me.Cursor = Cursors.WaitCursor
        Dim claseBD As ClassBD
        Dim fechahora As String

        If My.Computer.FileSystem.FileExists(carpetaDatosLanteVia & nombreBBDD) Then
            ' The backup name is built from the culture-dependent short date and long time. Only
            ' "/" and ":" are removed, so any other separators stay in the name.
            fechahora = Now.ToShortDateString & Now.ToLongTimeString
            fechahora = fechahora.Replace("/", "")
            fechahora = fechahora.Replace(":", "")
            ' The copy is made before any script runs, and without overwrite. A second run within
            ' the same second targets an existing name, and the exception from that is not caught
            ' here.
            My.Computer.FileSystem.CopyFile(carpetaDatosLanteVia & nombreBBDD, carpetaBase & "BBDD\" & fechahora & ".bak")
        End If

        claseBD = New ClassBD
        If ListBoxArchivosScripts.Items.Count > 0 Then
            ' Starts at the stored value and only rises, so at the end it holds the highest
            ' successful number.
            Dim idUltimoScript As Integer = idUltimoScriptOld
            For Each script As String In ListBoxArchivosScripts.Items
                Try
                    Dim pos As Integer = InStr(script, "lantevia-")
                    ' The file path must contain "lantevia-" followed by three digits. For
                    ' example, "lantevia-012.sql" gives 12. If those characters are not numeric,
                    ' the catch below ends the whole run.
                    Dim keyReferencia As Integer = CInt(Mid(script, pos + 9, 3))
                    ' Scripts are compared with the stored value, not the running maximum, so the
                    ' list order does not matter. All listed scripts above the stored value run.
                    If keyReferencia > idUltimoScriptOld Then
                        claseBD.comandoSql = My.Computer.FileSystem.ReadAllText(script)

                        TextBoxContenidoScript.AppendText(vbCrLf & script)
                        Dim sihay As Boolean = False
                        ' The whole file is sent as one command. A Nothing result, or any value
                        ' other than "ERROR", counts as success.
                        claseBD.respEscalar = claseBD.EjecutarEscalar(ccLanteVia, claseBD.comandoSql, Nothing)
                        If claseBD.respEscalar Is Nothing Then
                            ' No ha devuelto nada luego ha ido bien
                            TextBoxContenidoScript.AppendText(vbCrLf & "EJECUTADO CORRECTAMENTE")
                            sihay = True
                        ElseIf Not claseBD.respEscalar.ToString = "ERROR" Then
                            TextBoxContenidoScript.AppendText(vbCrLf & "EJECUTADO CORRECTAMENTE")
                            sihay = True
                        Else
                            TextBoxContenidoScript.AppendText(vbCrLf & "ERROR EN LA EJECUCIÓN")
                        End If
                        TextBoxContenidoScript.AppendText(vbCrLf & "------------------" & vbCrLf)
                        ' A failed script does not stop the loop. Only successful scripts can
                        ' raise idUltimoScript.
                        If sihay AndAlso keyReferencia > idUltimoScript Then
                            idUltimoScript = keyReferencia
                        End If
                    End If
                Catch ex As Exception
                    ' Leaving here skips the summary and the configuration update. If 013 and 014
                    ' succeed and reading 015 fails, the stored id stays unchanged.
                    Me.Cursor = Cursors.Default
                    MsgBox("Se ha producido un error al recuperar el contenido del archivo " & CStr(script), MsgBoxStyle.Critical)
                    Exit Sub
                End Try
            Next
            TextBoxContenidoScript.AppendText(vbCrLf & "*********************************************" & vbCrLf)
            TextBoxContenidoScript.AppendText(vbCrLf & "FINALIZADO. REINICIAR LA APLICACIÓN PARA APLICAR LOS CAMBIOS REALIZADOS EN LA BASE DE DATOS.")
            ' For example, with a stored value of 12, 013 succeeding and 014 failing, 13 is saved.
            If idUltimoScript > idUltimoScriptOld Then
                pConfiguracion("ID_ULTIMO_SCRIPT", "APLICACION", "TEXT") = idUltimoScript
            End If
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub FormScriptBd_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Location = New Drawing.Point(0, 0)
        ' If the setting is missing or empty, it is seeded with 0. Otherwise its text is parsed,
        ' and non-numeric text leaves idUltimoScriptOld at 0.
        Dim valor As String = pConfiguracion.VerticalExiste(ccLanteVia, "ID_ULTIMO_SCRIPT", Nothing, "NUMERO", "_OCULTO")
        If String.IsNullOrEmpty(valor) Then
            pConfiguracion("ID_ULTIMO_SCRIPT", "_OCULTO", "NUMERO") = 0
        Else
            Dim cadId As String = pConfiguracion.Vertical("ID_ULTIMO_SCRIPT", False)
            If IsNumeric(cadId) Then
                idUltimoScriptOld = CInt(cadId)
            End If
        End If
    End Sub

    Private Sub Label2_DoubleClick(sender As Object, e As EventArgs) Handles Label2.DoubleClick
        ' Manual override of the last applied id. Cancelling returns an empty string, which is not
        ' numeric and so is ignored.
        Dim idString As String = InputBox("ID ULTIMO SCRIPT")
        If IsNumeric(idString) Then
            pConfiguracion("ID_ULTIMO_SCRIPT", "APLICACION", "TEXT") = idString
            idUltimoScriptOld = CInt(idString)
        End If
    End Sub

End Class
