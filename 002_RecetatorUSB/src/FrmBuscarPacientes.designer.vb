<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmBuscarPacientes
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmBuscarPacientes))
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.Labtitulo = New System.Windows.Forms.Label()
        Me.TexBuscar = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.TexCompruebaFecha = New System.Windows.Forms.TextBox()
        Me.LabelNumRegistros = New System.Windows.Forms.Label()
        Me.PanelPaciente = New System.Windows.Forms.Panel()
        Me.LabelId = New System.Windows.Forms.Label()
        Me.LabelTituloPaciente = New System.Windows.Forms.Label()
        Me.LabelMensajin = New System.Windows.Forms.Label()
        Me.ButtonCancelPaciente = New System.Windows.Forms.Button()
        Me.ButtonAceptaPaciente = New System.Windows.Forms.Button()
        Me.TextBoxDireccion = New System.Windows.Forms.TextBox()
        Me.TextBoxTelefonos = New System.Windows.Forms.TextBox()
        Me.TextBoxDNI = New System.Windows.Forms.TextBox()
        Me.TextBoxAnyo = New System.Windows.Forms.TextBox()
        Me.TextBoxNombre = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TimerMensajin = New System.Windows.Forms.Timer(Me.components)
        Me.ButtonEditar = New System.Windows.Forms.Button()
        Me.ButtonNuevo = New System.Windows.Forms.Button()
        Me.BtnCancelarPaciente = New System.Windows.Forms.Button()
        Me.BtnAceptarPaciente = New System.Windows.Forms.Button()
        Me.BtnDown = New System.Windows.Forms.Button()
        Me.BtnBuscar = New System.Windows.Forms.Button()
        Me.BtnCerrar = New System.Windows.Forms.Button()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelPaciente.SuspendLayout()
        Me.SuspendLayout()
        '
        'DGV
        '
        Me.DGV.AllowUserToAddRows = False
        Me.DGV.AllowUserToDeleteRows = False
        Me.DGV.AllowUserToOrderColumns = True
        Me.DGV.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGV.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DGV.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV.DefaultCellStyle = DataGridViewCellStyle1
        Me.DGV.EnableHeadersVisualStyles = False
        Me.DGV.Location = New System.Drawing.Point(7, 56)
        Me.DGV.MultiSelect = False
        Me.DGV.Name = "DGV"
        Me.DGV.ReadOnly = True
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV.Size = New System.Drawing.Size(925, 486)
        Me.DGV.TabIndex = 15
        '
        'Labtitulo
        '
        Me.Labtitulo.AutoSize = True
        Me.Labtitulo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Labtitulo.ForeColor = System.Drawing.Color.White
        Me.Labtitulo.Location = New System.Drawing.Point(18, 18)
        Me.Labtitulo.Name = "Labtitulo"
        Me.Labtitulo.Size = New System.Drawing.Size(225, 16)
        Me.Labtitulo.TabIndex = 25
        Me.Labtitulo.Text = "Pacientes que comiencen por..."
        '
        'TexBuscar
        '
        Me.TexBuscar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TexBuscar.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TexBuscar.Location = New System.Drawing.Point(246, 15)
        Me.TexBuscar.MaxLength = 20
        Me.TexBuscar.Name = "TexBuscar"
        Me.TexBuscar.Size = New System.Drawing.Size(151, 22)
        Me.TexBuscar.TabIndex = 23
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox1.ForeColor = System.Drawing.Color.White
        Me.CheckBox1.Location = New System.Drawing.Point(472, 18)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(123, 20)
        Me.CheckBox1.TabIndex = 1009
        Me.CheckBox1.Text = "Que contenga"
        Me.CheckBox1.UseVisualStyleBackColor = False
        '
        'TexCompruebaFecha
        '
        Me.TexCompruebaFecha.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TexCompruebaFecha.Location = New System.Drawing.Point(326, 559)
        Me.TexCompruebaFecha.Name = "TexCompruebaFecha"
        Me.TexCompruebaFecha.Size = New System.Drawing.Size(100, 22)
        Me.TexCompruebaFecha.TabIndex = 1010
        Me.TexCompruebaFecha.Visible = False
        '
        'LabelNumRegistros
        '
        Me.LabelNumRegistros.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelNumRegistros.AutoSize = True
        Me.LabelNumRegistros.Location = New System.Drawing.Point(12, 571)
        Me.LabelNumRegistros.Name = "LabelNumRegistros"
        Me.LabelNumRegistros.Size = New System.Drawing.Size(217, 16)
        Me.LabelNumRegistros.TabIndex = 1015
        Me.LabelNumRegistros.Text = "Mostrando los últimos 500 registros"
        '
        'PanelPaciente
        '
        Me.PanelPaciente.BackColor = System.Drawing.Color.DodgerBlue
        Me.PanelPaciente.Controls.Add(Me.LabelId)
        Me.PanelPaciente.Controls.Add(Me.LabelTituloPaciente)
        Me.PanelPaciente.Controls.Add(Me.LabelMensajin)
        Me.PanelPaciente.Controls.Add(Me.ButtonCancelPaciente)
        Me.PanelPaciente.Controls.Add(Me.ButtonAceptaPaciente)
        Me.PanelPaciente.Controls.Add(Me.TextBoxDireccion)
        Me.PanelPaciente.Controls.Add(Me.TextBoxTelefonos)
        Me.PanelPaciente.Controls.Add(Me.TextBoxDNI)
        Me.PanelPaciente.Controls.Add(Me.TextBoxAnyo)
        Me.PanelPaciente.Controls.Add(Me.TextBoxNombre)
        Me.PanelPaciente.Controls.Add(Me.Label5)
        Me.PanelPaciente.Controls.Add(Me.Label4)
        Me.PanelPaciente.Controls.Add(Me.Label3)
        Me.PanelPaciente.Controls.Add(Me.Label2)
        Me.PanelPaciente.Controls.Add(Me.Label1)
        Me.PanelPaciente.Location = New System.Drawing.Point(183, 104)
        Me.PanelPaciente.Name = "PanelPaciente"
        Me.PanelPaciente.Size = New System.Drawing.Size(545, 372)
        Me.PanelPaciente.TabIndex = 1016
        Me.PanelPaciente.Visible = False
        '
        'LabelId
        '
        Me.LabelId.AutoSize = True
        Me.LabelId.ForeColor = System.Drawing.Color.White
        Me.LabelId.Location = New System.Drawing.Point(465, 44)
        Me.LabelId.Name = "LabelId"
        Me.LabelId.Size = New System.Drawing.Size(53, 16)
        Me.LabelId.TabIndex = 1019
        Me.LabelId.Text = "LabelId"
        Me.LabelId.Visible = False
        '
        'LabelTituloPaciente
        '
        Me.LabelTituloPaciente.BackColor = System.Drawing.Color.RoyalBlue
        Me.LabelTituloPaciente.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelTituloPaciente.ForeColor = System.Drawing.Color.White
        Me.LabelTituloPaciente.Location = New System.Drawing.Point(0, 0)
        Me.LabelTituloPaciente.Name = "LabelTituloPaciente"
        Me.LabelTituloPaciente.Padding = New System.Windows.Forms.Padding(8)
        Me.LabelTituloPaciente.Size = New System.Drawing.Size(545, 35)
        Me.LabelTituloPaciente.TabIndex = 1018
        Me.LabelTituloPaciente.Text = "LabelTituloPaciente"
        '
        'LabelMensajin
        '
        Me.LabelMensajin.BackColor = System.Drawing.Color.Black
        Me.LabelMensajin.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LabelMensajin.ForeColor = System.Drawing.Color.White
        Me.LabelMensajin.Location = New System.Drawing.Point(0, 347)
        Me.LabelMensajin.Name = "LabelMensajin"
        Me.LabelMensajin.Padding = New System.Windows.Forms.Padding(4)
        Me.LabelMensajin.Size = New System.Drawing.Size(545, 25)
        Me.LabelMensajin.TabIndex = 1017
        Me.LabelMensajin.Text = "LabelMensajin"
        '
        'ButtonCancelPaciente
        '
        Me.ButtonCancelPaciente.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancelPaciente.FlatAppearance.BorderSize = 0
        Me.ButtonCancelPaciente.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonCancelPaciente.Image = CType(resources.GetObject("ButtonCancelPaciente.Image"), System.Drawing.Image)
        Me.ButtonCancelPaciente.Location = New System.Drawing.Point(345, 291)
        Me.ButtonCancelPaciente.Name = "ButtonCancelPaciente"
        Me.ButtonCancelPaciente.Size = New System.Drawing.Size(75, 40)
        Me.ButtonCancelPaciente.TabIndex = 1016
        Me.ButtonCancelPaciente.UseVisualStyleBackColor = False
        '
        'ButtonAceptaPaciente
        '
        Me.ButtonAceptaPaciente.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonAceptaPaciente.FlatAppearance.BorderSize = 0
        Me.ButtonAceptaPaciente.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonAceptaPaciente.Image = CType(resources.GetObject("ButtonAceptaPaciente.Image"), System.Drawing.Image)
        Me.ButtonAceptaPaciente.Location = New System.Drawing.Point(441, 291)
        Me.ButtonAceptaPaciente.Name = "ButtonAceptaPaciente"
        Me.ButtonAceptaPaciente.Size = New System.Drawing.Size(75, 40)
        Me.ButtonAceptaPaciente.TabIndex = 1015
        Me.ButtonAceptaPaciente.UseVisualStyleBackColor = False
        '
        'TextBoxDireccion
        '
        Me.TextBoxDireccion.Location = New System.Drawing.Point(139, 220)
        Me.TextBoxDireccion.MaxLength = 50
        Me.TextBoxDireccion.Name = "TextBoxDireccion"
        Me.TextBoxDireccion.Size = New System.Drawing.Size(377, 22)
        Me.TextBoxDireccion.TabIndex = 9
        '
        'TextBoxTelefonos
        '
        Me.TextBoxTelefonos.Location = New System.Drawing.Point(139, 184)
        Me.TextBoxTelefonos.MaxLength = 40
        Me.TextBoxTelefonos.Name = "TextBoxTelefonos"
        Me.TextBoxTelefonos.Size = New System.Drawing.Size(377, 22)
        Me.TextBoxTelefonos.TabIndex = 8
        '
        'TextBoxDNI
        '
        Me.TextBoxDNI.Location = New System.Drawing.Point(139, 148)
        Me.TextBoxDNI.MaxLength = 15
        Me.TextBoxDNI.Name = "TextBoxDNI"
        Me.TextBoxDNI.Size = New System.Drawing.Size(123, 22)
        Me.TextBoxDNI.TabIndex = 7
        '
        'TextBoxAnyo
        '
        Me.TextBoxAnyo.Location = New System.Drawing.Point(139, 112)
        Me.TextBoxAnyo.MaxLength = 4
        Me.TextBoxAnyo.Name = "TextBoxAnyo"
        Me.TextBoxAnyo.Size = New System.Drawing.Size(54, 22)
        Me.TextBoxAnyo.TabIndex = 6
        '
        'TextBoxNombre
        '
        Me.TextBoxNombre.Location = New System.Drawing.Point(139, 76)
        Me.TextBoxNombre.MaxLength = 50
        Me.TextBoxNombre.Name = "TextBoxNombre"
        Me.TextBoxNombre.Size = New System.Drawing.Size(377, 22)
        Me.TextBoxNombre.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(25, 222)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 16)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Dirección"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(25, 187)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(69, 16)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Teléfonos"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(25, 152)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(31, 16)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "DNI"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(25, 117)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Año nacimiento"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(25, 82)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Nombre"
        '
        'TimerMensajin
        '
        Me.TimerMensajin.Interval = 8000
        '
        'ButtonEditar
        '
        Me.ButtonEditar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonEditar.FlatAppearance.BorderSize = 0
        Me.ButtonEditar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonEditar.Image = My.Resources.Resources.editar
        Me.ButtonEditar.Location = New System.Drawing.Point(687, 550)
        Me.ButtonEditar.Name = "ButtonEditar"
        Me.ButtonEditar.Size = New System.Drawing.Size(75, 40)
        Me.ButtonEditar.TabIndex = 1018
        Me.ButtonEditar.UseVisualStyleBackColor = False
        '
        'ButtonNuevo
        '
        Me.ButtonNuevo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonNuevo.FlatAppearance.BorderSize = 0
        Me.ButtonNuevo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonNuevo.Image = My.Resources.Resources.nuevoplusverde
        Me.ButtonNuevo.Location = New System.Drawing.Point(606, 550)
        Me.ButtonNuevo.Name = "ButtonNuevo"
        Me.ButtonNuevo.Size = New System.Drawing.Size(75, 40)
        Me.ButtonNuevo.TabIndex = 1017
        Me.ButtonNuevo.UseVisualStyleBackColor = False
        '
        'BtnCancelarPaciente
        '
        Me.BtnCancelarPaciente.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnCancelarPaciente.FlatAppearance.BorderSize = 0
        Me.BtnCancelarPaciente.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnCancelarPaciente.Image = CType(resources.GetObject("BtnCancelarPaciente.Image"), System.Drawing.Image)
        Me.BtnCancelarPaciente.Location = New System.Drawing.Point(768, 550)
        Me.BtnCancelarPaciente.Name = "BtnCancelarPaciente"
        Me.BtnCancelarPaciente.Size = New System.Drawing.Size(75, 40)
        Me.BtnCancelarPaciente.TabIndex = 1014
        Me.BtnCancelarPaciente.UseVisualStyleBackColor = False
        '
        'BtnAceptarPaciente
        '
        Me.BtnAceptarPaciente.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnAceptarPaciente.FlatAppearance.BorderSize = 0
        Me.BtnAceptarPaciente.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnAceptarPaciente.Image = CType(resources.GetObject("BtnAceptarPaciente.Image"), System.Drawing.Image)
        Me.BtnAceptarPaciente.Location = New System.Drawing.Point(856, 550)
        Me.BtnAceptarPaciente.Name = "BtnAceptarPaciente"
        Me.BtnAceptarPaciente.Size = New System.Drawing.Size(75, 40)
        Me.BtnAceptarPaciente.TabIndex = 1013
        Me.BtnAceptarPaciente.UseVisualStyleBackColor = False
        '
        'BtnDown
        '
        Me.BtnDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnDown.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnDown.FlatAppearance.BorderSize = 0
        Me.BtnDown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnDown.Image = CType(resources.GetObject("BtnDown.Image"), System.Drawing.Image)
        Me.BtnDown.Location = New System.Drawing.Point(513, 548)
        Me.BtnDown.Name = "BtnDown"
        Me.BtnDown.Padding = New System.Windows.Forms.Padding(2)
        Me.BtnDown.Size = New System.Drawing.Size(60, 40)
        Me.BtnDown.TabIndex = 28
        Me.BtnDown.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnDown.UseVisualStyleBackColor = False
        Me.BtnDown.Visible = False
        '
        'BtnBuscar
        '
        Me.BtnBuscar.FlatAppearance.BorderSize = 0
        Me.BtnBuscar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnBuscar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnBuscar.ForeColor = System.Drawing.Color.White
        Me.BtnBuscar.Image = CType(resources.GetObject("BtnBuscar.Image"), System.Drawing.Image)
        Me.BtnBuscar.Location = New System.Drawing.Point(403, 5)
        Me.BtnBuscar.Name = "BtnBuscar"
        Me.BtnBuscar.Size = New System.Drawing.Size(42, 42)
        Me.BtnBuscar.TabIndex = 24
        Me.BtnBuscar.UseVisualStyleBackColor = False
        '
        'BtnCerrar
        '
        Me.BtnCerrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCerrar.FlatAppearance.BorderSize = 0
        Me.BtnCerrar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnCerrar.Image = CType(resources.GetObject("BtnCerrar.Image"), System.Drawing.Image)
        Me.BtnCerrar.Location = New System.Drawing.Point(892, 6)
        Me.BtnCerrar.Name = "BtnCerrar"
        Me.BtnCerrar.Padding = New System.Windows.Forms.Padding(2)
        Me.BtnCerrar.Size = New System.Drawing.Size(40, 40)
        Me.BtnCerrar.TabIndex = 16
        Me.BtnCerrar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnCerrar.UseVisualStyleBackColor = False
        '
        'FrmBuscarPacientes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(143, Byte), Integer), CType(CType(199, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(939, 596)
        Me.Controls.Add(Me.ButtonEditar)
        Me.Controls.Add(Me.ButtonNuevo)
        Me.Controls.Add(Me.PanelPaciente)
        Me.Controls.Add(Me.LabelNumRegistros)
        Me.Controls.Add(Me.BtnCancelarPaciente)
        Me.Controls.Add(Me.BtnAceptarPaciente)
        Me.Controls.Add(Me.TexCompruebaFecha)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.BtnDown)
        Me.Controls.Add(Me.Labtitulo)
        Me.Controls.Add(Me.BtnBuscar)
        Me.Controls.Add(Me.TexBuscar)
        Me.Controls.Add(Me.DGV)
        Me.Controls.Add(Me.BtnCerrar)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "FrmBuscarPacientes"
        Me.Text = "Pacientes"
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelPaciente.ResumeLayout(False)
        Me.PanelPaciente.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents BtnCerrar As System.Windows.Forms.Button
    Friend WithEvents Labtitulo As System.Windows.Forms.Label
    Friend WithEvents BtnBuscar As System.Windows.Forms.Button
    Friend WithEvents TexBuscar As System.Windows.Forms.TextBox
    Friend WithEvents BtnDown As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents TexCompruebaFecha As System.Windows.Forms.TextBox
    Friend WithEvents BtnAceptarPaciente As System.Windows.Forms.Button
    Friend WithEvents BtnCancelarPaciente As System.Windows.Forms.Button
    Friend WithEvents LabelNumRegistros As System.Windows.Forms.Label
    Friend WithEvents PanelPaciente As System.Windows.Forms.Panel
    Friend WithEvents LabelMensajin As System.Windows.Forms.Label
    Friend WithEvents ButtonCancelPaciente As System.Windows.Forms.Button
    Friend WithEvents ButtonAceptaPaciente As System.Windows.Forms.Button
    Friend WithEvents TextBoxDireccion As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxTelefonos As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxDNI As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxAnyo As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxNombre As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ButtonNuevo As System.Windows.Forms.Button
    Friend WithEvents TimerMensajin As System.Windows.Forms.Timer
    Friend WithEvents LabelTituloPaciente As System.Windows.Forms.Label
    Friend WithEvents ButtonEditar As System.Windows.Forms.Button
    Friend WithEvents LabelId As System.Windows.Forms.Label
End Class
