' Builds one prescription page from values copied into private fields, shows it as a bitmap
' preview and prints it through PrintDocument1. The fields are filled in one of three ways: from
' the main form, from the prescriber settings for blank copies, or from the transfer arrays one
' medicine at a time. ImprimirRecetas then loops over the copies. For each one it checks that
' printing is allowed, loads the batch number for the current counter, prints, records and
' advances. Preview and print share DibujarReceta, which lays out every box in hundredths of an
' inch and converts them through the field k set for the target device.
Imports System.Drawing.Printing
Imports System.IO

''' <summary>
''' Shows a prescription as it will be printed and prints it with System.Drawing.Printing: the
''' prescription on screen (TomarDatosDeFormulario), blank ones (enBlanco, NumeroDeCopias) or those
''' handed over by another program in Traspaso_Recetator.xml (ImprimirDesdeTraspaso). Each print
''' takes the number and CVE of the batch row ContadorRecetas_Setup-1, draws the number's Code 128
''' bars, moves the counter on and records the prescription in Recetas_Impresas.
''' </summary>
Public Class FrmVisorReceta

    ''' <summary>
    ''' Set before the form loads: when True, Load takes the prescriber from the settings and the
    ''' copies are printed without recording a patient row.
    ''' </summary>
    Public enBlanco As Boolean = False
    ''' <summary>
    ''' Copies per print; ImprimirRecetas runs Math.Max(NumeroDeCopias, 1) times, so 0 or a negative
    ''' count still prints one.
    ''' </summary>
    Public NumeroDeCopias As Integer = 1
    ''' <summary>Why the last print was refused or failed.</summary>
    Public MensajeError As String = ""
    ''' <summary>What the last page drew: its texts and the bars of the prescription number.</summary>
    Public TextosImpresos As New List(Of String)
    ''' <summary>
    ''' Empty when the page had no prescription number; otherwise the bar pattern that ClaseCB128
    ''' produced for it.
    ''' </summary>
    Public BarrasImpresas As String = ""

    ''' <summary>
    ''' Set only by TomarDatosDeFormulario, and its counter display is refreshed after a successful
    ''' print; stays Nothing for the transfer and for other direct uses.
    ''' </summary>
    Private formularioOrigen As FrmDatosReceta = Nothing
    ''' <summary>
    ''' Number and CVE of the batch row for the current counter, reloaded before each preview and
    ''' each copy; both are empty when the counter falls outside dtRecetas.
    ''' </summary>
    Private NumReceta As String = ""
    Private CVEreceta As String = ""

    ''' <summary>
    ''' Values printed on the page. They start empty, and Escribir skips empty text, so a field
    ''' never filled leaves its box blank.
    ''' </summary>
    Private pNombrePaciente As String = ""
    Private pNacimiento As String = ""
    Private pNIFpaciente As String = ""
    Private pMedicamento As String = ""
    Private pNumEnvases As String = ""
    Private pDuracion As String = ""
    Private pPsologia As String = ""
    Private pUnidades As String = ""
    Private pPauta As String = ""
    Private pNumOrden As String = ""
    Private pFechaPrescripcion As String = ""
    Private pFechaPrevista As String = ""
    Private pDiagnostico As String = ""
    Private pInstruccionesPaciente As String = ""
    Private pInfoFarmaceutico As String = ""
    Private pNombreColegiado As String = ""
    Private pNumColegiado As String = ""
    Private pNIFcolegiado As String = ""
    Private pEspecialidad As String = ""
    Private pDireccionColegiado As String = ""
    Private pCPcolegiado As String = ""

    Public Sub New()
        InitializeComponent()
        ' Straight to the printer, without the progress window.
        PrintDocument1.PrintController = New StandardPrintController
    End Sub

    '-----------------------------------------------------------------
    'DATOS DE LA RECETA
    '-----------------------------------------------------------------
    Public Sub TomarDatosDeFormulario(ByVal f As FrmDatosReceta)
        ' Copies the form's texts at the moment of the call; later edits on the form do not reach
        ' the viewer until this runs again. It must run before Load for the patient's name to show
        ' in LabCopias.
        formularioOrigen = f
        pNombrePaciente = f.TexNombrePaciente.Text
        pNacimiento = f.TexNacimiento.Text
        pNIFpaciente = f.TexNIFpaciente.Text
        pMedicamento = f.TexMedicamento.Text
        pNumEnvases = f.TexNumEnvases.Text
        pDuracion = f.TexDuracion.Text
        pPsologia = f.TexPsologia.Text
        pUnidades = f.TexUnidades.Text
        pPauta = f.TexPauta.Text
        pNumOrden = f.TexNumOrden.Text
        pFechaPrescripcion = f.TexfechaPrescipcion.Text
        pFechaPrevista = f.TexFechaPrevista.Text
        pDiagnostico = f.TexDiagnostico.Text
        pInstruccionesPaciente = f.TexInstruccionesPaciente.Text
        pInfoFarmaceutico = f.TexInstruccionesFarmacia.Text
        pNombreColegiado = f.TexNombreCompletoColegiado.Text
        pNumColegiado = f.TexNumColegiado.Text
        pNIFcolegiado = f.TexNIFcolegiado.Text
        ' Shown marks with "*" a specialty taken from the setting; the mark is not printed.
        pEspecialidad = f.TexEspecialidad.Text.TrimEnd("*"c)
        pDireccionColegiado = f.TexDireccion.Text
        pCPcolegiado = f.TexCPcolegiado.Text
    End Sub

    ''' <summary>
    ''' Prescriber data for pages with no form behind them (blank copies and the transfer). Each
    ''' address pair is joined with one space and trimmed, so an empty first part leaves no leading
    ''' space: an empty street type and a street of "Mayor 3" give "Mayor 3".
    ''' </summary>
    Private Sub TomarDatosDelColegiado()
        pNombreColegiado = DatoColegiado("NOMBRE COMPLETO COLEGIADO", NombreCompletoColegiado_XML)
        pNumColegiado = DatoColegiado("NUMERO DE COLEGIADO", NumColegiado_XML)
        pNIFcolegiado = DatoColegiado("NIF COLEGIADO", NIFcolegiado_XML)
        pEspecialidad = DatoColegiado("ESPECIALIDAD COLEGIADO", Especialidad_XML)
        pDireccionColegiado = (DatoColegiado("TIPO VIA COLEGIADO", TipoViacolegiado_XML) & " " & DatoColegiado("DIRECCION COLEGIADO", DireccionColegiado_XML)).Trim
        pCPcolegiado = (DatoColegiado("CODIGO POSTAL COLEGIADO", CPcolegiado_XML) & " " & DatoColegiado("MUNICIPIO COLEGIADO", MunicipioColegiado_XML)).Trim
    End Sub

    ''' <summary>
    ''' The patient fields are the same for every medicine; the rest come from entry i of the
    ''' per-medicine arrays. Concatenating with "" turns a Nothing entry into an empty string.
    ''' Prescriber fields are left as they are.
    ''' </summary>
    Private Sub TomarDatosDeTraspaso(ByVal i As Integer)
        pNombrePaciente = "" & T_nombrepaciente
        pNacimiento = "" & T_nacimiento
        pNIFpaciente = "" & T_nifPaciente
        pMedicamento = "" & T_nombremedicamento(i)
        pNumEnvases = "" & T_numeroenvases(i)
        pDuracion = "" & T_duraciontratamiento(i)
        pPsologia = "" & T_psologia(i)
        pUnidades = "" & T_unidades(i)
        pPauta = "" & T_pauta(i)
        pNumOrden = "" & T_numerodeordendedispensacion(i)
        pFechaPrescripcion = "" & T_fechaprescripcion(i)
        pFechaPrevista = "" & T_fechaprevistadispensacion(i)
        pDiagnostico = "" & T_diagnostico(i)
        pInstruccionesPaciente = "" & T_instruccionesalpaciente(i)
        pInfoFarmaceutico = "" & T_informacionalfarmaceutico(i)
    End Sub

    Private Sub CargarNumeroActual()
        ' The counter is 1-based while rows are 0-based: counter 1 reads row 0, and counter 50
        ' reads row 49 of a 50-row batch.
        If ContadorRecetas_Setup > 0 And ContadorRecetas_Setup <= dtRecetas.Rows.Count Then
            NumReceta = CStr(dtRecetas.Rows(ContadorRecetas_Setup - 1)("NumReceta"))
            CVEreceta = CStr(dtRecetas.Rows(ContadorRecetas_Setup - 1)("CBreceta"))
        Else
            NumReceta = ""
            CVEreceta = ""
        End If
    End Sub

    '-----------------------------------------------------------------
    'VISOR
    '-----------------------------------------------------------------
    Private Sub FrmVisorReceta_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' A blank print has no patient, so the prescriber comes from the settings; a normal print
        ' must already have its fields set by TomarDatosDeFormulario.
        If enBlanco Then
            TomarDatosDelColegiado()
            LabCopias.Text = NumeroDeCopias.ToString & " receta(s) en blanco"
        Else
            LabCopias.Text = "Receta de " & pNombrePaciente
        End If
        LabEstado.Text = ""
        PrepararVista()
    End Sub

    Private Sub PrepararVista()
        ' Reloads the number so the preview shows the one the next copy will take.
        CargarNumeroActual()
        ' A4 at 96 points per inch.
        Dim bmp As New Bitmap(794, 1123)
        ' The 794 × 1123 bitmap is A4 (8.27 × 11.69 inches) at 96 DPI. With Pixel units and a
        ' scale of DpiX/100, one hundredth of an inch is 0.96 pixels at 96 DPI, so the
        ' 827-hundredths page width lands on 794 pixels.
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            DibujarReceta(g, GraphicsUnit.Pixel, g.DpiX / 100)
        End Using
        PicVista.Image = bmp
    End Sub

    Private Sub BtnImprimir_Click(sender As Object, e As EventArgs) Handles BtnImprimir.Click
        Me.Cursor = Cursors.WaitCursor
        ' On success the viewer closes; on failure it stays open with the reason. Copies printed
        ' before a failure keep their numbers and records.
        If ImprimirRecetas() Then
            Me.Cursor = Cursors.Default
            Me.Close()
        Else
            Me.Cursor = Cursors.Default
            LabEstado.Text = MensajeError
        End If
    End Sub

    Private Sub BtnCerrar_Click(sender As Object, e As EventArgs) Handles BtnCerrar.Click
        Me.Close()
    End Sub

    '-----------------------------------------------------------------
    'IMPRESION
    '-----------------------------------------------------------------
    Private Function PuedeImprimir() As Boolean
        ' The trial is over and the program is not activated: no printing (ComprobarRegistro).
        If PasadoDeTiempo And Not RegistradoOK Then
            ' Checked before every copy. The trial refusal needs both conditions: an expired trial
            ' with RegistradoOK True still prints.
            MensajeError = "Recuerde, el programa no está activado. No podrá imprimir."
            Return False
        End If
        ' A batch used up stops printing, as the print button's TALONARIO AGOTADO does.
        If Not ficheroRecetasXMLvalido Or ContadorRecetas_Setup <= 0 Or ContadorRecetas_Setup >= NumRectasLote Then
            ' Printing needs a valid batch file and a counter from 1 to NumRectasLote - 1. With a
            ' 50-prescription batch, counters 1 to 49 pass and 50 is refused. VB's Or evaluates
            ' all three tests.
            MensajeError = "Ha agotado el talonario de recetas. Debe cargar un nuevo fichero de recetas en formato XML."
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Prints NumeroDeCopias prescriptions, each on the next number of the batch. Returns False
    ''' with MensajeError when printing is refused or fails.
    ''' </summary>
    Public Function ImprimirRecetas() As Boolean
        ' Cleared first so that a message from an earlier run does not survive a successful one.
        MensajeError = ""
        For copia As Integer = 1 To Math.Max(NumeroDeCopias, 1)
            ' Checked per copy, so a batch running out mid-run stops at that copy, with the
            ' earlier copies already printed and counted.
            If Not PuedeImprimir() Then Return False
            CargarNumeroActual()
            Try
                ' An empty name leaves PrintDocument1 on the printer it already has, the default
                ' one unless changed.
                If NombreImpresoraRecetaOficial <> "" Then
                    PrintDocument1.PrinterSettings.PrinterName = NombreImpresoraRecetaOficial
                End If
                PrintDocument1.DocumentName = "Receta " & NumReceta
                ' Print raises PrintPage synchronously, which draws the page with DibujarReceta.
                ' It gives one page per call, so each copy is a separate print job.
                PrintDocument1.Print()
            Catch ex As Exception
                MensajeError = "No se ha podido imprimir la receta." & vbCrLf & ex.Message
                SalvarError("FrmVisorReceta->ImprimirRecetas" & vbCrLf & ex.Message)
                Return False
            End Try
            ' Recording and advancing happen only after Print returns without an exception, so a
            ' failed copy does not use up a number.
            If Not enBlanco Then
                GrabarRecetaImpresa()
            End If
            ' Advances for blank copies too: each blank page takes a batch number.
            IncrementarYsalvarContadoRecetas()
        Next
        ' Refreshes the main form's display to the new counter.
        If formularioOrigen IsNot Nothing Then
            formularioOrigen.MostrarContadorRecetas()
        End If
        Return True
    End Function

    ''' <summary>
    ''' Records the patient and dosing fields of the printed prescription. The number, the CVE and
    ''' some printed fields (packs, duration, dispensing date, diagnosis, pharmacist note) are not
    ''' stored. OleDb binds parameters by position, so the Add order must follow the VALUES list.
    ''' </summary>
    Private Sub GrabarRecetaImpresa()
        Dim bd As New ClassBD
        bd.listaParametros = New Dictionary(Of String, Object)
        bd.listaParametros.Add("@p1", pNombrePaciente)
        bd.listaParametros.Add("@p2", pNIFpaciente)
        bd.listaParametros.Add("@p3", pNacimiento)
        bd.listaParametros.Add("@p4", pMedicamento)
        bd.listaParametros.Add("@p5", pPsologia)
        bd.listaParametros.Add("@p6", pUnidades)
        bd.listaParametros.Add("@p7", pPauta)
        bd.listaParametros.Add("@p8", pFechaPrescripcion)
        bd.listaParametros.Add("@p9", pInstruccionesPaciente)
        bd.comandoSql = "INSERT INTO Recetas_Impresas (NombrePaciente,NifPaciente,Nacimiento,NombreMedicamento,Psologia,Unidades,Pauta,FechaPrescripcion,InstruccionesAlPaciente) VALUES (@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9)"
        bd.respComando = bd.EjecutarComando(pCadenaConexion, bd.comandoSql, bd.listaParametros, False)
    End Sub

    ''' <summary>
    ''' Prints every medicine of Traspaso_Recetator.xml (read by AbrirXMLtraspaso) for its patient,
    ''' on the printer it names, and removes the file so that the next start opens the program.
    ''' </summary>
    Public Sub ImprimirDesdeTraspaso()
        ' Reads the stored counter and the registration state here, because PuedeImprimir relies
        ' on both.
        ContadorRecetas_Setup = LeerContadorDerecetas()
        RegistradoOK = ComprobarRegistro()
        enBlanco = False
        NumeroDeCopias = 1
        ' The transfer carries no prescriber, so it comes from the settings.
        TomarDatosDelColegiado()

        Dim sinImprimir As Integer = 0
        If T_nombremedicamento IsNot Nothing Then
            For i As Integer = 0 To T_nombremedicamento.Length - 1
                ' One prescription per medicine, each on the next batch number.
                TomarDatosDeTraspaso(i)
                If Not ImprimirRecetas() Then
                    ' Counts the failed medicine and all those after it: with three medicines and
                    ' a failure at i = 1, 3 - 1 = 2 are left unprinted.
                    sinImprimir = T_nombremedicamento.Length - i
                    Exit For
                End If
            Next
        End If

        ' The file is removed whether or not every medicine printed, and also when there were
        ' none; a failed delete is only logged.
        Try
            If File.Exists(rutaDatos & "Traspaso_Recetator.xml") Then
                File.Delete(rutaDatos & "Traspaso_Recetator.xml")
            End If
        Catch ex As Exception
            SalvarError("FrmVisorReceta->ImprimirDesdeTraspaso" & vbCrLf & ex.Message)
        End Try

        ' MensajeError still holds the reason from the failed ImprimirRecetas call.
        If sinImprimir > 0 Then
            MsgBox(MensajeError & vbCrLf & "Recetas sin imprimir: " & sinImprimir.ToString, MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub PrintDocument1_PrintPage(sender As Object, e As PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' The printer's graphics work in points. One hundredth of an inch is 0.72 points, so the
        ' 827-hundredths A4 width maps to about 595 points.
        DibujarReceta(e.Graphics, GraphicsUnit.Point, 0.72F)
        e.HasMorePages = False
    End Sub

    '-----------------------------------------------------------------
    'DIBUJO DE LA PÁGINA (A4; medidas en centésimas de pulgada)
    '-----------------------------------------------------------------
    ''' <summary>
    ''' Device units per hundredth of an inch. The page is drawn in the device's own unit (points
    ''' on the printer, pixels on the screen), where text and lines land in the same place.
    ''' </summary>
    Private k As Single = 1

    ''' <summary>
    ''' Sets k and the page unit before any helper draws, since every helper converts through k. The
    ''' layout is in hundredths of an inch: the pharmacy part spans y 30–570, a dashed cut line runs
    ''' at 584, and the patient's part spans y 600–1140 of the 1169-high A4 page. TextosImpresos is
    ''' cleared per page, so after several copies it holds only the last page's texts.
    ''' </summary>
    Private Sub DibujarReceta(ByVal g As Graphics, ByVal unidad As GraphicsUnit, ByVal escala As Single)
        TextosImpresos.Clear()
        g.PageUnit = unidad
        k = escala
        Dim x0 As Integer = 40
        DibujarParteFarmacia(g, x0, 30)
        Using p As New Pen(Color.Gray, 1)
            p.DashStyle = Drawing2D.DashStyle.Dash
            g.DrawLine(p, 20 * k, 584 * k, 807 * k, 584 * k)
        End Using
        DibujarParteInstrucciones(g, x0, 600)
    End Sub

    ''' <summary>
    ''' Turns a rectangle in hundredths of an inch into device units through k; Imagen does the same
    ''' for pictures.
    ''' </summary>
    Private Sub Rectangulo(ByVal g As Graphics, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer)
        g.DrawRectangle(Pens.Black, x * k, y * k, w * k, h * k)
    End Sub

    Private Sub Imagen(ByVal g As Graphics, ByVal img As Image, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer)
        g.DrawImage(img, New RectangleF(x * k, y * k, w * k, h * k))
    End Sub

    ''' <summary>
    ''' The 747 × 540 box is tiled by the boxes below. The dosing row's widths add to
    ''' 110+160+110+150+217 = 747, the left column is 370 wide beside the 377-wide prescriber block,
    ''' and the CVE row closes the box at 460 + 80 = 540. Moving one box means adjusting its
    ''' neighbours. A missing college logo leaves its space empty.
    ''' </summary>
    Private Sub DibujarParteFarmacia(ByVal g As Graphics, ByVal x0 As Integer, ByVal y0 As Integer)
        Rectangulo(g, x0, y0, 747, 540)

        Dim logoColegio As Image = LeerLogo("LogoColegio")
        If logoColegio IsNot Nothing Then
            Imagen(g, logoColegio, x0 + 5, y0 + 5, 110, 60)
        End If
        Escribir(g, "RECETA MÉDICA", x0 + 125, y0 + 4, 290, 30, 13, FontStyle.Bold)
        Escribir(g, "Asistencia sanitaria privada", x0 + 125, y0 + 36, 290, 18, 8, FontStyle.Regular)
        DibujarNumero(g, x0 + 425, y0 + 6)

        Caja(g, "Medicamento (denominación, dosis, forma farmacéutica, vía de administración)", pMedicamento, x0, y0 + 80, 747, 120, 11)
        Caja(g, "Nº envases", pNumEnvases, x0, y0 + 200, 110, 45, 10)
        Caja(g, "Posología", pPsologia, x0 + 110, y0 + 200, 160, 45, 10)
        Caja(g, "Unidades", pUnidades, x0 + 270, y0 + 200, 110, 45, 10)
        Caja(g, "Pauta", pPauta, x0 + 380, y0 + 200, 150, 45, 10)
        Caja(g, "Duración del tratamiento", pDuracion, x0 + 530, y0 + 200, 217, 45, 10)

        Caja(g, "Paciente (nombre y apellidos)", pNombrePaciente, x0, y0 + 245, 370, 45, 10)
        Caja(g, "Año de nacimiento", pNacimiento, x0, y0 + 290, 185, 45, 10)
        Caja(g, "DNI / NIF", pNIFpaciente, x0 + 185, y0 + 290, 185, 45, 10)
        Caja(g, "Fecha de prescripción", pFechaPrescripcion, x0, y0 + 335, 125, 45, 10)
        Caja(g, "Fecha prevista dispensación", pFechaPrevista, x0 + 125, y0 + 335, 145, 45, 9)
        Caja(g, "Nº orden disp.", pNumOrden, x0 + 270, y0 + 335, 100, 45, 10)

        DibujarPrescriptor(g, x0 + 370, y0 + 245, 377, 215)

        Caja(g, "Información al farmacéutico", pInfoFarmaceutico, x0, y0 + 380, 370, 80, 9)
        Caja(g, "Código de verificación electrónica (CVE)", CVEreceta, x0, y0 + 460, 747, 80, 9)
    End Sub

    ''' <summary>
    ''' The rows stack to the box height, 40 + 45 + 80 + 45 + 50 + 150 + 60 + 70 = 540, and each
    ''' row's widths add to 747.
    ''' </summary>
    Private Sub DibujarParteInstrucciones(ByVal g As Graphics, ByVal x0 As Integer, ByVal y0 As Integer)
        Rectangulo(g, x0, y0, 747, 540)
        Escribir(g, "INSTRUCCIONES AL PACIENTE", x0 + 10, y0 + 8, 400, 24, 13, FontStyle.Bold)
        Escribir(g, "Receta nº " & NumReceta, x0 + 480, y0 + 10, 260, 20, 11, FontStyle.Bold)

        Caja(g, "Paciente", pNombrePaciente, x0, y0 + 40, 560, 45, 10)
        Caja(g, "Año de nacimiento", pNacimiento, x0 + 560, y0 + 40, 187, 45, 10)
        Caja(g, "Medicamento", pMedicamento, x0, y0 + 85, 747, 80, 10)
        Caja(g, "Nº envases", pNumEnvases, x0, y0 + 165, 110, 45, 10)
        Caja(g, "Posología", pPsologia, x0 + 110, y0 + 165, 160, 45, 10)
        Caja(g, "Unidades", pUnidades, x0 + 270, y0 + 165, 110, 45, 10)
        Caja(g, "Pauta", pPauta, x0 + 380, y0 + 165, 150, 45, 10)
        Caja(g, "Duración del tratamiento", pDuracion, x0 + 530, y0 + 165, 217, 45, 10)
        Caja(g, "Diagnóstico", pDiagnostico, x0, y0 + 210, 747, 50, 10)
        Caja(g, "Instrucciones al paciente", pInstruccionesPaciente, x0, y0 + 260, 747, 150, 10)
        Caja(g, "Prescriptor", (pNombreColegiado & " · Nº colegiado " & pNumColegiado & " · " & pEspecialidad).Trim, x0, y0 + 410, 560, 60, 10)
        Caja(g, "Fecha de prescripción", pFechaPrescripcion, x0 + 560, y0 + 410, 187, 60, 10)
        Caja(g, "Dirección", (pDireccionColegiado & " " & pCPcolegiado).Trim, x0, y0 + 470, 747, 70, 9)
    End Sub

    ''' <summary>
    ''' The text runs in a column w - 110 wide. That keeps the right 110 for the prescriber logo,
    ''' drawn at x + w - 104 with a width of 98. The signature label sits 18 above the block's
    ''' bottom.
    ''' </summary>
    Private Sub DibujarPrescriptor(ByVal g As Graphics, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer)
        Rectangulo(g, x, y, w, h)
        Escribir(g, "Prescriptor", x + 4, y + 2, 200, 14, 7, FontStyle.Regular)
        Escribir(g, pNombreColegiado, x + 4, y + 18, w - 110, 36, 10, FontStyle.Bold)
        Escribir(g, "Nº colegiado: " & pNumColegiado, x + 4, y + 56, w - 110, 18, 9, FontStyle.Regular)
        Escribir(g, "NIF: " & pNIFcolegiado, x + 4, y + 74, w - 110, 18, 9, FontStyle.Regular)
        Escribir(g, pEspecialidad, x + 4, y + 92, w - 110, 18, 9, FontStyle.Regular)
        Escribir(g, pDireccionColegiado, x + 4, y + 110, w - 110, 18, 8, FontStyle.Regular)
        Escribir(g, pCPcolegiado, x + 4, y + 128, w - 110, 18, 8, FontStyle.Regular)
        Dim logoColegiado As Image = LeerLogo("LogoColegiado")
        If logoColegiado IsNot Nothing Then
            Imagen(g, logoColegiado, x + w - 104, y + 6, 98, 70)
        End If
        Escribir(g, "Firma del prescriptor", x + 4, y + h - 18, 200, 14, 7, FontStyle.Regular)
    End Sub

    ''' <summary>
    ''' The prescription number as Code 128 (set B) bars with the number under them.
    ''' </summary>
    Private Sub DibujarNumero(ByVal g As Graphics, ByVal x As Integer, ByVal y As Integer)
        ' With no number, no bars are drawn and BarrasImpresas stays empty, but the "Nº " label is
        ' still written.
        BarrasImpresas = ""
        If NumReceta <> "" Then
            Dim cb As New ClaseCB128
            BarrasImpresas = cb.CodigoBarraCerosYunos(NumReceta, "b")
            ' The bar area is 300 × 42 hundredths, rounded to whole device units because the
            ' coordinates go in as integers; the number text starts 4 hundredths below it.
            cb.DibujaCodigoBarras(g, BarrasImpresas, CInt(x * k), CInt(y * k), CInt(300 * k), CInt(42 * k))
        End If
        Escribir(g, "Nº " & NumReceta, x + 10, y + 46, 300, 20, 11, FontStyle.Bold)
    End Sub

    ''' <summary>
    ''' A 7-point label at the top and the value below it in bold at the given size; the value's
    ''' rectangle is h - 18 high so it fits under the label inside the box.
    ''' </summary>
    Private Sub Caja(ByVal g As Graphics, ByVal etiqueta As String, ByVal valor As String, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer, ByVal tamaño As Single)
        Rectangulo(g, x, y, w, h)
        Escribir(g, etiqueta, x + 4, y + 2, w - 8, 14, 7, FontStyle.Regular)
        Escribir(g, valor, x + 4, y + 16, w - 8, h - 18, tamaño, FontStyle.Bold)
    End Sub

    Private Sub Escribir(ByVal g As Graphics, ByVal texto As String, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer, ByVal tamaño As Single, ByVal estilo As FontStyle)
        ' Empty text is neither drawn nor added to TextosImpresos.
        If String.IsNullOrEmpty(texto) Then Exit Sub
        TextosImpresos.Add(texto)
        ' The size in points, given in page units (World): so it prints at its size on Mono too.
        Using f As New Font("Arial", tamaño * k * 100 / 72, estilo, GraphicsUnit.World)
            ' The font size goes from points to hundredths (× 100/72), then to device units (× k).
            ' On the printer, 10 points gives 10 × 0.72 × 100/72 = 10 point units; on a 96 DPI
            ' screen, 10 × 0.96 × 100/72 ≈ 13.3 pixels. DrawString with a layout rectangle wraps
            ' the text inside it and clips what does not fit.
            g.DrawString(texto, f, Brushes.Black, New RectangleF(x * k, y * k, w * k, h * k))
        End Using
    End Sub

End Class
