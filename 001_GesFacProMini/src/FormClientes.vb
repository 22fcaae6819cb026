''' <summary>
''' Lista de clientes activos. En modoCaptura, Seleccionar (o doble clic) deja la fila elegida en
''' clienteSeleccionado y cierra; si se cierra sin elegir queda en Nothing.
''' </summary>
Public Class FormClientes

    Public modoCaptura As Boolean = False
    Public clienteSeleccionado As DataRowView = Nothing
    ''' <summary>
    ''' Wraps the active-client table, so filtering and the current row both come from it.
    ''' </summary>
    Private ReadOnly bsClientes As New BindingSource

    Private Sub FormClientes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim cClientes As New ClassClientes
        bsClientes.DataSource = cClientes.ObtenerClientes()
        DataGridViewClientes.DataSource = bsClientes
        ButtonSeleccionar.Visible = modoCaptura
    End Sub

    Private Sub TextBoxBuscar_TextChanged(sender As Object, e As EventArgs) Handles TextBoxBuscar.TextChanged
        ' The text is prepared for a DataView filter. Single quotes are doubled, so O'NEIL becomes
        ' O''NEIL. Brackets, * and % are removed so they cannot act as wildcards.
        Dim texto As String = TextBoxBuscar.Text.Replace("'", "''").Replace("[", "").Replace("]", "").Replace("*", "").Replace("%", "")
        If String.IsNullOrEmpty(texto) Then
            bsClientes.RemoveFilter()
        Else
            ' Matches the text anywhere in the name or the NIF.
            bsClientes.Filter = $"NombreRazon LIKE '%{texto}%' OR Nif LIKE '%{texto}%'"
        End If
    End Sub

    Private Sub ButtonSeleccionar_Click(sender As Object, e As EventArgs) Handles ButtonSeleccionar.Click
        Seleccionar()
    End Sub

    Private Sub DataGridViewClientes_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewClientes.CellDoubleClick
        ' A RowIndex of -1 is the header row, so double-clicking a column title selects nothing.
        If modoCaptura AndAlso e.RowIndex >= 0 Then Seleccionar()
    End Sub

    Private Sub Seleccionar()
        ' Current is Nothing when the list is empty or the filter leaves no rows.
        If bsClientes.Current Is Nothing Then Return
        ' This is the DataRowView of the highlighted row within the filtered view.
        clienteSeleccionado = CType(bsClientes.Current, DataRowView)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub ButtonCerrar_Click(sender As Object, e As EventArgs) Handles ButtonCerrar.Click
        Me.Close()
    End Sub

End Class
