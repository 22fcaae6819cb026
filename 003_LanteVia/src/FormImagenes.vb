' Lists a patient's images from the Imagenes table, shows the selected one from its file, and adds
' new images. Load sets the colours and the window's bounds, then CargarImagenes binds the grid.
' Each selection change calls MostrarImagen, which builds the file path from the hidden Id_Imagen
' and Extension columns, so the query must keep returning both. AgregarImagen inserts the row
' first to get its id, copies the file under that id, and deletes the row if the copy fails. The
' one claseBD instance is shared by every query, so comandoSql and listaParametros are rebuilt
' before each call.
Imports System.IO

''' <summary>
''' Shows and adds the images of a patient for a table (TABLA: VisitasG, ProcesosVisitas,
''' Procesos, a treatment table, or TODAS for every table) and, when visitaId is above 0, for one
''' visit. Each image is a row of Imagenes (read by V_FOTOS_POR_PATOLOGIA) and a file
''' img_Id_Imagen.ext in carpetaDatosLanteVia\Imagenes. Lado "I" or "D" places the window on the
''' left or right half of the screen, so two of them compare images side by side.
''' </summary>
Public Class FormImagenes

    ''' <summary>
    ''' Above 0, this limits the list to one visit and is stored with new images. 0 lists images of
    ''' every visit and is stored as 0.
    ''' </summary>
    Public visitaId As Integer = 0
    ''' <summary>
    ''' Shown in the title. When it parses as a date, it is also the date given to images added to
    ''' this visit.
    ''' </summary>
    Public visitaFecha As String = ""
    Public TablaDescripcion As String = ""
    Public Lado As String = ""
    Public pacienteCp As Integer = 0
    Public pacienteNombre As String = ""
    ''' <summary>
    ''' "TODAS" only removes the table filter in CargarImagenes. AgregarImagen stores TABLA as it
    ''' is, so images added in that mode get Tabla "TODAS".
    ''' </summary>
    Public TABLA As String = ""
    ''' <summary>
    ''' 0 means no specialty filter. New images are stored with this value either way.
    ''' </summary>
    Public especialidadId As Integer = 0
    Public especialidad As String = ""
    ''' <summary>
    ''' Id of an image to select once the list is loaded. 0 leaves the grid's own initial selection.
    ''' </summary>
    Public imagenPrecargar As Integer = 0

    Dim claseBD As New ClassBD

    ''' <summary>
    ''' Color True shows the message in red for errors, False in green.
    ''' </summary>
    Public Sub Mensajin(Mensaje As String, Optional Color As Boolean = True)
        ' Stopping the timer before starting it again restarts the countdown, so each new message
        ' gets the full interval.
        TimerMensajin.Enabled = False
        LabelMensajin.Text = Mensaje
        If Color Then
            LabelMensajin.ForeColor = System.Drawing.Color.Red
        Else
            LabelMensajin.ForeColor = System.Drawing.Color.GreenYellow
        End If
        LabelMensajin.BringToFront()
        LabelMensajin.Visible = True
        TimerMensajin.Enabled = True
    End Sub

    Private Sub TimerMensajin_Tick(sender As Object, e As EventArgs) Handles TimerMensajin.Tick
        TimerMensajin.Enabled = False
        LabelMensajin.Text = ""
        LabelMensajin.Visible = False
    End Sub

    ''' <summary>
    ''' Folder of the image files.
    ''' </summary>
    Public Shared Function CarpetaImagenes() As String
        ' The folder name is joined with no separator, so carpetaDatosLanteVia must end in "\" for
        ' Imagenes to be a subfolder of it.
        Return carpetaDatosLanteVia & "Imagenes"
    End Function

    Private Sub FormImagenes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = My.Settings.ColorFormPrincipal
        For Each ctl As Control In PanelUp.Controls
            If TypeOf ctl Is Label Then ctl.ForeColor = My.Settings.ColorLabelPrincipal
        Next

        ' The working area leaves out the taskbar. The width is integer-divided: for a width of
        ' 1920, each half is 960 wide and "D" starts at Left + 960. Any other Lado keeps the
        ' designer's start position.
        Dim area As Rectangle = Screen.PrimaryScreen.WorkingArea
        Select Case Lado
            Case "I"
                Me.StartPosition = FormStartPosition.Manual
                Me.Bounds = New Rectangle(area.Left, area.Top, area.Width \ 2, area.Height)
            Case "D"
                Me.StartPosition = FormStartPosition.Manual
                Me.Bounds = New Rectangle(area.Left + area.Width \ 2, area.Top, area.Width \ 2, area.Height)
        End Select

        LabelPaciente.Text = pacienteNombre
        Dim titulo As String = TablaDescripcion
        If Not String.IsNullOrEmpty(especialidad) Then titulo &= " - " & especialidad
        ' The visit date is added only for a single visit. With TablaDescripcion "A" and
        ' especialidad "B" and no visit, the title is "A - B".
        If visitaId > 0 AndAlso Not String.IsNullOrEmpty(visitaFecha) Then titulo &= " - " & visitaFecha
        LabelTabla.Text = titulo
        Me.Text = "Imágenes: " & pacienteNombre

        CargarImagenes()
        ' This must run after CargarImagenes, because SeleccionarImagen searches the rows that are
        ' bound. An id that isn't in the list changes nothing.
        If imagenPrecargar > 0 Then SeleccionarImagen(imagenPrecargar)
    End Sub

    ''' <summary>
    ''' Lists the images of the patient for this table, visit and specialty. Returns the rows.
    ''' </summary>
    Public Function CargarImagenes() As Integer
        ' The optional filters are appended in a fixed order, each with its own parameter. For
        ' TABLA "TODAS", visitaId 0 and especialidadId 3, the result is WHERE (Cp=@p1) AND
        ' (EspecialidadId=@p4) ORDER BY Fecha, Id_Imagen.
        claseBD.comandoSql = "SELECT Id_Imagen, Fecha, Descripcion, Observaciones, Extension FROM Imagenes WHERE (Cp=@p1)"
        claseBD.listaParametros = New Dictionary(Of String, Object)
        claseBD.listaParametros.Add("@p1", pacienteCp)
        If TABLA <> "TODAS" Then
            claseBD.comandoSql &= " AND (Tabla=@p2)"
            claseBD.listaParametros.Add("@p2", TABLA)
        End If
        If visitaId > 0 Then
            claseBD.comandoSql &= " AND (VisitaId=@p3)"
            claseBD.listaParametros.Add("@p3", visitaId)
        End If
        If especialidadId > 0 Then
            claseBD.comandoSql &= " AND (EspecialidadId=@p4)"
            claseBD.listaParametros.Add("@p4", especialidadId)
        End If
        claseBD.comandoSql &= " ORDER BY Fecha, Id_Imagen"

        claseBD.tResp = claseBD.EjecutarConsulta(Nothing, claseBD.comandoSql, Nothing, claseBD.listaParametros, False, False)
        Dgv.DataSource = claseBD.tResp
        If Dgv.Columns.Contains("Id_Imagen") Then Dgv.Columns("Id_Imagen").Visible = False
        If Dgv.Columns.Contains("Extension") Then Dgv.Columns("Extension").Visible = False
        If Dgv.Columns.Contains("Observaciones") Then Dgv.Columns("Observaciones").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        LabelNumImagenes.Text = "Nº imágenes: " & claseBD.tResp.Rows.Count.ToString
        ' MostrarImagen exits without touching the picture when there is no current row, so an
        ' empty list would otherwise keep showing the previous image.
        If claseBD.tResp.Rows.Count = 0 Then PictureBoxImagen.Image = Nothing
        Return claseBD.tResp.Rows.Count
    End Function

    Private Sub SeleccionarImagen(id As Integer)
        For Each fila As DataGridViewRow In Dgv.Rows
            If CInt(fila.Cells("Id_Imagen").Value) = id Then
                ' The visible Fecha cell is made current because Id_Imagen is a hidden column.
                Dgv.CurrentCell = fila.Cells("Fecha")
                ' Called directly as well, so the image is shown even when this row was already
                ' current and the selection did not change.
                MostrarImagen()
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Shows the file of the current row. The file is read into memory so it is not kept locked.
    ''' </summary>
    Private Sub MostrarImagen()
        If Dgv.CurrentRow Is Nothing Then Exit Sub
        ' The Extension column holds the dot, as AgregarImagen stores it. Id 42 with ".jpg" gives
        ' img_42.jpg in CarpetaImagenes.
        Dim archivo As String = Path.Combine(CarpetaImagenes, "img_" & Dgv.CurrentRow.Cells("Id_Imagen").Value.ToString & Dgv.CurrentRow.Cells("Extension").Value.ToString)
        ' The previous bitmap is disposed before it is replaced.
        If PictureBoxImagen.Image IsNot Nothing Then PictureBoxImagen.Image.Dispose()
        PictureBoxImagen.Image = Nothing
        If Not File.Exists(archivo) Then
            Mensajin("NO SE ENCUENTRA EL ARCHIVO DE LA IMAGEN")
            Exit Sub
        End If
        Try
            Using ms As New MemoryStream(File.ReadAllBytes(archivo))
                ' The decoded image is copied into a new Bitmap so the picture does not depend on
                ' the memory stream, which is closed at End Using.
                PictureBoxImagen.Image = New Bitmap(Image.FromStream(ms))
            End Using
        Catch ex As Exception
            Mensajin("NO SE PUEDE MOSTRAR LA IMAGEN")
            SalvarError("FormImagenes :: MostrarImagen" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub Dgv_SelectionChanged(sender As Object, e As EventArgs) Handles Dgv.SelectionChanged
        MostrarImagen()
    End Sub

    ''' <summary>
    ''' Adds the image file rutaImagen to the patient, table and visit of this window, with the
    ''' observations typed. Returns the new Id_Imagen, or 0 on failure.
    ''' </summary>
    Public Function AgregarImagen(rutaImagen As String) As Integer
        Dim fecha As Date = Now.Date
        ' The date is today, unless the image belongs to a visit whose date parses; then it is the
        ' visit's date. Either way the time of day is dropped.
        If visitaId > 0 AndAlso IsDate(visitaFecha) Then fecha = CDate(visitaFecha).Date

        claseBD.comandoSql = "INSERT INTO Imagenes (Cp, Tabla, VisitaId, EspecialidadId, Fecha, Descripcion, Observaciones, Extension) VALUES (@p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8)"
        claseBD.listaParametros = New Dictionary(Of String, Object)
        claseBD.listaParametros.Add("@p1", pacienteCp)
        claseBD.listaParametros.Add("@p2", TABLA)
        claseBD.listaParametros.Add("@p3", visitaId)
        claseBD.listaParametros.Add("@p4", especialidadId)
        claseBD.listaParametros.Add("@p5", fecha)
        claseBD.listaParametros.Add("@p6", TablaDescripcion)
        claseBD.listaParametros.Add("@p7", TextBoxObservaciones.Text)
        ' Lowercased here and in the copied file name so the two match. "FOTO.JPG" is stored as
        ' ".jpg" and copied as img_<id>.jpg.
        claseBD.listaParametros.Add("@p8", Path.GetExtension(rutaImagen).ToLower)
        Dim nuevoId As Integer = claseBD.EjecutarComando(ccLanteVia, claseBD.comandoSql, claseBD.listaParametros, True)
        ' The result is taken as the new Id_Imagen. 0 or below means the insert failed and nothing
        ' is copied.
        If nuevoId <= 0 Then
            Mensajin("ERROR AL GRABAR LA IMAGEN")
            Return 0
        End If

        Try
            ' CreateDirectory does nothing when the folder already exists. The copy overwrites any
            ' file left over under the same id.
            Directory.CreateDirectory(CarpetaImagenes)
            File.Copy(rutaImagen, Path.Combine(CarpetaImagenes, "img_" & nuevoId.ToString & Path.GetExtension(rutaImagen).ToLower), True)
        Catch ex As Exception
            ' Without its file the row is of no use.
            claseBD.comandoSql = "DELETE * FROM Imagenes WHERE Id_Imagen=@p1"
            ' A fresh parameter set holds only the new id. The result of the delete is not
            ' checked.
            claseBD.listaParametros = New Dictionary(Of String, Object) From {{"@p1", nuevoId}}
            claseBD.EjecutarComando(ccLanteVia, claseBD.comandoSql, claseBD.listaParametros, False)
            SalvarError("FormImagenes :: AgregarImagen" & vbCrLf & ex.Message)
            Mensajin("ERROR AL COPIAR LA IMAGEN")
            Return 0
        End Try

        ' The observations are cleared only on success, so after a failure they are still there
        ' for another try.
        TextBoxObservaciones.Text = ""
        CargarImagenes()
        SeleccionarImagen(nuevoId)
        Mensajin("IMAGEN AÑADIDA", False)
        Return nuevoId
    End Function

    ''' <summary>
    ''' Files are added one at a time, and a failure shows its message and the loop goes on. The
    ''' first successful file clears the observations, so later files in the same batch are stored
    ''' with empty observations.
    ''' </summary>
    Private Sub ButtonAnadir_Click(sender As Object, e As EventArgs) Handles ButtonAnadir.Click
        Using dialogo As New OpenFileDialog
            dialogo.Title = "Seleccione las imágenes"
            dialogo.Filter = "Imágenes|*.jpg;*.jpeg;*.png;*.bmp;*.gif|Todos los archivos|*.*"
            dialogo.Multiselect = True
            If dialogo.ShowDialog() = DialogResult.OK Then
                Me.Cursor = Cursors.WaitCursor
                For Each ruta As String In dialogo.FileNames
                    AgregarImagen(ruta)
                Next
                Me.Cursor = Cursors.Default
            End If
        End Using
    End Sub

End Class
