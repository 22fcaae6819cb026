Partial Class FormAgenda
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormAgenda))
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.LabHuecosOcupados = New System.Windows.Forms.Label()
        Me.LabHuecosLibres = New System.Windows.Forms.Label()
        Me.LabHanLLegado = New System.Windows.Forms.Label()
        Me.LabFecha = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ButtonPermutarModoAgenda = New System.Windows.Forms.Button()
        Me.ButtonBloquear = New System.Windows.Forms.Button()
        Me.ButtonObservaciones = New System.Windows.Forms.Button()
        Me.ButtonImprimirFactura = New System.Windows.Forms.Button()
        Me.BtnDiaHoy = New System.Windows.Forms.Button()
        Me.BtnImprimir = New System.Windows.Forms.Button()
        Me.BtnVerPP = New System.Windows.Forms.Button()
        Me.BtnRefrescar = New System.Windows.Forms.Button()
        Me.BtnPaciente = New System.Windows.Forms.Button()
        Me.BtnBuscarPaciente = New System.Windows.Forms.Button()
        Me.BtnAlmanaque = New System.Windows.Forms.Button()
        Me.BtnProximoPaciente = New System.Windows.Forms.Button()
        Me.BtnDiaMas = New System.Windows.Forms.Button()
        Me.BtnDiaMenos = New System.Windows.Forms.Button()
        Me.ButtonDetalleCita = New System.Windows.Forms.Button()
        Me.ButtonJustificante = New System.Windows.Forms.Button()
        Me.ButtonSubPlantilla = New System.Windows.Forms.Button()
        Me.ButtonDiaEspecifico = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LabPaciente = New System.Windows.Forms.Label()
        Me.ContextMenuYaCitado = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DetalleCitaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CitarOtraHoraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerFiliacionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenCortarCita = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenCopiarCita = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenPegarCita = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenAnularCita = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenGuardarComoNota = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.PresupuestarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TexBuscar = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LabHoy = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.PanMarcarComo = New System.Windows.Forms.Panel()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.PicLogoMarcarComo = New System.Windows.Forms.PictureBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.BtnMarcarTodoMotivo = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TexMarcarComoMotivo = New System.Windows.Forms.TextBox()
        Me.BtnMarcarComo = New System.Windows.Forms.Button()
        Me.BtnCancelarMarcarComo = New System.Windows.Forms.Button()
        Me.BtnAceptarMarcarComo = New System.Windows.Forms.Button()
        Me.TexMarcarComo = New System.Windows.Forms.TextBox()
        Me.ContextMenuCitarMulti = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MenCitarMulti = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenBorrarMulti = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenNocitar = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenMarcarComoMulti = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuCitarUno = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MenCitarUno = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiCitarOtraHora = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenBorrarUno = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenNoCitarUno = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenMarcarUno = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenPegarCitaUno = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConvertirEnPacienteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuLed = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStripLlego = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemInicial = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemEspera = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemConsulta = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemCobrar = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemCobrado = New System.Windows.Forms.ToolStripMenuItem()
        Me.NoFacturableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CancelaCitaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CambiaCitaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NoAcudeNiAvisaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PanelObservaciones = New System.Windows.Forms.Panel()
        Me.CheckBoxMostrarObservaciones = New System.Windows.Forms.CheckBox()
        Me.TextBoxObservaciones = New System.Windows.Forms.TextBox()
        Me.ButtonCancelarObservaciones = New System.Windows.Forms.Button()
        Me.ButtonGrabarObservaciones = New System.Windows.Forms.Button()
        Me.LabelEstadoAgenda = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.PanelNuevaFactura = New System.Windows.Forms.Panel()
        Me.ButtonTarjetaRegalo = New System.Windows.Forms.Button()
        Me.ButtonBono = New System.Windows.Forms.Button()
        Me.LabelCuentaId = New System.Windows.Forms.Label()
        Me.LabelMenor2 = New System.Windows.Forms.Label()
        Me.TextBoxMenor = New System.Windows.Forms.TextBox()
        Me.LabelMenor1 = New System.Windows.Forms.Label()
        Me.LabelIndiceFila = New System.Windows.Forms.Label()
        Me.LabelCitaId = New System.Windows.Forms.Label()
        Me.LabelPacienteCP = New System.Windows.Forms.Label()
        Me.TexMovil = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TexTelefono = New System.Windows.Forms.TextBox()
        Me.LabelConexionCreaGestionTitulo = New System.Windows.Forms.Label()
        Me.BtnCerrar = New System.Windows.Forms.Button()
        Me.BtnFacturar = New System.Windows.Forms.Button()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TexLocalidad = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TexProvincia = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TexCpostal = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Texdireccion = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TexNIF = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TexNombre = New System.Windows.Forms.TextBox()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuYaCitado.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PanMarcarComo.SuspendLayout()
        CType(Me.PicLogoMarcarComo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuCitarMulti.SuspendLayout()
        Me.ContextMenuCitarUno.SuspendLayout()
        Me.ContextMenuLed.SuspendLayout()
        Me.ContextMenuStripLlego.SuspendLayout()
        Me.PanelObservaciones.SuspendLayout()
        Me.PanelNuevaFactura.SuspendLayout()
        Me.SuspendLayout()
        '
        'DGV
        '
        Me.DGV.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV.DefaultCellStyle = DataGridViewCellStyle11
        Me.DGV.Location = New System.Drawing.Point(4, 38)
        Me.DGV.Name = "DGV"
        Me.DGV.Size = New System.Drawing.Size(920, 589)
        Me.DGV.TabIndex = 2
        '
        'LabHuecosOcupados
        '
        Me.LabHuecosOcupados.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabHuecosOcupados.BackColor = System.Drawing.Color.Silver
        Me.LabHuecosOcupados.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabHuecosOcupados.ForeColor = System.Drawing.Color.Maroon
        Me.LabHuecosOcupados.Location = New System.Drawing.Point(930, 566)
        Me.LabHuecosOcupados.Name = "LabHuecosOcupados"
        Me.LabHuecosOcupados.Size = New System.Drawing.Size(30, 18)
        Me.LabHuecosOcupados.TabIndex = 5
        Me.LabHuecosOcupados.Text = "0"
        Me.LabHuecosOcupados.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabHuecosLibres
        '
        Me.LabHuecosLibres.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabHuecosLibres.BackColor = System.Drawing.Color.Silver
        Me.LabHuecosLibres.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabHuecosLibres.ForeColor = System.Drawing.Color.Maroon
        Me.LabHuecosLibres.Location = New System.Drawing.Point(930, 530)
        Me.LabHuecosLibres.Name = "LabHuecosLibres"
        Me.LabHuecosLibres.Size = New System.Drawing.Size(30, 18)
        Me.LabHuecosLibres.TabIndex = 6
        Me.LabHuecosLibres.Text = "0"
        Me.LabHuecosLibres.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabHanLLegado
        '
        Me.LabHanLLegado.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabHanLLegado.BackColor = System.Drawing.Color.Silver
        Me.LabHanLLegado.Cursor = System.Windows.Forms.Cursors.Help
        Me.LabHanLLegado.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabHanLLegado.ForeColor = System.Drawing.Color.Maroon
        Me.LabHanLLegado.Location = New System.Drawing.Point(930, 601)
        Me.LabHanLLegado.Name = "LabHanLLegado"
        Me.LabHanLLegado.Size = New System.Drawing.Size(30, 18)
        Me.LabHanLLegado.TabIndex = 8
        Me.LabHanLLegado.Text = "0"
        Me.LabHanLLegado.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.LabHanLLegado, "Pacientes que están en sala de espera")
        '
        'LabFecha
        '
        Me.LabFecha.AutoSize = True
        Me.LabFecha.BackColor = System.Drawing.Color.Transparent
        Me.LabFecha.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabFecha.Location = New System.Drawing.Point(2, 8)
        Me.LabFecha.Name = "LabFecha"
        Me.LabFecha.Size = New System.Drawing.Size(285, 24)
        Me.LabFecha.TabIndex = 12
        Me.LabFecha.Text = "Lunes 01 de septiembre 2008"
        '
        'ButtonPermutarModoAgenda
        '
        Me.ButtonPermutarModoAgenda.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonPermutarModoAgenda.Image = My.Resources.Resources.mode
        Me.ButtonPermutarModoAgenda.Location = New System.Drawing.Point(930, 218)
        Me.ButtonPermutarModoAgenda.Name = "ButtonPermutarModoAgenda"
        Me.ButtonPermutarModoAgenda.Size = New System.Drawing.Size(30, 30)
        Me.ButtonPermutarModoAgenda.TabIndex = 51
        Me.ToolTip1.SetToolTip(Me.ButtonPermutarModoAgenda, "Cambiar el modo agenda")
        Me.ButtonPermutarModoAgenda.UseVisualStyleBackColor = True
        '
        'ButtonBloquear
        '
        Me.ButtonBloquear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonBloquear.Image = My.Resources.Resources.candadoCerrado
        Me.ButtonBloquear.Location = New System.Drawing.Point(930, 254)
        Me.ButtonBloquear.Name = "ButtonBloquear"
        Me.ButtonBloquear.Size = New System.Drawing.Size(30, 30)
        Me.ButtonBloquear.TabIndex = 53
        Me.ToolTip1.SetToolTip(Me.ButtonBloquear, "Bloquea esta agenda este día")
        Me.ButtonBloquear.UseVisualStyleBackColor = True
        '
        'ButtonObservaciones
        '
        Me.ButtonObservaciones.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonObservaciones.Image = My.Resources.Resources.notes1
        Me.ButtonObservaciones.Location = New System.Drawing.Point(930, 182)
        Me.ButtonObservaciones.Name = "ButtonObservaciones"
        Me.ButtonObservaciones.Size = New System.Drawing.Size(30, 30)
        Me.ButtonObservaciones.TabIndex = 55
        Me.ToolTip1.SetToolTip(Me.ButtonObservaciones, "Observaciones para esta agenda y este día")
        Me.ButtonObservaciones.UseVisualStyleBackColor = True
        '
        'ButtonImprimirFactura
        '
        Me.ButtonImprimirFactura.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonImprimirFactura.Image = My.Resources.Resources.factura16x16
        Me.ButtonImprimirFactura.Location = New System.Drawing.Point(702, 4)
        Me.ButtonImprimirFactura.Name = "ButtonImprimirFactura"
        Me.ButtonImprimirFactura.Size = New System.Drawing.Size(30, 30)
        Me.ButtonImprimirFactura.TabIndex = 57
        Me.ToolTip1.SetToolTip(Me.ButtonImprimirFactura, "Imprimir factura")
        Me.ButtonImprimirFactura.UseVisualStyleBackColor = False
        Me.ButtonImprimirFactura.Visible = False
        '
        'BtnDiaHoy
        '
        Me.BtnDiaHoy.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnDiaHoy.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BtnDiaHoy.Image = My.Resources.Resources.flecha_hoy
        Me.BtnDiaHoy.Location = New System.Drawing.Point(862, 5)
        Me.BtnDiaHoy.Name = "BtnDiaHoy"
        Me.BtnDiaHoy.Size = New System.Drawing.Size(30, 30)
        Me.BtnDiaHoy.TabIndex = 49
        Me.ToolTip1.SetToolTip(Me.BtnDiaHoy, "Hoy. Muestra la agenda de Hoy.")
        Me.BtnDiaHoy.UseVisualStyleBackColor = False
        '
        'BtnImprimir
        '
        Me.BtnImprimir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnImprimir.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BtnImprimir.Image = My.Resources.Resources.impresora16x16
        Me.BtnImprimir.Location = New System.Drawing.Point(930, 290)
        Me.BtnImprimir.Name = "BtnImprimir"
        Me.BtnImprimir.Size = New System.Drawing.Size(30, 30)
        Me.BtnImprimir.TabIndex = 46
        Me.ToolTip1.SetToolTip(Me.BtnImprimir, "Imprimir la citas")
        Me.BtnImprimir.UseVisualStyleBackColor = False
        '
        'BtnVerPP
        '
        Me.BtnVerPP.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnVerPP.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BtnVerPP.Image = My.Resources.Resources.PP_azul
        Me.BtnVerPP.Location = New System.Drawing.Point(930, 399)
        Me.BtnVerPP.Name = "BtnVerPP"
        Me.BtnVerPP.Size = New System.Drawing.Size(30, 30)
        Me.BtnVerPP.TabIndex = 42
        Me.ToolTip1.SetToolTip(Me.BtnVerPP, "Ver Próximo Paciente")
        Me.BtnVerPP.UseVisualStyleBackColor = False
        '
        'BtnRefrescar
        '
        Me.BtnRefrescar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnRefrescar.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BtnRefrescar.Image = My.Resources.Resources.refrescar1
        Me.BtnRefrescar.Location = New System.Drawing.Point(796, 5)
        Me.BtnRefrescar.Name = "BtnRefrescar"
        Me.BtnRefrescar.Size = New System.Drawing.Size(30, 30)
        Me.BtnRefrescar.TabIndex = 39
        Me.ToolTip1.SetToolTip(Me.BtnRefrescar, "Refrescar Agenda. F5")
        Me.BtnRefrescar.UseVisualStyleBackColor = False
        '
        'BtnPaciente
        '
        Me.BtnPaciente.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnPaciente.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BtnPaciente.Image = My.Resources.Resources.user16x16
        Me.BtnPaciente.Location = New System.Drawing.Point(930, 146)
        Me.BtnPaciente.Name = "BtnPaciente"
        Me.BtnPaciente.Size = New System.Drawing.Size(30, 30)
        Me.BtnPaciente.TabIndex = 37
        Me.ToolTip1.SetToolTip(Me.BtnPaciente, "Ver filiación del paciente / Añadir paciente... ")
        Me.BtnPaciente.UseVisualStyleBackColor = False
        '
        'BtnBuscarPaciente
        '
        Me.BtnBuscarPaciente.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnBuscarPaciente.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BtnBuscarPaciente.Image = My.Resources.Resources.lupa16x16
        Me.BtnBuscarPaciente.Location = New System.Drawing.Point(930, 110)
        Me.BtnBuscarPaciente.Name = "BtnBuscarPaciente"
        Me.BtnBuscarPaciente.Size = New System.Drawing.Size(30, 30)
        Me.BtnBuscarPaciente.TabIndex = 33
        Me.ToolTip1.SetToolTip(Me.BtnBuscarPaciente, "Buscar paciente para añadir  a la agenda")
        Me.BtnBuscarPaciente.UseVisualStyleBackColor = False
        '
        'BtnAlmanaque
        '
        Me.BtnAlmanaque.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnAlmanaque.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BtnAlmanaque.Image = My.Resources.Resources.calendar
        Me.BtnAlmanaque.Location = New System.Drawing.Point(930, 5)
        Me.BtnAlmanaque.Name = "BtnAlmanaque"
        Me.BtnAlmanaque.Size = New System.Drawing.Size(30, 30)
        Me.BtnAlmanaque.TabIndex = 25
        Me.ToolTip1.SetToolTip(Me.BtnAlmanaque, "Almanaque para selecionar otro dia")
        Me.BtnAlmanaque.UseVisualStyleBackColor = False
        '
        'BtnProximoPaciente
        '
        Me.BtnProximoPaciente.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnProximoPaciente.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BtnProximoPaciente.Image = My.Resources.Resources.PP_rojo
        Me.BtnProximoPaciente.Location = New System.Drawing.Point(930, 38)
        Me.BtnProximoPaciente.Name = "BtnProximoPaciente"
        Me.BtnProximoPaciente.Size = New System.Drawing.Size(30, 30)
        Me.BtnProximoPaciente.TabIndex = 35
        Me.ToolTip1.SetToolTip(Me.BtnProximoPaciente, "Poner como Próximo Paciente para consulta")
        Me.BtnProximoPaciente.UseVisualStyleBackColor = False
        '
        'BtnDiaMas
        '
        Me.BtnDiaMas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnDiaMas.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BtnDiaMas.Image = My.Resources.Resources.flecha_derecha
        Me.BtnDiaMas.Location = New System.Drawing.Point(895, 5)
        Me.BtnDiaMas.Name = "BtnDiaMas"
        Me.BtnDiaMas.Size = New System.Drawing.Size(30, 30)
        Me.BtnDiaMas.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.BtnDiaMas, "Avanza un día")
        Me.BtnDiaMas.UseVisualStyleBackColor = False
        '
        'BtnDiaMenos
        '
        Me.BtnDiaMenos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnDiaMenos.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BtnDiaMenos.Image = My.Resources.Resources.flecha_izquierda
        Me.BtnDiaMenos.Location = New System.Drawing.Point(829, 5)
        Me.BtnDiaMenos.Name = "BtnDiaMenos"
        Me.BtnDiaMenos.Size = New System.Drawing.Size(30, 30)
        Me.BtnDiaMenos.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.BtnDiaMenos, "Retocede un día")
        Me.BtnDiaMenos.UseVisualStyleBackColor = False
        '
        'ButtonDetalleCita
        '
        Me.ButtonDetalleCita.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonDetalleCita.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonDetalleCita.Image = My.Resources.Resources.cita1
        Me.ButtonDetalleCita.Location = New System.Drawing.Point(930, 74)
        Me.ButtonDetalleCita.Name = "ButtonDetalleCita"
        Me.ButtonDetalleCita.Size = New System.Drawing.Size(30, 30)
        Me.ButtonDetalleCita.TabIndex = 58
        Me.ToolTip1.SetToolTip(Me.ButtonDetalleCita, "Editar cita")
        Me.ButtonDetalleCita.UseVisualStyleBackColor = False
        '
        'ButtonJustificante
        '
        Me.ButtonJustificante.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonJustificante.Image = My.Resources.Resources.pdf16
        Me.ButtonJustificante.Location = New System.Drawing.Point(930, 327)
        Me.ButtonJustificante.Name = "ButtonJustificante"
        Me.ButtonJustificante.Size = New System.Drawing.Size(30, 30)
        Me.ButtonJustificante.TabIndex = 59
        Me.ToolTip1.SetToolTip(Me.ButtonJustificante, "Justificante de asistencia")
        Me.ButtonJustificante.UseVisualStyleBackColor = True
        '
        'ButtonSubPlantilla
        '
        Me.ButtonSubPlantilla.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonSubPlantilla.Image = My.Resources.Resources.listaBlanca1
        Me.ButtonSubPlantilla.Location = New System.Drawing.Point(930, 435)
        Me.ButtonSubPlantilla.Name = "ButtonSubPlantilla"
        Me.ButtonSubPlantilla.Size = New System.Drawing.Size(30, 30)
        Me.ButtonSubPlantilla.TabIndex = 60
        Me.ToolTip1.SetToolTip(Me.ButtonSubPlantilla, "Añadir/Modificar/Eliminar intervalo")
        Me.ButtonSubPlantilla.UseVisualStyleBackColor = True
        '
        'ButtonDiaEspecifico
        '
        Me.ButtonDiaEspecifico.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonDiaEspecifico.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonDiaEspecifico.Image = My.Resources.Resources.mas_cosas1
        Me.ButtonDiaEspecifico.Location = New System.Drawing.Point(930, 363)
        Me.ButtonDiaEspecifico.Name = "ButtonDiaEspecifico"
        Me.ButtonDiaEspecifico.Size = New System.Drawing.Size(30, 30)
        Me.ButtonDiaEspecifico.TabIndex = 61
        Me.ToolTip1.SetToolTip(Me.ButtonDiaEspecifico, "Editar parámetros plantilla día específico")
        Me.ButtonDiaEspecifico.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Location = New System.Drawing.Point(930, 514)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 18)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "LI"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.Location = New System.Drawing.Point(930, 551)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 18)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "OC"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.Location = New System.Drawing.Point(930, 585)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(30, 18)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "ES"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabPaciente
        '
        Me.LabPaciente.AutoSize = True
        Me.LabPaciente.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabPaciente.ForeColor = System.Drawing.Color.Black
        Me.LabPaciente.Location = New System.Drawing.Point(3, 6)
        Me.LabPaciente.Name = "LabPaciente"
        Me.LabPaciente.Size = New System.Drawing.Size(88, 18)
        Me.LabPaciente.TabIndex = 20
        Me.LabPaciente.Text = "Paciente..."
        '
        'ContextMenuYaCitado
        '
        Me.ContextMenuYaCitado.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DetalleCitaToolStripMenuItem, Me.CitarOtraHoraToolStripMenuItem, Me.VerFiliacionToolStripMenuItem, Me.ToolStripSeparator1, Me.MenCortarCita, Me.MenCopiarCita, Me.MenPegarCita, Me.ToolStripSeparator3, Me.MenAnularCita, Me.ToolStripSeparator2, Me.MenGuardarComoNota, Me.ToolStripSeparator8, Me.PresupuestarToolStripMenuItem})
        Me.ContextMenuYaCitado.Name = "ContextMenuStrip1"
        Me.ContextMenuYaCitado.Size = New System.Drawing.Size(167, 226)
        '
        'DetalleCitaToolStripMenuItem
        '
        Me.DetalleCitaToolStripMenuItem.Image = My.Resources.Resources.cita1
        Me.DetalleCitaToolStripMenuItem.Name = "DetalleCitaToolStripMenuItem"
        Me.DetalleCitaToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.DetalleCitaToolStripMenuItem.Text = "Detalle cita"
        '
        'CitarOtraHoraToolStripMenuItem
        '
        Me.CitarOtraHoraToolStripMenuItem.Image = My.Resources.Resources.cita1
        Me.CitarOtraHoraToolStripMenuItem.Name = "CitarOtraHoraToolStripMenuItem"
        Me.CitarOtraHoraToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.CitarOtraHoraToolStripMenuItem.Text = "Citar otra hora"
        '
        'VerFiliacionToolStripMenuItem
        '
        Me.VerFiliacionToolStripMenuItem.Image = My.Resources.Resources.user16x16
        Me.VerFiliacionToolStripMenuItem.Name = "VerFiliacionToolStripMenuItem"
        Me.VerFiliacionToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.VerFiliacionToolStripMenuItem.Text = "Ver Filiación"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(163, 6)
        '
        'MenCortarCita
        '
        Me.MenCortarCita.Image = My.Resources.Resources.cortar
        Me.MenCortarCita.Name = "MenCortarCita"
        Me.MenCortarCita.Size = New System.Drawing.Size(166, 22)
        Me.MenCortarCita.Text = "Cortar Cita"
        '
        'MenCopiarCita
        '
        Me.MenCopiarCita.Image = My.Resources.Resources.copiarVista
        Me.MenCopiarCita.Name = "MenCopiarCita"
        Me.MenCopiarCita.Size = New System.Drawing.Size(166, 22)
        Me.MenCopiarCita.Text = "Copiar Cita"
        '
        'MenPegarCita
        '
        Me.MenPegarCita.Image = My.Resources.Resources.PegarVista
        Me.MenPegarCita.Name = "MenPegarCita"
        Me.MenPegarCita.Size = New System.Drawing.Size(166, 22)
        Me.MenPegarCita.Text = "Pegar Cita"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(163, 6)
        '
        'MenAnularCita
        '
        Me.MenAnularCita.Image = My.Resources.Resources.cancelar
        Me.MenAnularCita.Name = "MenAnularCita"
        Me.MenAnularCita.Size = New System.Drawing.Size(166, 22)
        Me.MenAnularCita.Text = "Anular Cita"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(163, 6)
        '
        'MenGuardarComoNota
        '
        Me.MenGuardarComoNota.Image = My.Resources.Resources.notes1
        Me.MenGuardarComoNota.Name = "MenGuardarComoNota"
        Me.MenGuardarComoNota.Size = New System.Drawing.Size(166, 22)
        Me.MenGuardarComoNota.Text = "Convertir en nota"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(163, 6)
        '
        'PresupuestarToolStripMenuItem
        '
        Me.PresupuestarToolStripMenuItem.Image = My.Resources.Resources.factura16x16
        Me.PresupuestarToolStripMenuItem.Name = "PresupuestarToolStripMenuItem"
        Me.PresupuestarToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.PresupuestarToolStripMenuItem.Text = "Presupuestar"
        '
        'TexBuscar
        '
        Me.TexBuscar.Location = New System.Drawing.Point(382, 7)
        Me.TexBuscar.Name = "TexBuscar"
        Me.TexBuscar.Size = New System.Drawing.Size(187, 22)
        Me.TexBuscar.TabIndex = 26
        Me.TexBuscar.Visible = False
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.Location = New System.Drawing.Point(324, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 18)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "Buscar"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.Visible = False
        '
        'LabHoy
        '
        Me.LabHoy.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabHoy.AutoSize = True
        Me.LabHoy.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabHoy.ForeColor = System.Drawing.Color.Teal
        Me.LabHoy.Location = New System.Drawing.Point(743, 8)
        Me.LabHoy.Name = "LabHoy"
        Me.LabHoy.Size = New System.Drawing.Size(47, 24)
        Me.LabHoy.TabIndex = 31
        Me.LabHoy.Text = "Hoy"
        Me.LabHoy.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabHoy.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.TexBuscar)
        Me.Panel1.Controls.Add(Me.LabPaciente)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 633)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(966, 28)
        Me.Panel1.TabIndex = 32
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        If Me.ImageList1.Images.Count = 0 Then Me.ImageList1.Images.AddRange(Enumerable.Range(0, 11).Select(Function(i) CType(New System.Drawing.Bitmap(16, 16), System.Drawing.Image)).ToArray()) ' Mono cannot read the resx image strip: 11 blank state images stand in
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "estado_inicial.png")
        Me.ImageList1.Images.SetKeyName(1, "estado_espera.png")
        Me.ImageList1.Images.SetKeyName(2, "estado_consulta.png")
        Me.ImageList1.Images.SetKeyName(3, "estado_facturar.png")
        Me.ImageList1.Images.SetKeyName(4, "estado_final.png")
        Me.ImageList1.Images.SetKeyName(5, "estado_terminado_no_facturable.png")
        Me.ImageList1.Images.SetKeyName(6, "estado_cancela_avisa.png")
        Me.ImageList1.Images.SetKeyName(7, "estado_cambia_cita.png")
        Me.ImageList1.Images.SetKeyName(8, "estado_no_acude.png")
        Me.ImageList1.Images.SetKeyName(9, "candadoAbierto.png")
        Me.ImageList1.Images.SetKeyName(10, "candadoCerrado.png")
        '
        'PanMarcarComo
        '
        Me.PanMarcarComo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanMarcarComo.Controls.Add(Me.RadioButton5)
        Me.PanMarcarComo.Controls.Add(Me.RadioButton4)
        Me.PanMarcarComo.Controls.Add(Me.RadioButton3)
        Me.PanMarcarComo.Controls.Add(Me.RadioButton2)
        Me.PanMarcarComo.Controls.Add(Me.RadioButton1)
        Me.PanMarcarComo.Controls.Add(Me.PicLogoMarcarComo)
        Me.PanMarcarComo.Controls.Add(Me.Label12)
        Me.PanMarcarComo.Controls.Add(Me.Label11)
        Me.PanMarcarComo.Controls.Add(Me.BtnMarcarTodoMotivo)
        Me.PanMarcarComo.Controls.Add(Me.Label10)
        Me.PanMarcarComo.Controls.Add(Me.TexMarcarComoMotivo)
        Me.PanMarcarComo.Controls.Add(Me.BtnMarcarComo)
        Me.PanMarcarComo.Controls.Add(Me.BtnCancelarMarcarComo)
        Me.PanMarcarComo.Controls.Add(Me.BtnAceptarMarcarComo)
        Me.PanMarcarComo.Controls.Add(Me.TexMarcarComo)
        Me.PanMarcarComo.Location = New System.Drawing.Point(96, 550)
        Me.PanMarcarComo.Name = "PanMarcarComo"
        Me.PanMarcarComo.Size = New System.Drawing.Size(485, 294)
        Me.PanMarcarComo.TabIndex = 44
        Me.PanMarcarComo.Visible = False
        '
        'RadioButton5
        '
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton5.Location = New System.Drawing.Point(219, 182)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(86, 19)
        Me.RadioButton5.TabIndex = 58
        Me.RadioButton5.TabStop = True
        Me.RadioButton5.Text = "ENFERMO"
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton4.Location = New System.Drawing.Point(119, 182)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(94, 19)
        Me.RadioButton4.TabIndex = 57
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Text = "CONGRESO"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton3.Location = New System.Drawing.Point(281, 86)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(74, 19)
        Me.RadioButton3.TabIndex = 56
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "FESTIVO"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton2.Location = New System.Drawing.Point(205, 86)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(70, 19)
        Me.RadioButton2.TabIndex = 55
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "COMER"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton1.Location = New System.Drawing.Point(119, 86)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(80, 19)
        Me.RadioButton1.TabIndex = 54
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "NO CITAR"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'PicLogoMarcarComo
        '
        Me.PicLogoMarcarComo.BackColor = System.Drawing.Color.SteelBlue
        Me.PicLogoMarcarComo.Image = My.Resources.Resources.marcar_como
        Me.PicLogoMarcarComo.Location = New System.Drawing.Point(0, 0)
        Me.PicLogoMarcarComo.Name = "PicLogoMarcarComo"
        Me.PicLogoMarcarComo.Size = New System.Drawing.Size(22, 23)
        Me.PicLogoMarcarComo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PicLogoMarcarComo.TabIndex = 53
        Me.PicLogoMarcarComo.TabStop = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(26, 57)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(87, 16)
        Me.Label12.TabIndex = 52
        Me.Label12.Text = "Marcar como"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.SteelBlue
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.White
        Me.Label11.Location = New System.Drawing.Point(17, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(467, 23)
        Me.Label11.TabIndex = 51
        Me.Label11.Text = " Marcar como..."
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtnMarcarTodoMotivo
        '
        Me.BtnMarcarTodoMotivo.Image = My.Resources.Resources.mas_cosas
        Me.BtnMarcarTodoMotivo.Location = New System.Drawing.Point(375, 143)
        Me.BtnMarcarTodoMotivo.Name = "BtnMarcarTodoMotivo"
        Me.BtnMarcarTodoMotivo.Size = New System.Drawing.Size(28, 28)
        Me.BtnMarcarTodoMotivo.TabIndex = 50
        Me.BtnMarcarTodoMotivo.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(65, 149)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(48, 16)
        Me.Label10.TabIndex = 49
        Me.Label10.Text = "Motivo"
        '
        'TexMarcarComoMotivo
        '
        Me.TexMarcarComoMotivo.Location = New System.Drawing.Point(119, 146)
        Me.TexMarcarComoMotivo.MaxLength = 25
        Me.TexMarcarComoMotivo.Name = "TexMarcarComoMotivo"
        Me.TexMarcarComoMotivo.Size = New System.Drawing.Size(250, 22)
        Me.TexMarcarComoMotivo.TabIndex = 1
        '
        'BtnMarcarComo
        '
        Me.BtnMarcarComo.Image = My.Resources.Resources.mas_cosas
        Me.BtnMarcarComo.Location = New System.Drawing.Point(409, 51)
        Me.BtnMarcarComo.Name = "BtnMarcarComo"
        Me.BtnMarcarComo.Size = New System.Drawing.Size(28, 28)
        Me.BtnMarcarComo.TabIndex = 47
        Me.BtnMarcarComo.UseVisualStyleBackColor = True
        '
        'BtnCancelarMarcarComo
        '
        Me.BtnCancelarMarcarComo.Image = My.Resources.Resources.cancelar
        Me.BtnCancelarMarcarComo.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnCancelarMarcarComo.Location = New System.Drawing.Point(262, 238)
        Me.BtnCancelarMarcarComo.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnCancelarMarcarComo.Name = "BtnCancelarMarcarComo"
        Me.BtnCancelarMarcarComo.Size = New System.Drawing.Size(100, 42)
        Me.BtnCancelarMarcarComo.TabIndex = 3
        Me.BtnCancelarMarcarComo.TabStop = False
        Me.BtnCancelarMarcarComo.Text = "Cancelar"
        Me.BtnCancelarMarcarComo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnCancelarMarcarComo.UseVisualStyleBackColor = True
        '
        'BtnAceptarMarcarComo
        '
        Me.BtnAceptarMarcarComo.Image = My.Resources.Resources.check
        Me.BtnAceptarMarcarComo.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnAceptarMarcarComo.Location = New System.Drawing.Point(370, 238)
        Me.BtnAceptarMarcarComo.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnAceptarMarcarComo.Name = "BtnAceptarMarcarComo"
        Me.BtnAceptarMarcarComo.Size = New System.Drawing.Size(100, 42)
        Me.BtnAceptarMarcarComo.TabIndex = 2
        Me.BtnAceptarMarcarComo.TabStop = False
        Me.BtnAceptarMarcarComo.Text = "Aceptar"
        Me.BtnAceptarMarcarComo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnAceptarMarcarComo.UseVisualStyleBackColor = True
        '
        'TexMarcarComo
        '
        Me.TexMarcarComo.Location = New System.Drawing.Point(119, 54)
        Me.TexMarcarComo.MaxLength = 70
        Me.TexMarcarComo.Name = "TexMarcarComo"
        Me.TexMarcarComo.Size = New System.Drawing.Size(284, 22)
        Me.TexMarcarComo.TabIndex = 0
        '
        'ContextMenuCitarMulti
        '
        Me.ContextMenuCitarMulti.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenCitarMulti, Me.MenBorrarMulti, Me.MenNocitar, Me.MenMarcarComoMulti})
        Me.ContextMenuCitarMulti.Name = "ContextMenuStrip2"
        Me.ContextMenuCitarMulti.Size = New System.Drawing.Size(155, 92)
        '
        'MenCitarMulti
        '
        Me.MenCitarMulti.Image = My.Resources.Resources.cita1
        Me.MenCitarMulti.Name = "MenCitarMulti"
        Me.MenCitarMulti.Size = New System.Drawing.Size(154, 22)
        Me.MenCitarMulti.Text = "Citar..."
        '
        'MenBorrarMulti
        '
        Me.MenBorrarMulti.Image = My.Resources.Resources.cancelar
        Me.MenBorrarMulti.Name = "MenBorrarMulti"
        Me.MenBorrarMulti.Size = New System.Drawing.Size(154, 22)
        Me.MenBorrarMulti.Text = "Borrar..."
        '
        'MenNocitar
        '
        Me.MenNocitar.Image = My.Resources.Resources.marcar_como
        Me.MenNocitar.Name = "MenNocitar"
        Me.MenNocitar.Size = New System.Drawing.Size(154, 22)
        Me.MenNocitar.Text = "No citar ..."
        '
        'MenMarcarComoMulti
        '
        Me.MenMarcarComoMulti.Image = My.Resources.Resources.marcar_como
        Me.MenMarcarComoMulti.Name = "MenMarcarComoMulti"
        Me.MenMarcarComoMulti.Size = New System.Drawing.Size(154, 22)
        Me.MenMarcarComoMulti.Text = "Marcar como..."
        '
        'ContextMenuCitarUno
        '
        Me.ContextMenuCitarUno.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenCitarUno, Me.TsmiCitarOtraHora, Me.MenBorrarUno, Me.MenNoCitarUno, Me.MenMarcarUno, Me.ToolStripSeparator4, Me.MenPegarCitaUno, Me.ConvertirEnPacienteToolStripMenuItem})
        Me.ContextMenuCitarUno.Name = "ContextMenuStrip2"
        Me.ContextMenuCitarUno.Size = New System.Drawing.Size(188, 164)
        '
        'MenCitarUno
        '
        Me.MenCitarUno.Image = My.Resources.Resources.cita1
        Me.MenCitarUno.Name = "MenCitarUno"
        Me.MenCitarUno.Size = New System.Drawing.Size(187, 22)
        Me.MenCitarUno.Text = "Citar"
        '
        'TsmiCitarOtraHora
        '
        Me.TsmiCitarOtraHora.Image = My.Resources.Resources.cita1
        Me.TsmiCitarOtraHora.Name = "TsmiCitarOtraHora"
        Me.TsmiCitarOtraHora.Size = New System.Drawing.Size(187, 22)
        Me.TsmiCitarOtraHora.Text = "Citar otra hora"
        '
        'MenBorrarUno
        '
        Me.MenBorrarUno.Image = My.Resources.Resources.cancelar
        Me.MenBorrarUno.Name = "MenBorrarUno"
        Me.MenBorrarUno.Size = New System.Drawing.Size(187, 22)
        Me.MenBorrarUno.Text = "Borrar"
        '
        'MenNoCitarUno
        '
        Me.MenNoCitarUno.Image = My.Resources.Resources.marcar_como
        Me.MenNoCitarUno.Name = "MenNoCitarUno"
        Me.MenNoCitarUno.Size = New System.Drawing.Size(187, 22)
        Me.MenNoCitarUno.Text = "No citar"
        '
        'MenMarcarUno
        '
        Me.MenMarcarUno.Image = My.Resources.Resources.marcar_como
        Me.MenMarcarUno.Name = "MenMarcarUno"
        Me.MenMarcarUno.Size = New System.Drawing.Size(187, 22)
        Me.MenMarcarUno.Text = "Marcar como"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(184, 6)
        '
        'MenPegarCitaUno
        '
        Me.MenPegarCitaUno.Image = My.Resources.Resources.PegarVista
        Me.MenPegarCitaUno.Name = "MenPegarCitaUno"
        Me.MenPegarCitaUno.Size = New System.Drawing.Size(187, 22)
        Me.MenPegarCitaUno.Text = "Pegar Cita"
        '
        'ConvertirEnPacienteToolStripMenuItem
        '
        Me.ConvertirEnPacienteToolStripMenuItem.Image = My.Resources.Resources.user16x16
        Me.ConvertirEnPacienteToolStripMenuItem.Name = "ConvertirEnPacienteToolStripMenuItem"
        Me.ConvertirEnPacienteToolStripMenuItem.Size = New System.Drawing.Size(187, 22)
        Me.ConvertirEnPacienteToolStripMenuItem.Text = "Convertir en paciente"
        '
        'ContextMenuLed
        '
        Me.ContextMenuLed.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.ToolStripMenuItem4, Me.ToolStripMenuItem5, Me.ToolStripMenuItem6, Me.ToolStripMenuItem7, Me.ToolStripMenuItem8, Me.ToolStripMenuItem9})
        Me.ContextMenuLed.Name = "ContextMenuLed"
        Me.ContextMenuLed.Size = New System.Drawing.Size(123, 202)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Image = My.Resources.Resources.Led16amarillo
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(122, 22)
        Me.ToolStripMenuItem1.Text = "Amarillo"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Image = My.Resources.Resources.Led16azul
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(122, 22)
        Me.ToolStripMenuItem2.Text = "Turquesa"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Image = My.Resources.Resources.Led16azulFuerte
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(122, 22)
        Me.ToolStripMenuItem3.Text = "Azul"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Image = My.Resources.Resources.Led16gris
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(122, 22)
        Me.ToolStripMenuItem4.Text = "Gris"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Image = My.Resources.Resources.Led16naranja
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(122, 22)
        Me.ToolStripMenuItem5.Text = "Naranja"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Image = My.Resources.Resources.Led16rojo
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(122, 22)
        Me.ToolStripMenuItem6.Text = "Rojo"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Image = My.Resources.Resources.Led16rosa
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(122, 22)
        Me.ToolStripMenuItem7.Text = "Rosa"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Image = My.Resources.Resources.Led16verde
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(122, 22)
        Me.ToolStripMenuItem8.Text = "Verde"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Image = My.Resources.Resources.Led16violeta
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(122, 22)
        Me.ToolStripMenuItem9.Text = "Magenta"
        '
        'ContextMenuStripLlego
        '
        Me.ContextMenuStripLlego.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemInicial, Me.ToolStripMenuItemEspera, Me.ToolStripMenuItemConsulta, Me.ToolStripMenuItemCobrar, Me.ToolStripMenuItemCobrado, Me.NoFacturableToolStripMenuItem, Me.CancelaCitaToolStripMenuItem, Me.CambiaCitaToolStripMenuItem, Me.NoAcudeNiAvisaToolStripMenuItem})
        Me.ContextMenuStripLlego.Name = "ContextMenuStrip1"
        Me.ContextMenuStripLlego.Size = New System.Drawing.Size(188, 202)
        '
        'ToolStripMenuItemInicial
        '
        Me.ToolStripMenuItemInicial.Image = My.Resources.Resources.estado_inicial
        Me.ToolStripMenuItemInicial.Name = "ToolStripMenuItemInicial"
        Me.ToolStripMenuItemInicial.Size = New System.Drawing.Size(187, 22)
        Me.ToolStripMenuItemInicial.Text = "No ha llegado"
        Me.ToolStripMenuItemInicial.ToolTipText = "Estado inicial"
        '
        'ToolStripMenuItemEspera
        '
        Me.ToolStripMenuItemEspera.Image = My.Resources.Resources.estado_espera
        Me.ToolStripMenuItemEspera.Name = "ToolStripMenuItemEspera"
        Me.ToolStripMenuItemEspera.Size = New System.Drawing.Size(187, 22)
        Me.ToolStripMenuItemEspera.Text = "En sala de espera"
        '
        'ToolStripMenuItemConsulta
        '
        Me.ToolStripMenuItemConsulta.Image = My.Resources.Resources.estado_consulta
        Me.ToolStripMenuItemConsulta.Name = "ToolStripMenuItemConsulta"
        Me.ToolStripMenuItemConsulta.Size = New System.Drawing.Size(187, 22)
        Me.ToolStripMenuItemConsulta.Text = "En consulta"
        Me.ToolStripMenuItemConsulta.ToolTipText = "Paciente en consulta"
        '
        'ToolStripMenuItemCobrar
        '
        Me.ToolStripMenuItemCobrar.Image = My.Resources.Resources.estado_facturar
        Me.ToolStripMenuItemCobrar.Name = "ToolStripMenuItemCobrar"
        Me.ToolStripMenuItemCobrar.Size = New System.Drawing.Size(187, 22)
        Me.ToolStripMenuItemCobrar.Text = "Pendiente de facturar"
        Me.ToolStripMenuItemCobrar.ToolTipText = "Pendiente de facturar"
        '
        'ToolStripMenuItemCobrado
        '
        Me.ToolStripMenuItemCobrado.Image = My.Resources.Resources.estado_final
        Me.ToolStripMenuItemCobrado.Name = "ToolStripMenuItemCobrado"
        Me.ToolStripMenuItemCobrado.Size = New System.Drawing.Size(187, 22)
        Me.ToolStripMenuItemCobrado.Text = "Finalizada"
        Me.ToolStripMenuItemCobrado.ToolTipText = "Consulta finalizada"
        '
        'NoFacturableToolStripMenuItem
        '
        Me.NoFacturableToolStripMenuItem.Image = My.Resources.Resources.estado_terminado_no_facturable
        Me.NoFacturableToolStripMenuItem.Name = "NoFacturableToolStripMenuItem"
        Me.NoFacturableToolStripMenuItem.Size = New System.Drawing.Size(187, 22)
        Me.NoFacturableToolStripMenuItem.Text = "No facturable"
        Me.NoFacturableToolStripMenuItem.ToolTipText = "Terminado y no facturable"
        '
        'CancelaCitaToolStripMenuItem
        '
        Me.CancelaCitaToolStripMenuItem.Image = My.Resources.Resources.estado_cancela_avisa
        Me.CancelaCitaToolStripMenuItem.Name = "CancelaCitaToolStripMenuItem"
        Me.CancelaCitaToolStripMenuItem.Size = New System.Drawing.Size(187, 22)
        Me.CancelaCitaToolStripMenuItem.Text = "Cancela cita"
        Me.CancelaCitaToolStripMenuItem.ToolTipText = "El paciente canceló la cita"
        '
        'CambiaCitaToolStripMenuItem
        '
        Me.CambiaCitaToolStripMenuItem.Image = My.Resources.Resources.estado_cambia_cita
        Me.CambiaCitaToolStripMenuItem.Name = "CambiaCitaToolStripMenuItem"
        Me.CambiaCitaToolStripMenuItem.Size = New System.Drawing.Size(187, 22)
        Me.CambiaCitaToolStripMenuItem.Text = "Cambia cita"
        Me.CambiaCitaToolStripMenuItem.ToolTipText = "El paciente cambia la cita"
        '
        'NoAcudeNiAvisaToolStripMenuItem
        '
        Me.NoAcudeNiAvisaToolStripMenuItem.Image = My.Resources.Resources.estado_no_acude
        Me.NoAcudeNiAvisaToolStripMenuItem.Name = "NoAcudeNiAvisaToolStripMenuItem"
        Me.NoAcudeNiAvisaToolStripMenuItem.Size = New System.Drawing.Size(187, 22)
        Me.NoAcudeNiAvisaToolStripMenuItem.Text = "No acude ni avisa"
        Me.NoAcudeNiAvisaToolStripMenuItem.ToolTipText = "El paciente no acude a cita ni avisa"
        '
        'PanelObservaciones
        '
        Me.PanelObservaciones.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PanelObservaciones.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelObservaciones.Controls.Add(Me.CheckBoxMostrarObservaciones)
        Me.PanelObservaciones.Controls.Add(Me.TextBoxObservaciones)
        Me.PanelObservaciones.Controls.Add(Me.ButtonCancelarObservaciones)
        Me.PanelObservaciones.Controls.Add(Me.ButtonGrabarObservaciones)
        Me.PanelObservaciones.Controls.Add(Me.LabelEstadoAgenda)
        Me.PanelObservaciones.Controls.Add(Me.Label14)
        Me.PanelObservaciones.Location = New System.Drawing.Point(18, 514)
        Me.PanelObservaciones.Name = "PanelObservaciones"
        Me.PanelObservaciones.Size = New System.Drawing.Size(714, 251)
        Me.PanelObservaciones.TabIndex = 54
        Me.PanelObservaciones.Visible = False
        '
        'CheckBoxMostrarObservaciones
        '
        Me.CheckBoxMostrarObservaciones.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxMostrarObservaciones.AutoSize = True
        Me.CheckBoxMostrarObservaciones.Location = New System.Drawing.Point(19, 221)
        Me.CheckBoxMostrarObservaciones.Name = "CheckBoxMostrarObservaciones"
        Me.CheckBoxMostrarObservaciones.Size = New System.Drawing.Size(306, 20)
        Me.CheckBoxMostrarObservaciones.TabIndex = 5
        Me.CheckBoxMostrarObservaciones.Text = "No mostrar observaciones al refrescar agenda"
        Me.CheckBoxMostrarObservaciones.UseVisualStyleBackColor = True
        '
        'TextBoxObservaciones
        '
        Me.TextBoxObservaciones.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxObservaciones.Location = New System.Drawing.Point(19, 51)
        Me.TextBoxObservaciones.Multiline = True
        Me.TextBoxObservaciones.Name = "TextBoxObservaciones"
        Me.TextBoxObservaciones.Size = New System.Drawing.Size(677, 162)
        Me.TextBoxObservaciones.TabIndex = 4
        '
        'ButtonCancelarObservaciones
        '
        Me.ButtonCancelarObservaciones.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancelarObservaciones.Location = New System.Drawing.Point(540, 219)
        Me.ButtonCancelarObservaciones.Name = "ButtonCancelarObservaciones"
        Me.ButtonCancelarObservaciones.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancelarObservaciones.TabIndex = 3
        Me.ButtonCancelarObservaciones.Text = "Cerrar"
        Me.ButtonCancelarObservaciones.UseVisualStyleBackColor = True
        '
        'ButtonGrabarObservaciones
        '
        Me.ButtonGrabarObservaciones.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonGrabarObservaciones.Location = New System.Drawing.Point(621, 219)
        Me.ButtonGrabarObservaciones.Name = "ButtonGrabarObservaciones"
        Me.ButtonGrabarObservaciones.Size = New System.Drawing.Size(75, 23)
        Me.ButtonGrabarObservaciones.TabIndex = 2
        Me.ButtonGrabarObservaciones.Text = "Grabar"
        Me.ButtonGrabarObservaciones.UseVisualStyleBackColor = True
        '
        'LabelEstadoAgenda
        '
        Me.LabelEstadoAgenda.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelEstadoAgenda.BackColor = System.Drawing.Color.Black
        Me.LabelEstadoAgenda.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelEstadoAgenda.ForeColor = System.Drawing.Color.Red
        Me.LabelEstadoAgenda.Location = New System.Drawing.Point(0, 0)
        Me.LabelEstadoAgenda.Name = "LabelEstadoAgenda"
        Me.LabelEstadoAgenda.Size = New System.Drawing.Size(712, 25)
        Me.LabelEstadoAgenda.TabIndex = 1
        Me.LabelEstadoAgenda.Text = "A G E N D A   B L O Q U E A D A"
        Me.LabelEstadoAgenda.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(19, 29)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(100, 16)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Observaciones"
        '
        'PanelNuevaFactura
        '
        Me.PanelNuevaFactura.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.PanelNuevaFactura.Controls.Add(Me.ButtonTarjetaRegalo)
        Me.PanelNuevaFactura.Controls.Add(Me.ButtonBono)
        Me.PanelNuevaFactura.Controls.Add(Me.LabelCuentaId)
        Me.PanelNuevaFactura.Controls.Add(Me.LabelMenor2)
        Me.PanelNuevaFactura.Controls.Add(Me.TextBoxMenor)
        Me.PanelNuevaFactura.Controls.Add(Me.LabelMenor1)
        Me.PanelNuevaFactura.Controls.Add(Me.LabelIndiceFila)
        Me.PanelNuevaFactura.Controls.Add(Me.LabelCitaId)
        Me.PanelNuevaFactura.Controls.Add(Me.LabelPacienteCP)
        Me.PanelNuevaFactura.Controls.Add(Me.TexMovil)
        Me.PanelNuevaFactura.Controls.Add(Me.Label15)
        Me.PanelNuevaFactura.Controls.Add(Me.Label16)
        Me.PanelNuevaFactura.Controls.Add(Me.TexTelefono)
        Me.PanelNuevaFactura.Controls.Add(Me.LabelConexionCreaGestionTitulo)
        Me.PanelNuevaFactura.Controls.Add(Me.BtnCerrar)
        Me.PanelNuevaFactura.Controls.Add(Me.BtnFacturar)
        Me.PanelNuevaFactura.Controls.Add(Me.Label18)
        Me.PanelNuevaFactura.Controls.Add(Me.TexLocalidad)
        Me.PanelNuevaFactura.Controls.Add(Me.Label19)
        Me.PanelNuevaFactura.Controls.Add(Me.TexProvincia)
        Me.PanelNuevaFactura.Controls.Add(Me.Label20)
        Me.PanelNuevaFactura.Controls.Add(Me.TexCpostal)
        Me.PanelNuevaFactura.Controls.Add(Me.Label21)
        Me.PanelNuevaFactura.Controls.Add(Me.Texdireccion)
        Me.PanelNuevaFactura.Controls.Add(Me.Label22)
        Me.PanelNuevaFactura.Controls.Add(Me.TexNIF)
        Me.PanelNuevaFactura.Controls.Add(Me.Label23)
        Me.PanelNuevaFactura.Controls.Add(Me.TexNombre)
        Me.PanelNuevaFactura.Location = New System.Drawing.Point(12, 51)
        Me.PanelNuevaFactura.Name = "PanelNuevaFactura"
        Me.PanelNuevaFactura.Size = New System.Drawing.Size(606, 436)
        Me.PanelNuevaFactura.TabIndex = 56
        Me.PanelNuevaFactura.Visible = False
        '
        'ButtonTarjetaRegalo
        '
        Me.ButtonTarjetaRegalo.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonTarjetaRegalo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonTarjetaRegalo.Image = My.Resources.Resources.factura16x16
        Me.ButtonTarjetaRegalo.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ButtonTarjetaRegalo.Location = New System.Drawing.Point(398, 252)
        Me.ButtonTarjetaRegalo.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonTarjetaRegalo.Name = "ButtonTarjetaRegalo"
        Me.ButtonTarjetaRegalo.Padding = New System.Windows.Forms.Padding(4)
        Me.ButtonTarjetaRegalo.Size = New System.Drawing.Size(194, 52)
        Me.ButtonTarjetaRegalo.TabIndex = 75
        Me.ButtonTarjetaRegalo.Text = "TARJETA REGALO"
        Me.ButtonTarjetaRegalo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonTarjetaRegalo.UseVisualStyleBackColor = False
        '
        'ButtonBono
        '
        Me.ButtonBono.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonBono.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonBono.Image = My.Resources.Resources.factura16x16
        Me.ButtonBono.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ButtonBono.Location = New System.Drawing.Point(398, 312)
        Me.ButtonBono.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonBono.Name = "ButtonBono"
        Me.ButtonBono.Padding = New System.Windows.Forms.Padding(4)
        Me.ButtonBono.Size = New System.Drawing.Size(194, 52)
        Me.ButtonBono.TabIndex = 74
        Me.ButtonBono.Text = "BONO"
        Me.ButtonBono.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonBono.UseVisualStyleBackColor = False
        '
        'LabelCuentaId
        '
        Me.LabelCuentaId.AutoSize = True
        Me.LabelCuentaId.Location = New System.Drawing.Point(528, 62)
        Me.LabelCuentaId.Name = "LabelCuentaId"
        Me.LabelCuentaId.Size = New System.Drawing.Size(59, 16)
        Me.LabelCuentaId.TabIndex = 73
        Me.LabelCuentaId.Text = "cuentaId"
        Me.LabelCuentaId.Visible = False
        '
        'LabelMenor2
        '
        Me.LabelMenor2.AutoSize = True
        Me.LabelMenor2.ForeColor = System.Drawing.Color.Blue
        Me.LabelMenor2.Location = New System.Drawing.Point(65, 113)
        Me.LabelMenor2.Name = "LabelMenor2"
        Me.LabelMenor2.Size = New System.Drawing.Size(58, 16)
        Me.LabelMenor2.TabIndex = 71
        Me.LabelMenor2.Text = "MENOR"
        Me.LabelMenor2.Visible = False
        '
        'TextBoxMenor
        '
        Me.TextBoxMenor.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBoxMenor.Location = New System.Drawing.Point(129, 110)
        Me.TextBoxMenor.MaxLength = 70
        Me.TextBoxMenor.Name = "TextBoxMenor"
        Me.TextBoxMenor.ReadOnly = True
        Me.TextBoxMenor.Size = New System.Drawing.Size(450, 22)
        Me.TextBoxMenor.TabIndex = 70
        Me.TextBoxMenor.Visible = False
        '
        'LabelMenor1
        '
        Me.LabelMenor1.AutoSize = True
        Me.LabelMenor1.ForeColor = System.Drawing.Color.Blue
        Me.LabelMenor1.Location = New System.Drawing.Point(269, 63)
        Me.LabelMenor1.Name = "LabelMenor1"
        Me.LabelMenor1.Size = New System.Drawing.Size(131, 16)
        Me.LabelMenor1.TabIndex = 69
        Me.LabelMenor1.Text = "TUTOR DE MENOR"
        Me.LabelMenor1.Visible = False
        '
        'LabelIndiceFila
        '
        Me.LabelIndiceFila.AutoSize = True
        Me.LabelIndiceFila.Location = New System.Drawing.Point(528, 7)
        Me.LabelIndiceFila.Name = "LabelIndiceFila"
        Me.LabelIndiceFila.Size = New System.Drawing.Size(66, 16)
        Me.LabelIndiceFila.TabIndex = 68
        Me.LabelIndiceFila.Text = "indiceFila"
        Me.LabelIndiceFila.Visible = False
        '
        'LabelCitaId
        '
        Me.LabelCitaId.AutoSize = True
        Me.LabelCitaId.Location = New System.Drawing.Point(552, 24)
        Me.LabelCitaId.Name = "LabelCitaId"
        Me.LabelCitaId.Size = New System.Drawing.Size(40, 16)
        Me.LabelCitaId.TabIndex = 67
        Me.LabelCitaId.Text = "citaId"
        Me.LabelCitaId.Visible = False
        '
        'LabelPacienteCP
        '
        Me.LabelPacienteCP.AutoSize = True
        Me.LabelPacienteCP.Location = New System.Drawing.Point(514, 41)
        Me.LabelPacienteCP.Name = "LabelPacienteCP"
        Me.LabelPacienteCP.Size = New System.Drawing.Size(78, 16)
        Me.LabelPacienteCP.TabIndex = 66
        Me.LabelPacienteCP.Text = "pacienteCP"
        Me.LabelPacienteCP.Visible = False
        '
        'TexMovil
        '
        Me.TexMovil.Location = New System.Drawing.Point(338, 175)
        Me.TexMovil.MaxLength = 15
        Me.TexMovil.Name = "TexMovil"
        Me.TexMovil.Size = New System.Drawing.Size(77, 22)
        Me.TexMovil.TabIndex = 65
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(335, 156)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(40, 16)
        Me.Label15.TabIndex = 64
        Me.Label15.Text = "Móvil"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(20, 156)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(69, 16)
        Me.Label16.TabIndex = 63
        Me.Label16.Text = "Teléfonos"
        '
        'TexTelefono
        '
        Me.TexTelefono.Location = New System.Drawing.Point(23, 175)
        Me.TexTelefono.MaxLength = 40
        Me.TexTelefono.Name = "TexTelefono"
        Me.TexTelefono.Size = New System.Drawing.Size(306, 22)
        Me.TexTelefono.TabIndex = 49
        '
        'LabelConexionCreaGestionTitulo
        '
        Me.LabelConexionCreaGestionTitulo.AutoSize = True
        Me.LabelConexionCreaGestionTitulo.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelConexionCreaGestionTitulo.Location = New System.Drawing.Point(18, 18)
        Me.LabelConexionCreaGestionTitulo.Name = "LabelConexionCreaGestionTitulo"
        Me.LabelConexionCreaGestionTitulo.Size = New System.Drawing.Size(199, 24)
        Me.LabelConexionCreaGestionTitulo.TabIndex = 62
        Me.LabelConexionCreaGestionTitulo.Text = "Datos para la factura"
        '
        'BtnCerrar
        '
        Me.BtnCerrar.BackColor = System.Drawing.SystemColors.Control
        Me.BtnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCerrar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnCerrar.Image = My.Resources.Resources.cancelar
        Me.BtnCerrar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnCerrar.Location = New System.Drawing.Point(196, 369)
        Me.BtnCerrar.Name = "BtnCerrar"
        Me.BtnCerrar.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnCerrar.Size = New System.Drawing.Size(194, 52)
        Me.BtnCerrar.TabIndex = 55
        Me.BtnCerrar.Text = "CANCELAR"
        Me.BtnCerrar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnCerrar.UseVisualStyleBackColor = False
        '
        'BtnFacturar
        '
        Me.BtnFacturar.BackColor = System.Drawing.SystemColors.Control
        Me.BtnFacturar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnFacturar.Image = My.Resources.Resources.factura16x16
        Me.BtnFacturar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnFacturar.Location = New System.Drawing.Point(398, 369)
        Me.BtnFacturar.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnFacturar.Name = "BtnFacturar"
        Me.BtnFacturar.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnFacturar.Size = New System.Drawing.Size(194, 52)
        Me.BtnFacturar.TabIndex = 54
        Me.BtnFacturar.Text = "FACTURA"
        Me.BtnFacturar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnFacturar.UseVisualStyleBackColor = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(19, 244)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(68, 16)
        Me.Label18.TabIndex = 61
        Me.Label18.Text = "Localidad"
        '
        'TexLocalidad
        '
        Me.TexLocalidad.Location = New System.Drawing.Point(22, 263)
        Me.TexLocalidad.MaxLength = 35
        Me.TexLocalidad.Name = "TexLocalidad"
        Me.TexLocalidad.Size = New System.Drawing.Size(350, 22)
        Me.TexLocalidad.TabIndex = 51
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(86, 288)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(64, 16)
        Me.Label19.TabIndex = 60
        Me.Label19.Text = "Provincia"
        '
        'TexProvincia
        '
        Me.TexProvincia.Location = New System.Drawing.Point(79, 307)
        Me.TexProvincia.MaxLength = 25
        Me.TexProvincia.Name = "TexProvincia"
        Me.TexProvincia.Size = New System.Drawing.Size(250, 22)
        Me.TexProvincia.TabIndex = 53
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(25, 288)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(32, 16)
        Me.Label20.TabIndex = 59
        Me.Label20.Text = "C.P."
        '
        'TexCpostal
        '
        Me.TexCpostal.Location = New System.Drawing.Point(22, 307)
        Me.TexCpostal.MaxLength = 5
        Me.TexCpostal.Name = "TexCpostal"
        Me.TexCpostal.Size = New System.Drawing.Size(51, 22)
        Me.TexCpostal.TabIndex = 52
        Me.TexCpostal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(19, 200)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(65, 16)
        Me.Label21.TabIndex = 58
        Me.Label21.Text = "Dirección"
        '
        'Texdireccion
        '
        Me.Texdireccion.Location = New System.Drawing.Point(22, 219)
        Me.Texdireccion.MaxLength = 45
        Me.Texdireccion.Name = "Texdireccion"
        Me.Texdireccion.Size = New System.Drawing.Size(450, 22)
        Me.Texdireccion.TabIndex = 50
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(20, 63)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(40, 16)
        Me.Label22.TabIndex = 57
        Me.Label22.Text = "D.N.I."
        '
        'TexNIF
        '
        Me.TexNIF.Location = New System.Drawing.Point(23, 82)
        Me.TexNIF.MaxLength = 15
        Me.TexNIF.Name = "TexNIF"
        Me.TexNIF.Size = New System.Drawing.Size(114, 22)
        Me.TexNIF.TabIndex = 47
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(143, 64)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(127, 16)
        Me.Label23.TabIndex = 56
        Me.Label23.Text = "Apellidos y Nombre"
        '
        'TexNombre
        '
        Me.TexNombre.Location = New System.Drawing.Point(143, 82)
        Me.TexNombre.MaxLength = 70
        Me.TexNombre.Name = "TexNombre"
        Me.TexNombre.Size = New System.Drawing.Size(436, 22)
        Me.TexNombre.TabIndex = 48
        '
        'FormAgenda
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(966, 661)
        Me.Controls.Add(Me.ButtonDiaEspecifico)
        Me.Controls.Add(Me.ButtonSubPlantilla)
        Me.Controls.Add(Me.ButtonJustificante)
        Me.Controls.Add(Me.PanMarcarComo)
        Me.Controls.Add(Me.PanelObservaciones)
        Me.Controls.Add(Me.PanelNuevaFactura)
        Me.Controls.Add(Me.ButtonDetalleCita)
        Me.Controls.Add(Me.ButtonImprimirFactura)
        Me.Controls.Add(Me.ButtonObservaciones)
        Me.Controls.Add(Me.ButtonBloquear)
        Me.Controls.Add(Me.ButtonPermutarModoAgenda)
        Me.Controls.Add(Me.BtnDiaHoy)
        Me.Controls.Add(Me.BtnImprimir)
        Me.Controls.Add(Me.BtnVerPP)
        Me.Controls.Add(Me.BtnRefrescar)
        Me.Controls.Add(Me.BtnPaciente)
        Me.Controls.Add(Me.BtnBuscarPaciente)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.BtnAlmanaque)
        Me.Controls.Add(Me.LabHoy)
        Me.Controls.Add(Me.BtnProximoPaciente)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.BtnDiaMas)
        Me.Controls.Add(Me.LabFecha)
        Me.Controls.Add(Me.DGV)
        Me.Controls.Add(Me.BtnDiaMenos)
        Me.Controls.Add(Me.LabHanLLegado)
        Me.Controls.Add(Me.LabHuecosLibres)
        Me.Controls.Add(Me.LabHuecosOcupados)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "FormAgenda"
        Me.Text = "Agenda de citas."
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuYaCitado.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.PanMarcarComo.ResumeLayout(False)
        Me.PanMarcarComo.PerformLayout()
        CType(Me.PicLogoMarcarComo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuCitarMulti.ResumeLayout(False)
        Me.ContextMenuCitarUno.ResumeLayout(False)
        Me.ContextMenuLed.ResumeLayout(False)
        Me.ContextMenuStripLlego.ResumeLayout(False)
        Me.PanelObservaciones.ResumeLayout(False)
        Me.PanelObservaciones.PerformLayout()
        Me.PanelNuevaFactura.ResumeLayout(False)
        Me.PanelNuevaFactura.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
