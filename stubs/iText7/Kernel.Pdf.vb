' Stand-in for the part of iText 7 (iText.Kernel.Pdf) that LanteVia's ClassPDF.vb calls. iText 7 is not
' served here; this small replacement keeps ClassPDF unchanged and hands the work on to
' iTextSharp.LGPLv2.Core (namespace iTextSharp.text), which LanteVia.vbproj references.
' Only the members ClassPDF uses: PdfWriter(path) and PdfDocument(writer).
Namespace Global.iText.Kernel.Pdf

    ''' <summary>
    ''' Destination file of a PDF. The file is created at once, as iText 7 does, so a folder that
    ''' does not exist makes the constructor throw.
    ''' </summary>
    Friend Class PdfWriter
        Friend ReadOnly Flujo As Global.System.IO.Stream

        Public Sub New(ruta As String)
            Flujo = New Global.System.IO.FileStream(ruta, Global.System.IO.FileMode.Create, Global.System.IO.FileAccess.Write)
        End Sub
    End Class

    ''' <summary>
    ''' A PDF being written to a PdfWriter: an A4 iTextSharp document tied to the writer's file.
    ''' </summary>
    Friend Class PdfDocument
        Friend ReadOnly Documento As Global.iTextSharp.text.Document

        Public Sub New(writer As PdfWriter)
            Documento = New Global.iTextSharp.text.Document(Global.iTextSharp.text.PageSize.A4, 36, 36, 36, 36)
            Global.iTextSharp.text.pdf.PdfWriter.GetInstance(Documento, writer.Flujo)
            Documento.Open()
        End Sub
    End Class

End Namespace
