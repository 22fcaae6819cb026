<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormFestivos
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LabelFecha = New System.Windows.Forms.Label()
        Me.DateTimePickerFecha = New System.Windows.Forms.DateTimePicker()
        Me.LabelAgenda = New System.Windows.Forms.Label()
        Me.ComboBoxAgenda = New System.Windows.Forms.ComboBox()
        Me.ButtonAñadir = New System.Windows.Forms.Button()
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.ButtonEliminar = New System.Windows.Forms.Button()
        Me.LabelLeyenda = New System.Windows.Forms.Label()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelFecha
        '
        Me.LabelFecha.Location = New System.Drawing.Point(12, 15)
        Me.LabelFecha.Name = "LabelFecha"
        Me.LabelFecha.Size = New System.Drawing.Size(45, 18)
        Me.LabelFecha.TabIndex = 0
        Me.LabelFecha.Text = "Fecha"
        '
        'DateTimePickerFecha
        '
        Me.DateTimePickerFecha.Location = New System.Drawing.Point(60, 12)
        Me.DateTimePickerFecha.Name = "DateTimePickerFecha"
        Me.DateTimePickerFecha.Size = New System.Drawing.Size(110, 20)
        Me.DateTimePickerFecha.TabIndex = 1
        Me.DateTimePickerFecha.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'LabelAgenda
        '
        Me.LabelAgenda.Location = New System.Drawing.Point(180, 15)
        Me.LabelAgenda.Name = "LabelAgenda"
        Me.LabelAgenda.Size = New System.Drawing.Size(50, 18)
        Me.LabelAgenda.TabIndex = 2
        Me.LabelAgenda.Text = "Agenda"
        '
        'ComboBoxAgenda
        '
        Me.ComboBoxAgenda.Location = New System.Drawing.Point(232, 12)
        Me.ComboBoxAgenda.Name = "ComboBoxAgenda"
        Me.ComboBoxAgenda.Size = New System.Drawing.Size(160, 21)
        Me.ComboBoxAgenda.TabIndex = 3
        Me.ComboBoxAgenda.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'ButtonAñadir
        '
        Me.ButtonAñadir.Location = New System.Drawing.Point(400, 10)
        Me.ButtonAñadir.Name = "ButtonAñadir"
        Me.ButtonAñadir.Size = New System.Drawing.Size(80, 25)
        Me.ButtonAñadir.TabIndex = 4
        Me.ButtonAñadir.Text = "Añadir"
        '
        'DGV
        '
        Me.DGV.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGV.Location = New System.Drawing.Point(12, 44)
        Me.DGV.Name = "DGV"
        Me.DGV.Size = New System.Drawing.Size(468, 330)
        Me.DGV.TabIndex = 5
        Me.DGV.AllowUserToAddRows = False
        Me.DGV.AllowUserToDeleteRows = False
        Me.DGV.AllowUserToResizeRows = False
        Me.DGV.ReadOnly = True
        Me.DGV.RowHeadersVisible = False
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV.MultiSelect = False
        Me.DGV.BackgroundColor = System.Drawing.Color.White
        '
        'ButtonEliminar
        '
        Me.ButtonEliminar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonEliminar.Location = New System.Drawing.Point(400, 382)
        Me.ButtonEliminar.Name = "ButtonEliminar"
        Me.ButtonEliminar.Size = New System.Drawing.Size(80, 25)
        Me.ButtonEliminar.TabIndex = 6
        Me.ButtonEliminar.Text = "Eliminar"
        '
        'LabelLeyenda
        '
        Me.LabelLeyenda.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelLeyenda.Location = New System.Drawing.Point(12, 386)
        Me.LabelLeyenda.Name = "LabelLeyenda"
        Me.LabelLeyenda.Size = New System.Drawing.Size(380, 18)
        Me.LabelLeyenda.TabIndex = 7
        Me.LabelLeyenda.Text = "Los días festivos se saltan al pasar de día en la agenda."
        '
        'FormFestivos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(492, 416)
        Me.Controls.Add(Me.LabelLeyenda)
        Me.Controls.Add(Me.ButtonEliminar)
        Me.Controls.Add(Me.DGV)
        Me.Controls.Add(Me.ButtonAñadir)
        Me.Controls.Add(Me.ComboBoxAgenda)
        Me.Controls.Add(Me.LabelAgenda)
        Me.Controls.Add(Me.DateTimePickerFecha)
        Me.Controls.Add(Me.LabelFecha)
        Me.MinimizeBox = False
        Me.Name = "FormFestivos"
        Me.Text = "Días festivos"
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LabelFecha As System.Windows.Forms.Label
    Friend WithEvents DateTimePickerFecha As System.Windows.Forms.DateTimePicker
    Friend WithEvents LabelAgenda As System.Windows.Forms.Label
    Friend WithEvents ComboBoxAgenda As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonAñadir As System.Windows.Forms.Button
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents ButtonEliminar As System.Windows.Forms.Button
    Friend WithEvents LabelLeyenda As System.Windows.Forms.Label
End Class
