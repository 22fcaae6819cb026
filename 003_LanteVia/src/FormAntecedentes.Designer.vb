<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormAntecedentes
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
        Me.components = New System.ComponentModel.Container()
        Me.PanelUp = New System.Windows.Forms.Panel()
        Me.ButtonGrabar = New System.Windows.Forms.Button()
        Me.LabelEdad = New System.Windows.Forms.Label()
        Me.LabelPaciente = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBoxMedicacion = New System.Windows.Forms.TextBox()
        Me.ButtonPredefinidosMedicacion = New System.Windows.Forms.Button()
        Me.LabelMensajin = New System.Windows.Forms.Label()
        Me.TimerMensajin = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TabControlAntecedentes = New System.Windows.Forms.TabControl()
        Me.TpMedicacion = New System.Windows.Forms.TabPage()
        Me.TpPersonales = New System.Windows.Forms.TabPage()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.ButtonPredefinidosPersonales = New System.Windows.Forms.Button()
        Me.TextBoxPersonales = New System.Windows.Forms.TextBox()
        Me.TpFamiliares = New System.Windows.Forms.TabPage()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.ButtonPredefinidosFamiliares = New System.Windows.Forms.Button()
        Me.TextBoxFamiliares = New System.Windows.Forms.TextBox()
        Me.TpBiologicos = New System.Windows.Forms.TabPage()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.ButtonPredefinidosBiologicos = New System.Windows.Forms.Button()
        Me.TextBoxBiologicos = New System.Windows.Forms.TextBox()
        Me.PanelUp.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabControlAntecedentes.SuspendLayout()
        Me.TpMedicacion.SuspendLayout()
        Me.TpPersonales.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TpFamiliares.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.TpBiologicos.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelUp
        '
        Me.PanelUp.Controls.Add(Me.ButtonGrabar)
        Me.PanelUp.Controls.Add(Me.LabelEdad)
        Me.PanelUp.Controls.Add(Me.LabelPaciente)
        Me.PanelUp.Controls.Add(Me.Label2)
        Me.PanelUp.Controls.Add(Me.Label1)
        Me.PanelUp.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelUp.Location = New System.Drawing.Point(0, 0)
        Me.PanelUp.Name = "PanelUp"
        Me.PanelUp.Size = New System.Drawing.Size(546, 64)
        Me.PanelUp.TabIndex = 0
        '
        'ButtonGrabar
        '
        Me.ButtonGrabar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonGrabar.Image = My.Resources.Resources.salvar
        Me.ButtonGrabar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonGrabar.Location = New System.Drawing.Point(430, 9)
        Me.ButtonGrabar.Name = "ButtonGrabar"
        Me.ButtonGrabar.Size = New System.Drawing.Size(104, 47)
        Me.ButtonGrabar.TabIndex = 72
        Me.ButtonGrabar.Text = "Grabar"
        Me.ButtonGrabar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonGrabar.UseVisualStyleBackColor = True
        '
        'LabelEdad
        '
        Me.LabelEdad.AutoSize = True
        Me.LabelEdad.Location = New System.Drawing.Point(78, 37)
        Me.LabelEdad.Name = "LabelEdad"
        Me.LabelEdad.Size = New System.Drawing.Size(37, 13)
        Me.LabelEdad.TabIndex = 3
        Me.LabelEdad.Text = "EDAD"
        Me.LabelEdad.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LabelPaciente
        '
        Me.LabelPaciente.AutoSize = True
        Me.LabelPaciente.Location = New System.Drawing.Point(78, 9)
        Me.LabelPaciente.Name = "LabelPaciente"
        Me.LabelPaciente.Size = New System.Drawing.Size(60, 13)
        Me.LabelPaciente.TabIndex = 2
        Me.LabelPaciente.Text = "PACIENTE"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 37)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Edad"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Paciente"
        '
        'TextBoxMedicacion
        '
        Me.TextBoxMedicacion.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxMedicacion.Location = New System.Drawing.Point(3, 3)
        Me.TextBoxMedicacion.Multiline = True
        Me.TextBoxMedicacion.Name = "TextBoxMedicacion"
        Me.TextBoxMedicacion.Size = New System.Drawing.Size(467, 169)
        Me.TextBoxMedicacion.TabIndex = 1
        '
        'ButtonPredefinidosMedicacion
        '
        Me.ButtonPredefinidosMedicacion.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonPredefinidosMedicacion.BackColor = System.Drawing.Color.Transparent
        Me.ButtonPredefinidosMedicacion.FlatAppearance.BorderSize = 0
        Me.ButtonPredefinidosMedicacion.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonPredefinidosMedicacion.Image = My.Resources.Resources.mas_cosas
        Me.ButtonPredefinidosMedicacion.Location = New System.Drawing.Point(475, 6)
        Me.ButtonPredefinidosMedicacion.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonPredefinidosMedicacion.Name = "ButtonPredefinidosMedicacion"
        Me.ButtonPredefinidosMedicacion.Size = New System.Drawing.Size(26, 26)
        Me.ButtonPredefinidosMedicacion.TabIndex = 52
        Me.ButtonPredefinidosMedicacion.TabStop = False
        Me.ButtonPredefinidosMedicacion.UseVisualStyleBackColor = False
        '
        'LabelMensajin
        '
        Me.LabelMensajin.BackColor = System.Drawing.Color.Black
        Me.LabelMensajin.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LabelMensajin.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelMensajin.ForeColor = System.Drawing.Color.White
        Me.LabelMensajin.Location = New System.Drawing.Point(0, 280)
        Me.LabelMensajin.Name = "LabelMensajin"
        Me.LabelMensajin.Size = New System.Drawing.Size(546, 26)
        Me.LabelMensajin.TabIndex = 53
        Me.LabelMensajin.Text = "LabelMensajin"
        Me.LabelMensajin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelMensajin.Visible = False
        '
        'TimerMensajin
        '
        Me.TimerMensajin.Interval = 10000
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.LightSlateGray
        Me.Panel1.Controls.Add(Me.ButtonPredefinidosMedicacion)
        Me.Panel1.Controls.Add(Me.TextBoxMedicacion)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(508, 175)
        Me.Panel1.TabIndex = 54
        '
        'TabControlAntecedentes
        '
        Me.TabControlAntecedentes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControlAntecedentes.Controls.Add(Me.TpMedicacion)
        Me.TabControlAntecedentes.Controls.Add(Me.TpPersonales)
        Me.TabControlAntecedentes.Controls.Add(Me.TpFamiliares)
        Me.TabControlAntecedentes.Controls.Add(Me.TpBiologicos)
        Me.TabControlAntecedentes.Location = New System.Drawing.Point(12, 70)
        Me.TabControlAntecedentes.Name = "TabControlAntecedentes"
        Me.TabControlAntecedentes.SelectedIndex = 0
        Me.TabControlAntecedentes.Size = New System.Drawing.Size(522, 207)
        Me.TabControlAntecedentes.TabIndex = 55
        '
        'TpMedicacion
        '
        Me.TpMedicacion.Controls.Add(Me.Panel1)
        Me.TpMedicacion.Location = New System.Drawing.Point(4, 22)
        Me.TpMedicacion.Name = "TpMedicacion"
        Me.TpMedicacion.Padding = New System.Windows.Forms.Padding(3)
        Me.TpMedicacion.Size = New System.Drawing.Size(514, 181)
        Me.TpMedicacion.TabIndex = 0
        Me.TpMedicacion.Text = "Medicación"
        Me.TpMedicacion.UseVisualStyleBackColor = True
        '
        'TpPersonales
        '
        Me.TpPersonales.Controls.Add(Me.Panel2)
        Me.TpPersonales.Location = New System.Drawing.Point(4, 22)
        Me.TpPersonales.Name = "TpPersonales"
        Me.TpPersonales.Padding = New System.Windows.Forms.Padding(3)
        Me.TpPersonales.Size = New System.Drawing.Size(768, 371)
        Me.TpPersonales.TabIndex = 1
        Me.TpPersonales.Text = "Personales"
        Me.TpPersonales.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.LightSlateGray
        Me.Panel2.Controls.Add(Me.ButtonPredefinidosPersonales)
        Me.Panel2.Controls.Add(Me.TextBoxPersonales)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(762, 365)
        Me.Panel2.TabIndex = 55
        '
        'ButtonPredefinidosPersonales
        '
        Me.ButtonPredefinidosPersonales.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonPredefinidosPersonales.BackColor = System.Drawing.Color.Transparent
        Me.ButtonPredefinidosPersonales.FlatAppearance.BorderSize = 0
        Me.ButtonPredefinidosPersonales.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonPredefinidosPersonales.Image = My.Resources.Resources.mas_cosas
        Me.ButtonPredefinidosPersonales.Location = New System.Drawing.Point(729, 6)
        Me.ButtonPredefinidosPersonales.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonPredefinidosPersonales.Name = "ButtonPredefinidosPersonales"
        Me.ButtonPredefinidosPersonales.Size = New System.Drawing.Size(26, 26)
        Me.ButtonPredefinidosPersonales.TabIndex = 52
        Me.ButtonPredefinidosPersonales.TabStop = False
        Me.ButtonPredefinidosPersonales.UseVisualStyleBackColor = False
        '
        'TextBoxPersonales
        '
        Me.TextBoxPersonales.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxPersonales.Location = New System.Drawing.Point(3, 3)
        Me.TextBoxPersonales.Multiline = True
        Me.TextBoxPersonales.Name = "TextBoxPersonales"
        Me.TextBoxPersonales.Size = New System.Drawing.Size(721, 359)
        Me.TextBoxPersonales.TabIndex = 1
        '
        'TpFamiliares
        '
        Me.TpFamiliares.Controls.Add(Me.Panel3)
        Me.TpFamiliares.Location = New System.Drawing.Point(4, 22)
        Me.TpFamiliares.Name = "TpFamiliares"
        Me.TpFamiliares.Padding = New System.Windows.Forms.Padding(3)
        Me.TpFamiliares.Size = New System.Drawing.Size(768, 371)
        Me.TpFamiliares.TabIndex = 2
        Me.TpFamiliares.Text = "Familiares"
        Me.TpFamiliares.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.LightSlateGray
        Me.Panel3.Controls.Add(Me.ButtonPredefinidosFamiliares)
        Me.Panel3.Controls.Add(Me.TextBoxFamiliares)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(3, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(762, 365)
        Me.Panel3.TabIndex = 55
        '
        'ButtonPredefinidosFamiliares
        '
        Me.ButtonPredefinidosFamiliares.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonPredefinidosFamiliares.BackColor = System.Drawing.Color.Transparent
        Me.ButtonPredefinidosFamiliares.FlatAppearance.BorderSize = 0
        Me.ButtonPredefinidosFamiliares.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonPredefinidosFamiliares.Image = My.Resources.Resources.mas_cosas
        Me.ButtonPredefinidosFamiliares.Location = New System.Drawing.Point(729, 6)
        Me.ButtonPredefinidosFamiliares.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonPredefinidosFamiliares.Name = "ButtonPredefinidosFamiliares"
        Me.ButtonPredefinidosFamiliares.Size = New System.Drawing.Size(26, 26)
        Me.ButtonPredefinidosFamiliares.TabIndex = 52
        Me.ButtonPredefinidosFamiliares.TabStop = False
        Me.ButtonPredefinidosFamiliares.UseVisualStyleBackColor = False
        '
        'TextBoxFamiliares
        '
        Me.TextBoxFamiliares.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxFamiliares.Location = New System.Drawing.Point(3, 3)
        Me.TextBoxFamiliares.Multiline = True
        Me.TextBoxFamiliares.Name = "TextBoxFamiliares"
        Me.TextBoxFamiliares.Size = New System.Drawing.Size(721, 359)
        Me.TextBoxFamiliares.TabIndex = 1
        '
        'TpBiologicos
        '
        Me.TpBiologicos.Controls.Add(Me.Panel4)
        Me.TpBiologicos.Location = New System.Drawing.Point(4, 22)
        Me.TpBiologicos.Name = "TpBiologicos"
        Me.TpBiologicos.Padding = New System.Windows.Forms.Padding(3)
        Me.TpBiologicos.Size = New System.Drawing.Size(768, 371)
        Me.TpBiologicos.TabIndex = 3
        Me.TpBiologicos.Text = "Biológicos"
        Me.TpBiologicos.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.LightSlateGray
        Me.Panel4.Controls.Add(Me.ButtonPredefinidosBiologicos)
        Me.Panel4.Controls.Add(Me.TextBoxBiologicos)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(3, 3)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(762, 365)
        Me.Panel4.TabIndex = 55
        '
        'ButtonPredefinidosBiologicos
        '
        Me.ButtonPredefinidosBiologicos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonPredefinidosBiologicos.BackColor = System.Drawing.Color.Transparent
        Me.ButtonPredefinidosBiologicos.FlatAppearance.BorderSize = 0
        Me.ButtonPredefinidosBiologicos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonPredefinidosBiologicos.Image = My.Resources.Resources.mas_cosas
        Me.ButtonPredefinidosBiologicos.Location = New System.Drawing.Point(729, 6)
        Me.ButtonPredefinidosBiologicos.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonPredefinidosBiologicos.Name = "ButtonPredefinidosBiologicos"
        Me.ButtonPredefinidosBiologicos.Size = New System.Drawing.Size(26, 26)
        Me.ButtonPredefinidosBiologicos.TabIndex = 52
        Me.ButtonPredefinidosBiologicos.TabStop = False
        Me.ButtonPredefinidosBiologicos.UseVisualStyleBackColor = False
        '
        'TextBoxBiologicos
        '
        Me.TextBoxBiologicos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxBiologicos.Location = New System.Drawing.Point(3, 3)
        Me.TextBoxBiologicos.Multiline = True
        Me.TextBoxBiologicos.Name = "TextBoxBiologicos"
        Me.TextBoxBiologicos.Size = New System.Drawing.Size(721, 359)
        Me.TextBoxBiologicos.TabIndex = 1
        '
        'FormAntecedentes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(546, 306)
        Me.Controls.Add(Me.TabControlAntecedentes)
        Me.Controls.Add(Me.LabelMensajin)
        Me.Controls.Add(Me.PanelUp)
        Me.Name = "FormAntecedentes"
        Me.Text = "Antecedentes médicos"
        Me.PanelUp.ResumeLayout(False)
        Me.PanelUp.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TabControlAntecedentes.ResumeLayout(False)
        Me.TpMedicacion.ResumeLayout(False)
        Me.TpPersonales.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.TpFamiliares.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.TpBiologicos.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelUp As Panel
    Friend WithEvents LabelEdad As Label
    Friend WithEvents LabelPaciente As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents TextBoxMedicacion As TextBox
    Friend WithEvents ButtonPredefinidosMedicacion As Button
    Friend WithEvents LabelMensajin As Label
    Friend WithEvents TimerMensajin As Timer
    Friend WithEvents Panel1 As Panel
    Friend WithEvents TabControlAntecedentes As TabControl
    Friend WithEvents TpMedicacion As TabPage
    Friend WithEvents TpPersonales As TabPage
    Friend WithEvents TpFamiliares As TabPage
    Friend WithEvents TpBiologicos As TabPage
    Friend WithEvents Panel2 As Panel
    Friend WithEvents ButtonPredefinidosPersonales As Button
    Friend WithEvents TextBoxPersonales As TextBox
    Friend WithEvents Panel3 As Panel
    Friend WithEvents ButtonPredefinidosFamiliares As Button
    Friend WithEvents TextBoxFamiliares As TextBox
    Friend WithEvents Panel4 As Panel
    Friend WithEvents ButtonPredefinidosBiologicos As Button
    Friend WithEvents TextBoxBiologicos As TextBox
    Friend WithEvents ButtonGrabar As Button
End Class
