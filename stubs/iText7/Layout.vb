' Stand-in for the part of iText 7 (iText.Layout, iText.Layout.Element, iText.Layout.Properties) that
' LanteVia's ClassPDF.vb calls. iText 7 is not served here; this small replacement keeps ClassPDF
' unchanged and hands the work on to iTextSharp.LGPLv2.Core (namespace iTextSharp.text).
' Only the members ClassPDF uses: Document(pdf).Add/Close; Paragraph with Add, SetTextAlignment,
' SetFontSize, SetFixedLeading, SetBold; Image with GetImageWidth/Height, ScaleToFit,
' SetFixedPosition; TextAlignment LEFT/CENTER/RIGHT/JUSTIFIED. Text is set in Helvetica, 12 points
' unless a size is given, on A4 with 36-point margins, as iText 7 does by default.
Namespace Global.iText.Layout.Properties

    Friend Enum TextAlignment
        LEFT
        CENTER
        RIGHT
        JUSTIFIED
    End Enum

End Namespace

Namespace Global.iText.Layout.Element

    ''' <summary>
    ''' A block of text. Its settings are kept and turned into an iTextSharp paragraph when the
    ''' paragraph is added to the document.
    ''' </summary>
    Friend Class Paragraph
        Private ReadOnly texto As New System.Text.StringBuilder
        Private alineacion As Global.iText.Layout.Properties.TextAlignment = Global.iText.Layout.Properties.TextAlignment.LEFT
        Private tamañoFuente As Single = 12
        Private interlineadoFijo As Single = -1
        Private negrita As Boolean = False

        Public Sub New()
        End Sub

        Public Sub New(texto As String)
            Me.texto.Append(texto)
        End Sub

        Public Function Add(texto As String) As Paragraph
            Me.texto.Append(texto)
            Return Me
        End Function

        Public Function SetTextAlignment(alineacion As Global.iText.Layout.Properties.TextAlignment) As Paragraph
            Me.alineacion = alineacion
            Return Me
        End Function

        Public Function SetFontSize(tamaño As Single) As Paragraph
            tamañoFuente = tamaño
            Return Me
        End Function

        ''' <summary>
        ''' A fixed line distance in points. Added to the font height here, so that lines set
        ''' with a small value sit close together without overlapping.
        ''' </summary>
        Public Function SetFixedLeading(interlineado As Single) As Paragraph
            interlineadoFijo = interlineado
            Return Me
        End Function

        Public Function SetBold() As Paragraph
            negrita = True
            Return Me
        End Function

        Friend Function ParrafoITextSharp() As Global.iTextSharp.text.Paragraph
            Dim fuente As Global.iTextSharp.text.Font = Global.iTextSharp.text.FontFactory.GetFont(
                If(negrita, Global.iTextSharp.text.FontFactory.HELVETICA_BOLD, Global.iTextSharp.text.FontFactory.HELVETICA),
                Global.iTextSharp.text.pdf.BaseFont.CP1252, tamañoFuente)
            Dim parrafo As New Global.iTextSharp.text.Paragraph(texto.ToString, fuente)
            If interlineadoFijo >= 0 Then
                parrafo.SetLeading(interlineadoFijo, 1.0F)
            Else
                parrafo.SetLeading(0, 1.2F)
            End If
            Select Case alineacion
                Case Global.iText.Layout.Properties.TextAlignment.CENTER
                    parrafo.Alignment = Global.iTextSharp.text.Element.ALIGN_CENTER
                Case Global.iText.Layout.Properties.TextAlignment.RIGHT
                    parrafo.Alignment = Global.iTextSharp.text.Element.ALIGN_RIGHT
                Case Global.iText.Layout.Properties.TextAlignment.JUSTIFIED
                    parrafo.Alignment = Global.iTextSharp.text.Element.ALIGN_JUSTIFIED
                Case Else
                    parrafo.Alignment = Global.iTextSharp.text.Element.ALIGN_LEFT
            End Select
            Return parrafo
        End Function
    End Class

    ''' <summary>
    ''' A picture. Width and height are the image's own size in pixels until it is scaled.
    ''' </summary>
    Friend Class Image
        Friend ReadOnly Imagen As Global.iTextSharp.text.Image

        Public Sub New(datos As Global.iText.IO.Image.ImageData)
            Imagen = datos.Imagen
        End Sub

        Public Function GetImageWidth() As Single
            Return Imagen.Width
        End Function

        Public Function GetImageHeight() As Single
            Return Imagen.Height
        End Function

        ''' <summary>Scales keeping the proportions so that it fits in ancho x alto points.</summary>
        Public Function ScaleToFit(ancho As Single, alto As Single) As Image
            Imagen.ScaleToFit(ancho, alto)
            Return Me
        End Function

        ''' <summary>Places the lower left corner at (x, y) points from the page's lower left corner.</summary>
        Public Function SetFixedPosition(x As Single, y As Single) As Image
            Imagen.SetAbsolutePosition(x, y)
            Return Me
        End Function
    End Class

End Namespace

Namespace Global.iText.Layout

    ''' <summary>
    ''' The page layout of a PdfDocument: paragraphs flow down the page, images with a fixed
    ''' position are drawn where they are placed. Close finishes and closes the file.
    ''' </summary>
    Friend Class Document
        Private ReadOnly pdf As Global.iText.Kernel.Pdf.PdfDocument

        Public Sub New(pdf As Global.iText.Kernel.Pdf.PdfDocument)
            Me.pdf = pdf
        End Sub

        Public Function Add(parrafo As Global.iText.Layout.Element.Paragraph) As Document
            pdf.Documento.Add(parrafo.ParrafoITextSharp())
            Return Me
        End Function

        Public Function Add(imagen As Global.iText.Layout.Element.Image) As Document
            pdf.Documento.Add(imagen.Imagen)
            Return Me
        End Function

        Public Sub Close()
            pdf.Documento.Close()
        End Sub
    End Class

End Namespace
