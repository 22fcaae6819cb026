<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormPacientesFusionar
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ButtonSeleccionarPaciente1 = New System.Windows.Forms.Button()
        Me.TextBoxPaciente1 = New System.Windows.Forms.TextBox()
        Me.ButtonSeleccionarPaciente2 = New System.Windows.Forms.Button()
        Me.TextBoxPaciente2 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ComboBoxPrevalece = New System.Windows.Forms.ComboBox()
        Me.ButtonFusionar = New System.Windows.Forms.Button()
        Me.Mensajin1 = New LanteVia.Mensajin()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(21, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Paciente 1"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(21, 81)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Paciente 2"
        '
        'ButtonSeleccionarPaciente1
        '
        Me.ButtonSeleccionarPaciente1.Image = My.Resources.Resources.lupa16x16
        Me.ButtonSeleccionarPaciente1.Location = New System.Drawing.Point(393, 39)
        Me.ButtonSeleccionarPaciente1.Name = "ButtonSeleccionarPaciente1"
        Me.ButtonSeleccionarPaciente1.Size = New System.Drawing.Size(29, 34)
        Me.ButtonSeleccionarPaciente1.TabIndex = 1023
        Me.ButtonSeleccionarPaciente1.UseVisualStyleBackColor = True
        '
        'TextBoxPaciente1
        '
        Me.TextBoxPaciente1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBoxPaciente1.Location = New System.Drawing.Point(24, 45)
        Me.TextBoxPaciente1.Name = "TextBoxPaciente1"
        Me.TextBoxPaciente1.ReadOnly = True
        Me.TextBoxPaciente1.Size = New System.Drawing.Size(363, 20)
        Me.TextBoxPaciente1.TabIndex = 1022
        '
        'ButtonSeleccionarPaciente2
        '
        Me.ButtonSeleccionarPaciente2.Image = My.Resources.Resources.lupa16x16
        Me.ButtonSeleccionarPaciente2.Location = New System.Drawing.Point(393, 101)
        Me.ButtonSeleccionarPaciente2.Name = "ButtonSeleccionarPaciente2"
        Me.ButtonSeleccionarPaciente2.Size = New System.Drawing.Size(29, 34)
        Me.ButtonSeleccionarPaciente2.TabIndex = 1025
        Me.ButtonSeleccionarPaciente2.UseVisualStyleBackColor = True
        '
        'TextBoxPaciente2
        '
        Me.TextBoxPaciente2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBoxPaciente2.Location = New System.Drawing.Point(24, 107)
        Me.TextBoxPaciente2.Name = "TextBoxPaciente2"
        Me.TextBoxPaciente2.ReadOnly = True
        Me.TextBoxPaciente2.Size = New System.Drawing.Size(363, 20)
        Me.TextBoxPaciente2.TabIndex = 1024
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(115, 148)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(174, 13)
        Me.Label3.TabIndex = 1026
        Me.Label3.Text = "¿Qué ficha de paciente prevalece?"
        '
        'ComboBoxPrevalece
        '
        Me.ComboBoxPrevalece.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxPrevalece.FormattingEnabled = True
        Me.ComboBoxPrevalece.Items.AddRange(New Object() {"Paciente 1", "Paciente 2"})
        Me.ComboBoxPrevalece.Location = New System.Drawing.Point(118, 175)
        Me.ComboBoxPrevalece.Name = "ComboBoxPrevalece"
        Me.ComboBoxPrevalece.Size = New System.Drawing.Size(171, 21)
        Me.ComboBoxPrevalece.TabIndex = 1027
        '
        'ButtonFusionar
        '
        Me.ButtonFusionar.Location = New System.Drawing.Point(136, 218)
        Me.ButtonFusionar.Name = "ButtonFusionar"
        Me.ButtonFusionar.Size = New System.Drawing.Size(142, 56)
        Me.ButtonFusionar.TabIndex = 1028
        Me.ButtonFusionar.Text = "FUSIONAR"
        Me.ButtonFusionar.UseVisualStyleBackColor = True
        '
        'Mensajin1
        '
        Me.Mensajin1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Mensajin1.Location = New System.Drawing.Point(0, 292)
        Me.Mensajin1.Name = "Mensajin1"
        Me.Mensajin1.Size = New System.Drawing.Size(458, 30)
        Me.Mensajin1.TabIndex = 1029
        '
        'FormPacientesFusionar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(458, 322)
        Me.Controls.Add(Me.Mensajin1)
        Me.Controls.Add(Me.ButtonFusionar)
        Me.Controls.Add(Me.ComboBoxPrevalece)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ButtonSeleccionarPaciente2)
        Me.Controls.Add(Me.TextBoxPaciente2)
        Me.Controls.Add(Me.ButtonSeleccionarPaciente1)
        Me.Controls.Add(Me.TextBoxPaciente1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FormPacientesFusionar"
        Me.Text = "Fusionar pacientes"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents ButtonSeleccionarPaciente1 As Button
    Friend WithEvents TextBoxPaciente1 As TextBox
    Friend WithEvents ButtonSeleccionarPaciente2 As Button
    Friend WithEvents TextBoxPaciente2 As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents ComboBoxPrevalece As ComboBox
    Friend WithEvents ButtonFusionar As Button
    Friend WithEvents Mensajin1 As Mensajin
End Class
