''' <summary>
''' Presupuesto a nombre de eTitularDesdeVinculada. Grabar deja su Id en cPresupuesto.entidad.Id; en
''' ModoModal el formulario se cierra después de grabar.
''' </summary>
Public Class FormDPresupuesto

    Public ModoModal As Boolean = False
    Public quienLlama As String = ""
    Public cPresupuesto As New ClassDPresupuesto
    Public eTitularDesdeVinculada As New ClassEntidadCliente

    Private Sub FormDPresupuesto_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        With eTitularDesdeVinculada
            LabelTitular.Text = $"CUENTA {.Id}  {.Nif}  {.NombreRazon}{vbNewLine}{.Direccion}  {.Postal} {.Localidad} ({.Provincia}){vbNewLine}TEL. {.Telefono}  {.Movil}"
        End With
        TextBoxNotas.Text = cPresupuesto.entidad.NotasPublicas
        DataGridViewLineas.DataSource = cPresupuesto.lineas
        DataGridViewLineas.Columns("IdArticulo").Visible = False
        DataGridViewLineas.Columns("Importe").ReadOnly = True
        MostrarTotal()
    End Sub

    Private Sub ButtonAnadir_Click(sender As Object, e As EventArgs) Handles ButtonAnadir.Click
        If String.IsNullOrWhiteSpace(TextBoxCodigo.Text) Then
            cPresupuesto.AnadirLinea(0, "", "", 1, 0, 0)
        ElseIf Not cPresupuesto.AnadirArticulo(TextBoxCodigo.Text.Trim, 1) Then
            MessageBox.Show("No existe ningún artículo con ese código.", "Comprobaciones", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        TextBoxCodigo.Clear()
        MostrarTotal()
    End Sub

    Private Sub DataGridViewLineas_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewLineas.CellEndEdit
        MostrarTotal()
    End Sub

    Private Sub MostrarTotal()
        cPresupuesto.CalcularTotales()
        LabelTotal.Text = String.Format("Base: {0:N2}  IGIC: {1:N2}  Total: {2:N2}", cPresupuesto.entidad.BaseImponible, cPresupuesto.entidad.Igic, cPresupuesto.entidad.Total)
    End Sub

    Private Sub ButtonGrabar_Click(sender As Object, e As EventArgs) Handles ButtonGrabar.Click
        DataGridViewLineas.EndEdit()
        If cPresupuesto.lineas.Rows.Count = 0 Then
            MessageBox.Show("El presupuesto no tiene líneas.", "Comprobaciones", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        cPresupuesto.entidad.NotasPublicas = TextBoxNotas.Text
        cPresupuesto.origen = quienLlama
        If Not cPresupuesto.Grabar(eTitularDesdeVinculada) Then
            MessageBox.Show("No se ha podido grabar el presupuesto.", "Presupuesto", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        If ModoModal Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Else
            MessageBox.Show(String.Format("Presupuesto número {0} grabado.", cPresupuesto.entidad.Numero), "Presupuesto", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub ButtonCancelar_Click(sender As Object, e As EventArgs) Handles ButtonCancelar.Click
        Me.Close()
    End Sub

End Class
