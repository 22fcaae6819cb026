<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormEnfermeriaVisita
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
        Me.PanelUp = New System.Windows.Forms.Panel()
        Me.LabelTitulo = New System.Windows.Forms.Label()
        Me.LabelPaciente = New System.Windows.Forms.Label()
        Me.PanelDown = New System.Windows.Forms.Panel()
        Me.Mensajin = New LanteVia.Mensajin()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBoxMotivo = New System.Windows.Forms.TextBox()
        Me.TextBoxDetalle = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LabelExtra1 = New System.Windows.Forms.Label()
        Me.TextBoxExtra1 = New System.Windows.Forms.TextBox()
        Me.TextBoxExtra2 = New System.Windows.Forms.TextBox()
        Me.LabelExtra2 = New System.Windows.Forms.Label()
        Me.TextBoxExtra3 = New System.Windows.Forms.TextBox()
        Me.LabelExtra3 = New System.Windows.Forms.Label()
        Me.TextBoxExtra4 = New System.Windows.Forms.TextBox()
        Me.LabelExtra4 = New System.Windows.Forms.Label()
        Me.TextBoxExtra5 = New System.Windows.Forms.TextBox()
        Me.LabelExtra5 = New System.Windows.Forms.Label()
        Me.TextBoxExtra6 = New System.Windows.Forms.TextBox()
        Me.LabelExtra6 = New System.Windows.Forms.Label()
        Me.ButtonMotivo = New System.Windows.Forms.Button()
        Me.LabelIdMotivo = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LabelProfesional = New System.Windows.Forms.Label()
        Me.ButtonGrabar = New System.Windows.Forms.Button()
        Me.ButtonCancelar = New System.Windows.Forms.Button()
        Me.PanelUp.SuspendLayout()
        Me.PanelDown.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelUp
        '
        Me.PanelUp.Controls.Add(Me.LabelTitulo)
        Me.PanelUp.Controls.Add(Me.LabelPaciente)
        Me.PanelUp.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelUp.Location = New System.Drawing.Point(0, 0)
        Me.PanelUp.Name = "PanelUp"
        Me.PanelUp.Size = New System.Drawing.Size(784, 69)
        Me.PanelUp.TabIndex = 0
        '
        'LabelTitulo
        '
        Me.LabelTitulo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelTitulo.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTitulo.Location = New System.Drawing.Point(452, 9)
        Me.LabelTitulo.Name = "LabelTitulo"
        Me.LabelTitulo.Size = New System.Drawing.Size(320, 24)
        Me.LabelTitulo.TabIndex = 7
        Me.LabelTitulo.Text = "LabelTitulo"
        Me.LabelTitulo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelPaciente
        '
        Me.LabelPaciente.AutoSize = True
        Me.LabelPaciente.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelPaciente.Location = New System.Drawing.Point(12, 36)
        Me.LabelPaciente.Name = "LabelPaciente"
        Me.LabelPaciente.Size = New System.Drawing.Size(142, 24)
        Me.LabelPaciente.TabIndex = 6
        Me.LabelPaciente.Text = "LabelPaciente"
        '
        'PanelDown
        '
        Me.PanelDown.Controls.Add(Me.Mensajin)
        Me.PanelDown.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelDown.Location = New System.Drawing.Point(0, 683)
        Me.PanelDown.Name = "PanelDown"
        Me.PanelDown.Size = New System.Drawing.Size(784, 34)
        Me.PanelDown.TabIndex = 1
        '
        'Mensajin
        '
        Me.Mensajin.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Mensajin.Location = New System.Drawing.Point(0, 4)
        Me.Mensajin.Name = "Mensajin"
        Me.Mensajin.Size = New System.Drawing.Size(784, 30)
        Me.Mensajin.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 80)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 20)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Motivo"
        '
        'TextBoxMotivo
        '
        Me.TextBoxMotivo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxMotivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxMotivo.Location = New System.Drawing.Point(73, 74)
        Me.TextBoxMotivo.MaxLength = 250
        Me.TextBoxMotivo.Name = "TextBoxMotivo"
        Me.TextBoxMotivo.Size = New System.Drawing.Size(650, 26)
        Me.TextBoxMotivo.TabIndex = 3
        '
        'TextBoxDetalle
        '
        Me.TextBoxDetalle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxDetalle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxDetalle.Location = New System.Drawing.Point(12, 179)
        Me.TextBoxDetalle.Multiline = True
        Me.TextBoxDetalle.Name = "TextBoxDetalle"
        Me.TextBoxDetalle.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxDetalle.Size = New System.Drawing.Size(749, 173)
        Me.TextBoxDetalle.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(18, 156)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(136, 20)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Detalle de la visita"
        '
        'LabelExtra1
        '
        Me.LabelExtra1.AutoSize = True
        Me.LabelExtra1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelExtra1.Location = New System.Drawing.Point(12, 367)
        Me.LabelExtra1.Name = "LabelExtra1"
        Me.LabelExtra1.Size = New System.Drawing.Size(94, 20)
        Me.LabelExtra1.TabIndex = 6
        Me.LabelExtra1.Text = "LabelExtra1"
        '
        'TextBoxExtra1
        '
        Me.TextBoxExtra1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxExtra1.Location = New System.Drawing.Point(16, 390)
        Me.TextBoxExtra1.MaxLength = 250
        Me.TextBoxExtra1.Name = "TextBoxExtra1"
        Me.TextBoxExtra1.Size = New System.Drawing.Size(745, 20)
        Me.TextBoxExtra1.TabIndex = 7
        '
        'TextBoxExtra2
        '
        Me.TextBoxExtra2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxExtra2.Location = New System.Drawing.Point(16, 436)
        Me.TextBoxExtra2.MaxLength = 250
        Me.TextBoxExtra2.Name = "TextBoxExtra2"
        Me.TextBoxExtra2.Size = New System.Drawing.Size(745, 20)
        Me.TextBoxExtra2.TabIndex = 9
        '
        'LabelExtra2
        '
        Me.LabelExtra2.AutoSize = True
        Me.LabelExtra2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelExtra2.Location = New System.Drawing.Point(12, 413)
        Me.LabelExtra2.Name = "LabelExtra2"
        Me.LabelExtra2.Size = New System.Drawing.Size(94, 20)
        Me.LabelExtra2.TabIndex = 8
        Me.LabelExtra2.Text = "LabelExtra2"
        '
        'TextBoxExtra3
        '
        Me.TextBoxExtra3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxExtra3.Location = New System.Drawing.Point(16, 482)
        Me.TextBoxExtra3.MaxLength = 250
        Me.TextBoxExtra3.Name = "TextBoxExtra3"
        Me.TextBoxExtra3.Size = New System.Drawing.Size(745, 20)
        Me.TextBoxExtra3.TabIndex = 11
        '
        'LabelExtra3
        '
        Me.LabelExtra3.AutoSize = True
        Me.LabelExtra3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelExtra3.Location = New System.Drawing.Point(12, 459)
        Me.LabelExtra3.Name = "LabelExtra3"
        Me.LabelExtra3.Size = New System.Drawing.Size(94, 20)
        Me.LabelExtra3.TabIndex = 10
        Me.LabelExtra3.Text = "LabelExtra3"
        '
        'TextBoxExtra4
        '
        Me.TextBoxExtra4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxExtra4.Location = New System.Drawing.Point(16, 528)
        Me.TextBoxExtra4.MaxLength = 250
        Me.TextBoxExtra4.Name = "TextBoxExtra4"
        Me.TextBoxExtra4.Size = New System.Drawing.Size(745, 20)
        Me.TextBoxExtra4.TabIndex = 13
        '
        'LabelExtra4
        '
        Me.LabelExtra4.AutoSize = True
        Me.LabelExtra4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelExtra4.Location = New System.Drawing.Point(12, 505)
        Me.LabelExtra4.Name = "LabelExtra4"
        Me.LabelExtra4.Size = New System.Drawing.Size(94, 20)
        Me.LabelExtra4.TabIndex = 12
        Me.LabelExtra4.Text = "LabelExtra4"
        '
        'TextBoxExtra5
        '
        Me.TextBoxExtra5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxExtra5.Location = New System.Drawing.Point(16, 574)
        Me.TextBoxExtra5.MaxLength = 250
        Me.TextBoxExtra5.Name = "TextBoxExtra5"
        Me.TextBoxExtra5.Size = New System.Drawing.Size(745, 20)
        Me.TextBoxExtra5.TabIndex = 15
        '
        'LabelExtra5
        '
        Me.LabelExtra5.AutoSize = True
        Me.LabelExtra5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelExtra5.Location = New System.Drawing.Point(12, 551)
        Me.LabelExtra5.Name = "LabelExtra5"
        Me.LabelExtra5.Size = New System.Drawing.Size(94, 20)
        Me.LabelExtra5.TabIndex = 14
        Me.LabelExtra5.Text = "LabelExtra5"
        '
        'TextBoxExtra6
        '
        Me.TextBoxExtra6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxExtra6.Location = New System.Drawing.Point(16, 620)
        Me.TextBoxExtra6.MaxLength = 250
        Me.TextBoxExtra6.Name = "TextBoxExtra6"
        Me.TextBoxExtra6.Size = New System.Drawing.Size(745, 20)
        Me.TextBoxExtra6.TabIndex = 17
        '
        'LabelExtra6
        '
        Me.LabelExtra6.AutoSize = True
        Me.LabelExtra6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelExtra6.Location = New System.Drawing.Point(12, 597)
        Me.LabelExtra6.Name = "LabelExtra6"
        Me.LabelExtra6.Size = New System.Drawing.Size(94, 20)
        Me.LabelExtra6.TabIndex = 16
        Me.LabelExtra6.Text = "LabelExtra6"
        '
        'ButtonMotivo
        '
        Me.ButtonMotivo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonMotivo.Image = Global.LanteVia.My.Resources.Resources.lupa16x16
        Me.ButtonMotivo.Location = New System.Drawing.Point(729, 72)
        Me.ButtonMotivo.Name = "ButtonMotivo"
        Me.ButtonMotivo.Size = New System.Drawing.Size(32, 32)
        Me.ButtonMotivo.TabIndex = 18
        Me.ButtonMotivo.UseVisualStyleBackColor = True
        '
        'LabelIdMotivo
        '
        Me.LabelIdMotivo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelIdMotivo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelIdMotivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelIdMotivo.Location = New System.Drawing.Point(661, 107)
        Me.LabelIdMotivo.Name = "LabelIdMotivo"
        Me.LabelIdMotivo.Size = New System.Drawing.Size(100, 23)
        Me.LabelIdMotivo.TabIndex = 19
        Me.LabelIdMotivo.Text = "LabelIdMotivo"
        Me.LabelIdMotivo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 110)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 20)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = "Profesional"
        '
        'LabelProfesional
        '
        Me.LabelProfesional.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelProfesional.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelProfesional.Location = New System.Drawing.Point(106, 110)
        Me.LabelProfesional.Name = "LabelProfesional"
        Me.LabelProfesional.Size = New System.Drawing.Size(354, 20)
        Me.LabelProfesional.TabIndex = 21
        Me.LabelProfesional.Text = "LabelProfesional"
        Me.LabelProfesional.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonGrabar
        '
        Me.ButtonGrabar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonGrabar.Location = New System.Drawing.Point(697, 655)
        Me.ButtonGrabar.Name = "ButtonGrabar"
        Me.ButtonGrabar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonGrabar.TabIndex = 22
        Me.ButtonGrabar.Text = "Grabar"
        Me.ButtonGrabar.UseVisualStyleBackColor = True
        '
        'ButtonCancelar
        '
        Me.ButtonCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancelar.Location = New System.Drawing.Point(616, 655)
        Me.ButtonCancelar.Name = "ButtonCancelar"
        Me.ButtonCancelar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancelar.TabIndex = 23
        Me.ButtonCancelar.Text = "Cancelar"
        Me.ButtonCancelar.UseVisualStyleBackColor = True
        '
        'FormEnfermeriaVisita
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 717)
        Me.Controls.Add(Me.ButtonCancelar)
        Me.Controls.Add(Me.ButtonGrabar)
        Me.Controls.Add(Me.LabelProfesional)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.LabelIdMotivo)
        Me.Controls.Add(Me.ButtonMotivo)
        Me.Controls.Add(Me.TextBoxExtra6)
        Me.Controls.Add(Me.LabelExtra6)
        Me.Controls.Add(Me.TextBoxExtra5)
        Me.Controls.Add(Me.LabelExtra5)
        Me.Controls.Add(Me.TextBoxExtra4)
        Me.Controls.Add(Me.LabelExtra4)
        Me.Controls.Add(Me.TextBoxExtra3)
        Me.Controls.Add(Me.LabelExtra3)
        Me.Controls.Add(Me.TextBoxExtra2)
        Me.Controls.Add(Me.LabelExtra2)
        Me.Controls.Add(Me.TextBoxExtra1)
        Me.Controls.Add(Me.LabelExtra1)
        Me.Controls.Add(Me.TextBoxDetalle)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBoxMotivo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PanelDown)
        Me.Controls.Add(Me.PanelUp)
        Me.MinimumSize = New System.Drawing.Size(533, 756)
        Me.Name = "FormEnfermeriaVisita"
        Me.Text = "Visita enfermería"
        Me.PanelUp.ResumeLayout(False)
        Me.PanelUp.PerformLayout()
        Me.PanelDown.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PanelUp As Panel
    Friend WithEvents PanelDown As Panel
    Friend WithEvents LabelTitulo As Label
    Friend WithEvents LabelPaciente As Label
    Friend WithEvents Mensajin As Mensajin
    Friend WithEvents Label1 As Label
    Friend WithEvents TextBoxMotivo As TextBox
    Friend WithEvents TextBoxDetalle As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents LabelExtra1 As Label
    Friend WithEvents TextBoxExtra1 As TextBox
    Friend WithEvents TextBoxExtra2 As TextBox
    Friend WithEvents LabelExtra2 As Label
    Friend WithEvents TextBoxExtra3 As TextBox
    Friend WithEvents LabelExtra3 As Label
    Friend WithEvents TextBoxExtra4 As TextBox
    Friend WithEvents LabelExtra4 As Label
    Friend WithEvents TextBoxExtra5 As TextBox
    Friend WithEvents LabelExtra5 As Label
    Friend WithEvents TextBoxExtra6 As TextBox
    Friend WithEvents LabelExtra6 As Label
    Friend WithEvents ButtonMotivo As Button
    Friend WithEvents LabelIdMotivo As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents LabelProfesional As Label
    Friend WithEvents ButtonGrabar As Button
    Friend WithEvents ButtonCancelar As Button
End Class
