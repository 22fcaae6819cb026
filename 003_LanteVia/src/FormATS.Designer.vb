<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormATS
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormATS))
        Me.PanelUp = New System.Windows.Forms.Panel()
        Me.LabelPaciente = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PanelLeft = New System.Windows.Forms.Panel()
        Me.ButtonInicial = New System.Windows.Forms.Button()
        Me.PanelRight = New System.Windows.Forms.Panel()
        Me.LabelMensajin = New System.Windows.Forms.Label()
        Me.BtnAntecedentes = New System.Windows.Forms.Button()
        Me.BtnFotos = New System.Windows.Forms.Button()
        Me.ButtonSalvar = New System.Windows.Forms.Button()
        Me.BtnListaMotivo = New System.Windows.Forms.Button()
        Me.BtnHoyMotivo = New System.Windows.Forms.Button()
        Me.PanelCenter = New System.Windows.Forms.Panel()
        Me.TextBoxContenido = New System.Windows.Forms.TextBox()
        Me.TimerMensajin = New System.Windows.Forms.Timer(Me.components)
        Me.PanelUp.SuspendLayout()
        Me.PanelLeft.SuspendLayout()
        Me.PanelRight.SuspendLayout()
        Me.PanelCenter.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelUp
        '
        Me.PanelUp.Controls.Add(Me.LabelPaciente)
        Me.PanelUp.Controls.Add(Me.Label1)
        Me.PanelUp.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelUp.Location = New System.Drawing.Point(0, 0)
        Me.PanelUp.Name = "PanelUp"
        Me.PanelUp.Size = New System.Drawing.Size(800, 40)
        Me.PanelUp.TabIndex = 0
        '
        'LabelPaciente
        '
        Me.LabelPaciente.AutoSize = True
        Me.LabelPaciente.Location = New System.Drawing.Point(68, 13)
        Me.LabelPaciente.Name = "LabelPaciente"
        Me.LabelPaciente.Size = New System.Drawing.Size(75, 13)
        Me.LabelPaciente.TabIndex = 1
        Me.LabelPaciente.Text = "LabelPaciente"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Paciente"
        '
        'PanelLeft
        '
        Me.PanelLeft.Controls.Add(Me.ButtonInicial)
        Me.PanelLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelLeft.Location = New System.Drawing.Point(0, 40)
        Me.PanelLeft.Name = "PanelLeft"
        Me.PanelLeft.Size = New System.Drawing.Size(143, 410)
        Me.PanelLeft.TabIndex = 1
        '
        'ButtonInicial
        '
        Me.ButtonInicial.BackColor = System.Drawing.Color.Silver
        Me.ButtonInicial.Location = New System.Drawing.Point(12, 6)
        Me.ButtonInicial.Name = "ButtonInicial"
        Me.ButtonInicial.Size = New System.Drawing.Size(131, 23)
        Me.ButtonInicial.TabIndex = 2
        Me.ButtonInicial.Text = "Inicial"
        Me.ButtonInicial.UseVisualStyleBackColor = False
        '
        'PanelRight
        '
        Me.PanelRight.Controls.Add(Me.LabelMensajin)
        Me.PanelRight.Controls.Add(Me.BtnAntecedentes)
        Me.PanelRight.Controls.Add(Me.BtnFotos)
        Me.PanelRight.Controls.Add(Me.ButtonSalvar)
        Me.PanelRight.Controls.Add(Me.BtnListaMotivo)
        Me.PanelRight.Controls.Add(Me.BtnHoyMotivo)
        Me.PanelRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelRight.Location = New System.Drawing.Point(740, 40)
        Me.PanelRight.Name = "PanelRight"
        Me.PanelRight.Size = New System.Drawing.Size(60, 410)
        Me.PanelRight.TabIndex = 2
        '
        'LabelMensajin
        '
        Me.LabelMensajin.AutoSize = True
        Me.LabelMensajin.Location = New System.Drawing.Point(6, 207)
        Me.LabelMensajin.Name = "LabelMensajin"
        Me.LabelMensajin.Size = New System.Drawing.Size(46, 13)
        Me.LabelMensajin.TabIndex = 63
        Me.LabelMensajin.Text = "ERROR"
        Me.LabelMensajin.Visible = False
        '
        'BtnAntecedentes
        '
        Me.BtnAntecedentes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnAntecedentes.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BtnAntecedentes.Image = CType(resources.GetObject("BtnAntecedentes.Image"), System.Drawing.Image)
        Me.BtnAntecedentes.Location = New System.Drawing.Point(17, 121)
        Me.BtnAntecedentes.Name = "BtnAntecedentes"
        Me.BtnAntecedentes.Size = New System.Drawing.Size(26, 26)
        Me.BtnAntecedentes.TabIndex = 62
        Me.BtnAntecedentes.TabStop = False
        Me.BtnAntecedentes.Text = " "
        Me.BtnAntecedentes.UseVisualStyleBackColor = False
        '
        'BtnFotos
        '
        Me.BtnFotos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnFotos.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BtnFotos.Image = CType(resources.GetObject("BtnFotos.Image"), System.Drawing.Image)
        Me.BtnFotos.Location = New System.Drawing.Point(17, 91)
        Me.BtnFotos.Name = "BtnFotos"
        Me.BtnFotos.Size = New System.Drawing.Size(26, 26)
        Me.BtnFotos.TabIndex = 61
        Me.BtnFotos.TabStop = False
        Me.BtnFotos.UseVisualStyleBackColor = False
        '
        'ButtonSalvar
        '
        Me.ButtonSalvar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonSalvar.Image = My.Resources.Resources.salvar
        Me.ButtonSalvar.Location = New System.Drawing.Point(17, 178)
        Me.ButtonSalvar.Name = "ButtonSalvar"
        Me.ButtonSalvar.Size = New System.Drawing.Size(26, 26)
        Me.ButtonSalvar.TabIndex = 60
        Me.ButtonSalvar.TabStop = False
        Me.ButtonSalvar.Text = " "
        Me.ButtonSalvar.UseVisualStyleBackColor = False
        '
        'BtnListaMotivo
        '
        Me.BtnListaMotivo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnListaMotivo.BackColor = System.Drawing.Color.Transparent
        Me.BtnListaMotivo.FlatAppearance.BorderSize = 0
        Me.BtnListaMotivo.Image = My.Resources.Resources.mas_cosas
        Me.BtnListaMotivo.Location = New System.Drawing.Point(17, 39)
        Me.BtnListaMotivo.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnListaMotivo.Name = "BtnListaMotivo"
        Me.BtnListaMotivo.Size = New System.Drawing.Size(26, 26)
        Me.BtnListaMotivo.TabIndex = 52
        Me.BtnListaMotivo.TabStop = False
        Me.BtnListaMotivo.UseVisualStyleBackColor = False
        '
        'BtnHoyMotivo
        '
        Me.BtnHoyMotivo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnHoyMotivo.BackColor = System.Drawing.Color.Transparent
        Me.BtnHoyMotivo.FlatAppearance.BorderSize = 0
        Me.BtnHoyMotivo.Image = My.Resources.Resources.calendar
        Me.BtnHoyMotivo.Location = New System.Drawing.Point(17, 9)
        Me.BtnHoyMotivo.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnHoyMotivo.Name = "BtnHoyMotivo"
        Me.BtnHoyMotivo.Size = New System.Drawing.Size(26, 26)
        Me.BtnHoyMotivo.TabIndex = 51
        Me.BtnHoyMotivo.TabStop = False
        Me.BtnHoyMotivo.UseVisualStyleBackColor = False
        '
        'PanelCenter
        '
        Me.PanelCenter.Controls.Add(Me.TextBoxContenido)
        Me.PanelCenter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelCenter.Location = New System.Drawing.Point(143, 40)
        Me.PanelCenter.Name = "PanelCenter"
        Me.PanelCenter.Size = New System.Drawing.Size(597, 410)
        Me.PanelCenter.TabIndex = 3
        '
        'TextBoxContenido
        '
        Me.TextBoxContenido.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxContenido.Location = New System.Drawing.Point(15, 9)
        Me.TextBoxContenido.Multiline = True
        Me.TextBoxContenido.Name = "TextBoxContenido"
        Me.TextBoxContenido.Size = New System.Drawing.Size(570, 389)
        Me.TextBoxContenido.TabIndex = 0
        '
        'TimerMensajin
        '
        Me.TimerMensajin.Interval = 10000
        '
        'FormATS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.PanelCenter)
        Me.Controls.Add(Me.PanelRight)
        Me.Controls.Add(Me.PanelLeft)
        Me.Controls.Add(Me.PanelUp)
        Me.Name = "FormATS"
        Me.Text = "Enfermería"
        Me.PanelUp.ResumeLayout(False)
        Me.PanelUp.PerformLayout()
        Me.PanelLeft.ResumeLayout(False)
        Me.PanelRight.ResumeLayout(False)
        Me.PanelRight.PerformLayout()
        Me.PanelCenter.ResumeLayout(False)
        Me.PanelCenter.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelUp As Panel
    Friend WithEvents LabelPaciente As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents PanelLeft As Panel
    Friend WithEvents ButtonInicial As Button
    Friend WithEvents PanelRight As Panel
    Friend WithEvents PanelCenter As Panel
    Friend WithEvents TextBoxContenido As TextBox
    Friend WithEvents BtnListaMotivo As Button
    Friend WithEvents BtnHoyMotivo As Button
    Friend WithEvents ButtonSalvar As Button
    Friend WithEvents BtnFotos As Button
    Friend WithEvents BtnAntecedentes As Button
    Friend WithEvents LabelMensajin As Label
    Friend WithEvents TimerMensajin As Timer
End Class
