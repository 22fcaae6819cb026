<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormNotas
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
        Me.components = New System.ComponentModel.Container()
        Me.PanelUp = New System.Windows.Forms.Panel()
        Me.ButtonNueva = New System.Windows.Forms.Button()
        Me.ButtonAbrir = New System.Windows.Forms.Button()
        Me.CheckBoxDesactivadas = New System.Windows.Forms.CheckBox()
        Me.TextBoxBuscar = New System.Windows.Forms.TextBox()
        Me.ButtonBuscar = New System.Windows.Forms.Button()
        Me.ButtonPaciente = New System.Windows.Forms.Button()
        Me.ButtonTodas = New System.Windows.Forms.Button()
        Me.LabelPaciente = New System.Windows.Forms.Label()
        Me.LabelTitulo = New System.Windows.Forms.Label()
        Me.PanelDown = New System.Windows.Forms.Panel()
        Me.LabelMensajin = New System.Windows.Forms.Label()
        Me.TimerMensajin = New System.Windows.Forms.Timer(Me.components)
        Me.Dgv = New System.Windows.Forms.DataGridView()
        Me.PanelUp.SuspendLayout()
        Me.PanelDown.SuspendLayout()
        CType(Me.Dgv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelUp
        '
        Me.PanelUp.BackColor = System.Drawing.Color.SteelBlue
        Me.PanelUp.Controls.Add(Me.ButtonNueva)
        Me.PanelUp.Controls.Add(Me.ButtonAbrir)
        Me.PanelUp.Controls.Add(Me.CheckBoxDesactivadas)
        Me.PanelUp.Controls.Add(Me.TextBoxBuscar)
        Me.PanelUp.Controls.Add(Me.ButtonBuscar)
        Me.PanelUp.Controls.Add(Me.ButtonPaciente)
        Me.PanelUp.Controls.Add(Me.ButtonTodas)
        Me.PanelUp.Controls.Add(Me.LabelPaciente)
        Me.PanelUp.Controls.Add(Me.LabelTitulo)
        Me.PanelUp.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelUp.Location = New System.Drawing.Point(0, 0)
        Me.PanelUp.Name = "PanelUp"
        Me.PanelUp.Size = New System.Drawing.Size(760, 80)
        Me.PanelUp.TabIndex = 0
        '
        'ButtonNueva
        '
        Me.ButtonNueva.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonNueva.Location = New System.Drawing.Point(10, 10)
        Me.ButtonNueva.Name = "ButtonNueva"
        Me.ButtonNueva.Size = New System.Drawing.Size(100, 28)
        Me.ButtonNueva.TabIndex = 1
        Me.ButtonNueva.Text = "Nueva nota"
        Me.ButtonNueva.UseVisualStyleBackColor = False
        '
        'ButtonAbrir
        '
        Me.ButtonAbrir.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonAbrir.Location = New System.Drawing.Point(116, 10)
        Me.ButtonAbrir.Name = "ButtonAbrir"
        Me.ButtonAbrir.Size = New System.Drawing.Size(100, 28)
        Me.ButtonAbrir.TabIndex = 2
        Me.ButtonAbrir.Text = "Abrir nota"
        Me.ButtonAbrir.UseVisualStyleBackColor = False
        '
        'CheckBoxDesactivadas
        '
        Me.CheckBoxDesactivadas.AutoSize = True
        Me.CheckBoxDesactivadas.ForeColor = System.Drawing.Color.White
        Me.CheckBoxDesactivadas.Location = New System.Drawing.Point(230, 16)
        Me.CheckBoxDesactivadas.Name = "CheckBoxDesactivadas"
        Me.CheckBoxDesactivadas.Size = New System.Drawing.Size(120, 17)
        Me.CheckBoxDesactivadas.TabIndex = 3
        Me.CheckBoxDesactivadas.Text = "Ver desactivadas"
        Me.CheckBoxDesactivadas.UseVisualStyleBackColor = True
        '
        'TextBoxBuscar
        '
        Me.TextBoxBuscar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxBuscar.Location = New System.Drawing.Point(10, 48)
        Me.TextBoxBuscar.MaxLength = 100
        Me.TextBoxBuscar.Name = "TextBoxBuscar"
        Me.TextBoxBuscar.Size = New System.Drawing.Size(250, 22)
        Me.TextBoxBuscar.TabIndex = 4
        '
        'ButtonBuscar
        '
        Me.ButtonBuscar.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonBuscar.Location = New System.Drawing.Point(266, 45)
        Me.ButtonBuscar.Name = "ButtonBuscar"
        Me.ButtonBuscar.Size = New System.Drawing.Size(80, 28)
        Me.ButtonBuscar.TabIndex = 5
        Me.ButtonBuscar.Text = "Buscar"
        Me.ButtonBuscar.UseVisualStyleBackColor = False
        '
        'ButtonPaciente
        '
        Me.ButtonPaciente.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonPaciente.Location = New System.Drawing.Point(360, 45)
        Me.ButtonPaciente.Name = "ButtonPaciente"
        Me.ButtonPaciente.Size = New System.Drawing.Size(80, 28)
        Me.ButtonPaciente.TabIndex = 6
        Me.ButtonPaciente.Text = "Paciente"
        Me.ButtonPaciente.UseVisualStyleBackColor = False
        '
        'ButtonTodas
        '
        Me.ButtonTodas.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonTodas.Location = New System.Drawing.Point(446, 45)
        Me.ButtonTodas.Name = "ButtonTodas"
        Me.ButtonTodas.Size = New System.Drawing.Size(80, 28)
        Me.ButtonTodas.TabIndex = 7
        Me.ButtonTodas.Text = "Mis notas"
        Me.ButtonTodas.UseVisualStyleBackColor = False
        '
        'LabelPaciente
        '
        Me.LabelPaciente.AutoSize = True
        Me.LabelPaciente.ForeColor = System.Drawing.Color.White
        Me.LabelPaciente.Location = New System.Drawing.Point(535, 53)
        Me.LabelPaciente.Name = "LabelPaciente"
        Me.LabelPaciente.Size = New System.Drawing.Size(0, 13)
        Me.LabelPaciente.TabIndex = 8
        '
        'LabelTitulo
        '
        Me.LabelTitulo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelTitulo.AutoSize = True
        Me.LabelTitulo.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTitulo.ForeColor = System.Drawing.Color.White
        Me.LabelTitulo.Location = New System.Drawing.Point(680, 10)
        Me.LabelTitulo.Name = "LabelTitulo"
        Me.LabelTitulo.Size = New System.Drawing.Size(70, 24)
        Me.LabelTitulo.TabIndex = 9
        Me.LabelTitulo.Text = "Notas"
        '
        'PanelDown
        '
        Me.PanelDown.Controls.Add(Me.LabelMensajin)
        Me.PanelDown.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelDown.Location = New System.Drawing.Point(0, 474)
        Me.PanelDown.Name = "PanelDown"
        Me.PanelDown.Size = New System.Drawing.Size(760, 26)
        Me.PanelDown.TabIndex = 10
        '
        'LabelMensajin
        '
        Me.LabelMensajin.BackColor = System.Drawing.Color.Black
        Me.LabelMensajin.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LabelMensajin.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelMensajin.ForeColor = System.Drawing.Color.White
        Me.LabelMensajin.Location = New System.Drawing.Point(0, 0)
        Me.LabelMensajin.Name = "LabelMensajin"
        Me.LabelMensajin.Size = New System.Drawing.Size(760, 26)
        Me.LabelMensajin.TabIndex = 1
        Me.LabelMensajin.Text = "LabelMensajin"
        Me.LabelMensajin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelMensajin.Visible = False
        '
        'TimerMensajin
        '
        Me.TimerMensajin.Interval = 4000
        '
        'Dgv
        '
        Me.Dgv.AllowUserToAddRows = False
        Me.Dgv.AllowUserToDeleteRows = False
        Me.Dgv.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.Dgv.BackgroundColor = System.Drawing.Color.White
        Me.Dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Dgv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dgv.Location = New System.Drawing.Point(0, 80)
        Me.Dgv.MultiSelect = False
        Me.Dgv.Name = "Dgv"
        Me.Dgv.ReadOnly = True
        Me.Dgv.RowHeadersVisible = False
        Me.Dgv.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Dgv.Size = New System.Drawing.Size(760, 394)
        Me.Dgv.TabIndex = 11
        '
        'FormNotas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(760, 500)
        Me.Controls.Add(Me.Dgv)
        Me.Controls.Add(Me.PanelDown)
        Me.Controls.Add(Me.PanelUp)
        Me.KeyPreview = True
        Me.Name = "FormNotas"
        Me.Text = "Notas"
        Me.PanelUp.ResumeLayout(False)
        Me.PanelUp.PerformLayout()
        Me.PanelDown.ResumeLayout(False)
        CType(Me.Dgv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelUp As Panel
    Friend WithEvents ButtonNueva As Button
    Friend WithEvents ButtonAbrir As Button
    Friend WithEvents CheckBoxDesactivadas As CheckBox
    Friend WithEvents TextBoxBuscar As TextBox
    Friend WithEvents ButtonBuscar As Button
    Friend WithEvents ButtonPaciente As Button
    Friend WithEvents ButtonTodas As Button
    Friend WithEvents LabelPaciente As Label
    Friend WithEvents LabelTitulo As Label
    Friend WithEvents PanelDown As Panel
    Friend WithEvents LabelMensajin As Label
    Friend WithEvents TimerMensajin As Timer
    Friend WithEvents Dgv As DataGridView
End Class
