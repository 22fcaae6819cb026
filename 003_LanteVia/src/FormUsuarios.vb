''' <summary>
''' Lists users from the shared USUARIOS table in a grid, showing only active ones unless
''' CheckBoxTodos is ticked, and opens a FormUsuarioDetalle dialog to create or edit a user. Editing
''' copies the selected row's cells into the dialog's user object before showing it modally. When
''' the dialog reports a save, users are reloaded, the dictionaries are rebuilt, the grid is rebound
''' and the main form's agenda buttons are refreshed. Column layout is applied only after the first
''' binding, tracked by a flag.
''' </summary>
Public Class FormUsuarios
    ''' <summary>
    ''' Set by FormateaGrid, so later reloads skip the column layout.
    ''' </summary>
    Private Property GridFormateada As Boolean = False
    Private Sub FormUsuarios_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Left = 0
        Me.Top = 0

        Me.BackColor = My.Settings.ColorFormPrincipal
        ' Only direct children of PanelUp are recolored, so labels or checkboxes nested in other
        ' containers keep their colors.
        For Each item As Control In Me.PanelUp.Controls
            If TypeOf item Is Label Then
                item.ForeColor = My.Settings.ColorLabelPrincipal
            End If
            If TypeOf item Is CheckBox Then
                item.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        CargarRegistros()

    End Sub

    Private Function CargarRegistros() As Boolean
        Using dt As New DataTable
            Dim dv As New DataView
            ' DefaultView is the single view owned by the table, so the RowFilter set here also
            ' applies to any other code using that view.
            dv = DScomun.Tables("USUARIOS").DefaultView
            If CheckBoxTodos.Checked Then
                ' Clearing the filter shows inactive users as well.
                dv.RowFilter = Nothing
            Else
                ' The filter expression keeps only rows whose Activo column is True.
                dv.RowFilter = "Activo=True"
            End If
            Dgv.DataSource = dv
            Me.Dgv.Refresh()
        End Using

        ' Formatting looks columns up by name, so it must run after DataSource is assigned.
        If Not GridFormateada Then FormateaGrid()

    End Function

    Private Sub FormateaGrid()
        ' Hides every column from index 3 onward, leaving only the first three visible; the widths
        ' below assume Id, Nombre and NombreCorto are among those three.
        For i = 3 To Dgv.ColumnCount - 1
            Dgv.Columns(i).Visible = False
        Next

        Me.Dgv.Columns("Id").Width = 100
        Me.Dgv.Columns("Nombre").Width = 250
        Me.Dgv.Columns("NombreCorto").Width = 150
        Me.Dgv.Columns("NombreCorto").HeaderText = "Nombre Corto"


        GridFormateada = True
    End Sub

    Private Sub ButtonEditar_Click(sender As Object, e As EventArgs) Handles ButtonEditar.Click
        EditarRegistro()
    End Sub

    Private Sub EditarRegistro()
        ' CurrentRow is Nothing when the grid is empty, for example when there are no active users
        ' and "all" is unchecked.
        If Dgv.CurrentRow Is Nothing Then
            MessageBox.Show("Seleccione el registro a editar.", "Comprobaciones", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        Cursor = Cursors.WaitCursor

        Dim f As New FormUsuarioDetalle

        ' Values are read by column name, including hidden columns. CInt and CBool throw on a
        ' DBNull cell, so only Tratamientos and Notas are checked for DBNull and fall back to an
        ' empty string.
        With f.cUsuario.eUsuario
            .Id = CInt(Dgv.CurrentRow.Cells("Id").Value)
            .Nombre = CStr(Dgv.CurrentRow.Cells("Nombre").Value)
            .NombreCorto = CStr(Dgv.CurrentRow.Cells("NombreCorto").Value)
            .Iniciales = CStr(Dgv.CurrentRow.Cells("Iniciales").Value)
            .Clave = CStr(Dgv.CurrentRow.Cells("Clave").Value)
            .EjecutarPrograma = CBool(Dgv.CurrentRow.Cells("EjecutarPrograma").Value)
            .EsMedico = CBool(Dgv.CurrentRow.Cells("EsMedico").Value)
            .EjecutarPrograma = CBool(Dgv.CurrentRow.Cells("EjecutarPrograma").Value)
            .NumColegiado = CStr(Dgv.CurrentRow.Cells("NumColegiado").Value)
            .EsAdministrador = CBool(Dgv.CurrentRow.Cells("EsAdministrador").Value)
            .TieneAgenda = CBool(Dgv.CurrentRow.Cells("TieneAgenda").Value)
            .Genero = CBool(Dgv.CurrentRow.Cells("Genero").Value)
            .Activo = CBool(Dgv.CurrentRow.Cells("Activo").Value)
            If Not IsDBNull(Dgv.CurrentRow.Cells("Tratamientos").Value) Then
                .Tratamientos = CStr(Dgv.CurrentRow.Cells("Tratamientos").Value)
            Else
                .Tratamientos = ""
            End If

            .AccesoFotos = CBool(Dgv.CurrentRow.Cells("AccesoFotos").Value)
            .EsATS = CBool(Dgv.CurrentRow.Cells("EsATS").Value)
            .FichaId = CInt(Dgv.CurrentRow.Cells("FichaId").Value)
            If Not IsDBNull(Dgv.CurrentRow.Cells("Notas").Value) Then
                .Notas = CStr(Dgv.CurrentRow.Cells("Notas").Value)
            Else
                .Notas = ""
            End If

            .Recetator = CBool(Dgv.CurrentRow.Cells("Recetator").Value)
            .RecetatorEnPrograma = CBool(Dgv.CurrentRow.Cells("RecetatorEnPrograma").Value)

            .EspecialidadId = CInt(Dgv.CurrentRow.Cells("EspecialidadId").Value)
        End With
        f.ShowDialog()
        ' seGrabo is read after the modal dialog closes, so the data is reloaded only when the
        ' dialog saved.
        If f.seGrabo Then RecargarRegistros()
        f.Dispose()
        Cursor = Cursors.Default

    End Sub


    Private Sub NuevoRegistro()
        Cursor = Cursors.WaitCursor

        Dim f As New FormUsuarioDetalle
        f.ShowDialog()
        If f.seGrabo Then RecargarRegistros()
        f.Dispose()
        Cursor = Cursors.Default

    End Sub

    Private Sub ButtonNuevo_Click(sender As Object, e As EventArgs) Handles ButtonNuevo.Click
        NuevoRegistro()
    End Sub
    Private Sub RecargarRegistros()
        ' If the users fail to reload, End terminates the whole application immediately.
        If Not CargaUsuarios() Then
            End
        End If
        ' The dictionaries are rebuilt from the freshly loaded users before the grid is rebound
        ' and before the main form rebuilds its agenda buttons.
        CrearDiccionarios()
        CreaDiccionarioAgendaPlantilla()
        CargarRegistros()
        FormMain.RecargarBotonesAgenda()

    End Sub


    Private Sub Dgv_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles Dgv.CellDoubleClick
        EditarRegistro()
    End Sub

    ''' <summary>
    ''' Each toggle rebinds the grid and switches the filter between all users and active users
    ''' only.
    ''' </summary>
    Private Sub CheckBoxTodos_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxTodos.CheckedChanged
        CargarRegistros()
    End Sub
End Class
