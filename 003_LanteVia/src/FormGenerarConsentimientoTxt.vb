' Turns a consent template into a PDF for one patient. The caller fills the public patient, tutor
' and doctor fields before showing the form. The user picks a template through a capture dialog,
' and CargarParametros reads that template's parameters from the database and builds one
' label/textbox pair per parameter inside GroupBox1, enlarging the form to fit. The user also
' picks a doctor. ButtonGenerar_Click checks both choices, writes the PDF with iTextSharp to a
' fixed file in the Consentimientos data folder, fills the [DOCTOR], [COMPLICACIONES] and [ZONA]
' placeholders, opens the file and closes the form. Mensajin shows status messages that
' TimerMensajin hides.
#Region "IMPORTS"

Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.xml
Imports System.IO

#End Region

Public Class FormGenerarConsentimientoTxt

#Region "DECLARACIONES"

    ''' <summary>
    ''' Patient data is set by the caller and printed verbatim in the PDF; pacienteId is the key
    ''' BuscarPaciente uses whenever it is not asked for the tutor.
    ''' </summary>
    Public pacienteId As Integer = 1
    Public pacienteNIF As String = ""
    Public pacienteNombre As String = ""
    Public pacienteEdad As String = ""
    Public pacienteSexo As String = ""

    ''' <summary>
    ''' A tutorId above 0 switches the PDF to the legal-representative layout; the private tutor
    ''' fields stay empty until BuscarPaciente("TUTOR") fills them during generation.
    ''' </summary>
    Public tutorId As Integer = 0
    Private tutorNIF As String = ""
    Private tutorNombre As String = ""
    Private tutorEdad As String = ""
    Private tutorSexo As String = ""

    ''' <summary>
    ''' Zero means no doctor chosen, and generation refuses to start; otherwise it is also the key
    ''' looked up in the USUARIOS table of DScomun.
    ''' </summary>
    Public medicoId As Integer = 0

    Dim claseBD As New ClassBD
    ''' <summary>
    ''' Zero means no template chosen; the content holds the template text with bracketed
    ''' placeholders, which generation replaces in place.
    ''' </summary>
    Private consentimientoId As Integer = 0
    Private consentimientoContenido As String = ""
    ''' <summary>
    ''' Parameter names of the current template, DOCTOR included even though it gets no textbox; it
    ''' is separate from claseBD.listaParametros, which holds SQL parameters.
    ''' </summary>
    Private listaParametros As New List(Of String)
    ''' <summary>
    ''' Captured on the first CargarParametros call so later template changes resize from the
    ''' original height instead of piling growth on growth.
    ''' </summary>
    Private alturaInicialForm As Integer = 0

#End Region

    ''' <summary>
    ''' Disabling and re-enabling the timer restarts its countdown, so each new message stays up for
    ''' the full interval; Color True shows red, False shows green.
    ''' </summary>
    Public Sub Mensajin(Mensaje As String, Optional Color As Boolean = True)
        TimerMensajin.Enabled = False
        LabelMensajin.Text = Mensaje
        If Color Then
            LabelMensajin.ForeColor = Drawing.Color.Red
        Else
            LabelMensajin.ForeColor = Drawing.Color.GreenYellow
        End If
        LabelMensajin.Visible = True
        TimerMensajin.Enabled = True
    End Sub

    ''' <summary>
    ''' Stops the timer so the hidden label is not cleared again on the next tick.
    ''' </summary>
    Private Sub PararMensajin()
        TimerMensajin.Enabled = False
        LabelMensajin.Text = ""
        LabelMensajin.Visible = False
    End Sub

    Private Sub TimerMensajin_Tick(sender As Object, e As EventArgs) Handles TimerMensajin.Tick
        Call PararMensajin()
    End Sub

    Private Sub LabelMensajin_Click(sender As Object, e As EventArgs)
        Call PararMensajin()
    End Sub

    ''' <summary>
    ''' Only top-level controls are recoloured here; labels and checkboxes with a non-empty Tag keep
    ''' their designer colour, and GroupBox1's children are coloured in CargarParametros.
    ''' </summary>
    Private Sub FormGenerarConsentimientoTxt_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.Left = 0
        Me.Top = 0

        ' Cargamos el color establecido en settings
        Me.BackColor = My.Settings.ColorFormPrincipal
        For Each Elemento As Control In Me.Controls
            If TypeOf Elemento Is Label Or TypeOf Elemento Is CheckBox Then
                If String.IsNullOrEmpty(Elemento.Tag) Then
                    Elemento.ForeColor = My.Settings.ColorLabelPrincipal
                End If
            End If
        Next

        LabelPaciente.Text = pacienteNombre

    End Sub

    ''' <summary>
    ''' Reads one Paciente row by cp. For "TUTOR" it fills the tutor fields, with the name built as
    ''' Nombre + space + Apellidos and the age computed by CalculaEdad from FechaN. Any other value
    ''' only refreshes LabelPaciente. If no row comes back, every field stays as it was.
    ''' </summary>
    Private Sub BuscarPaciente(Optional queBuscar As String = "PACIENTE")

        Me.Cursor = Cursors.WaitCursor

        Dim Paciente_rw As DataRow = Nothing

        claseBD.comandoSql = "SELECT NIF,Nombre,Apellidos,FechaN,Sexo" &
                             " FROM Paciente" &
                             " WHERE cp=@p1"

        claseBD.listaParametros = New Dictionary(Of String, Object)
        If queBuscar = "TUTOR" Then
            claseBD.listaParametros.Add("@p1", tutorId)
        Else
            claseBD.listaParametros.Add("@p1", pacienteId)
        End If

        Paciente_rw = claseBD.ObtenerRegistro(ccLanteVia, claseBD.comandoSql, claseBD.listaParametros)

        If Paciente_rw IsNot Nothing Then
            If queBuscar = "TUTOR" Then
                tutorNIF = Paciente_rw.Item("NIF")
                tutorNombre = CStr(Paciente_rw.Item("Nombre")) & " " & CStr(Paciente_rw.Item("Apellidos"))
                tutorSexo = Paciente_rw.Item("Sexo")
                tutorEdad = CalculaEdad(CStr(Paciente_rw.Item("FechaN")))
            Else
                LabelPaciente.Text = CStr(Paciente_rw.Item("Nombre")) & " " & CStr(Paciente_rw.Item("Apellidos"))
            End If
        End If

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Rebuilds the parameter boxes for consentimientoId. DOCTOR gets no box; its value comes from
    ''' the doctor selection.
    ''' </summary>
    Private Sub CargarParametros()

        Me.Cursor = Cursors.WaitCursor

        ' A new choice replaces the boxes of the previous one and starts from the first heights.
        If alturaInicialForm = 0 Then alturaInicialForm = Me.Height
        listaParametros.Clear()
        GroupBox1.Controls.Clear()
        GroupBox1.Height = 32
        GroupBox1.Visible = False
        Me.Height = alturaInicialForm

        claseBD.comandoSql = "SELECT CONSENTIMIENTO_TXT_PARAMETROS.PARAMETRO FROM CONSENTIMIENTOS_TXT_RELACION_PARAMETROS INNER JOIN CONSENTIMIENTO_TXT_PARAMETROS ON CONSENTIMIENTOS_TXT_RELACION_PARAMETROS.PARAMETRO_ID = CONSENTIMIENTO_TXT_PARAMETROS.Id WHERE CONSENTIMIENTOS_TXT_RELACION_PARAMETROS.CONSENTIMIENTO_ID=@p1"
        claseBD.listaParametros = New Dictionary(Of String, Object)
        claseBD.listaParametros.Add("@p1", consentimientoId)

        Dim Dt As New DataTable

        Using Dt
            Dt = claseBD.EjecutarConsulta(Nothing, claseBD.comandoSql, Nothing, claseBD.listaParametros, False, False)

            If Dt IsNot Nothing AndAlso Dt.Rows.Count > 0 Then

                Dim LabelTitulo As Label = Nothing
                Dim TextboxParametro As TextBox = Nothing

                Dim PosicionX As Integer = 30
                Dim PosicionY As Integer = 30

                Dim AnchoLabel As Integer = 160
                ' The textbox fills the rest of the row: a GroupBox 600 wide gives 600 - 30 - 30 -
                ' 160 - 10 = 370.
                Dim AnchoTextBox As Integer = GroupBox1.Width - PosicionX - PosicionY - AnchoLabel - 10

                Dim AlturaGroupBox As Integer

                For Each Renglon As DataRow In Dt.Rows

                    ' Every name is kept, DOCTOR included, because generation walks this list to
                    ' decide which placeholders to fill.
                    listaParametros.Add(Renglon.Item("PARAMETRO"))

                    If CStr(Renglon.Item("PARAMETRO")) <> "DOCTOR" Then

                        LabelTitulo = New Label
                        LabelTitulo.Text = Renglon.Item("PARAMETRO")
                        LabelTitulo.Left = PosicionX
                        LabelTitulo.Top = PosicionY
                        LabelTitulo.Width = AnchoLabel
                        GroupBox1.Controls.Add(LabelTitulo)

                        TextboxParametro = New TextBox
                        TextboxParametro.Left = LabelTitulo.Left + LabelTitulo.Width + 10
                        ' ObtenerValorCaja finds the box by this exact name, "TextBox" followed by
                        ' the parameter name.
                        TextboxParametro.Name = "TextBox" & CStr(Renglon.Item("PARAMETRO"))
                        TextboxParametro.Top = PosicionY
                        TextboxParametro.Width = AnchoTextBox
                        GroupBox1.Controls.Add(TextboxParametro)

                        ' Rows step down by the box height plus 6. With 20-pixel boxes, two
                        ' visible parameters take PosicionY from 30 to 82.
                        PosicionY = PosicionY + (TextboxParametro.Height + 6)

                    End If

                Next

                ' The group box only grows. With PosicionY 82 it becomes 112; if only DOCTOR is
                ' listed, PosicionY stays 30 and the 32 height is kept.
                If PosicionY > GroupBox1.Height Then
                    GroupBox1.Height = PosicionY + 30
                End If

                ' The form grows by PosicionY + 90 over its reset height, so two visible rows in
                ' the example add 172 pixels.
                AlturaGroupBox = Me.Height + PosicionY + 30
                Me.Height = AlturaGroupBox + 60

                ' The new labels need the configured colour here because the Load pass only
                ' reached top-level controls.
                GroupBox1.ForeColor = My.Settings.ColorLabelPrincipal
                For Each Elemento As Control In GroupBox1.Controls
                    If TypeOf Elemento Is Label Then
                        Elemento.ForeColor = My.Settings.ColorLabelPrincipal
                    End If
                Next

                GroupBox1.Visible = True

            End If
        End Using


        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' An idCapturado above 0 means a template was chosen; cancelling leaves the previous template,
    ''' its text and its boxes untouched.
    ''' </summary>
    Private Sub ButtonSeleccionarConsentimiento_Click(sender As Object, e As EventArgs) Handles ButtonSeleccionarConsentimiento.Click

        Dim FormConsentimientos As New FormConsentimientosTxt
        FormConsentimientos.modoCaptura = True
        FormConsentimientos.ShowDialog()

        If FormConsentimientos.idCapturado > 0 Then
            consentimientoId = FormConsentimientos.idCapturado
            LabelConsentimiento.Text = FormConsentimientos.tituloCapturado
            consentimientoContenido = FormConsentimientos.contenidoCapturado

            Call CargarParametros()

        End If

        FormConsentimientos.Dispose()

    End Sub

    ''' <summary>
    ''' Unlike the template dialog, cancelling here clears the doctor, so Generar will then refuse
    ''' to run.
    ''' </summary>
    Private Sub ButtonSeleccionarMedico_Click(sender As Object, e As EventArgs) Handles ButtonSeleccionarMedico.Click

        Dim FormMedicos As New FormSeleccionador
        FormMedicos.queQuiero = "MEDICOS"
        FormMedicos.campo = "Nombre"
        FormMedicos.campoId = "Id"
        FormMedicos.ShowDialog()

        If FormMedicos.seleccionadoId > 0 Then
            LabelMedico.Text = FormMedicos.seleccionado
            medicoId = FormMedicos.seleccionadoId
        Else
            LabelMedico.Text = ""
            medicoId = 0
        End If

        FormMedicos.Dispose()

    End Sub

    ''' <summary>
    ''' Both selections are required before any file is touched.
    ''' </summary>
    Private Sub ButtonGenerar_Click(sender As Object, e As EventArgs) Handles ButtonGenerar.Click

        If medicoId = 0 Then
            Mensajin("NO HA SELECCIONADO EL MEDICO")
            Exit Sub
        End If

        If consentimientoId = 0 Then
            Mensajin("NO HA SELECCIONADO EL CONSENTIMIENTO")
            Exit Sub
        End If

        Dim Archivo As String
        ' The file name is fixed, and FileMode.Create overwrites the PDF from the previous run.
        Archivo = "Consentimiento.pdf"

        Dim paragraph As Paragraph

        'Creamos el documento con el tamaño de página tradicional
        Dim doc As New Document(PageSize.A4, 50, 50, 25, 25)
        ' If the output stream cannot be created, the error is shown and nothing is written.
        Try

            'Indicamos donde vamos a guardar el documento
            Dim writer As PdfWriter = PdfWriter.GetInstance(doc, New FileStream(carpetaDatosLanteVia & "Consentimientos\" & Archivo, FileMode.Create))
        Catch ex As Exception
            MsgBox(ex.Message, vbCritical)
            Exit Sub
        End Try

        'Abrimos el archivo
        doc.Open()

        'guardamos en variable el valor del registro obtenido de la tabla Configuracion_agrupada_vertical o NUll
        Dim Limite_y As Integer = 810
        Dim Dato As String
        Dato = pConfiguracion.Vertical("DESPLAZAMIENTO Y LOGO", False)
        If Not String.IsNullOrEmpty(Dato) Then
            If IsNumeric(Dato) Then
                Limite_y = CInt(Dato)
            End If
        End If

        If CheckBoxMembrete.Checked Then

            Dim DatosLogotipo As String
            DatosLogotipo = QueLogoCargar()

            If Not String.IsNullOrEmpty(DatosLogotipo) Then
                Dim Imagen As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(ConvertiImagenBytes(DatosLogotipo))

                Dim img_La = Imagen.Width
                Dim img_Al = Imagen.Height
                Dim Cte As Single = 0
                Dim VoH As String
                If img_Al > img_La Then 'Guardamos en VoH si la imagen es Vertical o Horizontal
                    VoH = "V"
                Else
                    VoH = "H"
                End If
                ' Images taller than 150 are fitted into a 150 box and Cte is the scale as a
                ' percentage, so the subtraction gives the scaled height. A 300x200 image gets Cte
                ' 50 and is drawn 100 tall with its bottom at 710. A 200x400 image gets Cte 37.5
                ' and 400 * 37.5 / 100 = 150, so its bottom is at 660.
                If (img_Al > 150) Then 'La imagen es más grande de 150 por lo que hay que reducirla ...
                    If VoH = "H" Then
                        Imagen.ScaleToFit(150, 150)
                        Cte = 15000 / img_La
                        Imagen.SetAbsolutePosition(25, Limite_y - (img_Al * Cte) / 100)
                    Else
                        Imagen.ScaleToFit(150, 150)
                        Cte = 15000 / img_Al
                        Imagen.SetAbsolutePosition(25, Limite_y - (img_Al * Cte) / 100)
                    End If
                Else 'Es mas pequeña de 150 por lo que se deja en su tamaño original ...
                    ' Images up to 150 tall keep their size and hang down from Limite_y by their
                    ' own height.
                    Imagen.SetAbsolutePosition(25, Limite_y - Imagen.Height)
                End If
                doc.Add(Imagen)
            End If

            ' Each company data row becomes a right-aligned line; rows whose valor1 is null or
            ' empty are skipped.
            Dim Lista() As System.Data.DataRow = pConfiguracion.VerticalGrupo("DATOS EMPRESA", False)
            Dim cont As Integer

            If Lista IsNot Nothing AndAlso Lista.Count > 0 Then

                For cont = 0 To Lista.Length - 1

                    If Not IsDBNull(Lista(cont).Item("valor1")) AndAlso Not String.IsNullOrEmpty(Lista(cont).Item("valor1")) Then
                        paragraph = New Paragraph
                        paragraph.Alignment = Element.ALIGN_RIGHT
                        paragraph.Font = FontFactory.GetFont("Times", 12)
                        paragraph.Add(New Chunk(Trim(Lista(cont).Item("valor1"))))
                        doc.Add(paragraph)
                    End If

                Next
            End If

        End If

        ' Three blank lines come after the header unless the configuration supplies a numeric
        ' count.
        Dim saltos As Integer = 3
        Dim Dato2 As String
        Dato2 = pConfiguracion.Vertical("SALTOS DESPUES DE CABECERA PDF", False)
        If IsNumeric(Dato2) Then
            saltos = CInt(Dato2)
        End If
        For i As Integer = 1 To saltos
            doc.Add(New Paragraph(Chunk.NEWLINE))
        Next

        ' The free title is printed only when the user typed one.
        If Not String.IsNullOrEmpty(TextBoxTitulo.Text) Then
            paragraph = New Paragraph
            paragraph.Alignment = Element.ALIGN_CENTER
            paragraph.Font = FontFactory.GetFont("Times", 20)
            paragraph.Font.SetStyle("Bold")
            paragraph.Font.SetStyle("Underline")
            paragraph.Add(New Chunk(TextBoxTitulo.Text))
            doc.Add(paragraph)
        End If

        paragraph = New Paragraph
        paragraph.Alignment = Element.ALIGN_CENTER
        paragraph.Font = FontFactory.GetFont("Times", 14)
        paragraph.Font.SetStyle("Bold")
        paragraph.Add(New Chunk(LabelConsentimiento.Text))
        doc.Add(paragraph)

        For i As Integer = 1 To 1
            doc.Add(New Paragraph(Chunk.NEWLINE))
        Next

        paragraph = New Paragraph
        paragraph.Alignment = Element.ALIGN_CENTER
        paragraph.Font = FontFactory.GetFont("Times", 12)

        ' This local string hides the form's LabelPaciente control for the rest of the method, so
        ' every LabelPaciente below is text and not the label.
        Dim LabelPaciente As String = ""

        ' Only the exact value "HOMBRE" gives "D."; any other value, empty included, gives "Dña.".
        If pacienteSexo = "HOMBRE" Then
            LabelPaciente = "D. "
        Else
            LabelPaciente = "Dña. "
        End If

        LabelPaciente = LabelPaciente & pacienteNombre
        If Not String.IsNullOrEmpty(pacienteEdad) Then
            LabelPaciente = LabelPaciente & String.Format(", de {0} años de edad", pacienteEdad)
        End If
        If Not String.IsNullOrEmpty(pacienteNIF) Then
            LabelPaciente = LabelPaciente & String.Format(", con DNI {0}", pacienteNIF)
        End If

        ' With a tutor the patient line is prefixed with "PACIENTE:" so it can be told apart from
        ' the representative line that follows.
        If tutorId > 0 Then
            paragraph.Add(New Chunk(String.Format("PACIENTE: {0}", LabelPaciente)))
        Else
            paragraph.Add(New Chunk(LabelPaciente))
        End If

        doc.Add(paragraph)

        For i As Integer = 1 To 1
            doc.Add(New Paragraph(Chunk.NEWLINE))
        Next

        If tutorId > 0 Then

            ' The tutor is read from the database only now, at generation time.
            BuscarPaciente("TUTOR")

            paragraph = New Paragraph
            paragraph.Alignment = Element.ALIGN_CENTER
            paragraph.Font = FontFactory.GetFont("Times", 12)

            LabelPaciente = ""

            ' The tutor's Sexo column is compared with "H" to choose the courtesy title.
            If tutorSexo = "H" Then
                LabelPaciente = "D. "
            Else
                LabelPaciente = "Dña. "
            End If

            LabelPaciente = LabelPaciente & tutorNombre
            If Not String.IsNullOrEmpty(tutorEdad) Then
                LabelPaciente = LabelPaciente & String.Format(", de {0} años de edad", tutorEdad)
            End If
            If Not String.IsNullOrEmpty(tutorNIF) Then
                LabelPaciente = LabelPaciente & String.Format(", con DNI {0}", tutorNIF)
            End If

            paragraph.Add(New Chunk(LabelPaciente))
            doc.Add(paragraph)

            paragraph = New Paragraph
            paragraph.Alignment = Element.ALIGN_CENTER
            paragraph.Font = FontFactory.GetFont("Times", 12)
            paragraph.Add(New Chunk("como representante legal del paciente señalado"))
            doc.Add(paragraph)

            For i As Integer = 1 To 1
                doc.Add(New Paragraph(Chunk.NEWLINE))
            Next
        End If

        paragraph = New Paragraph
        paragraph.Alignment = Element.ALIGN_CENTER
        paragraph.Font = FontFactory.GetFont("Times", 12)
        paragraph.Add(New Chunk("D E C L A R O"))
        doc.Add(paragraph)

        For i As Integer = 1 To 1
            doc.Add(New Paragraph(Chunk.NEWLINE))
        Next

        Dim ValorDoctor As String = ""
        Dim ValorComplicaciones As String = ""
        Dim ValorZona As String = ""

        ' Only placeholders of parameters linked to the template are filled; any other bracketed
        ' text stays literal. Replace changes every occurrence.
        For Each Parametro As String In listaParametros

            If Parametro = "DOCTOR" Then
                ' A true Genero gives "el Dr. D." and false gives "la Dra. Dña."; when no USUARIOS
                ' row matches, the text is just a space followed by the doctor's name.
                Dim RenglonDoctor As DataRow = DScomun.Tables("USUARIOS").Rows.Find(medicoId)
                If RenglonDoctor IsNot Nothing Then
                    If RenglonDoctor.Item("Genero") Then
                        ValorDoctor = "el Dr. D."
                    Else
                        ValorDoctor = "la Dra. Dña."
                    End If
                End If
                ValorDoctor = String.Format("{0} {1}", ValorDoctor, LabelMedico.Text)
                consentimientoContenido = consentimientoContenido.Replace("[DOCTOR]", ValorDoctor)
            ElseIf Parametro = "COMPLICACIONES" Then
                Dim ValorCaja As String = ObtenerValorCaja(Parametro)
                ' An empty COMPLICACIONES box removes the placeholder entirely instead of printing
                ' a bare "Otras complicaciones:" prefix.
                If Not String.IsNullOrEmpty(ValorCaja) Then
                    ValorComplicaciones = "Otras complicaciones: " & ValorCaja
                    consentimientoContenido = consentimientoContenido.Replace("[COMPLICACIONES]", ValorComplicaciones)
                Else
                    consentimientoContenido = consentimientoContenido.Replace("[COMPLICACIONES]", "")
                End If
            ElseIf Parametro = "ZONA" Then
                ValorZona = ObtenerValorCaja(Parametro)
                consentimientoContenido = consentimientoContenido.Replace("[ZONA]", ValorZona)
            End If

        Next

        doc.Add(New Paragraph(consentimientoContenido, FontFactory.GetFont("Times", 11, iTextSharp.text.Font.NORMAL)))

        For i As Integer = 1 To 1
            doc.Add(New Paragraph(Chunk.NEWLINE))
        Next

        paragraph = New Paragraph
        paragraph.Alignment = Element.ALIGN_CENTER
        paragraph.Font = FontFactory.GetFont("Times", 12)
        paragraph.Font.SetStyle("Bold")
        paragraph.Add(New Chunk("AUTORIZO Y DOY MI CONSENTIMIENTO"))
        doc.Add(paragraph)

        ' The six blank lines leave room for a handwritten signature.
        For i As Integer = 1 To 6
            doc.Add(New Paragraph(Chunk.NEWLINE))
        Next

        paragraph = New Paragraph
        paragraph.Alignment = Element.ALIGN_CENTER
        paragraph.Font = FontFactory.GetFont("Times", 12)
        ' tutorNombre is filled only when the tutor lookup found a row, so otherwise the patient
        ' signs.
        If String.IsNullOrEmpty(tutorNombre) Then
            paragraph.Add(New Chunk(String.Format("Fdo.: {0}", pacienteNombre)))
        Else
            paragraph.Add(New Chunk(String.Format("Fdo.: {0}", tutorNombre)))
        End If

        doc.Add(paragraph)

        Dim Localidad As String
        Dim DatoLocalidad As String

        Localidad = ""

        DatoLocalidad = pConfiguracion.Vertical("LOCALIDAD", False)
        If Not String.IsNullOrEmpty(DatoLocalidad) Then
            Localidad = Localidad & "En " & DatoLocalidad & ", a "
        End If

        ' The line is built as an optional "En <locality>, a " followed by the day, the month name
        ' from Format "MMMM" in the current culture, and the year.
        Localidad = Localidad & Now.Day.ToString & " de " & Format(Now, "MMMM") & " de " & Now.Year.ToString

        For i As Integer = 1 To 1
            doc.Add(New Paragraph(Chunk.NEWLINE))
        Next

        paragraph = New Paragraph
        paragraph.Alignment = Element.ALIGN_CENTER
        paragraph.Font = FontFactory.GetFont("Times", 12)
        paragraph.Add(New Chunk(Localidad))
        doc.Add(paragraph)

        'Cerramos el documento
        doc.Close()

        'Lanzamos el visor de PDF con el documento que acabamos de crear
        System.Diagnostics.Process.Start(carpetaDatosLanteVia & "Consentimientos\" & Archivo)

        ' The form closes after a successful generation, so a later document needs a fresh form
        ' and a fresh template choice.
        Call Me.Close()

    End Sub

    ''' <summary>
    ''' Only the direct children of GroupBox1 are searched; when no box has the requested name, such
    ''' as for DOCTOR, the result is an empty string instead of Nothing.
    ''' </summary>
    Private Function ObtenerValorCaja(nombreCaja As String) As String

        Dim valor As String

        For Each Elemento As Control In GroupBox1.Controls
            If Elemento.Name = "TextBox" & nombreCaja Then
                valor = Elemento.Text
                Exit For
            End If
        Next

        If valor Is Nothing Then
            valor = String.Empty
        End If

        ObtenerValorCaja = valor

    End Function

End Class
