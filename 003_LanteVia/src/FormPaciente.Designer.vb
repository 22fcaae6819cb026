<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormPaciente
    Inherits System.Windows.Forms.Form

    'Form invalida a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormPaciente))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TexApellidos = New System.Windows.Forms.TextBox()
        Me.DTPfechaN = New System.Windows.Forms.DateTimePicker()
        Me.TexEdad = New System.Windows.Forms.TextBox()
        Me.TexAntecedentes = New System.Windows.Forms.TextBox()
        Me.LabPaciente = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TexNIF = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TexHC = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Texdireccion = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TexCpostal = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TexProvincia = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TexLocalidad = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TexTelefono = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TexCorreoE = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TexProfesion = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TexNotas = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.TsbProcesos = New System.Windows.Forms.ToolStripButton()
        Me.TsbEnfermeria = New System.Windows.Forms.ToolStripButton()
        Me.TsbAntecedentes = New System.Windows.Forms.ToolStripButton()
        Me.TsbReceta = New System.Windows.Forms.ToolStripButton()
        Me.TsbDocumentos = New System.Windows.Forms.ToolStripButton()
        Me.TsbConsentimientosTxt = New System.Windows.Forms.ToolStripButton()
        Me.BtnDinero = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonCI = New System.Windows.Forms.ToolStripButton()
        Me.PicOculta = New System.Windows.Forms.PictureBox()
        Me.PicOculta2 = New System.Windows.Forms.PictureBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BtnNumero = New System.Windows.Forms.Button()
        Me.BtnFotos = New System.Windows.Forms.Button()
        Me.ButtonSeleccionarTutor = New System.Windows.Forms.Button()
        Me.ButtonVerFichaTutor = New System.Windows.Forms.Button()
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.PanCobrado = New System.Windows.Forms.Panel()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.LabTotal2 = New System.Windows.Forms.Label()
        Me.DGV2 = New System.Windows.Forms.DataGridView()
        Me.fecha = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.importe = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LabTotal = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BtnAceptar = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TexMovil = New System.Windows.Forms.TextBox()
        Me.PanFotos = New System.Windows.Forms.Panel()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.BtnImagenesDerma = New System.Windows.Forms.Button()
        Me.BtnCancelarFotos = New System.Windows.Forms.Button()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.ComboBoxSexo = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.ComboBoxPublicidad = New System.Windows.Forms.ComboBox()
        Me.ButtonGrabar = New System.Windows.Forms.Button()
        Me.ButtonCancelar = New System.Windows.Forms.Button()
        Me.LabelMensajin = New System.Windows.Forms.Label()
        Me.TimerMensajin = New System.Windows.Forms.Timer(Me.components)
        Me.ButtonTablet = New System.Windows.Forms.Button()
        Me.TimerConexionTablet = New System.Windows.Forms.Timer(Me.components)
        Me.ComboBoxAseguradoras = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.ComboBoxMedicos = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TexNombre = New System.Windows.Forms.TextBox()
        Me.PanelHC = New System.Windows.Forms.Panel()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TextBoxAlerta1 = New System.Windows.Forms.TextBox()
        Me.LabelLeyendaTutor = New System.Windows.Forms.Label()
        Me.TextBoxTutor = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.PanelCC = New System.Windows.Forms.Panel()
        Me.LabelCC = New System.Windows.Forms.Label()
        Me.PanelCcSeleccionar = New System.Windows.Forms.Panel()
        Me.ButtonCcCancelar = New System.Windows.Forms.Button()
        Me.ButtonCcExistente = New System.Windows.Forms.Button()
        Me.ButtonCcNueva = New System.Windows.Forms.Button()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.PicOculta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicOculta2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanCobrado.SuspendLayout()
        CType(Me.DGV2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanFotos.SuspendLayout()
        Me.PanelHC.SuspendLayout()
        Me.PanelCC.SuspendLayout()
        Me.PanelCcSeleccionar.SuspendLayout()
        Me.SuspendLayout()
        '
        'TexApellidos
        '
        Me.TexApellidos.Location = New System.Drawing.Point(188, 93)
        Me.TexApellidos.MaxLength = 45
        Me.TexApellidos.Name = "TexApellidos"
        Me.TexApellidos.Size = New System.Drawing.Size(299, 22)
        Me.TexApellidos.TabIndex = 1
        '
        'DTPfechaN
        '
        Me.DTPfechaN.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTPfechaN.Location = New System.Drawing.Point(654, 91)
        Me.DTPfechaN.MaxDate = New Date(2099, 12, 31, 0, 0, 0, 0)
        Me.DTPfechaN.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.DTPfechaN.Name = "DTPfechaN"
        Me.DTPfechaN.Size = New System.Drawing.Size(93, 22)
        Me.DTPfechaN.TabIndex = 3
        '
        'TexEdad
        '
        Me.TexEdad.Location = New System.Drawing.Point(753, 91)
        Me.TexEdad.MaxLength = 45
        Me.TexEdad.Name = "TexEdad"
        Me.TexEdad.ReadOnly = True
        Me.TexEdad.Size = New System.Drawing.Size(34, 22)
        Me.TexEdad.TabIndex = 5
        Me.TexEdad.TabStop = False
        Me.TexEdad.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TexAntecedentes
        '
        Me.TexAntecedentes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TexAntecedentes.Location = New System.Drawing.Point(842, 136)
        Me.TexAntecedentes.MaxLength = 0
        Me.TexAntecedentes.Multiline = True
        Me.TexAntecedentes.Name = "TexAntecedentes"
        Me.TexAntecedentes.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TexAntecedentes.Size = New System.Drawing.Size(168, 36)
        Me.TexAntecedentes.TabIndex = 12
        Me.TexAntecedentes.Visible = False
        '
        'LabPaciente
        '
        Me.LabPaciente.AutoSize = True
        Me.LabPaciente.ForeColor = System.Drawing.Color.White
        Me.LabPaciente.Location = New System.Drawing.Point(188, 74)
        Me.LabPaciente.Name = "LabPaciente"
        Me.LabPaciente.Size = New System.Drawing.Size(64, 16)
        Me.LabPaciente.TabIndex = 12
        Me.LabPaciente.Text = "Apellidos"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(651, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(92, 16)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "F. Nacimiento "
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(750, 72)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 16)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "Edad"
        '
        'TexNIF
        '
        Me.TexNIF.Location = New System.Drawing.Point(30, 92)
        Me.TexNIF.MaxLength = 20
        Me.TexNIF.Name = "TexNIF"
        Me.TexNIF.Size = New System.Drawing.Size(152, 22)
        Me.TexNIF.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(27, 73)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(39, 16)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "D.N.I."
        '
        'TexHC
        '
        Me.TexHC.Location = New System.Drawing.Point(71, 9)
        Me.TexHC.MaxLength = 6
        Me.TexHC.Name = "TexHC"
        Me.TexHC.Size = New System.Drawing.Size(77, 22)
        Me.TexHC.TabIndex = 999
        Me.TexHC.TabStop = False
        Me.TexHC.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(14, 12)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(50, 16)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "Nº H.C."
        '
        'Texdireccion
        '
        Me.Texdireccion.Location = New System.Drawing.Point(27, 136)
        Me.Texdireccion.MaxLength = 60
        Me.Texdireccion.Name = "Texdireccion"
        Me.Texdireccion.Size = New System.Drawing.Size(450, 22)
        Me.Texdireccion.TabIndex = 5
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(30, 117)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(64, 16)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "Dirección"
        '
        'TexCpostal
        '
        Me.TexCpostal.Location = New System.Drawing.Point(27, 180)
        Me.TexCpostal.MaxLength = 15
        Me.TexCpostal.Name = "TexCpostal"
        Me.TexCpostal.Size = New System.Drawing.Size(120, 22)
        Me.TexCpostal.TabIndex = 7
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(30, 161)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(31, 16)
        Me.Label9.TabIndex = 23
        Me.Label9.Text = "C.P."
        '
        'TexProvincia
        '
        Me.TexProvincia.Location = New System.Drawing.Point(153, 180)
        Me.TexProvincia.MaxLength = 25
        Me.TexProvincia.Name = "TexProvincia"
        Me.TexProvincia.Size = New System.Drawing.Size(237, 22)
        Me.TexProvincia.TabIndex = 8
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(150, 161)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(63, 16)
        Me.Label10.TabIndex = 25
        Me.Label10.Text = "Provincia"
        '
        'TexLocalidad
        '
        Me.TexLocalidad.Location = New System.Drawing.Point(483, 136)
        Me.TexLocalidad.MaxLength = 35
        Me.TexLocalidad.Name = "TexLocalidad"
        Me.TexLocalidad.Size = New System.Drawing.Size(350, 22)
        Me.TexLocalidad.TabIndex = 6
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.White
        Me.Label11.Location = New System.Drawing.Point(480, 117)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(67, 16)
        Me.Label11.TabIndex = 27
        Me.Label11.Text = "Localidad"
        '
        'TexTelefono
        '
        Me.TexTelefono.Location = New System.Drawing.Point(396, 180)
        Me.TexTelefono.MaxLength = 40
        Me.TexTelefono.Name = "TexTelefono"
        Me.TexTelefono.Size = New System.Drawing.Size(344, 22)
        Me.TexTelefono.TabIndex = 9
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.Color.White
        Me.Label12.Location = New System.Drawing.Point(393, 161)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(68, 16)
        Me.Label12.TabIndex = 29
        Me.Label12.Text = "Teléfonos"
        '
        'TexCorreoE
        '
        Me.TexCorreoE.Location = New System.Drawing.Point(27, 224)
        Me.TexCorreoE.MaxLength = 50
        Me.TexCorreoE.Name = "TexCorreoE"
        Me.TexCorreoE.Size = New System.Drawing.Size(638, 22)
        Me.TexCorreoE.TabIndex = 11
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.Color.White
        Me.Label13.Location = New System.Drawing.Point(30, 205)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(117, 16)
        Me.Label13.TabIndex = 31
        Me.Label13.Text = "Correo electrónico"
        '
        'TexProfesion
        '
        Me.TexProfesion.Location = New System.Drawing.Point(28, 268)
        Me.TexProfesion.MaxLength = 20
        Me.TexProfesion.Name = "TexProfesion"
        Me.TexProfesion.Size = New System.Drawing.Size(200, 22)
        Me.TexProfesion.TabIndex = 13
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.ForeColor = System.Drawing.Color.White
        Me.Label14.Location = New System.Drawing.Point(30, 249)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(64, 16)
        Me.Label14.TabIndex = 33
        Me.Label14.Text = "Profesión"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.ForeColor = System.Drawing.Color.White
        Me.Label15.Location = New System.Drawing.Point(245, 249)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(86, 16)
        Me.Label15.TabIndex = 35
        Me.Label15.Text = "Aseguradora"
        '
        'TexNotas
        '
        Me.TexNotas.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TexNotas.Location = New System.Drawing.Point(27, 364)
        Me.TexNotas.MaxLength = 0
        Me.TexNotas.Multiline = True
        Me.TexNotas.Name = "TexNotas"
        Me.TexNotas.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TexNotas.Size = New System.Drawing.Size(878, 112)
        Me.TexNotas.TabIndex = 17
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.ForeColor = System.Drawing.Color.White
        Me.Label16.Location = New System.Drawing.Point(27, 345)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(43, 16)
        Me.Label16.TabIndex = 37
        Me.Label16.Text = "Notas"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TsbProcesos, Me.TsbEnfermeria, Me.TsbAntecedentes, Me.TsbReceta, Me.TsbDocumentos, Me.TsbConsentimientosTxt, Me.BtnDinero, Me.ToolStripButtonCI})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip1.Size = New System.Drawing.Size(930, 25)
        Me.ToolStrip1.TabIndex = 42
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'TsbProcesos
        '
        Me.TsbProcesos.Image = My.Resources.Resources.mas_cosas
        Me.TsbProcesos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbProcesos.Name = "TsbProcesos"
        Me.TsbProcesos.Size = New System.Drawing.Size(105, 22)
        Me.TsbProcesos.Text = "Historia clínica"
        '
        'TsbEnfermeria
        '
        Me.TsbEnfermeria.Image = My.Resources.Resources.enfermera16
        Me.TsbEnfermeria.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbEnfermeria.Name = "TsbEnfermeria"
        Me.TsbEnfermeria.Size = New System.Drawing.Size(84, 22)
        Me.TsbEnfermeria.Text = "Enfermería"
        '
        'TsbAntecedentes
        '
        Me.TsbAntecedentes.Image = My.Resources.Resources.mas_cosas
        Me.TsbAntecedentes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbAntecedentes.Name = "TsbAntecedentes"
        Me.TsbAntecedentes.Size = New System.Drawing.Size(147, 22)
        Me.TsbAntecedentes.Text = "Antecedentes médicos"
        '
        'TsbReceta
        '
        Me.TsbReceta.Image = My.Resources.Resources.receta
        Me.TsbReceta.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbReceta.Name = "TsbReceta"
        Me.TsbReceta.Size = New System.Drawing.Size(66, 22)
        Me.TsbReceta.Text = "Recetar"
        '
        'TsbDocumentos
        '
        Me.TsbDocumentos.Image = My.Resources.Resources.documentos
        Me.TsbDocumentos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbDocumentos.Name = "TsbDocumentos"
        Me.TsbDocumentos.Size = New System.Drawing.Size(128, 22)
        Me.TsbDocumentos.Text = "Gestor documental"
        '
        'TsbConsentimientosTxt
        '
        Me.TsbConsentimientosTxt.Image = My.Resources.Resources.okmanonegra
        Me.TsbConsentimientosTxt.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbConsentimientosTxt.Name = "TsbConsentimientosTxt"
        Me.TsbConsentimientosTxt.Size = New System.Drawing.Size(144, 22)
        Me.TsbConsentimientosTxt.Text = "Consentimiento (PDF)"
        '
        'BtnDinero
        '
        Me.BtnDinero.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnDinero.Image = CType(resources.GetObject("BtnDinero.Image"), System.Drawing.Image)
        Me.BtnDinero.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnDinero.Name = "BtnDinero"
        Me.BtnDinero.Size = New System.Drawing.Size(23, 22)
        Me.BtnDinero.Text = "Historico de pagos"
        Me.BtnDinero.Visible = False
        '
        'ToolStripButtonCI
        '
        Me.ToolStripButtonCI.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonCI.Image = CType(resources.GetObject("ToolStripButtonCI.Image"), System.Drawing.Image)
        Me.ToolStripButtonCI.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonCI.Name = "ToolStripButtonCI"
        Me.ToolStripButtonCI.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonCI.ToolTipText = "Consentimientos Informados"
        Me.ToolStripButtonCI.Visible = False
        '
        'PicOculta
        '
        Me.PicOculta.Image = CType(resources.GetObject("PicOculta.Image"), System.Drawing.Image)
        Me.PicOculta.Location = New System.Drawing.Point(593, 28)
        Me.PicOculta.Name = "PicOculta"
        Me.PicOculta.Size = New System.Drawing.Size(20, 26)
        Me.PicOculta.TabIndex = 43
        Me.PicOculta.TabStop = False
        Me.PicOculta.Visible = False
        '
        'PicOculta2
        '
        Me.PicOculta2.Image = CType(resources.GetObject("PicOculta2.Image"), System.Drawing.Image)
        Me.PicOculta2.Location = New System.Drawing.Point(619, 28)
        Me.PicOculta2.Name = "PicOculta2"
        Me.PicOculta2.Size = New System.Drawing.Size(20, 26)
        Me.PicOculta2.TabIndex = 44
        Me.PicOculta2.TabStop = False
        Me.PicOculta2.Visible = False
        '
        'BtnNumero
        '
        Me.BtnNumero.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BtnNumero.Image = CType(resources.GetObject("BtnNumero.Image"), System.Drawing.Image)
        Me.BtnNumero.Location = New System.Drawing.Point(152, 8)
        Me.BtnNumero.Name = "BtnNumero"
        Me.BtnNumero.Size = New System.Drawing.Size(30, 25)
        Me.BtnNumero.TabIndex = 57
        Me.ToolTip1.SetToolTip(Me.BtnNumero, "Genera número de historia clínica")
        Me.BtnNumero.UseVisualStyleBackColor = False
        '
        'BtnFotos
        '
        Me.BtnFotos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnFotos.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BtnFotos.Image = CType(resources.GetObject("BtnFotos.Image"), System.Drawing.Image)
        Me.BtnFotos.Location = New System.Drawing.Point(892, 28)
        Me.BtnFotos.Name = "BtnFotos"
        Me.BtnFotos.Size = New System.Drawing.Size(26, 26)
        Me.BtnFotos.TabIndex = 1002
        Me.BtnFotos.TabStop = False
        Me.ToolTip1.SetToolTip(Me.BtnFotos, "Acceso a fotos")
        Me.BtnFotos.UseVisualStyleBackColor = False
        '
        'ButtonSeleccionarTutor
        '
        Me.ButtonSeleccionarTutor.Image = My.Resources.Resources.lupa16x16
        Me.ButtonSeleccionarTutor.Location = New System.Drawing.Point(396, 306)
        Me.ButtonSeleccionarTutor.Name = "ButtonSeleccionarTutor"
        Me.ButtonSeleccionarTutor.Size = New System.Drawing.Size(29, 34)
        Me.ButtonSeleccionarTutor.TabIndex = 1021
        Me.ToolTip1.SetToolTip(Me.ButtonSeleccionarTutor, "Seleccionar el tutor")
        Me.ButtonSeleccionarTutor.UseVisualStyleBackColor = True
        Me.ButtonSeleccionarTutor.Visible = False
        '
        'ButtonVerFichaTutor
        '
        Me.ButtonVerFichaTutor.Image = My.Resources.Resources.user16x16
        Me.ButtonVerFichaTutor.Location = New System.Drawing.Point(427, 306)
        Me.ButtonVerFichaTutor.Name = "ButtonVerFichaTutor"
        Me.ButtonVerFichaTutor.Size = New System.Drawing.Size(29, 34)
        Me.ButtonVerFichaTutor.TabIndex = 1022
        Me.ToolTip1.SetToolTip(Me.ButtonVerFichaTutor, "Ver la ficha del tutor")
        Me.ButtonVerFichaTutor.UseVisualStyleBackColor = True
        Me.ButtonVerFichaTutor.Visible = False
        '
        'DGV
        '
        Me.DGV.AllowUserToAddRows = False
        Me.DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV.Location = New System.Drawing.Point(14, 23)
        Me.DGV.Name = "DGV"
        Me.DGV.ReadOnly = True
        Me.DGV.RowHeadersVisible = False
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV.Size = New System.Drawing.Size(256, 337)
        Me.DGV.TabIndex = 55
        Me.DGV.TabStop = False
        '
        'PanCobrado
        '
        Me.PanCobrado.BackColor = System.Drawing.Color.CadetBlue
        Me.PanCobrado.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanCobrado.Controls.Add(Me.Label18)
        Me.PanCobrado.Controls.Add(Me.LabTotal2)
        Me.PanCobrado.Controls.Add(Me.DGV2)
        Me.PanCobrado.Controls.Add(Me.LabTotal)
        Me.PanCobrado.Controls.Add(Me.Label7)
        Me.PanCobrado.Controls.Add(Me.Label1)
        Me.PanCobrado.Controls.Add(Me.BtnAceptar)
        Me.PanCobrado.Controls.Add(Me.DGV)
        Me.PanCobrado.Location = New System.Drawing.Point(328, 345)
        Me.PanCobrado.Name = "PanCobrado"
        Me.PanCobrado.Size = New System.Drawing.Size(285, 443)
        Me.PanCobrado.TabIndex = 56
        Me.PanCobrado.Visible = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Location = New System.Drawing.Point(281, 460)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(102, 16)
        Me.Label18.TabIndex = 63
        Me.Label18.Text = "Total Facturado"
        Me.Label18.Visible = False
        '
        'LabTotal2
        '
        Me.LabTotal2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabTotal2.ForeColor = System.Drawing.Color.Black
        Me.LabTotal2.Location = New System.Drawing.Point(384, 460)
        Me.LabTotal2.Name = "LabTotal2"
        Me.LabTotal2.Size = New System.Drawing.Size(100, 16)
        Me.LabTotal2.TabIndex = 61
        Me.LabTotal2.Text = "0,00"
        Me.LabTotal2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabTotal2.Visible = False
        '
        'DGV2
        '
        Me.DGV2.AllowUserToAddRows = False
        Me.DGV2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.fecha, Me.importe})
        Me.DGV2.Location = New System.Drawing.Point(284, 35)
        Me.DGV2.Name = "DGV2"
        Me.DGV2.ReadOnly = True
        Me.DGV2.RowHeadersVisible = False
        Me.DGV2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV2.Size = New System.Drawing.Size(200, 416)
        Me.DGV2.TabIndex = 60
        Me.DGV2.TabStop = False
        Me.DGV2.Visible = False
        '
        'fecha
        '
        Me.fecha.HeaderText = "Fecha"
        Me.fecha.Name = "fecha"
        Me.fecha.ReadOnly = True
        '
        'importe
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.importe.DefaultCellStyle = DataGridViewCellStyle1
        Me.importe.HeaderText = "Importe"
        Me.importe.Name = "importe"
        Me.importe.ReadOnly = True
        Me.importe.Width = 76
        '
        'LabTotal
        '
        Me.LabTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabTotal.ForeColor = System.Drawing.Color.Black
        Me.LabTotal.Location = New System.Drawing.Point(173, 368)
        Me.LabTotal.Name = "LabTotal"
        Me.LabTotal.Size = New System.Drawing.Size(100, 16)
        Me.LabTotal.TabIndex = 59
        Me.LabTotal.Text = "0,00"
        Me.LabTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(14, 368)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(102, 16)
        Me.Label7.TabIndex = 58
        Me.Label7.Text = "Total Facturado"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(14, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(121, 16)
        Me.Label1.TabIndex = 57
        Me.Label1.Text = "Histórico de pagos"
        '
        'BtnAceptar
        '
        Me.BtnAceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.BtnAceptar.Image = CType(resources.GetObject("BtnAceptar.Image"), System.Drawing.Image)
        Me.BtnAceptar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnAceptar.Location = New System.Drawing.Point(170, 388)
        Me.BtnAceptar.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnAceptar.Name = "BtnAceptar"
        Me.BtnAceptar.Size = New System.Drawing.Size(100, 42)
        Me.BtnAceptar.TabIndex = 56
        Me.BtnAceptar.Text = "Aceptar"
        Me.BtnAceptar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnAceptar.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(748, 161)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 16)
        Me.Label2.TabIndex = 1001
        Me.Label2.Text = "Móvil"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TexMovil
        '
        Me.TexMovil.Location = New System.Drawing.Point(746, 180)
        Me.TexMovil.MaxLength = 20
        Me.TexMovil.Name = "TexMovil"
        Me.TexMovil.Size = New System.Drawing.Size(173, 22)
        Me.TexMovil.TabIndex = 10
        '
        'PanFotos
        '
        Me.PanFotos.BackColor = System.Drawing.Color.CadetBlue
        Me.PanFotos.Controls.Add(Me.Label23)
        Me.PanFotos.Controls.Add(Me.BtnImagenesDerma)
        Me.PanFotos.Controls.Add(Me.BtnCancelarFotos)
        Me.PanFotos.Location = New System.Drawing.Point(87, 345)
        Me.PanFotos.Name = "PanFotos"
        Me.PanFotos.Size = New System.Drawing.Size(219, 282)
        Me.PanFotos.TabIndex = 1003
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.ForeColor = System.Drawing.Color.White
        Me.Label23.Location = New System.Drawing.Point(15, 10)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(96, 16)
        Me.Label23.TabIndex = 4
        Me.Label23.Text = "Acceso a fotos"
        '
        'BtnImagenesDerma
        '
        Me.BtnImagenesDerma.BackColor = System.Drawing.SystemColors.Control
        Me.BtnImagenesDerma.Location = New System.Drawing.Point(20, 30)
        Me.BtnImagenesDerma.Name = "BtnImagenesDerma"
        Me.BtnImagenesDerma.Size = New System.Drawing.Size(181, 41)
        Me.BtnImagenesDerma.TabIndex = 3
        Me.BtnImagenesDerma.Tag = "TODAS"
        Me.BtnImagenesDerma.Text = "Historia clínica"
        Me.BtnImagenesDerma.UseVisualStyleBackColor = False
        '
        'BtnCancelarFotos
        '
        Me.BtnCancelarFotos.BackColor = System.Drawing.SystemColors.Control
        Me.BtnCancelarFotos.Location = New System.Drawing.Point(20, 225)
        Me.BtnCancelarFotos.Name = "BtnCancelarFotos"
        Me.BtnCancelarFotos.Size = New System.Drawing.Size(181, 41)
        Me.BtnCancelarFotos.TabIndex = 2
        Me.BtnCancelarFotos.Tag = "NADA"
        Me.BtnCancelarFotos.Text = "Cancelar"
        Me.BtnCancelarFotos.UseVisualStyleBackColor = False
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.ForeColor = System.Drawing.Color.White
        Me.Label19.Location = New System.Drawing.Point(797, 72)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(38, 16)
        Me.Label19.TabIndex = 1004
        Me.Label19.Text = "Sexo"
        '
        'ComboBoxSexo
        '
        Me.ComboBoxSexo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxSexo.FormattingEnabled = True
        Me.ComboBoxSexo.Items.AddRange(New Object() {"MUJER", "HOMBRE"})
        Me.ComboBoxSexo.Location = New System.Drawing.Point(798, 89)
        Me.ComboBoxSexo.Name = "ComboBoxSexo"
        Me.ComboBoxSexo.Size = New System.Drawing.Size(121, 24)
        Me.ComboBoxSexo.TabIndex = 4
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.ForeColor = System.Drawing.Color.White
        Me.Label20.Location = New System.Drawing.Point(667, 205)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(113, 16)
        Me.Label20.TabIndex = 1006
        Me.Label20.Text = "Publicidad correo"
        '
        'ComboBoxPublicidad
        '
        Me.ComboBoxPublicidad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxPublicidad.FormattingEnabled = True
        Me.ComboBoxPublicidad.Items.AddRange(New Object() {"NO PERMITE", "SI PERMITE"})
        Me.ComboBoxPublicidad.Location = New System.Drawing.Point(670, 224)
        Me.ComboBoxPublicidad.Name = "ComboBoxPublicidad"
        Me.ComboBoxPublicidad.Size = New System.Drawing.Size(163, 24)
        Me.ComboBoxPublicidad.TabIndex = 12
        '
        'ButtonGrabar
        '
        Me.ButtonGrabar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonGrabar.Location = New System.Drawing.Point(774, 482)
        Me.ButtonGrabar.Name = "ButtonGrabar"
        Me.ButtonGrabar.Size = New System.Drawing.Size(130, 23)
        Me.ButtonGrabar.TabIndex = 1008
        Me.ButtonGrabar.Text = "G R A B A R"
        Me.ButtonGrabar.UseVisualStyleBackColor = True
        '
        'ButtonCancelar
        '
        Me.ButtonCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancelar.Location = New System.Drawing.Point(638, 482)
        Me.ButtonCancelar.Name = "ButtonCancelar"
        Me.ButtonCancelar.Size = New System.Drawing.Size(130, 23)
        Me.ButtonCancelar.TabIndex = 1009
        Me.ButtonCancelar.Text = "C A N C E L A R"
        Me.ButtonCancelar.UseVisualStyleBackColor = True
        '
        'LabelMensajin
        '
        Me.LabelMensajin.BackColor = System.Drawing.Color.Black
        Me.LabelMensajin.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LabelMensajin.ForeColor = System.Drawing.Color.Tomato
        Me.LabelMensajin.Location = New System.Drawing.Point(0, 509)
        Me.LabelMensajin.Name = "LabelMensajin"
        Me.LabelMensajin.Size = New System.Drawing.Size(930, 20)
        Me.LabelMensajin.TabIndex = 1010
        Me.LabelMensajin.Text = "MENSAJIN"
        Me.LabelMensajin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelMensajin.Visible = False
        '
        'TimerMensajin
        '
        Me.TimerMensajin.Interval = 10000
        '
        'ButtonTablet
        '
        Me.ButtonTablet.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonTablet.Location = New System.Drawing.Point(27, 480)
        Me.ButtonTablet.Name = "ButtonTablet"
        Me.ButtonTablet.Size = New System.Drawing.Size(241, 26)
        Me.ButtonTablet.TabIndex = 1011
        Me.ButtonTablet.Text = "Obtener desde tablet"
        Me.ButtonTablet.UseVisualStyleBackColor = True
        '
        'TimerConexionTablet
        '
        Me.TimerConexionTablet.Interval = 10000
        '
        'ComboBoxAseguradoras
        '
        Me.ComboBoxAseguradoras.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxAseguradoras.FormattingEnabled = True
        Me.ComboBoxAseguradoras.Location = New System.Drawing.Point(248, 266)
        Me.ComboBoxAseguradoras.Name = "ComboBoxAseguradoras"
        Me.ComboBoxAseguradoras.Size = New System.Drawing.Size(222, 24)
        Me.ComboBoxAseguradoras.TabIndex = 14
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.ForeColor = System.Drawing.Color.White
        Me.Label17.Location = New System.Drawing.Point(480, 249)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(109, 16)
        Me.Label17.TabIndex = 1013
        Me.Label17.Text = "Médico preferido"
        '
        'ComboBoxMedicos
        '
        Me.ComboBoxMedicos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxMedicos.FormattingEnabled = True
        Me.ComboBoxMedicos.Location = New System.Drawing.Point(483, 266)
        Me.ComboBoxMedicos.Name = "ComboBoxMedicos"
        Me.ComboBoxMedicos.Size = New System.Drawing.Size(222, 24)
        Me.ComboBoxMedicos.TabIndex = 15
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.ForeColor = System.Drawing.Color.White
        Me.Label21.Location = New System.Drawing.Point(491, 72)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(56, 16)
        Me.Label21.TabIndex = 1015
        Me.Label21.Text = "Nombre"
        '
        'TexNombre
        '
        Me.TexNombre.Location = New System.Drawing.Point(494, 92)
        Me.TexNombre.MaxLength = 45
        Me.TexNombre.Name = "TexNombre"
        Me.TexNombre.Size = New System.Drawing.Size(153, 22)
        Me.TexNombre.TabIndex = 2
        '
        'PanelHC
        '
        Me.PanelHC.Controls.Add(Me.Label6)
        Me.PanelHC.Controls.Add(Me.BtnNumero)
        Me.PanelHC.Controls.Add(Me.TexHC)
        Me.PanelHC.Location = New System.Drawing.Point(12, 28)
        Me.PanelHC.Name = "PanelHC"
        Me.PanelHC.Size = New System.Drawing.Size(200, 42)
        Me.PanelHC.TabIndex = 1017
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.ForeColor = System.Drawing.Color.White
        Me.Label22.Location = New System.Drawing.Point(719, 251)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(42, 16)
        Me.Label22.TabIndex = 1018
        Me.Label22.Text = "Alerta"
        '
        'TextBoxAlerta1
        '
        Me.TextBoxAlerta1.Location = New System.Drawing.Point(718, 268)
        Me.TextBoxAlerta1.MaxLength = 50
        Me.TextBoxAlerta1.Name = "TextBoxAlerta1"
        Me.TextBoxAlerta1.Size = New System.Drawing.Size(200, 22)
        Me.TextBoxAlerta1.TabIndex = 16
        '
        'LabelLeyendaTutor
        '
        Me.LabelLeyendaTutor.AutoSize = True
        Me.LabelLeyendaTutor.Location = New System.Drawing.Point(30, 293)
        Me.LabelLeyendaTutor.Name = "LabelLeyendaTutor"
        Me.LabelLeyendaTutor.Size = New System.Drawing.Size(38, 16)
        Me.LabelLeyendaTutor.TabIndex = 1019
        Me.LabelLeyendaTutor.Text = "Tutor"
        Me.LabelLeyendaTutor.Visible = False
        '
        'TextBoxTutor
        '
        Me.TextBoxTutor.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBoxTutor.Location = New System.Drawing.Point(27, 312)
        Me.TextBoxTutor.Name = "TextBoxTutor"
        Me.TextBoxTutor.ReadOnly = True
        Me.TextBoxTutor.Size = New System.Drawing.Size(363, 22)
        Me.TextBoxTutor.TabIndex = 1020
        Me.TextBoxTutor.Visible = False
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.ForeColor = System.Drawing.Color.White
        Me.Label24.Location = New System.Drawing.Point(7, 23)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(104, 16)
        Me.Label24.TabIndex = 1023
        Me.Label24.Text = "Cuenta contable"
        '
        'PanelCC
        '
        Me.PanelCC.BackColor = System.Drawing.Color.CadetBlue
        Me.PanelCC.Controls.Add(Me.LabelCC)
        Me.PanelCC.Controls.Add(Me.Label24)
        Me.PanelCC.Location = New System.Drawing.Point(679, 303)
        Me.PanelCC.Name = "PanelCC"
        Me.PanelCC.Size = New System.Drawing.Size(239, 47)
        Me.PanelCC.TabIndex = 1024
        '
        'LabelCC
        '
        Me.LabelCC.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.LabelCC.Location = New System.Drawing.Point(118, 13)
        Me.LabelCC.Name = "LabelCC"
        Me.LabelCC.Size = New System.Drawing.Size(105, 26)
        Me.LabelCC.TabIndex = 1024
        Me.LabelCC.Text = "0"
        Me.LabelCC.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PanelCcSeleccionar
        '
        Me.PanelCcSeleccionar.BackColor = System.Drawing.Color.CadetBlue
        Me.PanelCcSeleccionar.Controls.Add(Me.ButtonCcCancelar)
        Me.PanelCcSeleccionar.Controls.Add(Me.ButtonCcExistente)
        Me.PanelCcSeleccionar.Controls.Add(Me.ButtonCcNueva)
        Me.PanelCcSeleccionar.Location = New System.Drawing.Point(638, 306)
        Me.PanelCcSeleccionar.Name = "PanelCcSeleccionar"
        Me.PanelCcSeleccionar.Size = New System.Drawing.Size(239, 118)
        Me.PanelCcSeleccionar.TabIndex = 1025
        Me.PanelCcSeleccionar.Visible = False
        '
        'ButtonCcCancelar
        '
        Me.ButtonCcCancelar.Location = New System.Drawing.Point(18, 86)
        Me.ButtonCcCancelar.Name = "ButtonCcCancelar"
        Me.ButtonCcCancelar.Size = New System.Drawing.Size(202, 23)
        Me.ButtonCcCancelar.TabIndex = 2
        Me.ButtonCcCancelar.Text = "Cancelar"
        Me.ButtonCcCancelar.UseVisualStyleBackColor = True
        '
        'ButtonCcExistente
        '
        Me.ButtonCcExistente.Location = New System.Drawing.Point(18, 41)
        Me.ButtonCcExistente.Name = "ButtonCcExistente"
        Me.ButtonCcExistente.Size = New System.Drawing.Size(202, 23)
        Me.ButtonCcExistente.TabIndex = 1
        Me.ButtonCcExistente.Text = "Seleccionar CC existente"
        Me.ButtonCcExistente.UseVisualStyleBackColor = True
        '
        'ButtonCcNueva
        '
        Me.ButtonCcNueva.Location = New System.Drawing.Point(18, 12)
        Me.ButtonCcNueva.Name = "ButtonCcNueva"
        Me.ButtonCcNueva.Size = New System.Drawing.Size(202, 23)
        Me.ButtonCcNueva.TabIndex = 0
        Me.ButtonCcNueva.Text = "Nueva cuenta contable"
        Me.ButtonCcNueva.UseVisualStyleBackColor = True
        '
        'FormPaciente
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.SteelBlue
        Me.ClientSize = New System.Drawing.Size(930, 529)
        Me.Controls.Add(Me.PanelCcSeleccionar)
        Me.Controls.Add(Me.PanelCC)
        Me.Controls.Add(Me.PanFotos)
        Me.Controls.Add(Me.ButtonVerFichaTutor)
        Me.Controls.Add(Me.ButtonSeleccionarTutor)
        Me.Controls.Add(Me.TextBoxTutor)
        Me.Controls.Add(Me.LabelLeyendaTutor)
        Me.Controls.Add(Me.PanCobrado)
        Me.Controls.Add(Me.TextBoxAlerta1)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.PanelHC)
        Me.Controls.Add(Me.TexNombre)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.ComboBoxMedicos)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.ComboBoxAseguradoras)
        Me.Controls.Add(Me.ButtonTablet)
        Me.Controls.Add(Me.LabelMensajin)
        Me.Controls.Add(Me.ButtonCancelar)
        Me.Controls.Add(Me.ButtonGrabar)
        Me.Controls.Add(Me.ComboBoxPublicidad)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.ComboBoxSexo)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.TexMovil)
        Me.Controls.Add(Me.TexNotas)
        Me.Controls.Add(Me.TexProfesion)
        Me.Controls.Add(Me.TexCorreoE)
        Me.Controls.Add(Me.TexTelefono)
        Me.Controls.Add(Me.TexLocalidad)
        Me.Controls.Add(Me.TexProvincia)
        Me.Controls.Add(Me.TexCpostal)
        Me.Controls.Add(Me.Texdireccion)
        Me.Controls.Add(Me.TexAntecedentes)
        Me.Controls.Add(Me.TexNIF)
        Me.Controls.Add(Me.TexEdad)
        Me.Controls.Add(Me.DTPfechaN)
        Me.Controls.Add(Me.TexApellidos)
        Me.Controls.Add(Me.BtnFotos)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.PicOculta2)
        Me.Controls.Add(Me.PicOculta)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.LabPaciente)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "FormPaciente"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Paciente"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.PicOculta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicOculta2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanCobrado.ResumeLayout(False)
        Me.PanCobrado.PerformLayout()
        CType(Me.DGV2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanFotos.ResumeLayout(False)
        Me.PanFotos.PerformLayout()
        Me.PanelHC.ResumeLayout(False)
        Me.PanelHC.PerformLayout()
        Me.PanelCC.ResumeLayout(False)
        Me.PanelCC.PerformLayout()
        Me.PanelCcSeleccionar.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TexApellidos As System.Windows.Forms.TextBox
    Friend WithEvents DTPfechaN As System.Windows.Forms.DateTimePicker
    Friend WithEvents TexEdad As System.Windows.Forms.TextBox
    Friend WithEvents TexAntecedentes As System.Windows.Forms.TextBox
    Friend WithEvents LabPaciente As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TexNIF As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TexHC As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Texdireccion As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TexCpostal As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TexProvincia As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TexLocalidad As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TexTelefono As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TexCorreoE As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TexProfesion As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TexNotas As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents PicOculta As System.Windows.Forms.PictureBox
    Friend WithEvents PicOculta2 As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents BtnDinero As System.Windows.Forms.ToolStripButton
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents PanCobrado As System.Windows.Forms.Panel
    Friend WithEvents BtnAceptar As System.Windows.Forms.Button
    Friend WithEvents LabTotal As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BtnNumero As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TexMovil As System.Windows.Forms.TextBox
    Friend WithEvents DGV2 As System.Windows.Forms.DataGridView
    Friend WithEvents LabTotal2 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents fecha As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents importe As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BtnFotos As Windows.Forms.Button
    Friend WithEvents PanFotos As Windows.Forms.Panel
    Friend WithEvents BtnCancelarFotos As Windows.Forms.Button
    Friend WithEvents BtnImagenesDerma As Windows.Forms.Button
    Friend WithEvents Label19 As Label
    Friend WithEvents ComboBoxSexo As ComboBox
    Friend WithEvents Label20 As Label
    Friend WithEvents ComboBoxPublicidad As ComboBox
    Friend WithEvents ButtonGrabar As Button
    Friend WithEvents ButtonCancelar As Button
    Friend WithEvents LabelMensajin As Label
    Friend WithEvents TimerMensajin As Timer
    Friend WithEvents ButtonTablet As Button
    Friend WithEvents TimerConexionTablet As Timer
    Friend WithEvents ComboBoxAseguradoras As ComboBox
    Friend WithEvents Label17 As Label
    Friend WithEvents ComboBoxMedicos As ComboBox
    Friend WithEvents ToolStripButtonCI As ToolStripButton
    Friend WithEvents Label21 As Label
    Friend WithEvents TexNombre As TextBox
    Friend WithEvents PanelHC As Panel
    Friend WithEvents Label22 As Label
    Friend WithEvents TextBoxAlerta1 As TextBox
    Friend WithEvents LabelLeyendaTutor As Label
    Friend WithEvents TextBoxTutor As TextBox
    Friend WithEvents ButtonSeleccionarTutor As Button
    Friend WithEvents TsbAntecedentes As ToolStripButton
    Friend WithEvents TsbReceta As ToolStripButton
    Friend WithEvents Label23 As Label
    Friend WithEvents TsbDocumentos As ToolStripButton
    Friend WithEvents TsbConsentimientosTxt As ToolStripButton
    Friend WithEvents TsbProcesos As ToolStripButton
    Friend WithEvents ButtonVerFichaTutor As Button
    Friend WithEvents Label24 As Label
    Friend WithEvents PanelCC As Panel
    Friend WithEvents LabelCC As Label
    Friend WithEvents PanelCcSeleccionar As Panel
    Friend WithEvents ButtonCcCancelar As Button
    Friend WithEvents ButtonCcExistente As Button
    Friend WithEvents ButtonCcNueva As Button
    Friend WithEvents TsbEnfermeria As ToolStripButton
End Class
