Namespace Global.iText.Layout
Public Class Document
End Class
End Namespace
Namespace Global.iText.Layout.Element
Public Class Paragraph
End Class
End Namespace
Namespace Global.iText.Layout.Properties
Public Class TextAlignment
End Class
End Namespace
Namespace Global.iText.Kernel.Pdf
Public Class PdfWriter
End Class
End Namespace
Namespace Global.iText.IO.Image
Public Class ImageDataFactory
End Class
End Namespace
