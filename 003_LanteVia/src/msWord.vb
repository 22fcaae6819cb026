Imports Microsoft.Office.Interop.Word
Imports System.IO

Module msWord
    'Para imprimir el Documento de Word
    Private oWord As Microsoft.Office.Interop.Word.Application

    ''' <summary>
    ''' Both paths are fixed from carpetaDatosLanteVia when the module first initializes.
    ''' </summary>
    Private ReadOnly pcDirInformes As String = Path.Combine(carpetaDatosLanteVia, "Informes")
    Private ReadOnly pcDirPlantilla As String = Path.Combine(carpetaDatosLanteVia, "Plantillas")
    ''' <summary>
    ''' Fills the bookmarks of the template (Plantillas) named as the keys of campos and saves the
    ''' document in Informes, left open in Word for the user.
    ''' </summary>
    Public Sub GenerarWord(plantilla As String, documento As String, campos As Hashtable)
        oWord = New Microsoft.Office.Interop.Word.Application
        Dim oDoc As Document = oWord.Documents.Add(Path.Combine(pcDirPlantilla, plantilla))
        For Each campo As DictionaryEntry In campos
            If oDoc.Bookmarks.Exists(CStr(campo.Key)) Then
                oDoc.Bookmarks.Item(CStr(campo.Key)).Range.Text = CStr(campo.Value)
            End If
        Next
        If Not Directory.Exists(pcDirInformes) Then Directory.CreateDirectory(pcDirInformes)
        oDoc.SaveAs(Path.Combine(pcDirInformes, documento))
        oWord.Visible = True
    End Sub
End Module
