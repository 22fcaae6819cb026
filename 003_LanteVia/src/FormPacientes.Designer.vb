<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormPacientes
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormPacientes))
        Me.PanelUp = New System.Windows.Forms.Panel()
        Me.ButtonRestablecer = New System.Windows.Forms.Button()
        Me.RadioButtonContenga = New System.Windows.Forms.RadioButton()
        Me.RadioButtonEmpieza = New System.Windows.Forms.RadioButton()
        Me.ComboBoxFiltro = New System.Windows.Forms.ComboBox()
        Me.ButtonBuscar = New System.Windows.Forms.Button()
        Me.TextBoxNombre = New System.Windows.Forms.TextBox()
        Me.TextBoxApellidos = New System.Windows.Forms.TextBox()
        Me.LabelNombre = New System.Windows.Forms.Label()
        Me.PanelDown = New System.Windows.Forms.Panel()
        Me.ButtonCaptura = New System.Windows.Forms.Button()
        Me.ButtonNuevo = New System.Windows.Forms.Button()
        Me.ButtonDetalle = New System.Windows.Forms.Button()
        Me.LabelNumRegistros = New System.Windows.Forms.Label()
        Me.LabelMensajin = New System.Windows.Forms.Label()
        Me.Dgv = New System.Windows.Forms.DataGridView()
        Me.TimerMensajin = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PanelUp.SuspendLayout()
        Me.PanelDown.SuspendLayout()
        CType(Me.Dgv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelUp
        '
        Me.PanelUp.Controls.Add(Me.Label1)
        Me.PanelUp.Controls.Add(Me.ButtonRestablecer)
        Me.PanelUp.Controls.Add(Me.RadioButtonContenga)
        Me.PanelUp.Controls.Add(Me.RadioButtonEmpieza)
        Me.PanelUp.Controls.Add(Me.ComboBoxFiltro)
        Me.PanelUp.Controls.Add(Me.ButtonBuscar)
        Me.PanelUp.Controls.Add(Me.TextBoxNombre)
        Me.PanelUp.Controls.Add(Me.TextBoxApellidos)
        Me.PanelUp.Controls.Add(Me.LabelNombre)
        Me.PanelUp.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelUp.Location = New System.Drawing.Point(0, 0)
        Me.PanelUp.Name = "PanelUp"
        Me.PanelUp.Size = New System.Drawing.Size(800, 75)
        Me.PanelUp.TabIndex = 0
        '
        'ButtonRestablecer
        '
        Me.ButtonRestablecer.Location = New System.Drawing.Point(225, 43)
        Me.ButtonRestablecer.Name = "ButtonRestablecer"
        Me.ButtonRestablecer.Size = New System.Drawing.Size(107, 23)
        Me.ButtonRestablecer.TabIndex = 9
        Me.ButtonRestablecer.Text = "Restablecer"
        Me.ButtonRestablecer.UseVisualStyleBackColor = True
        Me.ButtonRestablecer.Visible = False
        '
        'RadioButtonContenga
        '
        Me.RadioButtonContenga.AutoSize = True
        Me.RadioButtonContenga.Location = New System.Drawing.Point(109, 46)
        Me.RadioButtonContenga.Name = "RadioButtonContenga"
        Me.RadioButtonContenga.Size = New System.Drawing.Size(93, 17)
        Me.RadioButtonContenga.TabIndex = 8
        Me.RadioButtonContenga.Text = "Que contenga"
        Me.RadioButtonContenga.UseVisualStyleBackColor = True
        Me.RadioButtonContenga.Visible = False
        '
        'RadioButtonEmpieza
        '
        Me.RadioButtonEmpieza.AutoSize = True
        Me.RadioButtonEmpieza.Checked = True
        Me.RadioButtonEmpieza.Location = New System.Drawing.Point(15, 46)
        Me.RadioButtonEmpieza.Name = "RadioButtonEmpieza"
        Me.RadioButtonEmpieza.Size = New System.Drawing.Size(88, 17)
        Me.RadioButtonEmpieza.TabIndex = 7
        Me.RadioButtonEmpieza.TabStop = True
        Me.RadioButtonEmpieza.Text = "Que empiece"
        Me.RadioButtonEmpieza.UseVisualStyleBackColor = True
        Me.RadioButtonEmpieza.Visible = False
        '
        'ComboBoxFiltro
        '
        Me.ComboBoxFiltro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxFiltro.FormattingEnabled = True
        Me.ComboBoxFiltro.Location = New System.Drawing.Point(349, 42)
        Me.ComboBoxFiltro.Name = "ComboBoxFiltro"
        Me.ComboBoxFiltro.Size = New System.Drawing.Size(128, 21)
        Me.ComboBoxFiltro.TabIndex = 6
        Me.ComboBoxFiltro.Visible = False
        '
        'ButtonBuscar
        '
        Me.ButtonBuscar.Location = New System.Drawing.Point(424, 16)
        Me.ButtonBuscar.Name = "ButtonBuscar"
        Me.ButtonBuscar.Size = New System.Drawing.Size(155, 23)
        Me.ButtonBuscar.TabIndex = 4
        Me.ButtonBuscar.Text = "Buscar"
        Me.ButtonBuscar.UseVisualStyleBackColor = True
        '
        'TextBoxNombre
        '
        Me.TextBoxNombre.Location = New System.Drawing.Point(601, 47)
        Me.TextBoxNombre.MaxLength = 20
        Me.TextBoxNombre.Name = "TextBoxNombre"
        Me.TextBoxNombre.Size = New System.Drawing.Size(187, 20)
        Me.TextBoxNombre.TabIndex = 3
        Me.TextBoxNombre.Visible = False
        '
        'TextBoxApellidos
        '
        Me.TextBoxApellidos.Location = New System.Drawing.Point(73, 19)
        Me.TextBoxApellidos.MaxLength = 50
        Me.TextBoxApellidos.Name = "TextBoxApellidos"
        Me.TextBoxApellidos.Size = New System.Drawing.Size(345, 20)
        Me.TextBoxApellidos.TabIndex = 2
        '
        'LabelNombre
        '
        Me.LabelNombre.AutoSize = True
        Me.LabelNombre.Location = New System.Drawing.Point(551, 53)
        Me.LabelNombre.Name = "LabelNombre"
        Me.LabelNombre.Size = New System.Drawing.Size(44, 13)
        Me.LabelNombre.TabIndex = 1
        Me.LabelNombre.Text = "Nombre"
        Me.LabelNombre.Visible = False
        '
        'PanelDown
        '
        Me.PanelDown.Controls.Add(Me.ButtonCaptura)
        Me.PanelDown.Controls.Add(Me.ButtonNuevo)
        Me.PanelDown.Controls.Add(Me.ButtonDetalle)
        Me.PanelDown.Controls.Add(Me.LabelNumRegistros)
        Me.PanelDown.Controls.Add(Me.LabelMensajin)
        Me.PanelDown.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelDown.Location = New System.Drawing.Point(0, 390)
        Me.PanelDown.Name = "PanelDown"
        Me.PanelDown.Size = New System.Drawing.Size(800, 60)
        Me.PanelDown.TabIndex = 1
        '
        'ButtonCaptura
        '
        Me.ButtonCaptura.Location = New System.Drawing.Point(259, 5)
        Me.ButtonCaptura.Name = "ButtonCaptura"
        Me.ButtonCaptura.Size = New System.Drawing.Size(122, 23)
        Me.ButtonCaptura.TabIndex = 4
        Me.ButtonCaptura.Text = "Selecciona"
        Me.ButtonCaptura.UseVisualStyleBackColor = True
        '
        'ButtonNuevo
        '
        Me.ButtonNuevo.Location = New System.Drawing.Point(3, 5)
        Me.ButtonNuevo.Name = "ButtonNuevo"
        Me.ButtonNuevo.Size = New System.Drawing.Size(122, 23)
        Me.ButtonNuevo.TabIndex = 3
        Me.ButtonNuevo.Text = "Nuevo paciente"
        Me.ButtonNuevo.UseVisualStyleBackColor = True
        '
        'ButtonDetalle
        '
        Me.ButtonDetalle.Location = New System.Drawing.Point(131, 5)
        Me.ButtonDetalle.Name = "ButtonDetalle"
        Me.ButtonDetalle.Size = New System.Drawing.Size(122, 23)
        Me.ButtonDetalle.TabIndex = 2
        Me.ButtonDetalle.Text = "Ver paciente"
        Me.ButtonDetalle.UseVisualStyleBackColor = True
        '
        'LabelNumRegistros
        '
        Me.LabelNumRegistros.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelNumRegistros.AutoSize = True
        Me.LabelNumRegistros.Location = New System.Drawing.Point(710, 10)
        Me.LabelNumRegistros.Name = "LabelNumRegistros"
        Me.LabelNumRegistros.Size = New System.Drawing.Size(78, 13)
        Me.LabelNumRegistros.TabIndex = 1
        Me.LabelNumRegistros.Text = "Nº Registros: 0"
        Me.LabelNumRegistros.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelMensajin
        '
        Me.LabelMensajin.BackColor = System.Drawing.Color.Black
        Me.LabelMensajin.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LabelMensajin.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelMensajin.ForeColor = System.Drawing.Color.White
        Me.LabelMensajin.Location = New System.Drawing.Point(0, 34)
        Me.LabelMensajin.Name = "LabelMensajin"
        Me.LabelMensajin.Size = New System.Drawing.Size(800, 26)
        Me.LabelMensajin.TabIndex = 0
        Me.LabelMensajin.Text = "LabelMensajin"
        Me.LabelMensajin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelMensajin.Visible = False
        '
        'Dgv
        '
        Me.Dgv.AllowUserToAddRows = False
        Me.Dgv.AllowUserToDeleteRows = False
        Me.Dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Dgv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dgv.Location = New System.Drawing.Point(0, 75)
        Me.Dgv.MultiSelect = False
        Me.Dgv.Name = "Dgv"
        Me.Dgv.ReadOnly = True
        Me.Dgv.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Dgv.Size = New System.Drawing.Size(800, 315)
        Me.Dgv.TabIndex = 2
        '
        'TimerMensajin
        '
        Me.TimerMensajin.Interval = 10000
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Búsqueda"
        '
        'FormPacientes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.Dgv)
        Me.Controls.Add(Me.PanelDown)
        Me.Controls.Add(Me.PanelUp)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormPacientes"
        Me.Text = "Pacientes"
        Me.PanelUp.ResumeLayout(False)
        Me.PanelUp.PerformLayout()
        Me.PanelDown.ResumeLayout(False)
        Me.PanelDown.PerformLayout()
        CType(Me.Dgv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelUp As Panel
    Friend WithEvents PanelDown As Panel
    Friend WithEvents Dgv As DataGridView
    Friend WithEvents TextBoxNombre As TextBox
    Friend WithEvents TextBoxApellidos As TextBox
    Friend WithEvents LabelNombre As Label
    Friend WithEvents ButtonBuscar As Button
    Friend WithEvents ComboBoxFiltro As ComboBox
    Friend WithEvents LabelMensajin As Label
    Friend WithEvents TimerMensajin As Timer
    Friend WithEvents RadioButtonContenga As RadioButton
    Friend WithEvents RadioButtonEmpieza As RadioButton
    Friend WithEvents LabelNumRegistros As Label
    Friend WithEvents ButtonDetalle As Button
    Friend WithEvents ButtonNuevo As Button
    Friend WithEvents ButtonCaptura As Button
    Friend WithEvents ButtonRestablecer As Button
    Friend WithEvents Label1 As Label
End Class
