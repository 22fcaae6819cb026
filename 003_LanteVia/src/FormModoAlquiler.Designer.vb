<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormModoAlquiler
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LabelEstado = New System.Windows.Forms.Label()
        Me.LinkLabelRenovar = New System.Windows.Forms.LinkLabel()
        Me.ButtonCerrar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(15, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(180, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Licencia en modo alquiler"
        '
        'LabelEstado
        '
        Me.LabelEstado.Location = New System.Drawing.Point(15, 40)
        Me.LabelEstado.Name = "LabelEstado"
        Me.LabelEstado.Size = New System.Drawing.Size(400, 36)
        Me.LabelEstado.TabIndex = 1
        '
        'LinkLabelRenovar
        '
        Me.LinkLabelRenovar.AutoSize = True
        Me.LinkLabelRenovar.Location = New System.Drawing.Point(15, 85)
        Me.LinkLabelRenovar.Name = "LinkLabelRenovar"
        Me.LinkLabelRenovar.Size = New System.Drawing.Size(100, 13)
        Me.LinkLabelRenovar.TabIndex = 2
        Me.LinkLabelRenovar.TabStop = True
        Me.LinkLabelRenovar.Text = "Renovar alquiler"
        '
        'ButtonCerrar
        '
        Me.ButtonCerrar.Location = New System.Drawing.Point(320, 110)
        Me.ButtonCerrar.Name = "ButtonCerrar"
        Me.ButtonCerrar.Size = New System.Drawing.Size(95, 28)
        Me.ButtonCerrar.TabIndex = 3
        Me.ButtonCerrar.Text = "Cerrar"
        Me.ButtonCerrar.UseVisualStyleBackColor = True
        '
        'FormModoAlquiler
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(434, 152)
        Me.Controls.Add(Me.ButtonCerrar)
        Me.Controls.Add(Me.LinkLabelRenovar)
        Me.Controls.Add(Me.LabelEstado)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormModoAlquiler"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Modo alquiler"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LabelEstado As System.Windows.Forms.Label
    Friend WithEvents LinkLabelRenovar As System.Windows.Forms.LinkLabel
    Friend WithEvents ButtonCerrar As System.Windows.Forms.Button
End Class
