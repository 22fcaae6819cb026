<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormCarga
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
        Me.LabelCargando = New System.Windows.Forms.Label()
        Me.ProgressBarCarga = New System.Windows.Forms.ProgressBar()
        Me.SuspendLayout()
        '
        'LabelCargando
        '
        Me.LabelCargando.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCargando.Location = New System.Drawing.Point(12, 25)
        Me.LabelCargando.Name = "LabelCargando"
        Me.LabelCargando.Size = New System.Drawing.Size(376, 40)
        Me.LabelCargando.TabIndex = 0
        Me.LabelCargando.Text = "Cargando..."
        Me.LabelCargando.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ProgressBarCarga
        '
        Me.ProgressBarCarga.Location = New System.Drawing.Point(50, 80)
        Me.ProgressBarCarga.Name = "ProgressBarCarga"
        Me.ProgressBarCarga.Size = New System.Drawing.Size(300, 18)
        Me.ProgressBarCarga.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBarCarga.TabIndex = 1
        '
        'FormCarga
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 130)
        Me.Controls.Add(Me.ProgressBarCarga)
        Me.Controls.Add(Me.LabelCargando)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.ControlBox = False
        Me.Name = "FormCarga"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "LanteVia"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LabelCargando As System.Windows.Forms.Label
    Friend WithEvents ProgressBarCarga As System.Windows.Forms.ProgressBar
End Class
