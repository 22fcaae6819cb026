' Builds a prescription from medicines picked in FormMedicamentos or typed into TextBox1, prints
' it on the configured prescription printer and, when the user chooses, hands its rows marked RMO
' to FormImpRecetaOficial. The caller fills the public patient fields before showing the form and
' can read RetortoMedicamentos afterwards, where GuardarMedicacion gathers one trimmed line per
' medication. Printing starts in BtnImprimir_Click, which copies the global position offsets into
' localPuestoX/YrecetasNombre; the page handler then moves that Y value down as it draws the
' letterhead, patient name, wrapped body text, date and doctor block. The recetaImprimida and
' Escape flags decide whether closing the form asks to keep unprinted medication.
Imports System.Drawing.Printing
Imports System.IO
Imports System.Windows.Forms.Keys

Public Class FormReceta
    ''' <summary>
    ''' Load copies these into the labels, and an empty pacienteNombre stops GuardarMedicacion and
    ''' the unprinted-prescription prompt on closing.
    ''' </summary>
    Public pacienteNombre As String = ""
    Public pacienteDni As String = ""
    Public pacienteAnyoNacimiento As String = ""
    ''' <summary>
    ''' When True, the closing prompt is skipped and Label5 is hidden on load.
    ''' </summary>
    Public noGuardarEnHC As Boolean = False
    ''' <summary>
    ''' Newline-separated list of trimmed medication lines; it is set to Nothing when the user
    ''' declines to keep an unprinted prescription.
    ''' </summary>
    Public RetortoMedicamentos As String = ""
    ''' <summary>
    ''' Replaced on every print; ImprimirTextoLargo reads its paper size to find where to wrap.
    ''' </summary>
    Private PD As New Printing.PrintDocument
    Private PDvisor As New Printing.PrintDocument
    Private WithEvents DocumentoVisor As New Printing.PrintDocument
    ''' <summary>
    ''' Set only by the Escape key, so a form closed that way skips the closing prompt and saves
    ''' nothing.
    ''' </summary>
    Private Escape As Boolean = False
    Private listaMedicamentos As List(Of DataGridViewRow) = Nothing
    Private dtMedicamentos As DataTable = Nothing
    ''' <summary>
    ''' Set by the page handler or by a successful official print; once True the closing prompt is
    ''' not shown.
    ''' </summary>
    Private recetaImprimida As Boolean = False
    Private recetaOficialImprimida As Boolean = False
    ''' <summary>
    ''' Table returned by FormImpRecetaOficial, passed back to it when the official prescription is
    ''' reprinted.
    ''' </summary>
    Private dtMedicamentosOficiales As DataTable = Nothing

    ''' <summary>
    ''' Working copies of the global offsets, in millimetres; page drawing changes the Y value as it
    ''' goes down the page.
    ''' </summary>
    Private localPuestoXrecetasNombre As Integer = 0
    Private localPuestoYrecetasNombre As Integer = 0

    Private Sub BtnImprimir_Click(sender As Object, e As EventArgs) Handles BtnImprimir.Click
        ' An empty text box only beeps: nothing is printed or saved.
        If TextBox1.Text.Length = 0 Then
            Beep()
            Exit Sub
        End If

        Cursor = Cursors.WaitCursor

        ' Reset from the globals on each print because the previous page left the Y value below
        ' its last line; without this each print would start lower.
        localPuestoXrecetasNombre = puestoXrecetasNombre
        localPuestoYrecetasNombre = puestoYrecetasNombre

        PD = New Printing.PrintDocument

        ' The configured printer is chosen by exact name match; if none matches, PD keeps the
        ' default printer.
        Dim h As Integer = 0
        For h = 0 To PrinterSettings.InstalledPrinters.Count - 1
            If PrinterSettings.InstalledPrinters(h).ToString = puestoImpresoraRecetas Then
                PD.PrinterSettings.PrinterName = PrinterSettings.InstalledPrinters(h).ToString
                Exit For
            End If
        Next
        ' The handler is added to the newly created PD, so each print runs it once.
        AddHandler PD.PrintPage, AddressOf Pd_PrintPage_Evento_RecetaDelantera
        PD.Print()

        ' Medication is saved once Print returns, while recetaImprimida is set inside the page
        ' handler.
        GuardarMedicacion()
        Cursor = Cursors.Default
    End Sub

    Private Sub GuardarMedicacion()
        ' Only runs with both body text and a patient name.
        If Trim(TextBox1.Text) <> "" And pacienteNombre <> "" Then
            Dim lineas$() = Split(TextBox1.Text, vbNewLine)
            For cont = 0 To lineas.Length - 1
                If lineas(cont).Trim <> "" Then
                    ' The check is a substring search on the untrimmed line, so a line already
                    ' contained in a saved one is skipped; with "Paracetamol 1g" saved, a line
                    ' "Paracetamol" is not added again.
                    If InStr(RetortoMedicamentos, lineas(cont)) = 0 Then
                        RetortoMedicamentos += lineas(cont).Trim + vbNewLine
                    End If
                End If
            Next
        End If
    End Sub

    Private Sub Pd_PrintPage_Evento_RecetaDelantera(sender As Object, e As PrintPageEventArgs)
        ' The body uses the text box's font face and size so the paper matches the screen.
        Dim font As New Font(TextBox1.Font.Name, TextBox1.Font.Size)
        Dim lienzo As Graphics = e.Graphics
        Dim unidad As Integer
        ' The original unit is kept so it can be restored for ImprimirTextoLargo and at the end of
        ' the page.
        unidad = lienzo.PageUnit
        lienzo.PageUnit = GraphicsUnit.Millimeter

        Dim font3 As New Font("arial", 10, FontStyle.Bold)
        Dim texto_actual As String = ""
        Dim altoFuente As Single = lienzo.MeasureString("A", font3).Height

        ' The letterhead (logo plus company rows) is drawn only when recetaSinMembrete is False,
        ' and it shifts the rest of the page down 30 mm.
        If Not recetaSinMembrete Then
            If FormMain.PictureBoxLogo.Image IsNot Nothing Then
                Dim altoLogo As Single = 25
                ' The logo is 25 mm tall and keeps its aspect ratio: a 400×200 image becomes 50 mm
                ' wide.
                Dim anchoLogo As Single = (altoLogo * FormMain.PictureBoxLogo.Image.Width / FormMain.PictureBoxLogo.Image.Height)
                Dim desplazamientoH As Single = 0.0
                Dim desplazamientoV As Single = 0.0

                lienzo.DrawImage(FormMain.PictureBoxLogo.Image, localPuestoXrecetasNombre + desplazamientoH, localPuestoYrecetasNombre + desplazamientoV, anchoLogo, altoLogo)
            End If

            Dim rowsDatosEmp() As DataRow = pConfiguracion.VerticalGrupo("DATOS EMPRESA", False)
            Dim contDatosDerecha As Integer = 0
            ' Each non-empty valor1 in the company group is right-aligned so it ends at X + 192
            ' mm, one bold line height below the previous one.
            For x As Integer = 0 To rowsDatosEmp.Length - 1
                If Not IsDBNull(rowsDatosEmp(x).Item("valor1")) AndAlso Not String.IsNullOrEmpty(rowsDatosEmp(x).Item("valor1")) Then
                    texto_actual = Trim(rowsDatosEmp(x).Item("valor1"))
                    lienzo.DrawString(texto_actual, font3, Brushes.Black, CInt(localPuestoXrecetasNombre + 192) - lienzo.MeasureString(texto_actual, font3).Width, localPuestoYrecetasNombre + contDatosDerecha * altoFuente)
                    contDatosDerecha += 1
                End If
            Next
            localPuestoYrecetasNombre += 30
        End If

        ' The patient name sits at the current offsets, under the letterhead when one was drawn.
        lienzo.DrawString(pacienteNombre, font, Brushes.Black, localPuestoXrecetasNombre, localPuestoYrecetasNombre)

        ' ImprimirTextoLargo converts millimetre positions to the original unit itself, so the
        ' unit is switched back before calling it.
        lienzo.PageUnit = unidad
        ImprimirTextoLargo(TextBox1.Text, lienzo, font)
        lienzo.PageUnit = GraphicsUnit.Millimeter

        Dim fechaPorExtenso As String = ""
        Dim localidad As String = pConfiguracion.Vertical("LOCALIDAD", False)
        If Not String.IsNullOrEmpty(localidad) Then
            fechaPorExtenso += "En " & localidad & " a, "
        End If
        ' Produces, for example, "En <localidad> a, 5 de <month name> de <year>", with the
        ' locality part left out when it is not configured.
        fechaPorExtenso += Now.Day.ToString & " de " & Strings.Format(Now, "MMMM") & " de " & Now.Year.ToString
        texto_actual = fechaPorExtenso
        ' Drawn at localPuestoYrecetasNombre, which ImprimirTextoLargo has moved below the last line
        ' of the body text.
        lienzo.DrawString(texto_actual, font3, Brushes.Black, CInt(localPuestoXrecetasNombre + 192) - lienzo.MeasureString(texto_actual, font3).Width, localPuestoYrecetasNombre)

        ' The signature block is printed only for users flagged as doctors, right-aligned 25 mm
        ' below the date, with the collegiate number on a second line when present.
        If UsuarioApp.EsMedico Then
            Dim nombreMedico As String = ""
            If UsuarioApp.Genero Then 'MASCULINO
                nombreMedico += "DR. D. "
            Else
                nombreMedico += "DRA. DÑA. "
            End If
            nombreMedico += UCase(UsuarioApp.Nombre)
            If Not String.IsNullOrEmpty(UsuarioApp.NumColegiado) Then nombreMedico += vbNewLine & "NÚMERO COLEGIADO: " & UsuarioApp.NumColegiado
            texto_actual = nombreMedico
            lienzo.DrawString(texto_actual, font3, Brushes.Black, CInt(localPuestoXrecetasNombre + 192) - lienzo.MeasureString(texto_actual, font3).Width, localPuestoYrecetasNombre + 25)
        End If

        lienzo.PageUnit = unidad
        ' Marks the prescription as printed so closing the form does not prompt.
        recetaImprimida = True
    End Sub
    Private Sub ImprimirTextoLargo(Texto As String, lienzo As Graphics, Letra As Font)
        ' PaperSize is given in hundredths of an inch.
        Dim AnchoInicial As Single = PD.PrinterSettings.DefaultPageSettings.PaperSize.Width
        Dim AltoInicial As Single = PD.PrinterSettings.DefaultPageSettings.PaperSize.Height

        Dim X As Single = puestoXrecetas
        ' The body starts at the global body offsets added to the current Y, which already holds
        ' the header height.
        Dim Y As Single = localPuestoYrecetasNombre + puestoYrecetas

        Dim unidad As Integer = lienzo.PageUnit
        lienzo.PageUnit = GraphicsUnit.Millimeter
        Dim AnchoEnMilimetros As Single = lienzo.MeasureString("A", Letra).Width
        lienzo.PageUnit = unidad

        Dim relacion As Single
        ' Ratio of page units per millimetre, taken from the width of "A" in both units; with the
        ' printer's Display unit (1/100 inch) it is about 3.94, so a 20 mm offset becomes about 79
        ' units.
        relacion = lienzo.MeasureString("A", Letra).Width / AnchoEnMilimetros

        X = X * relacion
        Y = Y * relacion

        ' The line height is in the current unit, the same unit as the scaled X and Y.
        Dim AltoDeLinea As Single = lienzo.MeasureString("A", Letra).Height

        Dim Lineas() As String = Split(Texto, vbNewLine)
        Dim Palabra As String = ""

        Dim Linea As Integer = 0
        Dim Cont As Integer
        Dim JJ As Integer
        For Cont = 0 To Lineas.Length - 1
            Dim Words As String() = Split(Lineas(Cont), " ")
            Dim Temporal As String = ""
            For JJ = 0 To Words.Length - 1
                Palabra = Words(JJ)
                ' A word that would cross paper width minus X wraps, so the right margin mirrors
                ' the left one; the line built so far is drawn and the word starts the next one.
                If X + lienzo.MeasureString(Temporal + Palabra, Letra).Width > AnchoInicial - X Then
                    lienzo.DrawString(Temporal, Letra, Brushes.Black, X, Y + (Linea * AltoDeLinea))
                    Linea += 1
                    Temporal = Palabra & " "

                Else
                    Temporal = Temporal & Palabra & " "
                End If
            Next
            ' The remaining words of each source line are drawn, so every source line, even an
            ' empty one, uses at least one line of height.
            lienzo.DrawString(Temporal, Letra, Brushes.Black, X, Y + (Linea * AltoDeLinea))
            Linea += 1
        Next

        ' The bottom of the text is converted back to millimetres for the date: Y = 300 units, 5
        ' lines of 18 and ratio 3.94 give (300 + 90) / 3.94 ≈ 99 mm.
        localPuestoYrecetasNombre = CInt((Y + Linea * AltoDeLinea) / relacion)
    End Sub

    Private Sub FrmReceta_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The prompt appears only when saving is enabled, the form was not closed with Escape, and
        ' there is unprinted text for a named patient.
        If Not noGuardarEnHC Then
            If Not Escape Then
                If Trim(TextBox1.Text) <> "" And pacienteNombre <> "" And Not recetaImprimida Then
                    If MsgBox("Receta sin imprimir." & vbCrLf &
                              "¿Desea incluir la medicación prescrita en el tratamiento del paciente?",
                              MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Receta no impresa") = MsgBoxResult.Yes Then
                        GuardarMedicacion()
                    Else
                        ' Declining clears the accumulated medication, including any lines that
                        ' were already in RetortoMedicamentos.
                        listaMedicamentos = Nothing
                        RetortoMedicamentos = Nothing
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub FrmReceta_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                Escape = True
                Me.Close()
            Case F1
                SeleccionarMedicamento()
            Case F3
                BtnImprimir.PerformClick()

            Case Else
                'Nada
        End Select
    End Sub

    Private Sub FrmReceta_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Cursor = Cursors.WaitCursor
        Dim Resolucion As Rectangle = My.Computer.Screen.Bounds
        ' Centres the form on the primary screen: a 1920-pixel screen and an 800-pixel form give X
        ' = 560.
        Dim Xcentro = (Resolucion.Width - Me.Width) \ 2
        Dim YCentro = (Resolucion.Height - Me.Height) \ 2
        Me.Location = New Point(Xcentro, YCentro)
        Me.BackColor = My.Settings.ColorFormPrincipal
        For Each control As Control In Me.Controls
            ' Only labels and radio buttons placed directly on the form get the configured text
            ' colour; controls inside containers keep theirs.
            If (TypeOf control Is Label) Or (TypeOf control Is RadioButton) Then
                control.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        LabelPaciente.Text = pacienteNombre
        LabelDni.Text = pacienteDni
        LabelNacimiento.Text = pacienteAnyoNacimiento
        If noGuardarEnHC Then
            Label5.Visible = False
        End If
    End Sub
    Private Sub SeleccionarMedicamento()
        Dim F As New FormMedicamentos
        F.modoCaptura = True
        F.ShowDialog()
        ' A Nothing list leaves the current selection and text unchanged.
        If F.lMedicamentosSeleccionados IsNot Nothing Then
            listaMedicamentos = New List(Of DataGridViewRow)
            ' The list from the dialog replaces the previous selection as a whole.
            listaMedicamentos = F.lMedicamentosSeleccionados
            PresentarMedicamentosSeleccionados()
        End If
        F.Dispose()
    End Sub

    Private Sub PresentarMedicamentosSeleccionados()
        If listaMedicamentos.Count > 0 Then
            Dim Linea1 As String = ""
            Dim Linea2 As String = ""

            ' Rebuilt on each selection, so it holds only the RMO rows of the latest selection.
            dtMedicamentos = New DataTable
            Dim columnMedicamentos As DataColumn = Nothing
            columnMedicamentos = New DataColumn
            columnMedicamentos.ColumnName = "Id_medicamento"
            columnMedicamentos.DataType = System.Type.GetType("System.Int32")
            dtMedicamentos.Columns.Add(columnMedicamentos)

            columnMedicamentos = New DataColumn
            columnMedicamentos.ColumnName = "Nombre Comercial"
            columnMedicamentos.DataType = System.Type.GetType("System.String")
            dtMedicamentos.Columns.Add(columnMedicamentos)

            columnMedicamentos = New DataColumn
            columnMedicamentos.ColumnName = "RMO"
            columnMedicamentos.DataType = System.Type.GetType("System.Int32")
            dtMedicamentos.Columns.Add(columnMedicamentos)
            For Each Medicamento As DataGridViewRow In listaMedicamentos
                ' Medicines with a usage note are written as "name: usage", the others by name
                ' alone; new lines are added after any text already in the box.
                If Not String.IsNullOrEmpty(Medicamento.Cells("Modo de Empleo").Value.ToString) Then
                    If String.IsNullOrEmpty(Linea2) Then
                        Linea2 = Medicamento.Cells("Nombre Comercial").Value.ToString & ": " & Medicamento.Cells("Modo de Empleo").Value.ToString
                    Else
                        Linea2 = vbNewLine & Medicamento.Cells("Nombre Comercial").Value.ToString & ": " & Medicamento.Cells("Modo de Empleo").Value.ToString
                    End If
                    If TextBox1.Text.Length = 0 Then
                        TextBox1.Text = Linea2
                    Else
                        TextBox1.AppendText(vbNewLine & Linea2)
                    End If
                Else
                    If String.IsNullOrEmpty(Linea1) Then
                        Linea1 = Medicamento.Cells("Nombre Comercial").Value.ToString
                    Else
                        Linea1 = vbNewLine & Medicamento.Cells("Nombre Comercial").Value.ToString
                    End If
                    If TextBox1.Text.Length = 0 Then
                        TextBox1.Text = Linea1
                    Else
                        TextBox1.AppendText(vbNewLine & Linea1)
                    End If
                End If

                Dim filaMedicamento As DataRow = Nothing
                ' Only rows whose RMO cell is true go into the official-prescription table.
                If CBool(Medicamento.Cells("RMO").Value) Then
                    filaMedicamento = dtMedicamentos.NewRow()
                    filaMedicamento("Id_medicamento") = CInt(Medicamento.Cells("Id_medicamento").Value)
                    filaMedicamento("RMO") = CInt(Medicamento.Cells("RMO").Value)
                    filaMedicamento("Nombre Comercial") = CStr(Medicamento.Cells("Nombre Comercial").Value)
                    dtMedicamentos.Rows.Add(filaMedicamento)
                End If
            Next
            ' When the selection has any RMO medicine, the official prescription dialog opens at
            ' once and its button stays enabled for reprints.
            If dtMedicamentos.Rows.Count > 0 Then
                ImprimirRecetaOficial()
                BtnImprimirRO.Enabled = True
            End If
        End If
    End Sub

    Private Sub ImprimirRecetaOficial()
        If dtMedicamentos IsNot Nothing Then
            If dtMedicamentos.Rows.Count > 0 Then
                ' Users without the Recetator permission are told so and nothing is printed.
                If Not UsuarioApp.Recetator Then
                    MsgBox("Usted no está habilitado para usar Recetator para la impresión de recetas oficiales. Consulte al administrador.", MsgBoxStyle.Information)
                    Exit Sub
                End If
                ' A reprint needs confirmation because it uses the next official prescription
                ' number.
                If recetaOficialImprimida Then
                    Dim informe As DialogResult = MessageBox.Show("La receta oficial aparece como imprimida ya." & vbCrLf &
                                                                  "Si la imprime de nuevo será con el siguiente número de receta oficial." & vbCrLf &
                                                                  "¿Desea continuar?", "Imprimir receta oficial", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If informe = DialogResult.No Then
                        Exit Sub
                    End If
                End If
                Dim F As New FormImpRecetaOficial
                ' A reprint passes the table returned by the last run instead of the raw
                ' selection.
                If recetaOficialImprimida Then
                    F.dtMedicamentosOficiales = dtMedicamentosOficiales
                Else
                    F.dtMedicamentos = dtMedicamentos
                End If

                F.pacienteNombre = pacienteNombre
                F.pacienteDni = pacienteDni
                F.pacienteAnyoNacimiento = pacienteAnyoNacimiento
                F.ShowDialog()

                ' The returned table is kept whether or not printing happened.
                dtMedicamentosOficiales = New DataTable
                dtMedicamentosOficiales = F.dtMedicamentosOficiales

                ' A successful official print saves the medication and suppresses the closing
                ' prompt.
                If F.seImprimio Then
                    GuardarMedicacion()
                    recetaOficialImprimida = True
                    recetaImprimida = True
                End If
                F.Dispose()
            Else
                MessageBox.Show("No hay medicamentos para receta oficial.", "Imprimir receta oficial", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Else
            MessageBox.Show("No hay medicamentos para receta oficial.", "Imprimir receta oficial", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub
    Private Sub BtnRecetas_Click(sender As Object, e As EventArgs) Handles BtnRecetas.Click
        SeleccionarMedicamento()
    End Sub

    ''' <summary>
    ''' Draws only the body text, in Arial 11, and like the printed page it moves
    ''' localPuestoYrecetasNombre below the last line.
    ''' </summary>
    Private Sub pd_PrintPage_Evento_Visor(sender As Object, e As PrintPageEventArgs)
        Dim font As New Font("Arial", 11)
        Dim lienzo As Graphics = e.Graphics
        ImprimirTextoLargo(TextBox1.Text, lienzo, font)
    End Sub

    Private Sub BtnImprimir_Paint(sender As Object, e As PaintEventArgs) Handles BtnImprimir.Paint
        ' Draws the "F3" shortcut hint in the button's top-left corner.
        e.Graphics.DrawString("F3", New Font("tahoma", 8, FontStyle.Underline), Brushes.DarkRed, 2, 2)
    End Sub

    Private Sub TextBox1_GotFocus(sender As Object, e As EventArgs) Handles TextBox1.GotFocus
        ' Moves the caret past the existing text so typing continues at the end.
        TextBox1.SelectionStart = TextBox1.Text.Length + 1
    End Sub
    ''' <summary>
    ''' Writes a fixed XML document with one patient element and one medication element to
    ''' traspaso_recetator.xml in the startup folder, replacing any earlier file; no values are
    ''' taken from the form.
    ''' </summary>
    Private Sub CrearXMLtraspaso()
        Dim documento As New StreamWriter(Application.StartupPath & "\traspaso_recetator.xml")
        documento.WriteLine("<?xml version=""1.0""?>")
        documento.WriteLine("<documento>")
        documento.WriteLine("<paciente>")
        documento.WriteLine("<nombrepaciente>NOMBRE COMPLETO PACIENTE</nombrepaciente>")
        documento.WriteLine("<nacimiento>0000</nacimiento>")
        documento.WriteLine("<nifpaciente>000000000X</nifpaciente>")
        documento.WriteLine("</paciente>")

        documento.WriteLine("<medicamento>")
        documento.WriteLine("<nombremedicamento>MEDICAMENTO NOMBRE</nombremedicamento>")
        documento.WriteLine("<numeroenvases>1</numeroenvases>")
        documento.WriteLine("<duraciontratamiento>X DIAS</duraciontratamiento>")
        documento.WriteLine("<psologia>1-0-1</psologia>")
        documento.WriteLine("<unidades>2</unidades>")
        documento.WriteLine("<pauta>X HORAS</pauta>")
        documento.WriteLine("<fechaprescripcion>01/02/2013</fechaprescripcion>")
        documento.WriteLine("<numerodeordendedispensacion>1</numerodeordendedispensacion>")
        documento.WriteLine("<fechaprevistadispensacion>01/03/2013</fechaprevistadispensacion>")
        documento.WriteLine("<informacionalfarmaceutico>INFORMACION AL FARMACEUTICO</informacionalfarmaceutico>")
        documento.WriteLine("<instruccionesalpaciente>INSTRUCCIONES AL PACIENTE</instruccionesalpaciente>")
        documento.WriteLine("<diagnostico>DIAGNOSTICO</diagnostico>")
        documento.WriteLine("</medicamento>")

        documento.WriteLine("</documento>")
        documento.Close()
    End Sub

    Private Sub BtnImprimirRO_Click(sender As Object, e As EventArgs) Handles BtnImprimirRO.Click
        ImprimirRecetaOficial()
    End Sub

    Private Sub FormReceta_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Restores the cursor that Load switched to the wait cursor.
        Cursor = Cursors.Default
    End Sub
End Class
