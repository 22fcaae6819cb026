Option Strict Off
Option Explicit On 
Public Class FrmRecetasImpresas

    ''' <summary>
    ''' Set this before showing the form to prefill the search box.
    ''' </summary>
    Public NombrePaciente As String = ""


    Dim dsLocal As DataSet
    Dim cmdLocal As Common.DbCommand
    Dim dalocal As Common.DbDataAdapter

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged

    End Sub

    Private Sub FrmRecetasImpresas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Above 1600 px the width is capped at 1584. Otherwise 16 px are taken off, leaving 8 px
        ' on each side with Left = 8. Example: 1366 gives 1350.
        If Screen.PrimaryScreen.WorkingArea.Width > 1600 Then
            Me.Width = 1584
        Else
            Me.Width = Screen.PrimaryScreen.WorkingArea.Width - 16
        End If

        Me.Height = Screen.PrimaryScreen.WorkingArea.Height - 40
        Me.Left = 8
        ' Height is always working height minus 40, so this always comes to 20.
        Me.Top = (Screen.PrimaryScreen.WorkingArea.Height - Me.Height) / 2

        If Me.NombrePaciente <> "" Then
            Me.TexBuscar.Text = Me.NombrePaciente
        Else
            Me.TexBuscar.Text = ""
        End If

        ' This runs the search on opening, so the grid starts filtered by NombrePaciente, or shows
        ' everything when it is empty.
        Me.BtnBuscar_Click(Me.BtnBuscar, EventArgs.Empty)

        Me.TexBuscar.Focus()
    End Sub

    Private Sub BtnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCerrar.Click
        Me.Close()

    End Sub

    Private Sub BtnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscar.Click
        Dim caracter As String
        Dim texto As String


        If Me.TexBuscar.Text <> "" Then
            ' A leading "%" forces a contains search whatever the check box says. It is removed
            ' here and added back by caracter, so "%ibu" becomes '%ibu%'.
            If Mid(Me.TexBuscar.Text, 1, 1) = "%" Then
                caracter = "%"
                texto = Mid(Me.TexBuscar.Text, 2)
            Else
                If Me.CheckBox1.Checked = True Then
                    caracter = "%"
                    texto = Me.TexBuscar.Text
                Else
                    caracter = ""
                    texto = Me.TexBuscar.Text
                End If
            End If
        Else
            ' An empty box gives '%%', which lists every row with a non-null drug or patient name.
            caracter = "%"
            texto = ""

        End If


        Dim consulta As String = "SELECT NombrePaciente, NifPaciente, Nacimiento,NombreMedicamento, Psologia,Unidades,Pauta, FechaPrescripcion,InstruccionesAlPaciente FROM recetas_impresas WHERE "
        ' The pattern is caracter, then the text with single quotes doubled, then "%". The same
        ' pattern is tried on drug name OR patient name. Example: "ibu" unchecked gives 'ibu%'
        ' (prefix match), and checked gives '%ibu%' (contains match).
        consulta += "nombremedicamento LIKE'" & caracter & texto.Replace("'", "''") & "%' OR nombrepaciente LIKE '" & caracter & texto.Replace("'", "''") & "%';"

        cmdLocal = pFabrica.CreateCommand
        cmdLocal.Connection = pConexion
        cmdLocal.CommandText = consulta
        dalocal = pFabrica.CreateDataAdapter

        dalocal.SelectCommand = cmdLocal
        dsLocal = New DataSet
        dalocal.Fill(dsLocal, "recetas")
        Me.DGV.DataSource = dsLocal.Tables("recetas")

        ' These names must match the columns of the SELECT above. Renaming one there breaks these
        ' lines.
        Me.DGV.Columns.Item("NombreMedicamento").HeaderText = "Medicamento"
        Me.DGV.Columns.Item("NifPaciente").ToolTipText = "NIF"
        Me.DGV.Columns.Item("psologia").HeaderText = "Psología"
        Me.DGV.Columns.Item("unidades").HeaderText = "U"
        Me.DGV.Columns.Item("unidades").ToolTipText = "Unidades"
        Me.DGV.Columns.Item("pauta").HeaderText = "Pauta"
        Me.DGV.Columns.Item("fechaprescripcion").HeaderText = "Fecha prescripción"
        Me.DGV.Columns.Item("instruccionesAlPaciente").HeaderText = "Instrucciones al paciente"


        Me.DGV.Columns.Item("NombreMedicamento").DefaultCellStyle.WrapMode = DataGridViewTriState.True
        Me.DGV.Columns("instruccionesAlPaciente").DefaultCellStyle.WrapMode = DataGridViewTriState.True
        Me.DGV.Columns("nombrepaciente").Width = 300
        Me.DGV.Columns("psologia").Width = 80
        Me.DGV.Columns("unidades").Width = 40
        Me.DGV.Columns("pauta").Width = 80
        Me.DGV.Columns("NombreMedicamento").Width = 200
        Me.DGV.Columns("instruccionesAlPaciente").Width = 200

        ' Rows are rebuilt on every search, so their heights are reset each time.
        For Each FILA As DataGridViewRow In Me.DGV.Rows
            FILA.Height = 40
        Next

    End Sub

    Private Sub TexBuscar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TexBuscar.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.BtnBuscar.PerformClick()
        End If

    End Sub

    ''' <summary>
    ''' KeyDown already runs the search. This only swallows the Enter character so the single-line
    ''' box does not beep.
    ''' </summary>
    Private Sub TexBuscar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TexBuscar.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            e.Handled = True
        End If

    End Sub

    Private Sub TexBuscar_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TexBuscar.TextChanged

    End Sub


    '660SE LO HEMOS HECHO PARA ESTE EXE, vamos a que se pueda mover este nuevo formularioo
    Private Sub Formulario_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        'Ante todo, nos aseguramos de que hemos hecho un clic con el
        'botón izquierdo.
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub

        'Hay que trabajar con el formulario que ha disparado el evento, de
        'forma que declaramos un objeto de tipo Windows.Forms.Form
        '(esto puede Hacerse único en la declaración de la clase) y lo
        'igualamos al formulario que disparó el evento.
        Dim ctrl As Windows.Forms.Form = sender

        'Y ahora usamos su propiedad Tag para almacenar las coordenadas
        'del ratón en el momento en que se hace clic sobre él.
        ctrl.Tag = New Point(e.X, e.Y)
    End Sub

    Private Sub Formulario_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        Dim ctrl As Windows.Forms.Form = sender
        ' Tag holds the grab point stored by MouseDown.
        Dim temp As Object = ctrl.Tag
        Dim dif_x As Point
        dif_x = temp

        'Si la X del ratón coincide con la de "dif_x", no hay cambios en el
        'eje X.  En caso contrario, se desplaza el formulario la diferencia
        'entre la posición actual del ratón y la de "dif_x".
        If e.X <> dif_x.X Then
            ' Moving by the offset keeps the grab point under the cursor.
            ctrl.Left = ctrl.Left + (e.X - dif_x.X)
        End If

        'Esa misma operación para el eje Y.
        If e.Y <> dif_x.Y Then
            ctrl.Top = ctrl.Top + (e.Y - dif_x.Y)
        End If
    End Sub

    Private Sub Formulario_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        ' If dragged past the left or top edge, the form snaps to the corner at full working
        ' height.
        If Me.Left < 0 Or Me.Top < 0 Then
            Me.Top = 0
            Me.Left = 0
            Me.Height = Screen.PrimaryScreen.WorkingArea.Height
        End If
    End Sub

    Private Sub LabTitulo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabTitulo.Click

    End Sub
End Class
