Partial Class FrmDatosReceta
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.PanTop = New System.Windows.Forms.Panel()
        Me.PicRecetator = New System.Windows.Forms.PictureBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.LabTituloRecetaActual = New System.Windows.Forms.Label()
        Me.LabeRecetaActual = New System.Windows.Forms.Label()
        Me.LabNumRecetas = New System.Windows.Forms.Label()
        Me.Lab60dias = New System.Windows.Forms.Label()
        Me.PicLogo = New System.Windows.Forms.PictureBox()
        Me.BtnAyda = New System.Windows.Forms.Button()
        Me.BtnMinimizar = New System.Windows.Forms.Button()
        Me.BtnCerrarSup = New System.Windows.Forms.Button()
        Me.PanelMenu = New System.Windows.Forms.Panel()
        Me.LabelPacientes = New System.Windows.Forms.Label()
        Me.LabelMedicamentos = New System.Windows.Forms.Label()
        Me.LabelConfiguracion = New System.Windows.Forms.Label()
        Me.BtnRecetasImpresas = New System.Windows.Forms.Button()
        Me.PanelSubMenu = New System.Windows.Forms.Panel()
        Me.LabelCargarRecetas = New System.Windows.Forms.Label()
        Me.LabelCargarlogoColegio = New System.Windows.Forms.Label()
        Me.LabelCargarLogoColegiado = New System.Windows.Forms.Label()
        Me.LabelPresentarCambioNumeracion = New System.Windows.Forms.Label()
        Me.LabelMoverPendrive = New System.Windows.Forms.Label()
        Me.LabelOtrasOperaciones = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TexNombrePaciente = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TexNacimiento = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TexNIFpaciente = New System.Windows.Forms.TextBox()
        Me.ButtonBuscarPorDNI = New System.Windows.Forms.Button()
        Me.BtnPaciente = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TexMedicamento = New System.Windows.Forms.TextBox()
        Me.BtnMedicamentos = New System.Windows.Forms.Button()
        Me.ButtonLimpiarMedicamento = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TexNumEnvases = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TexDuracion = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TexPsologia = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TexUnidades = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TexPauta = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TexNumOrden = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TexfechaPrescipcion = New System.Windows.Forms.TextBox()
        Me.BtnHoyFechaPres = New System.Windows.Forms.Button()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TexFechaPrevista = New System.Windows.Forms.TextBox()
        Me.BtnHoyFechaDisp = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TexDiagnostico = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TexInstruccionesPaciente = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TexInstruccionesFarmacia = New System.Windows.Forms.TextBox()
        Me.BtnImprimir = New System.Windows.Forms.Button()
        Me.BtnLimpiar = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.BtnTest = New System.Windows.Forms.Button()
        Me.PanMedico = New System.Windows.Forms.Panel()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TexNombreCompletoColegiado = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TexNumColegiado = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TexNIFcolegiado = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TexEspecialidad = New System.Windows.Forms.TextBox()
        Me.BtnEspecialidad = New System.Windows.Forms.Button()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TexDireccion = New System.Windows.Forms.TextBox()
        Me.TexCPcolegiado = New System.Windows.Forms.TextBox()
        Me.BtnAceptar = New System.Windows.Forms.Button()
        Me.BtnCancelar = New System.Windows.Forms.Button()
        Me.PicLogoColegiado = New System.Windows.Forms.PictureBox()
        Me.LabMsg = New System.Windows.Forms.Label()
        Me.PanNumReceta = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.BtnMenos = New System.Windows.Forms.Button()
        Me.BtnMas = New System.Windows.Forms.Button()
        Me.BtnCerrarPanNumRecetas = New System.Windows.Forms.Button()
        Me.PanEspecialidades = New System.Windows.Forms.Panel()
        Me.LabTituloPanEspecilaidades = New System.Windows.Forms.Label()
        Me.BtnAñadirEspecialidad = New System.Windows.Forms.Button()
        Me.BtnCerrarEspecialidad = New System.Windows.Forms.Button()
        Me.PanNuevaEspeciaidad = New System.Windows.Forms.Panel()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TexNuevaEspecialidad = New System.Windows.Forms.TextBox()
        Me.BtnAceptarNuevaEspecialidad = New System.Windows.Forms.Button()
        Me.BtnCancelarNuevaEspecialidad = New System.Windows.Forms.Button()
        Me.PanNumeroRecetas = New System.Windows.Forms.Panel()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.TexNumRecetas = New System.Windows.Forms.TextBox()
        Me.BtnImprimirNumRecetas = New System.Windows.Forms.Button()
        Me.BtnCancelarNumRecetas = New System.Windows.Forms.Button()
        Me.Timer2Sgs = New System.Windows.Forms.Timer(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        CType(Me.PicRecetator, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicLogoColegiado, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanTop.SuspendLayout()
        Me.PanelMenu.SuspendLayout()
        Me.PanelSubMenu.SuspendLayout()
        Me.PanMedico.SuspendLayout()
        Me.PanNumReceta.SuspendLayout()
        Me.PanEspecialidades.SuspendLayout()
        Me.PanNuevaEspeciaidad.SuspendLayout()
        Me.PanNumeroRecetas.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanTop
        '
        Me.PanTop.Controls.Add(Me.PicRecetator)
        Me.PanTop.Controls.Add(Me.Label26)
        Me.PanTop.Controls.Add(Me.Label12)
        Me.PanTop.Controls.Add(Me.LabTituloRecetaActual)
        Me.PanTop.Controls.Add(Me.LabeRecetaActual)
        Me.PanTop.Controls.Add(Me.LabNumRecetas)
        Me.PanTop.Controls.Add(Me.Lab60dias)
        Me.PanTop.Controls.Add(Me.PicLogo)
        Me.PanTop.Controls.Add(Me.BtnAyda)
        Me.PanTop.Controls.Add(Me.BtnMinimizar)
        Me.PanTop.Controls.Add(Me.BtnCerrarSup)
        Me.PanTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.PanTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanTop.Name = "PanTop"
        Me.PanTop.Size = New System.Drawing.Size(1000, 62)
        Me.PanTop.TabIndex = 100
        '
        'PicRecetator
        '
        Me.PicRecetator.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PicRecetator.BackColor = System.Drawing.Color.White
        Me.PicRecetator.Image = Global.RecetatorUSB.My.Resources.Resources.RecetatorUSBazul
        Me.PicRecetator.Location = New System.Drawing.Point(8, 6)
        Me.PicRecetator.Name = "PicRecetator"
        Me.PicRecetator.Size = New System.Drawing.Size(140, 48)
        Me.PicRecetator.TabStop = False
        '
        'Label26
        '
        Me.Label26.ForeColor = System.Drawing.Color.White
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(156, 8)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(160, 24)
        Me.Label26.TabIndex = 101
        Me.Label26.Text = "RecetatorUSB"
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.White
        Me.Label12.Location = New System.Drawing.Point(158, 36)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(170, 16)
        Me.Label12.TabIndex = 102
        Me.Label12.Text = "Recetas médicas privadas"
        '
        'LabTituloRecetaActual
        '
        Me.LabTituloRecetaActual.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LabTituloRecetaActual.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabTituloRecetaActual.Location = New System.Drawing.Point(340, 6)
        Me.LabTituloRecetaActual.Name = "LabTituloRecetaActual"
        Me.LabTituloRecetaActual.Size = New System.Drawing.Size(130, 18)
        Me.LabTituloRecetaActual.TabIndex = 103
        Me.LabTituloRecetaActual.Text = "Receta actual:"
        '
        'LabeRecetaActual
        '
        Me.LabeRecetaActual.ForeColor = System.Drawing.Color.Yellow
        Me.LabeRecetaActual.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabeRecetaActual.Location = New System.Drawing.Point(340, 26)
        Me.LabeRecetaActual.Name = "LabeRecetaActual"
        Me.LabeRecetaActual.Size = New System.Drawing.Size(140, 26)
        Me.LabeRecetaActual.TabIndex = 104
        Me.LabeRecetaActual.Text = ""
        '
        'LabNumRecetas
        '
        Me.LabNumRecetas.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LabNumRecetas.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabNumRecetas.Location = New System.Drawing.Point(486, 36)
        Me.LabNumRecetas.Name = "LabNumRecetas"
        Me.LabNumRecetas.Size = New System.Drawing.Size(190, 18)
        Me.LabNumRecetas.TabIndex = 105
        Me.LabNumRecetas.Text = "0 de 0 recetas"
        '
        'Lab60dias
        '
        Me.Lab60dias.ForeColor = System.Drawing.Color.Yellow
        Me.Lab60dias.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lab60dias.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Lab60dias.Location = New System.Drawing.Point(486, 2)
        Me.Lab60dias.Name = "Lab60dias"
        Me.Lab60dias.Size = New System.Drawing.Size(280, 30)
        Me.Lab60dias.TabIndex = 106
        Me.Lab60dias.Text = "Versión de pruebas."
        '
        'PicLogo
        '
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PicLogo.BackColor = System.Drawing.Color.White
        Me.PicLogo.Image = Global.RecetatorUSB.My.Resources.Resources.logo_lanletec
        Me.PicLogo.Location = New System.Drawing.Point(770, 4)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(100, 54)
        Me.PicLogo.TabStop = False
        '
        'BtnAyda
        '
        Me.BtnAyda.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnAyda.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnAyda.ForeColor = System.Drawing.Color.White
        Me.BtnAyda.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.BtnAyda.UseVisualStyleBackColor = False
        Me.BtnAyda.FlatAppearance.BorderSize = 0
        Me.BtnAyda.Location = New System.Drawing.Point(878, 16)
        Me.BtnAyda.Name = "BtnAyda"
        Me.BtnAyda.Size = New System.Drawing.Size(34, 30)
        Me.BtnAyda.TabIndex = 107
        Me.BtnAyda.Text = "?"
        '
        'BtnMinimizar
        '
        Me.BtnMinimizar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnMinimizar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnMinimizar.ForeColor = System.Drawing.Color.White
        Me.BtnMinimizar.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.BtnMinimizar.UseVisualStyleBackColor = False
        Me.BtnMinimizar.FlatAppearance.BorderSize = 0
        Me.BtnMinimizar.Location = New System.Drawing.Point(916, 16)
        Me.BtnMinimizar.Name = "BtnMinimizar"
        Me.BtnMinimizar.Size = New System.Drawing.Size(34, 30)
        Me.BtnMinimizar.TabIndex = 108
        Me.BtnMinimizar.Text = "_"
        '
        'BtnCerrarSup
        '
        Me.BtnCerrarSup.BackColor = System.Drawing.Color.Firebrick
        Me.BtnCerrarSup.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnCerrarSup.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnCerrarSup.ForeColor = System.Drawing.Color.White
        Me.BtnCerrarSup.UseVisualStyleBackColor = False
        Me.BtnCerrarSup.FlatAppearance.BorderSize = 0
        Me.BtnCerrarSup.Location = New System.Drawing.Point(954, 16)
        Me.BtnCerrarSup.Name = "BtnCerrarSup"
        Me.BtnCerrarSup.Size = New System.Drawing.Size(34, 30)
        Me.BtnCerrarSup.TabIndex = 109
        Me.BtnCerrarSup.Text = "X"
        '
        'PanelMenu
        '
        Me.PanelMenu.Controls.Add(Me.LabelPacientes)
        Me.PanelMenu.Controls.Add(Me.LabelMedicamentos)
        Me.PanelMenu.Controls.Add(Me.LabelConfiguracion)
        Me.PanelMenu.Controls.Add(Me.BtnRecetasImpresas)
        Me.PanelMenu.BackColor = System.Drawing.Color.LightBlue
        Me.PanelMenu.Location = New System.Drawing.Point(3, 62)
        Me.PanelMenu.Name = "PanelMenu"
        Me.PanelMenu.Size = New System.Drawing.Size(994, 32)
        Me.PanelMenu.TabIndex = 110
        '
        'LabelPacientes
        '
        Me.LabelPacientes.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.LabelPacientes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelPacientes.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LabelPacientes.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabelPacientes.Location = New System.Drawing.Point(8, 4)
        Me.LabelPacientes.Name = "LabelPacientes"
        Me.LabelPacientes.Size = New System.Drawing.Size(124, 24)
        Me.LabelPacientes.TabIndex = 111
        Me.LabelPacientes.Text = "Pacientes"
        '
        'LabelMedicamentos
        '
        Me.LabelMedicamentos.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.LabelMedicamentos.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelMedicamentos.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LabelMedicamentos.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabelMedicamentos.Location = New System.Drawing.Point(138, 4)
        Me.LabelMedicamentos.Name = "LabelMedicamentos"
        Me.LabelMedicamentos.Size = New System.Drawing.Size(124, 24)
        Me.LabelMedicamentos.TabIndex = 112
        Me.LabelMedicamentos.Text = "Medicamentos"
        '
        'LabelConfiguracion
        '
        Me.LabelConfiguracion.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.LabelConfiguracion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelConfiguracion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LabelConfiguracion.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabelConfiguracion.Location = New System.Drawing.Point(268, 4)
        Me.LabelConfiguracion.Name = "LabelConfiguracion"
        Me.LabelConfiguracion.Size = New System.Drawing.Size(124, 24)
        Me.LabelConfiguracion.TabIndex = 113
        Me.LabelConfiguracion.Text = "Configuración"
        '
        'BtnRecetasImpresas
        '
        Me.BtnRecetasImpresas.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnRecetasImpresas.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRecetasImpresas.ForeColor = System.Drawing.Color.White
        Me.BtnRecetasImpresas.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.BtnRecetasImpresas.UseVisualStyleBackColor = False
        Me.BtnRecetasImpresas.FlatAppearance.BorderSize = 0
        Me.BtnRecetasImpresas.Location = New System.Drawing.Point(400, 3)
        Me.BtnRecetasImpresas.Name = "BtnRecetasImpresas"
        Me.BtnRecetasImpresas.Size = New System.Drawing.Size(150, 26)
        Me.BtnRecetasImpresas.TabIndex = 114
        Me.BtnRecetasImpresas.Text = "Recetas impresas"
        '
        'PanelSubMenu
        '
        Me.PanelSubMenu.Controls.Add(Me.LabelCargarRecetas)
        Me.PanelSubMenu.Controls.Add(Me.LabelCargarlogoColegio)
        Me.PanelSubMenu.Controls.Add(Me.LabelCargarLogoColegiado)
        Me.PanelSubMenu.Controls.Add(Me.LabelPresentarCambioNumeracion)
        Me.PanelSubMenu.Controls.Add(Me.LabelMoverPendrive)
        Me.PanelSubMenu.Controls.Add(Me.LabelOtrasOperaciones)
        Me.PanelSubMenu.BackColor = System.Drawing.Color.LightBlue
        Me.PanelSubMenu.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelSubMenu.Visible = False
        Me.PanelSubMenu.Location = New System.Drawing.Point(269, 94)
        Me.PanelSubMenu.Name = "PanelSubMenu"
        Me.PanelSubMenu.Size = New System.Drawing.Size(270, 172)
        Me.PanelSubMenu.TabIndex = 115
        '
        'LabelCargarRecetas
        '
        Me.LabelCargarRecetas.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.LabelCargarRecetas.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCargarRecetas.BackColor = System.Drawing.Color.LightBlue
        Me.LabelCargarRecetas.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelCargarRecetas.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabelCargarRecetas.Location = New System.Drawing.Point(2, 2)
        Me.LabelCargarRecetas.Name = "LabelCargarRecetas"
        Me.LabelCargarRecetas.Size = New System.Drawing.Size(264, 26)
        Me.LabelCargarRecetas.TabIndex = 116
        Me.LabelCargarRecetas.Text = "Cargar fichero de recetas XML"
        '
        'LabelCargarlogoColegio
        '
        Me.LabelCargarlogoColegio.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.LabelCargarlogoColegio.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCargarlogoColegio.BackColor = System.Drawing.Color.LightBlue
        Me.LabelCargarlogoColegio.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelCargarlogoColegio.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabelCargarlogoColegio.Location = New System.Drawing.Point(2, 30)
        Me.LabelCargarlogoColegio.Name = "LabelCargarlogoColegio"
        Me.LabelCargarlogoColegio.Size = New System.Drawing.Size(264, 26)
        Me.LabelCargarlogoColegio.TabIndex = 117
        Me.LabelCargarlogoColegio.Text = "Cargar logotipo del Colegio"
        '
        'LabelCargarLogoColegiado
        '
        Me.LabelCargarLogoColegiado.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.LabelCargarLogoColegiado.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCargarLogoColegiado.BackColor = System.Drawing.Color.LightBlue
        Me.LabelCargarLogoColegiado.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelCargarLogoColegiado.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabelCargarLogoColegiado.Location = New System.Drawing.Point(2, 58)
        Me.LabelCargarLogoColegiado.Name = "LabelCargarLogoColegiado"
        Me.LabelCargarLogoColegiado.Size = New System.Drawing.Size(264, 26)
        Me.LabelCargarLogoColegiado.TabIndex = 118
        Me.LabelCargarLogoColegiado.Text = "Cargar logotipo del colegiado"
        '
        'LabelPresentarCambioNumeracion
        '
        Me.LabelPresentarCambioNumeracion.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.LabelPresentarCambioNumeracion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelPresentarCambioNumeracion.BackColor = System.Drawing.Color.LightBlue
        Me.LabelPresentarCambioNumeracion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelPresentarCambioNumeracion.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabelPresentarCambioNumeracion.Location = New System.Drawing.Point(2, 86)
        Me.LabelPresentarCambioNumeracion.Name = "LabelPresentarCambioNumeracion"
        Me.LabelPresentarCambioNumeracion.Size = New System.Drawing.Size(264, 26)
        Me.LabelPresentarCambioNumeracion.TabIndex = 119
        Me.LabelPresentarCambioNumeracion.Text = "Cambiar numeración de receta"
        '
        'LabelMoverPendrive
        '
        Me.LabelMoverPendrive.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.LabelMoverPendrive.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelMoverPendrive.BackColor = System.Drawing.Color.LightBlue
        Me.LabelMoverPendrive.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelMoverPendrive.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabelMoverPendrive.Location = New System.Drawing.Point(2, 114)
        Me.LabelMoverPendrive.Name = "LabelMoverPendrive"
        Me.LabelMoverPendrive.Size = New System.Drawing.Size(264, 26)
        Me.LabelMoverPendrive.TabIndex = 120
        Me.LabelMoverPendrive.Text = "Trasladar RecetatorUSB"
        '
        'LabelOtrasOperaciones
        '
        Me.LabelOtrasOperaciones.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.LabelOtrasOperaciones.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelOtrasOperaciones.BackColor = System.Drawing.Color.LightBlue
        Me.LabelOtrasOperaciones.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelOtrasOperaciones.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabelOtrasOperaciones.Location = New System.Drawing.Point(2, 142)
        Me.LabelOtrasOperaciones.Name = "LabelOtrasOperaciones"
        Me.LabelOtrasOperaciones.Size = New System.Drawing.Size(264, 26)
        Me.LabelOtrasOperaciones.TabIndex = 121
        Me.LabelOtrasOperaciones.Text = "Otras operaciones"
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 104)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(232, 16)
        Me.Label1.TabIndex = 122
        Me.Label1.Text = "Paciente (nombre y apellidos)"
        '
        'TexNombrePaciente
        '
        Me.TexNombrePaciente.MaxLength = 50
        Me.TexNombrePaciente.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TexNombrePaciente.Location = New System.Drawing.Point(15, 124)
        Me.TexNombrePaciente.Name = "TexNombrePaciente"
        Me.TexNombrePaciente.Size = New System.Drawing.Size(380, 22)
        Me.TexNombrePaciente.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(405, 104)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(112, 16)
        Me.Label2.TabIndex = 124
        Me.Label2.Text = "Año nacimiento"
        '
        'TexNacimiento
        '
        Me.TexNacimiento.MaxLength = 10
        Me.TexNacimiento.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TexNacimiento.Location = New System.Drawing.Point(405, 124)
        Me.TexNacimiento.Name = "TexNacimiento"
        Me.TexNacimiento.Size = New System.Drawing.Size(110, 22)
        Me.TexNacimiento.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(530, 104)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 16)
        Me.Label3.TabIndex = 126
        Me.Label3.Text = "DNI / NIF"
        '
        'TexNIFpaciente
        '
        Me.TexNIFpaciente.MaxLength = 10
        Me.TexNIFpaciente.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TexNIFpaciente.Location = New System.Drawing.Point(530, 124)
        Me.TexNIFpaciente.Name = "TexNIFpaciente"
        Me.TexNIFpaciente.Size = New System.Drawing.Size(120, 22)
        Me.TexNIFpaciente.TabIndex = 2
        '
        'ButtonBuscarPorDNI
        '
        Me.ButtonBuscarPorDNI.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonBuscarPorDNI.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonBuscarPorDNI.ForeColor = System.Drawing.Color.White
        Me.ButtonBuscarPorDNI.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ButtonBuscarPorDNI.UseVisualStyleBackColor = False
        Me.ButtonBuscarPorDNI.Image = Global.RecetatorUSB.My.Resources.Resources.lupa16x16
        Me.ButtonBuscarPorDNI.FlatAppearance.BorderSize = 0
        Me.ButtonBuscarPorDNI.Location = New System.Drawing.Point(659, 122)
        Me.ButtonBuscarPorDNI.Name = "ButtonBuscarPorDNI"
        Me.ButtonBuscarPorDNI.Size = New System.Drawing.Size(28, 26)
        Me.ButtonBuscarPorDNI.TabIndex = 128
        Me.ButtonBuscarPorDNI.Text = ""
        '
        'BtnPaciente
        '
        Me.BtnPaciente.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnPaciente.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnPaciente.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnPaciente.ForeColor = System.Drawing.Color.White
        Me.BtnPaciente.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.BtnPaciente.UseVisualStyleBackColor = False
        Me.BtnPaciente.Image = Global.RecetatorUSB.My.Resources.Resources.nuevopaciente
        Me.BtnPaciente.FlatAppearance.BorderSize = 0
        Me.BtnPaciente.Location = New System.Drawing.Point(700, 118)
        Me.BtnPaciente.Name = "BtnPaciente"
        Me.BtnPaciente.Size = New System.Drawing.Size(150, 34)
        Me.BtnPaciente.TabIndex = 129
        Me.BtnPaciente.Text = "Pacientes"
        '
        'Label4
        '
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 162)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(464, 16)
        Me.Label4.TabIndex = 130
        Me.Label4.Text = "Medicamento (denominación, dosis, forma farmacéutica, vía)"
        '
        'TexMedicamento
        '
        Me.TexMedicamento.Multiline = True
        Me.TexMedicamento.AcceptsReturn = True
        Me.TexMedicamento.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TexMedicamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TexMedicamento.Location = New System.Drawing.Point(15, 182)
        Me.TexMedicamento.Name = "TexMedicamento"
        Me.TexMedicamento.Size = New System.Drawing.Size(520, 64)
        Me.TexMedicamento.TabIndex = 3
        '
        'BtnMedicamentos
        '
        Me.BtnMedicamentos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnMedicamentos.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnMedicamentos.ForeColor = System.Drawing.Color.White
        Me.BtnMedicamentos.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.BtnMedicamentos.UseVisualStyleBackColor = False
        Me.BtnMedicamentos.FlatAppearance.BorderSize = 0
        Me.BtnMedicamentos.Location = New System.Drawing.Point(545, 182)
        Me.BtnMedicamentos.Name = "BtnMedicamentos"
        Me.BtnMedicamentos.Size = New System.Drawing.Size(150, 34)
        Me.BtnMedicamentos.TabIndex = 132
        Me.BtnMedicamentos.Text = "Medicamentos"
        '
        'ButtonLimpiarMedicamento
        '
        Me.ButtonLimpiarMedicamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonLimpiarMedicamento.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonLimpiarMedicamento.ForeColor = System.Drawing.Color.White
        Me.ButtonLimpiarMedicamento.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ButtonLimpiarMedicamento.UseVisualStyleBackColor = False
        Me.ButtonLimpiarMedicamento.FlatAppearance.BorderSize = 0
        Me.ButtonLimpiarMedicamento.Location = New System.Drawing.Point(545, 222)
        Me.ButtonLimpiarMedicamento.Name = "ButtonLimpiarMedicamento"
        Me.ButtonLimpiarMedicamento.Size = New System.Drawing.Size(150, 26)
        Me.ButtonLimpiarMedicamento.TabIndex = 133
        Me.ButtonLimpiarMedicamento.Text = "Limpiar medicamento"
        '
        'Label5
        '
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(15, 256)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 16)
        Me.Label5.TabIndex = 134
        Me.Label5.Text = "Nº envases"
        '
        'TexNumEnvases
        '
        Me.TexNumEnvases.MaxLength = 2
        Me.TexNumEnvases.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TexNumEnvases.Location = New System.Drawing.Point(15, 276)
        Me.TexNumEnvases.Name = "TexNumEnvases"
        Me.TexNumEnvases.Size = New System.Drawing.Size(90, 22)
        Me.TexNumEnvases.TabIndex = 4
        '
        'Label7
        '
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(121, 256)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(64, 16)
        Me.Label7.TabIndex = 136
        Me.Label7.Text = "Duración"
        '
        'TexDuracion
        '
        Me.TexDuracion.MaxLength = 12
        Me.TexDuracion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TexDuracion.Location = New System.Drawing.Point(121, 276)
        Me.TexDuracion.Name = "TexDuracion"
        Me.TexDuracion.Size = New System.Drawing.Size(110, 22)
        Me.TexDuracion.TabIndex = 5
        '
        'Label8
        '
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(247, 256)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(72, 16)
        Me.Label8.TabIndex = 138
        Me.Label8.Text = "Posología"
        '
        'TexPsologia
        '
        Me.TexPsologia.MaxLength = 14
        Me.TexPsologia.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TexPsologia.Location = New System.Drawing.Point(247, 276)
        Me.TexPsologia.Name = "TexPsologia"
        Me.TexPsologia.Size = New System.Drawing.Size(110, 22)
        Me.TexPsologia.TabIndex = 6
        '
        'Label9
        '
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(373, 256)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(64, 16)
        Me.Label9.TabIndex = 140
        Me.Label9.Text = "Unidades"
        '
        'TexUnidades
        '
        Me.TexUnidades.MaxLength = 2
        Me.TexUnidades.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TexUnidades.Location = New System.Drawing.Point(373, 276)
        Me.TexUnidades.Name = "TexUnidades"
        Me.TexUnidades.Size = New System.Drawing.Size(80, 22)
        Me.TexUnidades.TabIndex = 7
        '
        'Label20
        '
        Me.Label20.ForeColor = System.Drawing.Color.White
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(469, 256)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(40, 16)
        Me.Label20.TabIndex = 142
        Me.Label20.Text = "Pauta"
        '
        'TexPauta
        '
        Me.TexPauta.MaxLength = 6
        Me.TexPauta.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TexPauta.Location = New System.Drawing.Point(469, 276)
        Me.TexPauta.Name = "TexPauta"
        Me.TexPauta.Size = New System.Drawing.Size(90, 22)
        Me.TexPauta.TabIndex = 8
        '
        'Label10
        '
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(575, 256)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(112, 16)
        Me.Label10.TabIndex = 144
        Me.Label10.Text = "Nº orden disp."
        '
        'TexNumOrden
        '
        Me.TexNumOrden.MaxLength = 2
        Me.TexNumOrden.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TexNumOrden.Location = New System.Drawing.Point(575, 276)
        Me.TexNumOrden.Name = "TexNumOrden"
        Me.TexNumOrden.Size = New System.Drawing.Size(110, 22)
        Me.TexNumOrden.TabIndex = 9
        '
        'Label11
        '
        Me.Label11.ForeColor = System.Drawing.Color.White
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(15, 310)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(144, 16)
        Me.Label11.TabIndex = 146
        Me.Label11.Text = "Fecha prescripción"
        '
        'TexfechaPrescipcion
        '
        Me.TexfechaPrescipcion.MaxLength = 10
        Me.TexfechaPrescipcion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TexfechaPrescipcion.Location = New System.Drawing.Point(15, 330)
        Me.TexfechaPrescipcion.Name = "TexfechaPrescipcion"
        Me.TexfechaPrescipcion.Size = New System.Drawing.Size(110, 22)
        Me.TexfechaPrescipcion.TabIndex = 10
        '
        'BtnHoyFechaPres
        '
        Me.BtnHoyFechaPres.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnHoyFechaPres.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnHoyFechaPres.ForeColor = System.Drawing.Color.White
        Me.BtnHoyFechaPres.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.BtnHoyFechaPres.UseVisualStyleBackColor = False
        Me.BtnHoyFechaPres.FlatAppearance.BorderSize = 0
        Me.BtnHoyFechaPres.Location = New System.Drawing.Point(129, 329)
        Me.BtnHoyFechaPres.Name = "BtnHoyFechaPres"
        Me.BtnHoyFechaPres.Size = New System.Drawing.Size(50, 24)
        Me.BtnHoyFechaPres.TabIndex = 148
        Me.BtnHoyFechaPres.Text = "Hoy"
        '
        'Label15
        '
        Me.Label15.ForeColor = System.Drawing.Color.White
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(200, 310)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(216, 16)
        Me.Label15.TabIndex = 149
        Me.Label15.Text = "Fecha prevista dispensación"
        '
        'TexFechaPrevista
        '
        Me.TexFechaPrevista.MaxLength = 10
        Me.TexFechaPrevista.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TexFechaPrevista.Location = New System.Drawing.Point(200, 330)
        Me.TexFechaPrevista.Name = "TexFechaPrevista"
        Me.TexFechaPrevista.Size = New System.Drawing.Size(110, 22)
        Me.TexFechaPrevista.TabIndex = 11
        '
        'BtnHoyFechaDisp
        '
        Me.BtnHoyFechaDisp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnHoyFechaDisp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnHoyFechaDisp.ForeColor = System.Drawing.Color.White
        Me.BtnHoyFechaDisp.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.BtnHoyFechaDisp.UseVisualStyleBackColor = False
        Me.BtnHoyFechaDisp.FlatAppearance.BorderSize = 0
        Me.BtnHoyFechaDisp.Location = New System.Drawing.Point(314, 329)
        Me.BtnHoyFechaDisp.Name = "BtnHoyFechaDisp"
        Me.BtnHoyFechaDisp.Size = New System.Drawing.Size(50, 24)
        Me.BtnHoyFechaDisp.TabIndex = 151
        Me.BtnHoyFechaDisp.Text = "Hoy"
        '
        'Label16
        '
        Me.Label16.ForeColor = System.Drawing.Color.White
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(15, 364)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(88, 16)
        Me.Label16.TabIndex = 152
        Me.Label16.Text = "Diagnóstico"
        '
        'TexDiagnostico
        '
        Me.TexDiagnostico.MaxLength = 45
        Me.TexDiagnostico.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TexDiagnostico.Location = New System.Drawing.Point(15, 384)
        Me.TexDiagnostico.Name = "TexDiagnostico"
        Me.TexDiagnostico.Size = New System.Drawing.Size(520, 22)
        Me.TexDiagnostico.TabIndex = 12
        '
        'Label17
        '
        Me.Label17.ForeColor = System.Drawing.Color.White
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(15, 418)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(200, 16)
        Me.Label17.TabIndex = 154
        Me.Label17.Text = "Instrucciones al paciente"
        '
        'TexInstruccionesPaciente
        '
        Me.TexInstruccionesPaciente.Multiline = True
        Me.TexInstruccionesPaciente.AcceptsReturn = True
        Me.TexInstruccionesPaciente.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TexInstruccionesPaciente.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TexInstruccionesPaciente.Location = New System.Drawing.Point(15, 438)
        Me.TexInstruccionesPaciente.Name = "TexInstruccionesPaciente"
        Me.TexInstruccionesPaciente.Size = New System.Drawing.Size(520, 64)
        Me.TexInstruccionesPaciente.TabIndex = 13
        '
        'Label18
        '
        Me.Label18.ForeColor = System.Drawing.Color.White
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(545, 418)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(216, 16)
        Me.Label18.TabIndex = 156
        Me.Label18.Text = "Información al farmacéutico"
        '
        'TexInstruccionesFarmacia
        '
        Me.TexInstruccionesFarmacia.Multiline = True
        Me.TexInstruccionesFarmacia.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TexInstruccionesFarmacia.Location = New System.Drawing.Point(545, 438)
        Me.TexInstruccionesFarmacia.Name = "TexInstruccionesFarmacia"
        Me.TexInstruccionesFarmacia.Size = New System.Drawing.Size(330, 64)
        Me.TexInstruccionesFarmacia.TabIndex = 14
        '
        'BtnImprimir
        '
        Me.BtnImprimir.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.BtnImprimir.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.BtnImprimir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnImprimir.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnImprimir.ForeColor = System.Drawing.Color.White
        Me.BtnImprimir.UseVisualStyleBackColor = False
        Me.BtnImprimir.Image = Global.RecetatorUSB.My.Resources.Resources.aceptar32x32
        Me.BtnImprimir.FlatAppearance.BorderSize = 0
        Me.BtnImprimir.Location = New System.Drawing.Point(888, 182)
        Me.BtnImprimir.Name = "BtnImprimir"
        Me.BtnImprimir.Size = New System.Drawing.Size(100, 86)
        Me.BtnImprimir.TabIndex = 158
        Me.BtnImprimir.Text = "Imprimir"
        '
        'BtnLimpiar
        '
        Me.BtnLimpiar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnLimpiar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnLimpiar.ForeColor = System.Drawing.Color.White
        Me.BtnLimpiar.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.BtnLimpiar.UseVisualStyleBackColor = False
        Me.BtnLimpiar.FlatAppearance.BorderSize = 0
        Me.BtnLimpiar.Location = New System.Drawing.Point(888, 276)
        Me.BtnLimpiar.Name = "BtnLimpiar"
        Me.BtnLimpiar.Size = New System.Drawing.Size(100, 36)
        Me.BtnLimpiar.TabIndex = 159
        Me.BtnLimpiar.Text = "Limpiar"
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.ForeColor = System.Drawing.Color.White
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Button1.UseVisualStyleBackColor = False
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.Location = New System.Drawing.Point(888, 320)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(100, 44)
        Me.Button1.TabIndex = 160
        Me.Button1.Text = "Recetas en blanco"
        '
        'BtnTest
        '
        Me.BtnTest.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnTest.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnTest.ForeColor = System.Drawing.Color.White
        Me.BtnTest.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.BtnTest.UseVisualStyleBackColor = False
        Me.BtnTest.FlatAppearance.BorderSize = 0
        Me.BtnTest.Location = New System.Drawing.Point(888, 372)
        Me.BtnTest.Name = "BtnTest"
        Me.BtnTest.Size = New System.Drawing.Size(100, 28)
        Me.BtnTest.TabIndex = 161
        Me.BtnTest.Text = "Test"
        '
        'PanMedico
        '
        Me.PanMedico.Controls.Add(Me.Label19)
        Me.PanMedico.Controls.Add(Me.TexNombreCompletoColegiado)
        Me.PanMedico.Controls.Add(Me.Label13)
        Me.PanMedico.Controls.Add(Me.TexNumColegiado)
        Me.PanMedico.Controls.Add(Me.Label22)
        Me.PanMedico.Controls.Add(Me.TexNIFcolegiado)
        Me.PanMedico.Controls.Add(Me.Label23)
        Me.PanMedico.Controls.Add(Me.TexEspecialidad)
        Me.PanMedico.Controls.Add(Me.BtnEspecialidad)
        Me.PanMedico.Controls.Add(Me.Label21)
        Me.PanMedico.Controls.Add(Me.TexDireccion)
        Me.PanMedico.Controls.Add(Me.TexCPcolegiado)
        Me.PanMedico.Controls.Add(Me.BtnAceptar)
        Me.PanMedico.Controls.Add(Me.BtnCancelar)
        Me.PanMedico.Controls.Add(Me.PicLogoColegiado)
        Me.PanMedico.BackColor = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(111, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.PanMedico.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanMedico.Location = New System.Drawing.Point(15, 512)
        Me.PanMedico.Name = "PanMedico"
        Me.PanMedico.Size = New System.Drawing.Size(973, 130)
        Me.PanMedico.TabIndex = 162
        '
        'Label19
        '
        Me.Label19.ForeColor = System.Drawing.Color.White
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(8, 6)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(88, 16)
        Me.Label19.TabIndex = 163
        Me.Label19.Text = "Prescriptor"
        '
        'TexNombreCompletoColegiado
        '
        Me.TexNombreCompletoColegiado.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TexNombreCompletoColegiado.Location = New System.Drawing.Point(8, 26)
        Me.TexNombreCompletoColegiado.Name = "TexNombreCompletoColegiado"
        Me.TexNombreCompletoColegiado.Size = New System.Drawing.Size(330, 22)
        Me.TexNombreCompletoColegiado.TabIndex = 164
        '
        'Label13
        '
        Me.Label13.ForeColor = System.Drawing.Color.White
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(346, 6)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(96, 16)
        Me.Label13.TabIndex = 165
        Me.Label13.Text = "Nº colegiado"
        '
        'TexNumColegiado
        '
        Me.TexNumColegiado.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TexNumColegiado.Location = New System.Drawing.Point(346, 26)
        Me.TexNumColegiado.Name = "TexNumColegiado"
        Me.TexNumColegiado.Size = New System.Drawing.Size(120, 22)
        Me.TexNumColegiado.TabIndex = 166
        '
        'Label22
        '
        Me.Label22.ForeColor = System.Drawing.Color.White
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(474, 6)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(24, 16)
        Me.Label22.TabIndex = 167
        Me.Label22.Text = "NIF"
        '
        'TexNIFcolegiado
        '
        Me.TexNIFcolegiado.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TexNIFcolegiado.Location = New System.Drawing.Point(474, 26)
        Me.TexNIFcolegiado.Name = "TexNIFcolegiado"
        Me.TexNIFcolegiado.Size = New System.Drawing.Size(110, 22)
        Me.TexNIFcolegiado.TabIndex = 168
        '
        'Label23
        '
        Me.Label23.ForeColor = System.Drawing.Color.White
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(8, 56)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(96, 16)
        Me.Label23.TabIndex = 169
        Me.Label23.Text = "Especialidad"
        '
        'TexEspecialidad
        '
        Me.TexEspecialidad.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TexEspecialidad.Location = New System.Drawing.Point(8, 76)
        Me.TexEspecialidad.Name = "TexEspecialidad"
        Me.TexEspecialidad.Size = New System.Drawing.Size(290, 22)
        Me.TexEspecialidad.TabIndex = 170
        '
        'BtnEspecialidad
        '
        Me.BtnEspecialidad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnEspecialidad.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnEspecialidad.ForeColor = System.Drawing.Color.White
        Me.BtnEspecialidad.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.BtnEspecialidad.UseVisualStyleBackColor = False
        Me.BtnEspecialidad.FlatAppearance.BorderSize = 0
        Me.BtnEspecialidad.Location = New System.Drawing.Point(302, 75)
        Me.BtnEspecialidad.Name = "BtnEspecialidad"
        Me.BtnEspecialidad.Size = New System.Drawing.Size(36, 24)
        Me.BtnEspecialidad.TabIndex = 171
        Me.BtnEspecialidad.Text = "..."
        '
        'Label21
        '
        Me.Label21.ForeColor = System.Drawing.Color.White
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(346, 56)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(72, 16)
        Me.Label21.TabIndex = 172
        Me.Label21.Text = "Dirección"
        '
        'TexDireccion
        '
        Me.TexDireccion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TexDireccion.Location = New System.Drawing.Point(346, 76)
        Me.TexDireccion.Name = "TexDireccion"
        Me.TexDireccion.Size = New System.Drawing.Size(238, 22)
        Me.TexDireccion.TabIndex = 173
        '
        'TexCPcolegiado
        '
        Me.TexCPcolegiado.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TexCPcolegiado.Location = New System.Drawing.Point(346, 102)
        Me.TexCPcolegiado.Name = "TexCPcolegiado"
        Me.TexCPcolegiado.Size = New System.Drawing.Size(238, 22)
        Me.TexCPcolegiado.TabIndex = 174
        '
        'BtnAceptar
        '
        Me.BtnAceptar.Visible = False
        Me.BtnAceptar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnAceptar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnAceptar.ForeColor = System.Drawing.Color.White
        Me.BtnAceptar.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.BtnAceptar.UseVisualStyleBackColor = False
        Me.BtnAceptar.FlatAppearance.BorderSize = 0
        Me.BtnAceptar.Location = New System.Drawing.Point(600, 92)
        Me.BtnAceptar.Name = "BtnAceptar"
        Me.BtnAceptar.Size = New System.Drawing.Size(80, 28)
        Me.BtnAceptar.TabIndex = 175
        Me.BtnAceptar.Text = "Aceptar"
        '
        'BtnCancelar
        '
        Me.BtnCancelar.Visible = False
        Me.BtnCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnCancelar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnCancelar.ForeColor = System.Drawing.Color.White
        Me.BtnCancelar.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.BtnCancelar.UseVisualStyleBackColor = False
        Me.BtnCancelar.FlatAppearance.BorderSize = 0
        Me.BtnCancelar.Location = New System.Drawing.Point(686, 92)
        Me.BtnCancelar.Name = "BtnCancelar"
        Me.BtnCancelar.Size = New System.Drawing.Size(80, 28)
        Me.BtnCancelar.TabIndex = 176
        Me.BtnCancelar.Text = "Cancelar"
        '
        'PicLogoColegiado
        '
        Me.PicLogoColegiado.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PicLogoColegiado.BackColor = System.Drawing.Color.White
        Me.PicLogoColegiado.Location = New System.Drawing.Point(790, 6)
        Me.PicLogoColegiado.Name = "PicLogoColegiado"
        Me.PicLogoColegiado.Size = New System.Drawing.Size(170, 114)
        Me.PicLogoColegiado.TabStop = False
        '
        'LabMsg
        '
        Me.LabMsg.BackColor = System.Drawing.Color.Yellow
        Me.LabMsg.ForeColor = System.Drawing.Color.Red
        Me.LabMsg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LabMsg.Visible = False
        Me.LabMsg.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabMsg.Location = New System.Drawing.Point(300, 600)
        Me.LabMsg.Name = "LabMsg"
        Me.LabMsg.Size = New System.Drawing.Size(400, 30)
        Me.LabMsg.TabIndex = 177
        Me.LabMsg.Text = ""
        '
        'PanNumReceta
        '
        Me.PanNumReceta.Controls.Add(Me.Label6)
        Me.PanNumReceta.Controls.Add(Me.BtnMenos)
        Me.PanNumReceta.Controls.Add(Me.BtnMas)
        Me.PanNumReceta.Controls.Add(Me.BtnCerrarPanNumRecetas)
        Me.PanNumReceta.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.PanNumReceta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanNumReceta.Visible = False
        Me.PanNumReceta.Location = New System.Drawing.Point(340, 62)
        Me.PanNumReceta.Name = "PanNumReceta"
        Me.PanNumReceta.Size = New System.Drawing.Size(280, 96)
        Me.PanNumReceta.TabIndex = 178
        '
        'Label6
        '
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(8, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(260, 18)
        Me.Label6.TabIndex = 179
        Me.Label6.Text = "Seleccione el número de receta"
        '
        'BtnMenos
        '
        Me.BtnMenos.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnMenos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnMenos.ForeColor = System.Drawing.Color.White
        Me.BtnMenos.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.BtnMenos.UseVisualStyleBackColor = False
        Me.BtnMenos.FlatAppearance.BorderSize = 0
        Me.BtnMenos.Location = New System.Drawing.Point(8, 34)
        Me.BtnMenos.Name = "BtnMenos"
        Me.BtnMenos.Size = New System.Drawing.Size(50, 40)
        Me.BtnMenos.TabIndex = 180
        Me.BtnMenos.Text = "-"
        '
        'BtnMas
        '
        Me.BtnMas.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnMas.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnMas.ForeColor = System.Drawing.Color.White
        Me.BtnMas.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.BtnMas.UseVisualStyleBackColor = False
        Me.BtnMas.FlatAppearance.BorderSize = 0
        Me.BtnMas.Location = New System.Drawing.Point(64, 34)
        Me.BtnMas.Name = "BtnMas"
        Me.BtnMas.Size = New System.Drawing.Size(50, 40)
        Me.BtnMas.TabIndex = 181
        Me.BtnMas.Text = "+"
        '
        'BtnCerrarPanNumRecetas
        '
        Me.BtnCerrarPanNumRecetas.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.BtnCerrarPanNumRecetas.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnCerrarPanNumRecetas.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnCerrarPanNumRecetas.ForeColor = System.Drawing.Color.White
        Me.BtnCerrarPanNumRecetas.UseVisualStyleBackColor = False
        Me.BtnCerrarPanNumRecetas.FlatAppearance.BorderSize = 0
        Me.BtnCerrarPanNumRecetas.Location = New System.Drawing.Point(150, 34)
        Me.BtnCerrarPanNumRecetas.Name = "BtnCerrarPanNumRecetas"
        Me.BtnCerrarPanNumRecetas.Size = New System.Drawing.Size(118, 40)
        Me.BtnCerrarPanNumRecetas.TabIndex = 182
        Me.BtnCerrarPanNumRecetas.Text = "Aceptar"
        '
        'PanEspecialidades
        '
        Me.PanEspecialidades.Controls.Add(Me.LabTituloPanEspecilaidades)
        Me.PanEspecialidades.Controls.Add(Me.BtnAñadirEspecialidad)
        Me.PanEspecialidades.Controls.Add(Me.BtnCerrarEspecialidad)
        Me.PanEspecialidades.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.PanEspecialidades.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanEspecialidades.Visible = False
        Me.PanEspecialidades.Location = New System.Drawing.Point(600, 150)
        Me.PanEspecialidades.Name = "PanEspecialidades"
        Me.PanEspecialidades.Size = New System.Drawing.Size(280, 200)
        Me.PanEspecialidades.TabIndex = 183
        '
        'LabTituloPanEspecilaidades
        '
        Me.LabTituloPanEspecilaidades.ForeColor = System.Drawing.Color.White
        Me.LabTituloPanEspecilaidades.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabTituloPanEspecilaidades.Location = New System.Drawing.Point(10, 10)
        Me.LabTituloPanEspecilaidades.Name = "LabTituloPanEspecilaidades"
        Me.LabTituloPanEspecilaidades.Size = New System.Drawing.Size(258, 20)
        Me.LabTituloPanEspecilaidades.TabIndex = 184
        Me.LabTituloPanEspecilaidades.Text = "Especialidades"
        '
        'BtnAñadirEspecialidad
        '
        Me.BtnAñadirEspecialidad.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnAñadirEspecialidad.BackColor = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(143, Byte), Integer), CType(CType(199, Byte), Integer))
        Me.BtnAñadirEspecialidad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnAñadirEspecialidad.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnAñadirEspecialidad.ForeColor = System.Drawing.Color.White
        Me.BtnAñadirEspecialidad.UseVisualStyleBackColor = False
        Me.BtnAñadirEspecialidad.FlatAppearance.BorderSize = 0
        Me.BtnAñadirEspecialidad.Location = New System.Drawing.Point(10, 160)
        Me.BtnAñadirEspecialidad.Name = "BtnAñadirEspecialidad"
        Me.BtnAñadirEspecialidad.Size = New System.Drawing.Size(30, 30)
        Me.BtnAñadirEspecialidad.TabIndex = 185
        Me.BtnAñadirEspecialidad.Text = "+"
        '
        'BtnCerrarEspecialidad
        '
        Me.BtnCerrarEspecialidad.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnCerrarEspecialidad.BackColor = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(143, Byte), Integer), CType(CType(199, Byte), Integer))
        Me.BtnCerrarEspecialidad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnCerrarEspecialidad.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnCerrarEspecialidad.ForeColor = System.Drawing.Color.White
        Me.BtnCerrarEspecialidad.UseVisualStyleBackColor = False
        Me.BtnCerrarEspecialidad.FlatAppearance.BorderSize = 0
        Me.BtnCerrarEspecialidad.Location = New System.Drawing.Point(46, 160)
        Me.BtnCerrarEspecialidad.Name = "BtnCerrarEspecialidad"
        Me.BtnCerrarEspecialidad.Size = New System.Drawing.Size(220, 30)
        Me.BtnCerrarEspecialidad.TabIndex = 186
        Me.BtnCerrarEspecialidad.Text = "Cerrar"
        '
        'PanNuevaEspeciaidad
        '
        Me.PanNuevaEspeciaidad.Controls.Add(Me.Label14)
        Me.PanNuevaEspeciaidad.Controls.Add(Me.TexNuevaEspecialidad)
        Me.PanNuevaEspeciaidad.Controls.Add(Me.BtnAceptarNuevaEspecialidad)
        Me.PanNuevaEspeciaidad.Controls.Add(Me.BtnCancelarNuevaEspecialidad)
        Me.PanNuevaEspeciaidad.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.PanNuevaEspeciaidad.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanNuevaEspeciaidad.Visible = False
        Me.PanNuevaEspeciaidad.Location = New System.Drawing.Point(600, 150)
        Me.PanNuevaEspeciaidad.Name = "PanNuevaEspeciaidad"
        Me.PanNuevaEspeciaidad.Size = New System.Drawing.Size(280, 200)
        Me.PanNuevaEspeciaidad.TabIndex = 187
        '
        'Label14
        '
        Me.Label14.ForeColor = System.Drawing.Color.White
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(10, 10)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(258, 20)
        Me.Label14.TabIndex = 188
        Me.Label14.Text = "Nueva especialidad"
        '
        'TexNuevaEspecialidad
        '
        Me.TexNuevaEspecialidad.MaxLength = 50
        Me.TexNuevaEspecialidad.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TexNuevaEspecialidad.Location = New System.Drawing.Point(10, 40)
        Me.TexNuevaEspecialidad.Name = "TexNuevaEspecialidad"
        Me.TexNuevaEspecialidad.Size = New System.Drawing.Size(256, 22)
        Me.TexNuevaEspecialidad.TabIndex = 189
        '
        'BtnAceptarNuevaEspecialidad
        '
        Me.BtnAceptarNuevaEspecialidad.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.BtnAceptarNuevaEspecialidad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnAceptarNuevaEspecialidad.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnAceptarNuevaEspecialidad.ForeColor = System.Drawing.Color.White
        Me.BtnAceptarNuevaEspecialidad.UseVisualStyleBackColor = False
        Me.BtnAceptarNuevaEspecialidad.FlatAppearance.BorderSize = 0
        Me.BtnAceptarNuevaEspecialidad.Location = New System.Drawing.Point(10, 80)
        Me.BtnAceptarNuevaEspecialidad.Name = "BtnAceptarNuevaEspecialidad"
        Me.BtnAceptarNuevaEspecialidad.Size = New System.Drawing.Size(124, 32)
        Me.BtnAceptarNuevaEspecialidad.TabIndex = 190
        Me.BtnAceptarNuevaEspecialidad.Text = "Aceptar"
        '
        'BtnCancelarNuevaEspecialidad
        '
        Me.BtnCancelarNuevaEspecialidad.BackColor = System.Drawing.Color.Firebrick
        Me.BtnCancelarNuevaEspecialidad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnCancelarNuevaEspecialidad.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnCancelarNuevaEspecialidad.ForeColor = System.Drawing.Color.White
        Me.BtnCancelarNuevaEspecialidad.UseVisualStyleBackColor = False
        Me.BtnCancelarNuevaEspecialidad.FlatAppearance.BorderSize = 0
        Me.BtnCancelarNuevaEspecialidad.Location = New System.Drawing.Point(142, 80)
        Me.BtnCancelarNuevaEspecialidad.Name = "BtnCancelarNuevaEspecialidad"
        Me.BtnCancelarNuevaEspecialidad.Size = New System.Drawing.Size(124, 32)
        Me.BtnCancelarNuevaEspecialidad.TabIndex = 191
        Me.BtnCancelarNuevaEspecialidad.Text = "Cancelar"
        '
        'PanNumeroRecetas
        '
        Me.PanNumeroRecetas.Controls.Add(Me.Label24)
        Me.PanNumeroRecetas.Controls.Add(Me.TexNumRecetas)
        Me.PanNumeroRecetas.Controls.Add(Me.BtnImprimirNumRecetas)
        Me.PanNumeroRecetas.Controls.Add(Me.BtnCancelarNumRecetas)
        Me.PanNumeroRecetas.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.PanNumeroRecetas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanNumeroRecetas.Visible = False
        Me.PanNumeroRecetas.Location = New System.Drawing.Point(350, 250)
        Me.PanNumeroRecetas.Name = "PanNumeroRecetas"
        Me.PanNumeroRecetas.Size = New System.Drawing.Size(300, 120)
        Me.PanNumeroRecetas.TabIndex = 192
        '
        'Label24
        '
        Me.Label24.ForeColor = System.Drawing.Color.White
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(8, 8)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(280, 18)
        Me.Label24.TabIndex = 193
        Me.Label24.Text = "Nº de recetas en blanco a imprimir"
        '
        'TexNumRecetas
        '
        Me.TexNumRecetas.MaxLength = 3
        Me.TexNumRecetas.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TexNumRecetas.Location = New System.Drawing.Point(8, 34)
        Me.TexNumRecetas.Name = "TexNumRecetas"
        Me.TexNumRecetas.Size = New System.Drawing.Size(80, 22)
        Me.TexNumRecetas.TabIndex = 194
        '
        'BtnImprimirNumRecetas
        '
        Me.BtnImprimirNumRecetas.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.BtnImprimirNumRecetas.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnImprimirNumRecetas.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnImprimirNumRecetas.ForeColor = System.Drawing.Color.White
        Me.BtnImprimirNumRecetas.UseVisualStyleBackColor = False
        Me.BtnImprimirNumRecetas.FlatAppearance.BorderSize = 0
        Me.BtnImprimirNumRecetas.Location = New System.Drawing.Point(8, 72)
        Me.BtnImprimirNumRecetas.Name = "BtnImprimirNumRecetas"
        Me.BtnImprimirNumRecetas.Size = New System.Drawing.Size(136, 34)
        Me.BtnImprimirNumRecetas.TabIndex = 195
        Me.BtnImprimirNumRecetas.Text = "Imprimir"
        '
        'BtnCancelarNumRecetas
        '
        Me.BtnCancelarNumRecetas.BackColor = System.Drawing.Color.Firebrick
        Me.BtnCancelarNumRecetas.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnCancelarNumRecetas.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnCancelarNumRecetas.ForeColor = System.Drawing.Color.White
        Me.BtnCancelarNumRecetas.UseVisualStyleBackColor = False
        Me.BtnCancelarNumRecetas.FlatAppearance.BorderSize = 0
        Me.BtnCancelarNumRecetas.Location = New System.Drawing.Point(152, 72)
        Me.BtnCancelarNumRecetas.Name = "BtnCancelarNumRecetas"
        Me.BtnCancelarNumRecetas.Size = New System.Drawing.Size(136, 34)
        Me.BtnCancelarNumRecetas.TabIndex = 196
        Me.BtnCancelarNumRecetas.Text = "Cancelar"
        '
        'Timer2Sgs
        '
        Me.Timer2Sgs.Interval = 2000
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'FrmDatosReceta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(143, Byte), Integer), CType(CType(199, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1000, 656)
        Me.Controls.Add(Me.LabMsg)
        Me.Controls.Add(Me.PanNumeroRecetas)
        Me.Controls.Add(Me.PanNuevaEspeciaidad)
        Me.Controls.Add(Me.PanEspecialidades)
        Me.Controls.Add(Me.PanNumReceta)
        Me.Controls.Add(Me.PanelSubMenu)
        Me.Controls.Add(Me.PanTop)
        Me.Controls.Add(Me.PanelMenu)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TexNombrePaciente)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TexNacimiento)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TexNIFpaciente)
        Me.Controls.Add(Me.ButtonBuscarPorDNI)
        Me.Controls.Add(Me.BtnPaciente)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TexMedicamento)
        Me.Controls.Add(Me.BtnMedicamentos)
        Me.Controls.Add(Me.ButtonLimpiarMedicamento)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TexNumEnvases)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.TexDuracion)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.TexPsologia)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.TexUnidades)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.TexPauta)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.TexNumOrden)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.TexfechaPrescipcion)
        Me.Controls.Add(Me.BtnHoyFechaPres)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.TexFechaPrevista)
        Me.Controls.Add(Me.BtnHoyFechaDisp)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.TexDiagnostico)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.TexInstruccionesPaciente)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.TexInstruccionesFarmacia)
        Me.Controls.Add(Me.BtnImprimir)
        Me.Controls.Add(Me.BtnLimpiar)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.BtnTest)
        Me.Controls.Add(Me.PanMedico)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = False
        Me.Name = "FrmDatosReceta"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "RecetatorUSB"
        CType(Me.PicRecetator, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicLogoColegiado, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanTop.ResumeLayout(False)
        Me.PanTop.PerformLayout()
        Me.PanelMenu.ResumeLayout(False)
        Me.PanelMenu.PerformLayout()
        Me.PanelSubMenu.ResumeLayout(False)
        Me.PanelSubMenu.PerformLayout()
        Me.PanMedico.ResumeLayout(False)
        Me.PanMedico.PerformLayout()
        Me.PanNumReceta.ResumeLayout(False)
        Me.PanNumReceta.PerformLayout()
        Me.PanEspecialidades.ResumeLayout(False)
        Me.PanEspecialidades.PerformLayout()
        Me.PanNuevaEspeciaidad.ResumeLayout(False)
        Me.PanNuevaEspeciaidad.PerformLayout()
        Me.PanNumeroRecetas.ResumeLayout(False)
        Me.PanNumeroRecetas.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TexNombrePaciente As System.Windows.Forms.TextBox
    Friend WithEvents TexNacimiento As System.Windows.Forms.TextBox
    Friend WithEvents TexNIFpaciente As System.Windows.Forms.TextBox
    Friend WithEvents TexNumEnvases As System.Windows.Forms.TextBox
    Friend WithEvents TexDuracion As System.Windows.Forms.TextBox
    Friend WithEvents TexPsologia As System.Windows.Forms.TextBox
    Friend WithEvents TexUnidades As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TexNumOrden As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TexFechaPrevista As System.Windows.Forms.TextBox
    Friend WithEvents TexDireccion As System.Windows.Forms.TextBox
    Friend WithEvents TexCPcolegiado As System.Windows.Forms.TextBox
    Friend WithEvents TexfechaPrescipcion As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TexMedicamento As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TexDiagnostico As System.Windows.Forms.TextBox
    Friend WithEvents TexInstruccionesPaciente As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents BtnImprimir As System.Windows.Forms.Button
    Friend WithEvents BtnLimpiar As System.Windows.Forms.Button
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TexPauta As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents Timer2Sgs As System.Windows.Forms.Timer
    Friend WithEvents LabMsg As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
