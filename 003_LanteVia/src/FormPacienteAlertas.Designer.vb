<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormPacienteAlertas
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
        Me.LabelPaciente = New System.Windows.Forms.Label()
        Me.LabelAlerta1 = New System.Windows.Forms.Label()
        Me.LabelAlerta2 = New System.Windows.Forms.Label()
        Me.LabelAlerta3 = New System.Windows.Forms.Label()
        Me.LabelAlerta4 = New System.Windows.Forms.Label()
        Me.TextBoxAlerta1 = New System.Windows.Forms.TextBox()
        Me.TextBoxAlerta2 = New System.Windows.Forms.TextBox()
        Me.TextBoxAlerta3 = New System.Windows.Forms.TextBox()
        Me.TextBoxAlerta4 = New System.Windows.Forms.TextBox()
        Me.ButtonGrabar = New System.Windows.Forms.Button()
        Me.ButtonCancelar = New System.Windows.Forms.Button()
        Me.LabelMensajin = New System.Windows.Forms.Label()
        Me.TimerMensajin = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'LabelPaciente
        '
        Me.LabelPaciente.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelPaciente.Location = New System.Drawing.Point(12, 9)
        Me.LabelPaciente.Name = "LabelPaciente"
        Me.LabelPaciente.Size = New System.Drawing.Size(460, 22)
        Me.LabelPaciente.TabIndex = 0
        Me.LabelPaciente.Text = "PACIENTE"
        '
        'LabelAlerta1
        '
        Me.LabelAlerta1.AutoSize = True
        Me.LabelAlerta1.Location = New System.Drawing.Point(12, 44)
        Me.LabelAlerta1.Name = "LabelAlerta1"
        Me.LabelAlerta1.Size = New System.Drawing.Size(50, 13)
        Me.LabelAlerta1.TabIndex = 1
        Me.LabelAlerta1.Text = "ALERTA 1"
        '
        'TextBoxAlerta1
        '
        Me.TextBoxAlerta1.Location = New System.Drawing.Point(80, 41)
        Me.TextBoxAlerta1.Name = "TextBoxAlerta1"
        Me.TextBoxAlerta1.Size = New System.Drawing.Size(392, 20)
        Me.TextBoxAlerta1.TabIndex = 2
        '
        'LabelAlerta2
        '
        Me.LabelAlerta2.AutoSize = True
        Me.LabelAlerta2.Location = New System.Drawing.Point(12, 74)
        Me.LabelAlerta2.Name = "LabelAlerta2"
        Me.LabelAlerta2.Size = New System.Drawing.Size(50, 13)
        Me.LabelAlerta2.TabIndex = 3
        Me.LabelAlerta2.Text = "ALERTA 2"
        '
        'TextBoxAlerta2
        '
        Me.TextBoxAlerta2.Location = New System.Drawing.Point(80, 71)
        Me.TextBoxAlerta2.Name = "TextBoxAlerta2"
        Me.TextBoxAlerta2.Size = New System.Drawing.Size(392, 20)
        Me.TextBoxAlerta2.TabIndex = 4
        '
        'LabelAlerta3
        '
        Me.LabelAlerta3.AutoSize = True
        Me.LabelAlerta3.Location = New System.Drawing.Point(12, 104)
        Me.LabelAlerta3.Name = "LabelAlerta3"
        Me.LabelAlerta3.Size = New System.Drawing.Size(50, 13)
        Me.LabelAlerta3.TabIndex = 5
        Me.LabelAlerta3.Text = "ALERTA 3"
        '
        'TextBoxAlerta3
        '
        Me.TextBoxAlerta3.Location = New System.Drawing.Point(80, 101)
        Me.TextBoxAlerta3.Name = "TextBoxAlerta3"
        Me.TextBoxAlerta3.Size = New System.Drawing.Size(392, 20)
        Me.TextBoxAlerta3.TabIndex = 6
        '
        'LabelAlerta4
        '
        Me.LabelAlerta4.AutoSize = True
        Me.LabelAlerta4.Location = New System.Drawing.Point(12, 134)
        Me.LabelAlerta4.Name = "LabelAlerta4"
        Me.LabelAlerta4.Size = New System.Drawing.Size(50, 13)
        Me.LabelAlerta4.TabIndex = 7
        Me.LabelAlerta4.Text = "ALERTA 4"
        '
        'TextBoxAlerta4
        '
        Me.TextBoxAlerta4.Location = New System.Drawing.Point(80, 131)
        Me.TextBoxAlerta4.Name = "TextBoxAlerta4"
        Me.TextBoxAlerta4.Size = New System.Drawing.Size(392, 20)
        Me.TextBoxAlerta4.TabIndex = 8
        '
        'ButtonGrabar
        '
        Me.ButtonGrabar.Location = New System.Drawing.Point(397, 165)
        Me.ButtonGrabar.Name = "ButtonGrabar"
        Me.ButtonGrabar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonGrabar.TabIndex = 9
        Me.ButtonGrabar.Text = "Grabar"
        Me.ButtonGrabar.UseVisualStyleBackColor = True
        '
        'ButtonCancelar
        '
        Me.ButtonCancelar.Location = New System.Drawing.Point(316, 165)
        Me.ButtonCancelar.Name = "ButtonCancelar"
        Me.ButtonCancelar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancelar.TabIndex = 10
        Me.ButtonCancelar.Text = "Cancelar"
        Me.ButtonCancelar.UseVisualStyleBackColor = True
        '
        'LabelMensajin
        '
        Me.LabelMensajin.BackColor = System.Drawing.Color.Black
        Me.LabelMensajin.Location = New System.Drawing.Point(12, 165)
        Me.LabelMensajin.Name = "LabelMensajin"
        Me.LabelMensajin.Size = New System.Drawing.Size(290, 23)
        Me.LabelMensajin.TabIndex = 11
        Me.LabelMensajin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LabelMensajin.Visible = False
        '
        'TimerMensajin
        '
        Me.TimerMensajin.Interval = 10000
        '
        'FormPacienteAlertas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 200)
        Me.Controls.Add(Me.LabelMensajin)
        Me.Controls.Add(Me.ButtonCancelar)
        Me.Controls.Add(Me.ButtonGrabar)
        Me.Controls.Add(Me.TextBoxAlerta4)
        Me.Controls.Add(Me.LabelAlerta4)
        Me.Controls.Add(Me.TextBoxAlerta3)
        Me.Controls.Add(Me.LabelAlerta3)
        Me.Controls.Add(Me.TextBoxAlerta2)
        Me.Controls.Add(Me.LabelAlerta2)
        Me.Controls.Add(Me.TextBoxAlerta1)
        Me.Controls.Add(Me.LabelAlerta1)
        Me.Controls.Add(Me.LabelPaciente)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormPacienteAlertas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Alertas"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LabelPaciente As Label
    Friend WithEvents LabelAlerta1 As Label
    Friend WithEvents LabelAlerta2 As Label
    Friend WithEvents LabelAlerta3 As Label
    Friend WithEvents LabelAlerta4 As Label
    Friend WithEvents TextBoxAlerta1 As TextBox
    Friend WithEvents TextBoxAlerta2 As TextBox
    Friend WithEvents TextBoxAlerta3 As TextBox
    Friend WithEvents TextBoxAlerta4 As TextBox
    Friend WithEvents ButtonGrabar As Button
    Friend WithEvents ButtonCancelar As Button
    Friend WithEvents LabelMensajin As Label
    Friend WithEvents TimerMensajin As Timer
End Class
