''' <summary>
''' Predefined texts of one field of one window, kept in the table Predefinidos (Ventana, Campo,
''' Texto). The caller sets Ventana, Campo, Titulo and LimiteTexto (-1: no limit) and reads
''' ValorRetornado after ShowDialog: the chosen text, or "" when the window was closed without
''' choosing.
''' </summary>
Public Class FormOpciones
    ''' <summary>
    ''' Public fields are set by the caller before ShowDialog. ValorRetornado keeps its initial ""
    ''' unless BtnAceptar_Click runs.
    ''' </summary>
    Public Ventana As String = ""
    Public Campo As String = ""
    Public Titulo As String = ""
    Public LimiteTexto As Integer = -1
    Public ValorRetornado As String = ""
    Private claseBD As New ClassBD
    ''' <summary>
    ''' Holds the rows from the last CargarTextos call and is the DataSource of LstTextos. Each
    ''' reload replaces it.
    ''' </summary>
    Private tPredefinidos As DataTable = Nothing

    Private Sub FormOpciones_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = My.Settings.ColorFormPrincipal
        LabelTitulo.ForeColor = My.Settings.ColorLabelPrincipal
        LabelTitulo.Text = Titulo
        Me.Text = "Textos predefinidos. " & Titulo
        ' MaxLength is set only when LimiteTexto is positive. With -1 or 0 the box keeps its own
        ' limit, and a long text is cut only when it is accepted.
        If LimiteTexto > 0 Then TexNuevo.MaxLength = LimiteTexto
        CargarTextos()
    End Sub

    ''' <summary>
    ''' Reads the texts of this Ventana and Campo in alphabetical order and rebinds the list. It
    ''' runs on load and again after each insert or delete, so the list always shows the table as it
    ''' stands.
    ''' </summary>
    Private Sub CargarTextos()
        claseBD.comandoSql = "SELECT Id, Texto FROM Predefinidos WHERE Ventana=@Ventana AND Campo=@Campo ORDER BY Texto"
        claseBD.listaParametros = New Dictionary(Of String, Object)
        claseBD.listaParametros.Add("@Ventana", Ventana)
        claseBD.listaParametros.Add("@Campo", Campo)
        tPredefinidos = claseBD.EjecutarConsulta(Nothing, claseBD.comandoSql, "Predefinidos", claseBD.listaParametros, False)
        ' The list is unbound before DisplayMember and ValueMember are set. When the new table is
        ' attached, the list shows Texto and SelectedValue gives Id.
        LstTextos.DataSource = Nothing
        LstTextos.DisplayMember = "Texto"
        LstTextos.ValueMember = "Id"
        LstTextos.DataSource = tPredefinidos
    End Sub

    Private Sub BtnAnadir_Click(sender As Object, e As EventArgs) Handles BtnAnadir.Click
        ' Empty or blank text is refused with a beep. The stored text is the trimmed one.
        If TexNuevo.Text.Trim.Length = 0 Then
            Beep()
            Exit Sub
        End If
        claseBD.comandoSql = "INSERT INTO Predefinidos (Ventana, Campo, Texto) VALUES (@Ventana, @Campo, @Texto)"
        claseBD.listaParametros = New Dictionary(Of String, Object)
        claseBD.listaParametros.Add("@Ventana", Ventana)
        claseBD.listaParametros.Add("@Campo", Campo)
        claseBD.listaParametros.Add("@Texto", TexNuevo.Text.Trim)
        ' The box is cleared and the list reloaded only when a row was inserted. Otherwise the
        ' typed text stays in the box.
        If claseBD.EjecutarComando(ccLanteVia, claseBD.comandoSql, claseBD.listaParametros, False) > 0 Then
            TexNuevo.Text = ""
            CargarTextos()
        End If
    End Sub

    Private Sub BtnBorrar_Click(sender As Object, e As EventArgs) Handles BtnBorrar.Click
        ' SelectedValue is Nothing when the list is empty or nothing is selected.
        If LstTextos.SelectedValue Is Nothing Then
            Beep()
            Exit Sub
        End If
        If MessageBox.Show("¿Desea borrar el texto seleccionado?", "Textos predefinidos", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            claseBD.comandoSql = "DELETE * FROM Predefinidos WHERE Id=@Id"
            claseBD.listaParametros = New Dictionary(Of String, Object)
            claseBD.listaParametros.Add("@Id", CInt(LstTextos.SelectedValue))
            claseBD.EjecutarComando(ccLanteVia, claseBD.comandoSql, claseBD.listaParametros, False)
            ' The list is reloaded after the DELETE whatever the command returned.
            CargarTextos()
        End If
    End Sub

    Private Sub BtnAceptar_Click(sender As Object, e As EventArgs) Handles BtnAceptar.Click
        If LstTextos.SelectedIndex < 0 Then
            Beep()
            Exit Sub
        End If
        ' Text gives the displayed Texto of the selected row, not its Id.
        ValorRetornado = LstTextos.Text
        ' The chosen text is cut to the length the caller's box takes.
        If LimiteTexto > 0 AndAlso ValorRetornado.Length > LimiteTexto Then ValorRetornado = ValorRetornado.Substring(0, LimiteTexto)
        Me.Close()
    End Sub

    Private Sub LstTextos_DoubleClick(sender As Object, e As EventArgs) Handles LstTextos.DoubleClick
        ' A double click goes through the same empty-selection check as the accept button.
        BtnAceptar.PerformClick()
    End Sub

    Private Sub FormOpciones_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape leaves "" in ValorRetornado, so the caller reads it as "no choice".
            ValorRetornado = ""
            Me.Close()
        End If
    End Sub
End Class
