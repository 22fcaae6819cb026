<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormEvolucion
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.PanelUp = New System.Windows.Forms.Panel()
        Me.LabelPaciente = New System.Windows.Forms.Label()
        Me.ButtonGrabar = New System.Windows.Forms.Button()
        Me.TextBoxEvolucion = New System.Windows.Forms.TextBox()
        Me.LabelMensajin = New System.Windows.Forms.Label()
        Me.TimerMensajin = New System.Windows.Forms.Timer(Me.components)
        Me.PanelUp.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelUp
        '
        Me.PanelUp.Controls.Add(Me.LabelPaciente)
        Me.PanelUp.Controls.Add(Me.ButtonGrabar)
        Me.PanelUp.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelUp.Location = New System.Drawing.Point(0, 0)
        Me.PanelUp.Name = "PanelUp"
        Me.PanelUp.Size = New System.Drawing.Size(640, 40)
        Me.PanelUp.TabIndex = 0
        '
        'LabelPaciente
        '
        Me.LabelPaciente.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelPaciente.Location = New System.Drawing.Point(8, 9)
        Me.LabelPaciente.Name = "LabelPaciente"
        Me.LabelPaciente.Size = New System.Drawing.Size(440, 22)
        Me.LabelPaciente.TabIndex = 0
        Me.LabelPaciente.Text = "PACIENTE"
        '
        'ButtonGrabar
        '
        Me.ButtonGrabar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonGrabar.Location = New System.Drawing.Point(553, 8)
        Me.ButtonGrabar.Name = "ButtonGrabar"
        Me.ButtonGrabar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonGrabar.TabIndex = 2
        Me.ButtonGrabar.Text = "Grabar"
        Me.ButtonGrabar.UseVisualStyleBackColor = True
        '
        'TextBoxEvolucion
        '
        Me.TextBoxEvolucion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBoxEvolucion.Location = New System.Drawing.Point(0, 40)
        Me.TextBoxEvolucion.Multiline = True
        Me.TextBoxEvolucion.Name = "TextBoxEvolucion"
        Me.TextBoxEvolucion.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxEvolucion.Size = New System.Drawing.Size(640, 377)
        Me.TextBoxEvolucion.TabIndex = 1
        '
        'LabelMensajin
        '
        Me.LabelMensajin.BackColor = System.Drawing.Color.Black
        Me.LabelMensajin.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LabelMensajin.Location = New System.Drawing.Point(0, 417)
        Me.LabelMensajin.Name = "LabelMensajin"
        Me.LabelMensajin.Size = New System.Drawing.Size(640, 23)
        Me.LabelMensajin.TabIndex = 2
        Me.LabelMensajin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LabelMensajin.Visible = False
        '
        'TimerMensajin
        '
        Me.TimerMensajin.Interval = 10000
        '
        'FormEvolucion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(640, 440)
        Me.Controls.Add(Me.TextBoxEvolucion)
        Me.Controls.Add(Me.LabelMensajin)
        Me.Controls.Add(Me.PanelUp)
        Me.Name = "FormEvolucion"
        Me.Text = "Evolución"
        Me.PanelUp.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PanelUp As Panel
    Friend WithEvents LabelPaciente As Label
    Friend WithEvents ButtonGrabar As Button
    Friend WithEvents TextBoxEvolucion As TextBox
    Friend WithEvents LabelMensajin As Label
    Friend WithEvents TimerMensajin As Timer
End Class
