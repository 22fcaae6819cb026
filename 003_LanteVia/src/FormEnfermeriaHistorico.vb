' Shows one patient's nursing visit history in a grid, lets the user add, edit or delete visits,
' and keeps a free-text observations box for that patient. The caller must set idPaciente,
' paciente and titulo before the form loads, because the Load handler reads them to fill the
' labels and to fetch both the grid rows and the observations through the shared cEnfermeria
' instance. Adding and editing open a FormEnfermeriaVisita as an MDI child of FormMain, and
' RecargarDatos is the public way to refresh the grid afterwards. Observations are written back
' only when the form closes, and only if the text changed after loading.
Imports GesFacPro


Public Class FormEnfermeriaHistorico

#Region "propiedades"

    Public idPaciente As Integer = 0
    Public paciente As String = ""
    Public titulo As String = ""
    Private cEnfermeria As New ClassEnfermeria()
    ''' <summary>
    ''' Set by FormatearGrid so that the column layout is applied on the first successful load only;
    ''' later reloads just rebind the data.
    ''' </summary>
    Private gridFormateada As Boolean = False
    ''' <summary>
    ''' Load resets this after CargarObservaciones, because assigning the text raises TextChanged;
    ''' without the reset every close would save unchanged observations.
    ''' </summary>
    Private hayCambios As Boolean = False
#End Region

#Region "metodos form"
    ''' <summary>
    ''' Public so that other forms can refresh the grid, for example after a visit is saved.
    ''' </summary>
    Public Sub RecargarDatos()
        CargarDatos()
    End Sub

    Private Sub FormHistoricoPaciente_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = My.Settings.ColorFormPrincipal
        Dim control As Control
        For Each control In Me.Controls.OfType(Of Label)()
            control.ForeColor = My.Settings.ColorLabelPrincipal
        Next
        For Each control In PanelUp.Controls.OfType(Of Label)()
            control.ForeColor = My.Settings.ColorLabelPrincipal
        Next
        For Each control In PanelContenidoMenu.Controls.OfType(Of Label)()
            control.ForeColor = My.Settings.ColorLabelPrincipal
        Next
        Me.Location = New Point(0, 0)
        Me.Text = titulo
        LabelPaciente.Text = paciente
        LabelTitulo.Text = titulo
        CargarDatos()
        CargarObservaciones()
        hayCambios = False
    End Sub

    Private Sub CargarDatos()
        Me.Cursor = Cursors.WaitCursor
        Dim dt As DataTable = cEnfermeria.ObtenerHistorico(idPaciente)
        Using dt
            If (dt IsNot Nothing) Then
                Dgv.DataSource = dt
                If Not gridFormateada Then FormatearGrid()
            Else
                Me.Mensajin.MostrarMensajin("NO SE HA PODIDO RECUPERAR LOS DATOS", "R", 3000)
            End If
        End Using
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub CargarObservaciones()
        TextBoxObservaciones.Text = cEnfermeria.GetObservaciones(idPaciente)
    End Sub

    ''' <summary>
    ''' Every column named here must exist in the table from ObtenerHistorico, or the column lookup
    ''' fails.
    ''' </summary>
    Private Sub FormatearGrid()
        Dgv.Columns("Id").Visible = False
        Dgv.Columns("IdPaciente").Visible = False
        Dgv.Columns("IdMotivo").Visible = False
        Dgv.Columns("Extra1").Visible = False
        Dgv.Columns("Extra2").Visible = False
        Dgv.Columns("Extra3").Visible = False
        Dgv.Columns("Extra4").Visible = False
        Dgv.Columns("Extra5").Visible = False
        Dgv.Columns("Extra6").Visible = False
        Dgv.Columns("IdOperario").Visible = False
        Dgv.Columns("Motivo").Width = 200
        Dgv.Columns("Nota").Width = 400
        gridFormateada = True
    End Sub

    Private Sub ButtonNuevo_Click(sender As Object, e As EventArgs) Handles ButtonNuevo.Click
        Me.Cursor = Cursors.WaitCursor
        Dim form As New FormEnfermeriaVisita
        form.MdiParent = FormMain
        form.idPaciente = idPaciente
        form.paciente = paciente
        form.Show()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ButtonEditar_Click(sender As Object, e As EventArgs) Handles ButtonEditar.Click
        EditarFila()
    End Sub

    Private Sub EditarFila()
        Me.Cursor = Cursors.WaitCursor
        ' With no selected row, the cursor is restored before leaving, since it was already set to
        ' wait.
        If Dgv.CurrentRow Is Nothing Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        Dim form As New FormEnfermeriaVisita
        form.MdiParent = FormMain
        form.idPaciente = idPaciente
        form.paciente = paciente
        ' Setting id makes the visit form work on an existing visit, whereas ButtonNuevo leaves it
        ' unset.
        form.id = CInt(Dgv.CurrentRow.Cells("Id").Value)
        form.Show()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ButtonBorrar_Click(sender As Object, e As EventArgs) Handles ButtonBorrar.Click
        Me.Cursor = Cursors.WaitCursor
        If Dgv.CurrentRow Is Nothing Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        ' Each of the id, date and reason goes on its own line, with {0} as the line break.
        Dim msg As String = String.Format("¿Confirma que desea eliminar la siguiente visita?{0}ID: {1}{0}FECHA: {2}{0}MOTIVO: {3}", vbCrLf, CStr(Dgv.CurrentRow.Cells("Id").Value), CStr(Dgv.CurrentRow.Cells("Fecha").Value), CStr(Dgv.CurrentRow.Cells("Motivo").Value))
        If MessageBox.Show(msg, "Confirmar borrado", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Dim res As Integer = cEnfermeria.DeleteVisita(CInt(Dgv.CurrentRow.Cells("Id").Value))
            ' The grid is reloaded only when the delete reports at least one affected row.
            If (res > 0) Then CargarDatos()
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ButtonRedimensionarObservaciones_Click(sender As Object, e As EventArgs) Handles ButtonRedimensionarObservaciones.Click
        ' A Static keeps the toggle across clicks. The first click hides the content and bottom
        ' panels and lets the upper panel fill the form, and the next click restores the normal
        ' layout.
        Static estadoGrid As Boolean = False
        If estadoGrid Then
            PanelContenido.Visible = True
            PanelDown.Visible = True
            PanelUp.Dock = DockStyle.Top
            ButtonRedimensionarObservaciones.Image = My.Resources.Resources.maximizar32
        Else
            PanelContenido.Visible = False
            PanelDown.Visible = False
            PanelUp.Dock = DockStyle.Fill
            ButtonRedimensionarObservaciones.Image = My.Resources.Resources.minimizar32
        End If
        estadoGrid = Not (estadoGrid)
    End Sub

    Private Sub Dgv_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles Dgv.CellDoubleClick
        EditarFila()
    End Sub

    Private Sub TextBoxObservaciones_TextChanged(sender As Object, e As EventArgs) Handles TextBoxObservaciones.TextChanged
        hayCambios = True
    End Sub

    Private Sub FormEnfermeriaHistorico_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Closing with no edits since load skips the save entirely.
        If (hayCambios) Then cEnfermeria.SaveObservaciones(idPaciente, TextBoxObservaciones.Text)
    End Sub

#End Region


End Class
