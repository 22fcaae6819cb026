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
End Module
