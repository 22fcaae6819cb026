<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMedicamentos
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMedicamentos))
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.TexBuscar = New System.Windows.Forms.TextBox()
        Me.LabTitulo = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.BtnCerrar = New System.Windows.Forms.Button()
        Me.BtnBuscar = New System.Windows.Forms.Button()
        Me.BtnCancelar = New System.Windows.Forms.Button()
        Me.BtnAceptar = New System.Windows.Forms.Button()
        Me.PanelMedicamento = New System.Windows.Forms.Panel()
        Me.TextBoxPaciente = New System.Windows.Forms.TextBox()
        Me.TextBoxFarmaceutico = New System.Windows.Forms.TextBox()
        Me.TextBoxOrden = New System.Windows.Forms.TextBox()
        Me.TextBoxPauta = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.LabelId = New System.Windows.Forms.Label()
        Me.LabelTituloMedicamento = New System.Windows.Forms.Label()
        Me.LabelMensajin = New System.Windows.Forms.Label()
        Me.ButtonCancelMedicamento = New System.Windows.Forms.Button()
        Me.ButtonAceptaMedicamento = New System.Windows.Forms.Button()
        Me.TextBoxUnidades = New System.Windows.Forms.TextBox()
        Me.TextBoxPosologia = New System.Windows.Forms.TextBox()
        Me.TextBoxDuracion = New System.Windows.Forms.TextBox()
        Me.TextBoxEnvases = New System.Windows.Forms.TextBox()
        Me.TextBoxNombre = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ButtonEditar = New System.Windows.Forms.Button()
        Me.ButtonNuevo = New System.Windows.Forms.Button()
        Me.TimerMensajin = New System.Windows.Forms.Timer(Me.components)
        Me.LabelNumRegistros = New System.Windows.Forms.Label()
        Me.PanelSubPanelMedicamento = New System.Windows.Forms.Panel()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMedicamento.SuspendLayout()
        Me.PanelSubPanelMedicamento.SuspendLayout()
        Me.SuspendLayout()
        '
        'DGV
        '
        Me.DGV.AllowUserToAddRows = False
        Me.DGV.AllowUserToDeleteRows = False
        Me.DGV.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DGV.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV.EnableHeadersVisualStyles = False
        Me.DGV.Location = New System.Drawing.Point(12, 57)
        Me.DGV.MultiSelect = False
        Me.DGV.Name = "DGV"
        Me.DGV.ReadOnly = True
        Me.DGV.RowTemplate.Height = 40
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV.Size = New System.Drawing.Size(920, 450)
        Me.DGV.TabIndex = 0
        '
        'TexBuscar
        '
        Me.TexBuscar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TexBuscar.Location = New System.Drawing.Point(276, 17)
        Me.TexBuscar.MaxLength = 20
        Me.TexBuscar.Name = "TexBuscar"
        Me.TexBuscar.Size = New System.Drawing.Size(151, 22)
        Me.TexBuscar.TabIndex = 20
        '
        'LabTitulo
        '
        Me.LabTitulo.AutoSize = True
        Me.LabTitulo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabTitulo.ForeColor = System.Drawing.Color.White
        Me.LabTitulo.Location = New System.Drawing.Point(21, 20)
        Me.LabTitulo.Name = "LabTitulo"
        Me.LabTitulo.Size = New System.Drawing.Size(249, 16)
        Me.LabTitulo.TabIndex = 22
        Me.LabTitulo.Text = "Medicamentos que comience por..."
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.FlatAppearance.BorderSize = 0
        Me.CheckBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox1.ForeColor = System.Drawing.Color.White
        Me.CheckBox1.Location = New System.Drawing.Point(503, 19)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(123, 20)
        Me.CheckBox1.TabIndex = 1010
        Me.CheckBox1.Text = "Que contenga"
        Me.CheckBox1.UseVisualStyleBackColor = False
        '
        'BtnCerrar
        '
        Me.BtnCerrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCerrar.FlatAppearance.BorderSize = 0
        Me.BtnCerrar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnCerrar.Image = CType(resources.GetObject("BtnCerrar.Image"), System.Drawing.Image)
        Me.BtnCerrar.Location = New System.Drawing.Point(890, 9)
        Me.BtnCerrar.Name = "BtnCerrar"
        Me.BtnCerrar.Padding = New System.Windows.Forms.Padding(2)
        Me.BtnCerrar.Size = New System.Drawing.Size(40, 40)
        Me.BtnCerrar.TabIndex = 26
        Me.BtnCerrar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnCerrar.UseVisualStyleBackColor = False
        '
        'BtnBuscar
        '
        Me.BtnBuscar.FlatAppearance.BorderSize = 0
        Me.BtnBuscar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnBuscar.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnBuscar.ForeColor = System.Drawing.Color.White
        Me.BtnBuscar.Image = CType(resources.GetObject("BtnBuscar.Image"), System.Drawing.Image)
        Me.BtnBuscar.Location = New System.Drawing.Point(433, 9)
        Me.BtnBuscar.Name = "BtnBuscar"
        Me.BtnBuscar.Size = New System.Drawing.Size(42, 42)
        Me.BtnBuscar.TabIndex = 21
        Me.BtnBuscar.UseVisualStyleBackColor = True
        '
        'BtnCancelar
        '
        Me.BtnCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnCancelar.FlatAppearance.BorderSize = 0
        Me.BtnCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnCancelar.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnCancelar.ForeColor = System.Drawing.Color.White
        Me.BtnCancelar.Image = CType(resources.GetObject("BtnCancelar.Image"), System.Drawing.Image)
        Me.BtnCancelar.Location = New System.Drawing.Point(748, 513)
        Me.BtnCancelar.Name = "BtnCancelar"
        Me.BtnCancelar.Size = New System.Drawing.Size(86, 42)
        Me.BtnCancelar.TabIndex = 19
        Me.BtnCancelar.UseVisualStyleBackColor = False
        '
        'BtnAceptar
        '
        Me.BtnAceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnAceptar.FlatAppearance.BorderSize = 0
        Me.BtnAceptar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnAceptar.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnAceptar.ForeColor = System.Drawing.Color.White
        Me.BtnAceptar.Image = CType(resources.GetObject("BtnAceptar.Image"), System.Drawing.Image)
        Me.BtnAceptar.Location = New System.Drawing.Point(844, 513)
        Me.BtnAceptar.Name = "BtnAceptar"
        Me.BtnAceptar.Size = New System.Drawing.Size(86, 42)
        Me.BtnAceptar.TabIndex = 18
        Me.BtnAceptar.UseVisualStyleBackColor = False
        '
        'PanelMedicamento
        '
        Me.PanelMedicamento.BackColor = System.Drawing.Color.DodgerBlue
        Me.PanelMedicamento.Controls.Add(Me.PanelSubPanelMedicamento)
        Me.PanelMedicamento.Controls.Add(Me.LabelTituloMedicamento)
        Me.PanelMedicamento.Controls.Add(Me.LabelMensajin)
        Me.PanelMedicamento.Location = New System.Drawing.Point(228, 43)
        Me.PanelMedicamento.Name = "PanelMedicamento"
        Me.PanelMedicamento.Size = New System.Drawing.Size(593, 464)
        Me.PanelMedicamento.TabIndex = 1017
        Me.PanelMedicamento.Visible = False
        '
        'TextBoxPaciente
        '
        Me.TextBoxPaciente.Location = New System.Drawing.Point(185, 284)
        Me.TextBoxPaciente.MaxLength = 100
        Me.TextBoxPaciente.Name = "TextBoxPaciente"
        Me.TextBoxPaciente.Size = New System.Drawing.Size(377, 22)
        Me.TextBoxPaciente.TabIndex = 13
        '
        'TextBoxFarmaceutico
        '
        Me.TextBoxFarmaceutico.Location = New System.Drawing.Point(185, 250)
        Me.TextBoxFarmaceutico.MaxLength = 50
        Me.TextBoxFarmaceutico.Name = "TextBoxFarmaceutico"
        Me.TextBoxFarmaceutico.Size = New System.Drawing.Size(377, 22)
        Me.TextBoxFarmaceutico.TabIndex = 12
        '
        'TextBoxOrden
        '
        Me.TextBoxOrden.Location = New System.Drawing.Point(185, 216)
        Me.TextBoxOrden.MaxLength = 2
        Me.TextBoxOrden.Name = "TextBoxOrden"
        Me.TextBoxOrden.Size = New System.Drawing.Size(70, 22)
        Me.TextBoxOrden.TabIndex = 11
        '
        'TextBoxPauta
        '
        Me.TextBoxPauta.Location = New System.Drawing.Point(185, 182)
        Me.TextBoxPauta.MaxLength = 6
        Me.TextBoxPauta.Name = "TextBoxPauta"
        Me.TextBoxPauta.Size = New System.Drawing.Size(70, 22)
        Me.TextBoxPauta.TabIndex = 10
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(34, 222)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(145, 16)
        Me.Label9.TabIndex = 1023
        Me.Label9.Text = "Nº orden dispensación"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(31, 288)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(146, 16)
        Me.Label8.TabIndex = 1022
        Me.Label8.Text = "Información al paciente"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(6, 254)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(171, 16)
        Me.Label7.TabIndex = 1021
        Me.Label7.Text = "Información al farmaceútico"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(136, 188)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(43, 16)
        Me.Label6.TabIndex = 1020
        Me.Label6.Text = "Pauta"
        '
        'LabelId
        '
        Me.LabelId.AutoSize = True
        Me.LabelId.ForeColor = System.Drawing.Color.White
        Me.LabelId.Location = New System.Drawing.Point(20, 18)
        Me.LabelId.Name = "LabelId"
        Me.LabelId.Size = New System.Drawing.Size(53, 16)
        Me.LabelId.TabIndex = 1019
        Me.LabelId.Text = "LabelId"
        Me.LabelId.Visible = False
        '
        'LabelTituloMedicamento
        '
        Me.LabelTituloMedicamento.BackColor = System.Drawing.Color.RoyalBlue
        Me.LabelTituloMedicamento.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelTituloMedicamento.ForeColor = System.Drawing.Color.White
        Me.LabelTituloMedicamento.Location = New System.Drawing.Point(0, 0)
        Me.LabelTituloMedicamento.Name = "LabelTituloMedicamento"
        Me.LabelTituloMedicamento.Padding = New System.Windows.Forms.Padding(8)
        Me.LabelTituloMedicamento.Size = New System.Drawing.Size(593, 35)
        Me.LabelTituloMedicamento.TabIndex = 1018
        Me.LabelTituloMedicamento.Text = "LabelTituloMedicamento"
        '
        'LabelMensajin
        '
        Me.LabelMensajin.BackColor = System.Drawing.Color.Black
        Me.LabelMensajin.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LabelMensajin.ForeColor = System.Drawing.Color.White
        Me.LabelMensajin.Location = New System.Drawing.Point(0, 439)
        Me.LabelMensajin.Name = "LabelMensajin"
        Me.LabelMensajin.Padding = New System.Windows.Forms.Padding(4)
        Me.LabelMensajin.Size = New System.Drawing.Size(593, 25)
        Me.LabelMensajin.TabIndex = 1017
        Me.LabelMensajin.Text = "LabelMensajin"
        '
        'ButtonCancelMedicamento
        '
        Me.ButtonCancelMedicamento.FlatAppearance.BorderSize = 0
        Me.ButtonCancelMedicamento.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonCancelMedicamento.Image = CType(resources.GetObject("ButtonCancelMedicamento.Image"), System.Drawing.Image)
        Me.ButtonCancelMedicamento.Location = New System.Drawing.Point(391, 336)
        Me.ButtonCancelMedicamento.Name = "ButtonCancelMedicamento"
        Me.ButtonCancelMedicamento.Size = New System.Drawing.Size(75, 40)
        Me.ButtonCancelMedicamento.TabIndex = 15
        Me.ButtonCancelMedicamento.UseVisualStyleBackColor = False
        '
        'ButtonAceptaMedicamento
        '
        Me.ButtonAceptaMedicamento.FlatAppearance.BorderSize = 0
        Me.ButtonAceptaMedicamento.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonAceptaMedicamento.Image = CType(resources.GetObject("ButtonAceptaMedicamento.Image"), System.Drawing.Image)
        Me.ButtonAceptaMedicamento.Location = New System.Drawing.Point(487, 336)
        Me.ButtonAceptaMedicamento.Name = "ButtonAceptaMedicamento"
        Me.ButtonAceptaMedicamento.Size = New System.Drawing.Size(75, 40)
        Me.ButtonAceptaMedicamento.TabIndex = 14
        Me.ButtonAceptaMedicamento.UseVisualStyleBackColor = False
        '
        'TextBoxUnidades
        '
        Me.TextBoxUnidades.Location = New System.Drawing.Point(185, 148)
        Me.TextBoxUnidades.MaxLength = 2
        Me.TextBoxUnidades.Name = "TextBoxUnidades"
        Me.TextBoxUnidades.Size = New System.Drawing.Size(70, 22)
        Me.TextBoxUnidades.TabIndex = 9
        '
        'TextBoxPosologia
        '
        Me.TextBoxPosologia.Location = New System.Drawing.Point(185, 114)
        Me.TextBoxPosologia.MaxLength = 14
        Me.TextBoxPosologia.Name = "TextBoxPosologia"
        Me.TextBoxPosologia.Size = New System.Drawing.Size(70, 22)
        Me.TextBoxPosologia.TabIndex = 8
        '
        'TextBoxDuracion
        '
        Me.TextBoxDuracion.Location = New System.Drawing.Point(185, 80)
        Me.TextBoxDuracion.MaxLength = 12
        Me.TextBoxDuracion.Name = "TextBoxDuracion"
        Me.TextBoxDuracion.Size = New System.Drawing.Size(70, 22)
        Me.TextBoxDuracion.TabIndex = 7
        '
        'TextBoxEnvases
        '
        Me.TextBoxEnvases.Location = New System.Drawing.Point(185, 46)
        Me.TextBoxEnvases.MaxLength = 2
        Me.TextBoxEnvases.Name = "TextBoxEnvases"
        Me.TextBoxEnvases.Size = New System.Drawing.Size(70, 22)
        Me.TextBoxEnvases.TabIndex = 6
        '
        'TextBoxNombre
        '
        Me.TextBoxNombre.Location = New System.Drawing.Point(185, 12)
        Me.TextBoxNombre.MaxLength = 100
        Me.TextBoxNombre.Name = "TextBoxNombre"
        Me.TextBoxNombre.Size = New System.Drawing.Size(377, 22)
        Me.TextBoxNombre.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(112, 154)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(67, 16)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Unidades"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(109, 120)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(70, 16)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Posología"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(48, 86)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(131, 16)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Duración tratamiento"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(101, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Nº envases"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(89, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Medicamento"
        '
        'ButtonEditar
        '
        Me.ButtonEditar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonEditar.FlatAppearance.BorderSize = 0
        Me.ButtonEditar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonEditar.Image = Global.RecetatorUSB.My.Resources.Resources.editar
        Me.ButtonEditar.Location = New System.Drawing.Point(663, 515)
        Me.ButtonEditar.Name = "ButtonEditar"
        Me.ButtonEditar.Size = New System.Drawing.Size(75, 40)
        Me.ButtonEditar.TabIndex = 1020
        Me.ButtonEditar.UseVisualStyleBackColor = False
        '
        'ButtonNuevo
        '
        Me.ButtonNuevo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonNuevo.FlatAppearance.BorderSize = 0
        Me.ButtonNuevo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonNuevo.Image = Global.RecetatorUSB.My.Resources.Resources.nuevoplusverde
        Me.ButtonNuevo.Location = New System.Drawing.Point(578, 515)
        Me.ButtonNuevo.Name = "ButtonNuevo"
        Me.ButtonNuevo.Size = New System.Drawing.Size(75, 40)
        Me.ButtonNuevo.TabIndex = 1019
        Me.ButtonNuevo.UseVisualStyleBackColor = False
        '
        'TimerMensajin
        '
        Me.TimerMensajin.Interval = 8000
        '
        'LabelNumRegistros
        '
        Me.LabelNumRegistros.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelNumRegistros.AutoSize = True
        Me.LabelNumRegistros.Location = New System.Drawing.Point(12, 542)
        Me.LabelNumRegistros.Name = "LabelNumRegistros"
        Me.LabelNumRegistros.Size = New System.Drawing.Size(217, 16)
        Me.LabelNumRegistros.TabIndex = 1021
        Me.LabelNumRegistros.Text = "Mostrando los últimos 500 registros"
        '
        'PanelSubPanelMedicamento
        '
        Me.PanelSubPanelMedicamento.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelSubPanelMedicamento.Controls.Add(Me.TextBoxPaciente)
        Me.PanelSubPanelMedicamento.Controls.Add(Me.Label1)
        Me.PanelSubPanelMedicamento.Controls.Add(Me.TextBoxFarmaceutico)
        Me.PanelSubPanelMedicamento.Controls.Add(Me.Label2)
        Me.PanelSubPanelMedicamento.Controls.Add(Me.TextBoxOrden)
        Me.PanelSubPanelMedicamento.Controls.Add(Me.Label3)
        Me.PanelSubPanelMedicamento.Controls.Add(Me.TextBoxPauta)
        Me.PanelSubPanelMedicamento.Controls.Add(Me.Label4)
        Me.PanelSubPanelMedicamento.Controls.Add(Me.Label9)
        Me.PanelSubPanelMedicamento.Controls.Add(Me.Label5)
        Me.PanelSubPanelMedicamento.Controls.Add(Me.Label8)
        Me.PanelSubPanelMedicamento.Controls.Add(Me.TextBoxNombre)
        Me.PanelSubPanelMedicamento.Controls.Add(Me.Label7)
        Me.PanelSubPanelMedicamento.Controls.Add(Me.TextBoxEnvases)
        Me.PanelSubPanelMedicamento.Controls.Add(Me.Label6)
        Me.PanelSubPanelMedicamento.Controls.Add(Me.TextBoxDuracion)
        Me.PanelSubPanelMedicamento.Controls.Add(Me.LabelId)
        Me.PanelSubPanelMedicamento.Controls.Add(Me.TextBoxPosologia)
        Me.PanelSubPanelMedicamento.Controls.Add(Me.TextBoxUnidades)
        Me.PanelSubPanelMedicamento.Controls.Add(Me.ButtonAceptaMedicamento)
        Me.PanelSubPanelMedicamento.Controls.Add(Me.ButtonCancelMedicamento)
        Me.PanelSubPanelMedicamento.Location = New System.Drawing.Point(4, 39)
        Me.PanelSubPanelMedicamento.Name = "PanelSubPanelMedicamento"
        Me.PanelSubPanelMedicamento.Size = New System.Drawing.Size(577, 388)
        Me.PanelSubPanelMedicamento.TabIndex = 1028
        '
        'FrmMedicamentos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(143, Byte), Integer), CType(CType(199, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(944, 567)
        Me.Controls.Add(Me.LabelNumRegistros)
        Me.Controls.Add(Me.ButtonEditar)
        Me.Controls.Add(Me.ButtonNuevo)
        Me.Controls.Add(Me.PanelMedicamento)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.BtnCerrar)
        Me.Controls.Add(Me.LabTitulo)
        Me.Controls.Add(Me.BtnBuscar)
        Me.Controls.Add(Me.TexBuscar)
        Me.Controls.Add(Me.BtnCancelar)
        Me.Controls.Add(Me.BtnAceptar)
        Me.Controls.Add(Me.DGV)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "FrmMedicamentos"
        Me.Text = "FrmMedicamentos"
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMedicamento.ResumeLayout(False)
        Me.PanelSubPanelMedicamento.ResumeLayout(False)
        Me.PanelSubPanelMedicamento.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents BtnAceptar As System.Windows.Forms.Button
    Friend WithEvents BtnCancelar As System.Windows.Forms.Button
    Friend WithEvents TexBuscar As System.Windows.Forms.TextBox
    Friend WithEvents BtnBuscar As System.Windows.Forms.Button
    Friend WithEvents LabTitulo As System.Windows.Forms.Label
    Friend WithEvents BtnCerrar As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents PanelMedicamento As System.Windows.Forms.Panel
    Friend WithEvents LabelId As System.Windows.Forms.Label
    Friend WithEvents LabelTituloMedicamento As System.Windows.Forms.Label
    Friend WithEvents LabelMensajin As System.Windows.Forms.Label
    Friend WithEvents ButtonCancelMedicamento As System.Windows.Forms.Button
    Friend WithEvents ButtonAceptaMedicamento As System.Windows.Forms.Button
    Friend WithEvents TextBoxUnidades As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxPosologia As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxDuracion As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxEnvases As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxNombre As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ButtonEditar As System.Windows.Forms.Button
    Friend WithEvents ButtonNuevo As System.Windows.Forms.Button
    Friend WithEvents TimerMensajin As System.Windows.Forms.Timer
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBoxPaciente As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxFarmaceutico As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxOrden As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxPauta As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents LabelNumRegistros As System.Windows.Forms.Label
    Friend WithEvents PanelSubPanelMedicamento As System.Windows.Forms.Panel
End Class
