' Stand-in for the part of iText 7 (iText.IO.Image) that LanteVia's ClassPDF.vb calls. iText 7 is not
' served here; this small replacement hands the work on to iTextSharp.LGPLv2.Core.
' Only the member ClassPDF uses: ImageDataFactory.Create(path).
Namespace Global.iText.IO.Image

    ''' <summary>
    ''' The decoded picture of an image file (PNG, JPEG, GIF, BMP...), read by iTextSharp.
    ''' </summary>
    Friend Class ImageData
        Friend ReadOnly Imagen As Global.iTextSharp.text.Image

        Friend Sub New(imagen As Global.iTextSharp.text.Image)
            Me.Imagen = imagen
        End Sub
    End Class

    Friend NotInheritable Class ImageDataFactory
        ''' <summary>
        ''' Reads the image file; a missing or unreadable file throws.
        ''' </summary>
        Public Shared Function Create(ruta As String) As ImageData
            Return New ImageData(Global.iTextSharp.text.Image.GetInstance(Global.System.IO.File.ReadAllBytes(ruta)))
        End Function
    End Class

End Namespace
