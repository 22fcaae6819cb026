Imports System.Drawing.Printing

''' <summary>
''' Imprime el contenido de un DataGridView en la impresora predeterminada: título, cabeceras y
''' filas, con las columnas repartidas en el ancho de la página según su ancho en pantalla y con
''' tantas páginas como hagan falta. Se usa como módulo: se fijan los márgenes (centésimas de
''' pulgada) y el tamaño de fuente, y se llama a ImprimirDataGridView.
''' </summary>
Public Module ClasePrintDGV

    Public Property MargenIzquierdo As Integer = 40
    Public Property MargenSuperior As Integer = 40
    Public Property MargenDerecho As Integer = 40
    Public Property MargenInferior As Integer = 40
    Public Property TamañoFuente As Integer = 8

    Private rejilla As DataGridView
    Private tituloListado As String = ""
    Private columnasImprimir As List(Of DataGridViewColumn)
    Private filaSiguiente As Integer = 0
    Private numeroPagina As Integer = 0

    ''' <summary>
    ''' Imprime la rejilla. apaisado gira la página. cabeceras lista, separadas por espacios, las
    ''' cabeceras de las columnas a imprimir (una @ dentro de una cabecera hace de espacio: 
    ''' "Motivo@Consulta"); vacío imprime todas las columnas visibles de texto. Devuelve True si
    ''' el trabajo se envió a la impresora.
    ''' </summary>
    Public Function ImprimirDataGridView(dgv As DataGridView, titulo As String, apaisado As Boolean, cabeceras As String) As Boolean

        rejilla = dgv
        tituloListado = titulo
        columnasImprimir = SeleccionarColumnas(dgv, cabeceras)
        filaSiguiente = 0
        numeroPagina = 0

        If columnasImprimir.Count = 0 Then
            MessageBox.Show("No hay columnas que imprimir.", "Imprimir", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If

        Try
            Using documento As New PrintDocument
                If Not documento.PrinterSettings.IsValid Then
                    MessageBox.Show("No se ha encontrado ninguna impresora instalada.", "Imprimir", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If
                documento.DocumentName = If(String.IsNullOrEmpty(titulo), "LanteVia", titulo)
                documento.DefaultPageSettings.Landscape = apaisado
                documento.DefaultPageSettings.Margins = New Margins(MargenIzquierdo, MargenDerecho, MargenSuperior, MargenInferior)
                AddHandler documento.PrintPage, AddressOf ImprimirPagina
                documento.Print()
            End Using
            Return True
        Catch ex As Exception
            MessageBox.Show("Se ha producido un error al imprimir." & vbCrLf & ex.Message, "Imprimir", MessageBoxButtons.OK, MessageBoxIcon.Error)
            SalvarError(ex, "ClasePrintDGV :: ImprimirDataGridView")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Columnas visibles, no de imagen, en el orden de la lista de cabeceras o, sin lista, en el de
    ''' la rejilla.
    ''' </summary>
    Friend Function SeleccionarColumnas(dgv As DataGridView, cabeceras As String) As List(Of DataGridViewColumn)
        Dim resp As New List(Of DataGridViewColumn)
        Dim candidatas As New List(Of DataGridViewColumn)
        For Each col As DataGridViewColumn In dgv.Columns
            If col.Visible AndAlso Not TypeOf col Is DataGridViewImageColumn Then
                candidatas.Add(col)
            End If
        Next
        candidatas.Sort(Function(a, b) a.DisplayIndex.CompareTo(b.DisplayIndex))

        If String.IsNullOrWhiteSpace(cabeceras) Then
            Return candidatas
        End If
        For Each cabecera As String In cabeceras.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            Dim texto As String = cabecera.Replace("@", " ")
            Dim col As DataGridViewColumn = candidatas.Find(Function(c) String.Equals(c.HeaderText, texto, StringComparison.CurrentCultureIgnoreCase))
            If col IsNot Nothing AndAlso Not resp.Contains(col) Then
                resp.Add(col)
            End If
        Next
        Return resp
    End Function

    ''' <summary>
    ''' Escribe el texto de una celda recortado a su rectángulo y centrado en altura.
    ''' </summary>
    Private Sub Escribir(g As Graphics, texto As String, fuente As Font, celda As RectangleF)
        Dim alto As Single = g.MeasureString("Hg", fuente).Height
        g.SetClip(celda)
        g.DrawString(texto, fuente, Brushes.Black, celda.X + 2, celda.Y + (celda.Height - alto) / 2)
        g.ResetClip()
    End Sub

    Private Sub ImprimirPagina(sender As Object, e As PrintPageEventArgs)

        ' La página se dibuja en puntos: texto y líneas coinciden así en cualquier impresora.
        ' Los márgenes (centésimas de pulgada) se pasan a puntos.
        e.Graphics.PageUnit = GraphicsUnit.Point
        Dim m As Rectangle = e.MarginBounds
        Dim area As New RectangleF(m.Left * 0.72F, m.Top * 0.72F, m.Width * 0.72F, m.Height * 0.72F)
        Dim fuente As New Font("Arial", TamañoFuente)
        Dim fuenteNegrita As New Font("Arial", TamañoFuente, FontStyle.Bold)
        Dim fuenteTitulo As New Font("Arial", TamañoFuente + 4, FontStyle.Bold)
        Dim altoFila As Single = e.Graphics.MeasureString("Hg", fuente).Height + 6
        Dim y As Single = area.Top

        numeroPagina += 1

        ' TÍTULO Y PÁGINA
        e.Graphics.DrawString(tituloListado, fuenteTitulo, Brushes.Black, area.Left, y)
        Dim textoPagina As String = "Página " & numeroPagina.ToString
        Dim anchoPagina As Single = e.Graphics.MeasureString(textoPagina, fuente).Width
        e.Graphics.DrawString(textoPagina, fuente, Brushes.Black, area.Right - anchoPagina, y)
        y += e.Graphics.MeasureString(tituloListado & "Hg", fuenteTitulo).Height + 8

        ' ANCHOS PROPORCIONALES AL DE LA PANTALLA
        Dim anchoTotal As Integer = 0
        For Each col As DataGridViewColumn In columnasImprimir
            anchoTotal += col.Width
        Next
        Dim factor As Single = CSng(area.Width / Math.Max(anchoTotal, 1))

        ' CABECERAS
        Dim x As Single = area.Left
        For Each col As DataGridViewColumn In columnasImprimir
            Dim celda As New RectangleF(x, y, col.Width * factor, altoFila)
            e.Graphics.FillRectangle(Brushes.LightGray, celda)
            e.Graphics.DrawRectangle(Pens.Black, celda.X, celda.Y, celda.Width, celda.Height)
            Escribir(e.Graphics, col.HeaderText, fuenteNegrita, celda)
            x += celda.Width
        Next
        y += altoFila

        ' FILAS HASTA EL FINAL DE LA PÁGINA
        Do While filaSiguiente < rejilla.Rows.Count
            If y + altoFila > area.Bottom Then
                e.HasMorePages = True
                Exit Sub
            End If
            Dim fila As DataGridViewRow = rejilla.Rows(filaSiguiente)
            If fila.Visible Then
                x = area.Left
                For Each col As DataGridViewColumn In columnasImprimir
                    Dim celda As New RectangleF(x, y, col.Width * factor, altoFila)
                    e.Graphics.DrawRectangle(Pens.Gray, celda.X, celda.Y, celda.Width, celda.Height)
                    Dim valor As Object = fila.Cells(col.Index).FormattedValue
                    Dim texto As String = If(valor Is Nothing, "", valor.ToString)
                    Escribir(e.Graphics, texto, fuente, celda)
                    x += celda.Width
                Next
                y += altoFila
            End If
            filaSiguiente += 1
        Loop

        e.HasMorePages = False
        fuente.Dispose()
        fuenteNegrita.Dispose()
        fuenteTitulo.Dispose()

    End Sub

End Module
