' Adds or edits one patient document through public properties that act as input and output. The
' caller sets the properties before showing the form; Load copies them into the controls, and
' Grabar copies the controls back and writes them. For a new document the row is inserted first to
' obtain its Id, and the chosen file is then copied under the name built from that Id. If the copy
' fails, the row is removed again through BorrarDocumento. SeGrabo tells the caller after closing
' whether anything was saved.
Imports System.IO

''' <summary>
''' Adds or edits one document of a patient (Gestion_Documental). Id 0 adds: Archivo holds the
''' file chosen, which is copied into carpetaDatosLanteVia\Documentos under the name that
''' ClassGestorDocumental.ObtenerNombreDocumento builds. Id above 0 edits the type, date and note;
''' Archivo then holds the stored name without extension, as FormGestionDocumental passes it.
''' </summary>
Public Class FormGesDocDetalle

    Public Property Id As Integer = 0
    Public Property PacienteId As Integer = 0
    Public Property PacienteNombre As String = ""
    Public Property TipoId As Integer = 0
    ''' <summary>
    ''' The short-date string is converted back to Date, which gives today with no time of day.
    ''' </summary>
    Public Property Fecha As Date = Now.ToShortDateString
    Public Property Nota As String = ""
    Public Property Archivo As String = ""
    ''' <summary>
    ''' Set only at the end of a successful Grabar. The caller reads it after the form closes to
    ''' decide whether to refresh.
    ''' </summary>
    Public Property SeGrabo As Boolean = False

    Dim claseBD As New ClassBD

    Public Sub Mensajin(Mensaje As String, Optional Color As Boolean = True)
        TimerMensajin.Enabled = False
        LabelMensajin.Text = Mensaje
        If Color Then
            LabelMensajin.ForeColor = System.Drawing.Color.Red
        Else
            LabelMensajin.ForeColor = System.Drawing.Color.GreenYellow
        End If
        LabelMensajin.Visible = True
        TimerMensajin.Enabled = True
    End Sub

    Private Sub TimerMensajin_Tick(sender As Object, e As EventArgs) Handles TimerMensajin.Tick
        TimerMensajin.Enabled = False
        LabelMensajin.Text = ""
        LabelMensajin.Visible = False
    End Sub

    Private Sub FormGesDocDetalle_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = My.Settings.ColorFormPrincipal
        For Each ctl As Control In Me.Controls
            If TypeOf ctl Is Label AndAlso ctl IsNot LabelMensajin Then ctl.ForeColor = My.Settings.ColorLabelPrincipal
        Next

        LabelPaciente.Text = PacienteNombre

        ' With no types, the combo stays empty, Grabar skips the type check, and TipoId keeps the
        ' value the caller passed.
        If dicTiposDocumentos IsNot Nothing AndAlso dicTiposDocumentos.Count > 0 Then
            ComboBoxTipo.DataSource = New BindingSource(dicTiposDocumentos, Nothing)
            ComboBoxTipo.DisplayMember = "Value"
            ComboBoxTipo.ValueMember = "Key"
            ' A TipoId of 0 leaves nothing selected, so Grabar asks the user to choose a type
            ' before saving.
            If TipoId > 0 Then
                ComboBoxTipo.SelectedValue = TipoId
            Else
                ComboBoxTipo.SelectedIndex = -1
            End If
        End If

        DtpFecha.Value = Fecha
        TextBoxNota.Text = Nota
        TextBoxArchivo.Text = Archivo

        ' The file of a saved document is not replaced; only its data is edited.
        If Id > 0 Then
            Me.Text = "Documento " & Id.ToString
            ButtonExaminar.Enabled = False
        Else
            Me.Text = "Nuevo documento"
        End If
    End Sub

    Private Sub ButtonExaminar_Click(sender As Object, e As EventArgs) Handles ButtonExaminar.Click
        Using dialogo As New OpenFileDialog
            dialogo.Title = "Seleccione el documento"
            If dialogo.ShowDialog() = DialogResult.OK Then
                ' The full path of the chosen file. This is reached only for a new document,
                ' because Load disables the button when editing.
                Archivo = dialogo.FileName
                TextBoxArchivo.Text = Archivo
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Saves the document. True when the row (and, for a new one, the file copy) was done.
    ''' </summary>
    Public Function Grabar() As Boolean
        If ComboBoxTipo.Items.Count > 0 AndAlso ComboBoxTipo.SelectedIndex < 0 Then
            Mensajin("SELECCIONE EL TIPO DE DOCUMENTO")
            Return False
        End If
        ' The item is the KeyValuePair from the dictionary binding, so Key is the type's Id.
        If ComboBoxTipo.SelectedIndex >= 0 Then TipoId = CType(ComboBoxTipo.SelectedItem, KeyValuePair(Of Integer, String)).Key
        Fecha = DtpFecha.Value.Date
        Nota = TextBoxNota.Text

        If Id = 0 Then
            ' The file must still exist at save time, not only when it was chosen.
            If String.IsNullOrEmpty(Archivo) OrElse Not File.Exists(Archivo) Then
                Mensajin("SELECCIONE EL ARCHIVO DEL DOCUMENTO")
                Return False
            End If

            claseBD.comandoSql = "INSERT INTO Gestion_Documental (PacienteId, TipoId, Fecha, Nota, Extension) VALUES (@p1, @p2, @p3, @p4, @p5)"
            claseBD.listaParametros = New Dictionary(Of String, Object)
            claseBD.listaParametros.Add("@p1", PacienteId)
            claseBD.listaParametros.Add("@p2", TipoId)
            claseBD.listaParametros.Add("@p3", Fecha)
            claseBD.listaParametros.Add("@p4", Nota)
            ' GetExtension keeps the dot; for example, a file named informe.pdf stores .pdf.
            claseBD.listaParametros.Add("@p5", Path.GetExtension(Archivo))
            ' Passing True makes the code take the positive result as the new row's Id (nuevoId
            ' below).
            claseBD.respComando = claseBD.EjecutarComando(ccLanteVia, claseBD.comandoSql, claseBD.listaParametros, True)
            If claseBD.respComando <= 0 Then
                Mensajin("ERROR AL GRABAR EL DOCUMENTO")
                Return False
            End If

            Dim nuevoId As Integer = claseBD.respComando
            Dim gestor As New ClassGestorDocumental
            ' The path is built by plain concatenation, so carpetaDatosLanteVia must end in a
            ' backslash, as FormConfiLocal writes it.
            Dim destino As String = carpetaDatosLanteVia & "Documentos"
            Try
                Directory.CreateDirectory(destino)
                ' CreateDirectory does nothing when the folder already exists. Passing True
                ' overwrites any file that already has the same name.
                File.Copy(Archivo, Path.Combine(destino, gestor.ObtenerNombreDocumento(nuevoId)), True)
            Catch ex As Exception
                ' Without its file the row is of no use.
                gestor.BorrarDocumento(nuevoId)
                SalvarError("FormGesDocDetalle :: Grabar" & vbCrLf & ex.Message)
                Mensajin("ERROR AL COPIAR EL ARCHIVO DEL DOCUMENTO")
                Return False
            End Try
            ' The form keeps the new Id, so the caller can read which row was created.
            Id = nuevoId
        Else
            ' Only the type, date and note are updated. The stored file and its extension stay as
            ' they were.
            claseBD.comandoSql = "UPDATE Gestion_Documental SET TipoId=@p1, Fecha=@p2, Nota=@p3 WHERE Id=@p4"
            claseBD.listaParametros = New Dictionary(Of String, Object)
            claseBD.listaParametros.Add("@p1", TipoId)
            claseBD.listaParametros.Add("@p2", Fecha)
            claseBD.listaParametros.Add("@p3", Nota)
            claseBD.listaParametros.Add("@p4", Id)
            claseBD.respComando = claseBD.EjecutarComando(ccLanteVia, claseBD.comandoSql, claseBD.listaParametros, False)
            If claseBD.respComando <= 0 Then
                Mensajin("ERROR AL GRABAR EL DOCUMENTO")
                Return False
            End If
        End If

        SeGrabo = True
        Return True
    End Function

    Private Sub ButtonGrabar_Click(sender As Object, e As EventArgs) Handles ButtonGrabar.Click
        ' The form closes only on success. On any error it stays open with its message so the user
        ' can correct the input.
        If Grabar() Then Me.Close()
    End Sub

    Private Sub ButtonCancelar_Click(sender As Object, e As EventArgs) Handles ButtonCancelar.Click
        Me.Close()
    End Sub

End Class
