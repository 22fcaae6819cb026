' Builds three kinds of PDF with iText: a consultation attendance certificate and two laboratory
' request forms, each written to a folder under a data folder value and returned as a success flag
' plus file path. Every public method follows the same order: it opens a writer, PdfDocument and
' Document on the target path; it lays out the company header rows from configuration and an
' absolutely placed logo, which the request forms may leave out; it adds titled body paragraphs
' and pads with blank paragraphs from AddSaltoLinea; then it prints the place-and-date line and
' closes. The success pair is built only after Close, which finishes the file. Any exception is
' shown to the user and passed to SalvarError, and the method returns False with an empty path.
Imports iText.IO.Image
Imports iText.Kernel.Pdf
Imports iText.Layout
Imports iText.Layout.Properties
Imports iText.Layout.Element

Public Class ClassPDF : Inherits ClassBD

    ''' <summary>
    ''' Target folder for attendance certificates; file names are appended with no separator, so
    ''' this value carries the trailing backslash.
    ''' </summary>
    Private ReadOnly CarpetaJustificantesCita As String = carpetaDatosLanteVia & "Justificantes\"
    ''' <summary>
    ''' Shared by both request methods; the "Solicitud biopsia" and "Solicitud prueba" file-name
    ''' prefixes keep their outputs apart.
    ''' </summary>
    Private ReadOnly CarpetaSolicitudesPrueba As String = carpetaDatosLanteVia & "Pruebas\"

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Writes an attendance certificate named after the patient and returns (True, full path) on
    ''' success or (False, empty) after an error. citaFecha is printed verbatim, so the caller
    ''' decides its format. Repeated calls for the same patient name map to the same file path.
    ''' </summary>
    Public Function JustificanteAsistencia(pacienteNombre As String, pacienteDni As String, pacienteSexo As String, citaFecha As String) As KeyValuePair(Of Boolean, String)

        Dim respuesta As New KeyValuePair(Of Boolean, String)(False, String.Empty)

        Try
            Dim Nombre As String = $"Justificante asistencia {pacienteNombre}.pdf"
            ' The writer opens the target file at once, so a missing folder or a patient name with
            ' characters not allowed in paths fails here and ends in the Catch.
            Dim Writer As New PdfWriter($"{CarpetaJustificantesCita}{Nombre}")
            Dim Pdf As New PdfDocument(Writer)
            Dim Documento As New Document(Pdf)

            'Titulo
            Dim titulo As String = ""
            Dim parrafo As Paragraph

            ''Membrete
            Dim filasConfig As DataRow() = pConfiguracion.VerticalGrupo("DATOS EMPRESA", False)

            ' Nothing is tested before Count; AndAlso short-circuits, so an absent group skips the
            ' header without an exception.
            If Not filasConfig Is Nothing AndAlso filasConfig.Count > 0 Then

                For i = 0 To filasConfig.Length - 1
                    ' DBNull must be ruled out first: AndAlso stops there, so String.IsNullOrEmpty
                    ' never receives a DBNull value. Empty values are skipped and leave no gap in
                    ' the header.
                    If Not IsDBNull(filasConfig(i)("valor1")) AndAlso Not String.IsNullOrEmpty(filasConfig(i)("valor1")) Then

                        parrafo = New Paragraph
                        parrafo.SetTextAlignment(TextAlignment.RIGHT)
                        parrafo.SetFontSize(10)
                        ' Each config row becomes its own right-aligned 10-point paragraph with a
                        ' fixed 1.5-point leading, so the header rows stack tightly.
                        parrafo.SetFixedLeading(1.5)
                        parrafo.Add(Trim(filasConfig(i)("valor1")))
                        Documento.Add(parrafo)

                    End If
                Next
            End If

            'Logo
            Dim rutaLogo As String = QueLogoCargar()
            Dim image As New Image(ImageDataFactory.Create(rutaLogo))
            Dim imAncho As Single = image.GetImageWidth()
            Dim imAlto As Single = image.GetImageHeight()

            ' Logos taller than 100 points are shrunk to 100 high with the aspect ratio kept.
            ' percent is 100/height expressed as a percentage, and percentAncho is the matching
            ' width. Example: a 400x200 logo gives percent 50 and percentAncho 200, so
            ' ScaleToFit(200, 100). Logos 100 high or less keep their natural size.
            If imAlto > 100 Then
                Dim percent As Single = 10000 / imAlto
                Dim percentAncho As Single = imAncho * percent / 100
                image.ScaleToFit(percentAncho, 100)
            End If

            ' The fixed position is in points from the page's bottom-left corner and puts the logo
            ' near the top left. An absolutely positioned image does not push the flowing
            ' paragraphs, which is why blank lines are added next.
            image.SetFixedPosition(20, 705)
            Documento.Add(image)

            ''Grupo
            AddSaltoLinea(5, Documento)

            parrafo = New Paragraph("JUSTIFICANTE ASISTENCIA CONSULTA")
            parrafo.SetFontSize(20)
            parrafo.SetTextAlignment(TextAlignment.CENTER)
            Documento.Add(parrafo)

            ''Justificación
            Dim gen As String = "El"
            ' Any value other than "M", including empty, keeps the masculine article.
            If pacienteSexo = "M" Then gen = "La"
            ' An empty DNI is printed as an underscore line to be filled in by hand.
            If String.IsNullOrEmpty(pacienteDni) Then pacienteDni = "________________"
            titulo = $"{gen} paciente {pacienteNombre} con DNI {pacienteDni}, ha asistido a consulta médica el día {citaFecha} en nuestras instalaciones"
            titulo &= " por lo que se expide este justificante de asistencia."

            parrafo = New Paragraph(titulo)
            Documento.Add(parrafo)

            ''Firma
            AddSaltoLinea(8, Documento)

            parrafo = New Paragraph("Fdo: El responsable de la empresa")
            parrafo.SetTextAlignment(TextAlignment.CENTER)
            Documento.Add(parrafo)

            ''Localidad y fecha
            Dim localidad As String = pConfiguracion.Vertical("LOCALIDAD", False)
            ' A missing LOCALIDAD setting prints a blank line for the place name.
            If String.IsNullOrEmpty(localidad) Then localidad = "________________________"

            ' These three blank paragraphs and the three from the loop below put six blank
            ' paragraphs between the signature and the place-and-date line.
            AddSaltoLinea(3, Documento)
            ' Day and year are plain numbers, while Format(Now, "MMMM") gives the full month name
            ' in the current culture, for example "a 7 de <month> de <year>".
            Dim txtLocalidad As String = String.Format("En {0}, a {1} de {2} de {3}", localidad, Now.Day.ToString, Format(Now, "MMMM"), Now.Year.ToString)

            For i = 1 To 3
                parrafo = New Paragraph(" ")
                Documento.Add(parrafo)
            Next

            parrafo = New Paragraph(txtLocalidad)
            parrafo.SetTextAlignment(TextAlignment.CENTER)
            Documento.Add(parrafo)

            'Close the document
            Documento.Close()

            ' Set only after Close, so any failure while writing keeps the initial (False, empty)
            ' result.
            respuesta = New KeyValuePair(Of Boolean, String)(True, $"{CarpetaJustificantesCita}{Nombre}")

        Catch ex As Exception
            ' The error is shown in a modal box and logged with the method name as prefix; the
            ' caller only sees the False flag.
            MsgBox(ex.Message, vbCritical)
            SalvarError($"ClassPDF->JustificanteAsistencia{vbNewLine}{ex.Message}")
        End Try

        Return respuesta

    End Function

    ''' <summary>
    ''' Writes a pathology study request for a laboratory and returns the same success/path pair as
    ''' the certificate. membrete True prints the header rows and logo; False leaves them out. The
    ''' file name joins identificador and patient name, so the same pair maps to the same path.
    ''' Clinical data are always printed, while the material and observations sections appear only
    ''' when their text is non-empty.
    ''' </summary>
    Public Function SolicitudBiopsia(pacienteNombre As String, pacienteNacimiento As String, laboratorio As String,
                                     identificador As String, membrete As Boolean, medico As String, fechaToma As String, datos As String,
                                     material As String, observaciones As String) As KeyValuePair(Of Boolean, String)

        Dim respuesta As New KeyValuePair(Of Boolean, String)(False, String.Empty)

        Try
            Dim Nombre As String = $"Solicitud biopsia {identificador}-{pacienteNombre}.pdf"
            Dim Writer As New PdfWriter($"{CarpetaSolicitudesPrueba}{Nombre}")
            Dim Pdf As New PdfDocument(Writer)
            Dim Documento As New Document(Pdf)

            Dim parrafo As Paragraph
            Dim filasConfig As DataRow()

            If membrete Then

                ''Membrete
                filasConfig = pConfiguracion.VerticalGrupo("DATOS EMPRESA", False)

                If Not filasConfig Is Nothing AndAlso filasConfig.Count > 0 Then

                    For i = 0 To filasConfig.Length - 1
                        If Not IsDBNull(filasConfig(i)("valor1")) AndAlso Not String.IsNullOrEmpty(filasConfig(i)("valor1")) Then

                            parrafo = New Paragraph
                            parrafo.SetTextAlignment(TextAlignment.RIGHT)
                            parrafo.SetFontSize(10)
                            parrafo.SetFixedLeading(1.5)
                            parrafo.Add(Trim(filasConfig(i)("valor1")))
                            Documento.Add(parrafo)

                        End If
                    Next
                End If

                'Logo
                Dim rutaLogo As String = QueLogoCargar()
                If rutaLogo <> "" Then ' Without Logo.jpg/png the request goes without a logo.
                Dim image As New Image(ImageDataFactory.Create(rutaLogo))
                Dim imAncho As Single = image.GetImageWidth()
                Dim imAlto As Single = image.GetImageHeight()

                ' Same 100-point height cap and aspect-preserving scale as the certificate logo.
                If imAlto > 100 Then
                    Dim percent As Single = 10000 / imAlto
                    Dim percentAncho As Single = imAncho * percent / 100
                    image.ScaleToFit(percentAncho, 100)
                End If

                image.SetFixedPosition(20, 705)
                Documento.Add(image)
                End If

                ''Grupo
                AddSaltoLinea(5, Documento)

            Else
                ' Without the header the title starts lower: 15 blank paragraphs replace the
                ' header rows plus the 5 blank paragraphs.
                AddSaltoLinea(15, Documento)
            End If

            parrafo = New Paragraph("SOLICITUD DE ESTUDIO ANATOMOPATOLÓGICO")
            parrafo.SetFontSize(16)
            parrafo.SetTextAlignment(TextAlignment.CENTER)
            Documento.Add(parrafo)

            ' UCase upper-cases the laboratory name for the addressee line.
            parrafo = New Paragraph($"DIRIGIDO A {UCase(laboratorio)}")
            parrafo.SetFontSize(12)
            parrafo.SetTextAlignment(TextAlignment.CENTER)
            Documento.Add(parrafo)

            parrafo = New Paragraph($"IDENTIFICADOR: {identificador}")
            parrafo.SetFontSize(10)
            parrafo.SetTextAlignment(TextAlignment.LEFT)
            Documento.Add(parrafo)

            parrafo = New Paragraph($"PACIENTE: {pacienteNombre}")
            parrafo.SetFontSize(10)
            parrafo.SetTextAlignment(TextAlignment.LEFT)
            Documento.Add(parrafo)

            parrafo = New Paragraph($"AÑO NACIMIENTO: {pacienteNacimiento}")
            parrafo.SetFontSize(10)
            parrafo.SetTextAlignment(TextAlignment.LEFT)
            Documento.Add(parrafo)

            parrafo = New Paragraph($"MÉDICO SOLICITANTE: {medico}")
            parrafo.SetFontSize(10)
            parrafo.SetTextAlignment(TextAlignment.LEFT)
            Documento.Add(parrafo)

            parrafo = New Paragraph($"FECHA DE LA TOMA: {fechaToma}")
            parrafo.SetFontSize(10)
            parrafo.SetTextAlignment(TextAlignment.LEFT)
            Documento.Add(parrafo)

            ' SetFontSize and SetBold return the paragraph, so the chained calls style the heading
            ' before it is stored in parrafo.
            parrafo = New Paragraph("DATOS CLÍNICOS / DIAGNÓSTICO CLÍNICO").SetFontSize(12).SetBold()
            parrafo.SetTextAlignment(TextAlignment.LEFT)
            Documento.Add(parrafo)

            ' Printed even when datos is empty, which leaves the heading with no body text.
            parrafo = New Paragraph(datos)
            parrafo.SetFontSize(10)
            parrafo.SetTextAlignment(TextAlignment.JUSTIFIED)
            Documento.Add(parrafo)

            ' The heading and its body are added together, so an empty material leaves no orphan
            ' heading.
            If Not String.IsNullOrEmpty(material) Then
                parrafo = New Paragraph("MATERIAL REMITIDO / TIPO DE INTERVENCIÓN").SetFontSize(12).SetBold()
                parrafo.SetTextAlignment(TextAlignment.LEFT)
                Documento.Add(parrafo)

                parrafo = New Paragraph(material)
                parrafo.SetFontSize(10)
                parrafo.SetTextAlignment(TextAlignment.JUSTIFIED)
                Documento.Add(parrafo)
            End If

            If Not String.IsNullOrEmpty(observaciones) Then
                parrafo = New Paragraph("OBSERVACIONES").SetFontSize(12).SetBold()
                parrafo.SetTextAlignment(TextAlignment.LEFT)
                Documento.Add(parrafo)

                parrafo = New Paragraph(observaciones)
                parrafo.SetFontSize(10)
                parrafo.SetTextAlignment(TextAlignment.JUSTIFIED)
                Documento.Add(parrafo)
            End If

            ''Localidad y fecha
            AddSaltoLinea(8, Documento)
            ' Same closing block as the certificate but with no signature: 8, then 3, then 3 blank
            ' paragraphs before the centred place and date.
            Dim localidad As String = pConfiguracion.Vertical("LOCALIDAD", False)
            If String.IsNullOrEmpty(localidad) Then localidad = "________________________"

            AddSaltoLinea(3, Documento)
            Dim txtLocalidad As String = String.Format("En {0}, a {1} de {2} de {3}", localidad, Now.Day.ToString, Format(Now, "MMMM"), Now.Year.ToString)

            For i = 1 To 3
                parrafo = New Paragraph(" ")
                Documento.Add(parrafo)
            Next

            parrafo = New Paragraph(txtLocalidad)
            parrafo.SetTextAlignment(TextAlignment.CENTER)
            Documento.Add(parrafo)

            'Close the document
            Documento.Close()

            ' The returned path uses the shared request folder, matching the file opened by the
            ' writer.
            respuesta = New KeyValuePair(Of Boolean, String)(True, $"{CarpetaSolicitudesPrueba}{Nombre}")

        Catch ex As Exception
            MsgBox(ex.Message, vbCritical)
            SalvarError($"ClassPDF->SolicitudBiopsia{vbNewLine}{ex.Message}")
        End Try

        Return respuesta

    End Function

    ''' <summary>
    ''' Same layout, header rules and result pair as SolicitudBiopsia, but the title is the caller's
    ''' prueba text, the date is labelled as the request date, the body heading is "SOLICITUD", and
    ''' only the observations section is optional.
    ''' </summary>
    Public Function SolicitudPrueba(pacienteNombre As String, pacienteNacimiento As String, laboratorio As String,
                                     identificador As String, membrete As Boolean, medico As String, fechaToma As String, datos As String,
                                     material As String, observaciones As String, prueba As String) As KeyValuePair(Of Boolean, String)

        Dim respuesta As New KeyValuePair(Of Boolean, String)(False, String.Empty)

        Try
            Dim Nombre As String = $"Solicitud prueba {identificador}-{pacienteNombre}.pdf"
            Dim Writer As New PdfWriter($"{CarpetaSolicitudesPrueba}{Nombre}")
            Dim Pdf As New PdfDocument(Writer)
            Dim Documento As New Document(Pdf)

            Dim parrafo As Paragraph
            Dim filasConfig As DataRow()

            If membrete Then

                ''Membrete
                filasConfig = pConfiguracion.VerticalGrupo("DATOS EMPRESA", False)

                If Not filasConfig Is Nothing AndAlso filasConfig.Count > 0 Then

                    For i = 0 To filasConfig.Length - 1
                        If Not IsDBNull(filasConfig(i)("valor1")) AndAlso Not String.IsNullOrEmpty(filasConfig(i)("valor1")) Then

                            parrafo = New Paragraph
                            parrafo.SetTextAlignment(TextAlignment.RIGHT)
                            parrafo.SetFontSize(10)
                            parrafo.SetFixedLeading(1.5)
                            parrafo.Add(Trim(filasConfig(i)("valor1")))
                            Documento.Add(parrafo)

                        End If
                    Next
                End If

                'Logo
                Dim rutaLogo As String = QueLogoCargar()
                If rutaLogo <> "" Then ' Without Logo.jpg/png the request goes without a logo.
                Dim image As New Image(ImageDataFactory.Create(rutaLogo))
                Dim imAncho As Single = image.GetImageWidth()
                Dim imAlto As Single = image.GetImageHeight()

                If imAlto > 100 Then
                    Dim percent As Single = 10000 / imAlto
                    Dim percentAncho As Single = imAncho * percent / 100
                    image.ScaleToFit(percentAncho, 100)
                End If

                image.SetFixedPosition(20, 705)
                Documento.Add(image)
                End If

                ''Grupo
                AddSaltoLinea(5, Documento)

            Else
                AddSaltoLinea(15, Documento)
            End If

            ' The test name given by the caller becomes the 16-point centred title; an empty value
            ' gives an empty title line.
            parrafo = New Paragraph(prueba)
            parrafo.SetFontSize(16)
            parrafo.SetTextAlignment(TextAlignment.CENTER)
            Documento.Add(parrafo)

            parrafo = New Paragraph($"DIRIGIDO A {UCase(laboratorio)}")
            parrafo.SetFontSize(12)
            parrafo.SetTextAlignment(TextAlignment.CENTER)
            Documento.Add(parrafo)

            parrafo = New Paragraph($"IDENTIFICADOR: {identificador}")
            parrafo.SetFontSize(10)
            parrafo.SetTextAlignment(TextAlignment.LEFT)
            Documento.Add(parrafo)

            parrafo = New Paragraph($"PACIENTE: {pacienteNombre}")
            parrafo.SetFontSize(10)
            parrafo.SetTextAlignment(TextAlignment.LEFT)
            Documento.Add(parrafo)

            parrafo = New Paragraph($"AÑO NACIMIENTO: {pacienteNacimiento}")
            parrafo.SetFontSize(10)
            parrafo.SetTextAlignment(TextAlignment.LEFT)
            Documento.Add(parrafo)

            parrafo = New Paragraph($"MÉDICO SOLICITANTE: {medico}")
            parrafo.SetFontSize(10)
            parrafo.SetTextAlignment(TextAlignment.LEFT)
            Documento.Add(parrafo)

            ' fechaToma is printed here under the request-date label.
            parrafo = New Paragraph($"FECHA SOLICITUD: {fechaToma}")
            parrafo.SetFontSize(10)
            parrafo.SetTextAlignment(TextAlignment.LEFT)
            Documento.Add(parrafo)

            parrafo = New Paragraph("SOLICITUD").SetFontSize(12).SetBold()
            parrafo.SetTextAlignment(TextAlignment.LEFT)
            Documento.Add(parrafo)

            parrafo = New Paragraph(datos)
            parrafo.SetFontSize(10)
            parrafo.SetTextAlignment(TextAlignment.JUSTIFIED)
            Documento.Add(parrafo)

            ' Observations appear only when non-empty, heading and body together.
            If Not String.IsNullOrEmpty(observaciones) Then
                parrafo = New Paragraph("OBSERVACIONES").SetFontSize(12).SetBold()
                parrafo.SetTextAlignment(TextAlignment.LEFT)
                Documento.Add(parrafo)

                parrafo = New Paragraph(observaciones)
                parrafo.SetFontSize(10)
                parrafo.SetTextAlignment(TextAlignment.JUSTIFIED)
                Documento.Add(parrafo)
            End If

            ''Localidad y fecha
            AddSaltoLinea(8, Documento)
            Dim localidad As String = pConfiguracion.Vertical("LOCALIDAD", False)
            If String.IsNullOrEmpty(localidad) Then localidad = "________________________"

            AddSaltoLinea(3, Documento)
            Dim txtLocalidad As String = String.Format("En {0}, a {1} de {2} de {3}", localidad, Now.Day.ToString, Format(Now, "MMMM"), Now.Year.ToString)

            For i = 1 To 3
                parrafo = New Paragraph(" ")
                Documento.Add(parrafo)
            Next

            parrafo = New Paragraph(txtLocalidad)
            parrafo.SetTextAlignment(TextAlignment.CENTER)
            Documento.Add(parrafo)

            'Close the document
            Documento.Close()

            ' The path matches the one opened by the writer, so the caller can open the finished
            ' file directly.
            respuesta = New KeyValuePair(Of Boolean, String)(True, $"{CarpetaSolicitudesPrueba}{Nombre}")

        Catch ex As Exception
            MsgBox(ex.Message, vbCritical)
            SalvarError($"ClassPDF->SolicitudPrueba{vbNewLine}{ex.Message}")
        End Try

        Return respuesta

    End Function

#Region "Complementarias"

    ''' <summary>
    ''' Appends numero paragraphs holding a single space, each taking one line of the default font
    ''' height; a numero of zero or less adds nothing. Every paragraph goes into the caller's
    ''' document, so callers use it to move later content down the page.
    ''' </summary>
    Private Sub AddSaltoLinea(numero As Integer, ByRef documento As Document)
        For i = 1 To numero
            Dim parrafo As New Paragraph(" ")
            documento.Add(parrafo)
        Next
    End Sub

#End Region


End Class
