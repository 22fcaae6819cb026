<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormBonoVenta
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.LabelTitular = New System.Windows.Forms.Label()
        Me.LabelDescripcion = New System.Windows.Forms.Label()
        Me.TextBoxDescripcion = New System.Windows.Forms.TextBox()
        Me.LabelSesiones = New System.Windows.Forms.Label()
        Me.NumericUpDownSesiones = New System.Windows.Forms.NumericUpDown()
        Me.LabelImporte = New System.Windows.Forms.Label()
        Me.TextBoxImporte = New System.Windows.Forms.TextBox()
        Me.ButtonVender = New System.Windows.Forms.Button()
        Me.ButtonCancelar = New System.Windows.Forms.Button()
        CType(Me.NumericUpDownSesiones, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelTitular
        '
        Me.LabelTitular.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelTitular.Location = New System.Drawing.Point(12, 9)
        Me.LabelTitular.Name = "LabelTitular"
        Me.LabelTitular.Size = New System.Drawing.Size(420, 36)
        Me.LabelTitular.Text = "Cliente"
        '
        'LabelDescripcion
        '
        Me.LabelDescripcion.AutoSize = True
        Me.LabelDescripcion.Location = New System.Drawing.Point(12, 60)
        Me.LabelDescripcion.Name = "LabelDescripcion"
        Me.LabelDescripcion.Size = New System.Drawing.Size(66, 13)
        Me.LabelDescripcion.Text = "Descripción:"
        '
        'TextBoxDescripcion
        '
        Me.TextBoxDescripcion.Location = New System.Drawing.Point(100, 57)
        Me.TextBoxDescripcion.Name = "TextBoxDescripcion"
        Me.TextBoxDescripcion.Size = New System.Drawing.Size(332, 20)
        Me.TextBoxDescripcion.TabIndex = 0
        '
        'LabelSesiones
        '
        Me.LabelSesiones.AutoSize = True
        Me.LabelSesiones.Location = New System.Drawing.Point(12, 90)
        Me.LabelSesiones.Name = "LabelSesiones"
        Me.LabelSesiones.Size = New System.Drawing.Size(52, 13)
        Me.LabelSesiones.Text = "Sesiones:"
        '
        'NumericUpDownSesiones
        '
        Me.NumericUpDownSesiones.Location = New System.Drawing.Point(100, 87)
        Me.NumericUpDownSesiones.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDownSesiones.Name = "NumericUpDownSesiones"
        Me.NumericUpDownSesiones.Size = New System.Drawing.Size(80, 20)
        Me.NumericUpDownSesiones.TabIndex = 1
        Me.NumericUpDownSesiones.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'LabelImporte
        '
        Me.LabelImporte.AutoSize = True
        Me.LabelImporte.Location = New System.Drawing.Point(12, 120)
        Me.LabelImporte.Name = "LabelImporte"
        Me.LabelImporte.Size = New System.Drawing.Size(45, 13)
        Me.LabelImporte.Text = "Importe:"
        '
        'TextBoxImporte
        '
        Me.TextBoxImporte.Location = New System.Drawing.Point(100, 117)
        Me.TextBoxImporte.Name = "TextBoxImporte"
        Me.TextBoxImporte.Size = New System.Drawing.Size(100, 20)
        Me.TextBoxImporte.TabIndex = 2
        '
        'ButtonVender
        '
        Me.ButtonVender.Location = New System.Drawing.Point(226, 155)
        Me.ButtonVender.Name = "ButtonVender"
        Me.ButtonVender.Size = New System.Drawing.Size(100, 28)
        Me.ButtonVender.TabIndex = 3
        Me.ButtonVender.Text = "Vender"
        Me.ButtonVender.UseVisualStyleBackColor = True
        '
        'ButtonCancelar
        '
        Me.ButtonCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancelar.Location = New System.Drawing.Point(332, 155)
        Me.ButtonCancelar.Name = "ButtonCancelar"
        Me.ButtonCancelar.Size = New System.Drawing.Size(100, 28)
        Me.ButtonCancelar.TabIndex = 4
        Me.ButtonCancelar.Text = "Cancelar"
        Me.ButtonCancelar.UseVisualStyleBackColor = True
        '
        'FormBonoVenta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonCancelar
        Me.ClientSize = New System.Drawing.Size(444, 195)
        Me.Controls.Add(Me.LabelTitular)
        Me.Controls.Add(Me.LabelDescripcion)
        Me.Controls.Add(Me.TextBoxDescripcion)
        Me.Controls.Add(Me.LabelSesiones)
        Me.Controls.Add(Me.NumericUpDownSesiones)
        Me.Controls.Add(Me.LabelImporte)
        Me.Controls.Add(Me.TextBoxImporte)
        Me.Controls.Add(Me.ButtonVender)
        Me.Controls.Add(Me.ButtonCancelar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormBonoVenta"
        Me.Text = "Venta de bono"
        CType(Me.NumericUpDownSesiones, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents LabelTitular As System.Windows.Forms.Label
    Friend WithEvents LabelDescripcion As System.Windows.Forms.Label
    Friend WithEvents TextBoxDescripcion As System.Windows.Forms.TextBox
    Friend WithEvents LabelSesiones As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownSesiones As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelImporte As System.Windows.Forms.Label
    Friend WithEvents TextBoxImporte As System.Windows.Forms.TextBox
    Friend WithEvents ButtonVender As System.Windows.Forms.Button
    Friend WithEvents ButtonCancelar As System.Windows.Forms.Button
End Class
