<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormHCU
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormHCU))
        Me.LabPaciente = New System.Windows.Forms.Label()
        Me.LabAlertas = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BtnAntecedentes = New System.Windows.Forms.Button()
        Me.BtnRecetas = New System.Windows.Forms.Button()
        Me.BtnHoyTratamiento = New System.Windows.Forms.Button()
        Me.BtnListaTratamiento = New System.Windows.Forms.Button()
        Me.BtnAmpliaTratamiento = New System.Windows.Forms.Button()
        Me.BtnHoyReconocimiento = New System.Windows.Forms.Button()
        Me.BtnListaReconocimiento = New System.Windows.Forms.Button()
        Me.BtnAmpliaReconocimiento = New System.Windows.Forms.Button()
        Me.BtnFotosDoble = New System.Windows.Forms.Button()
        Me.BtnFotos = New System.Windows.Forms.Button()
        Me.ButtonSalvar = New System.Windows.Forms.Button()
        Me.ButtonInformePDF = New System.Windows.Forms.Button()
        Me.PanTratamiento = New System.Windows.Forms.Panel()
        Me.TexTratamiento = New System.Windows.Forms.TextBox()
        Me.LabTratamiento = New System.Windows.Forms.Label()
        Me.PanReconocimiento = New System.Windows.Forms.Panel()
        Me.TexReconocimiento = New System.Windows.Forms.TextBox()
        Me.LabReconocimiento = New System.Windows.Forms.Label()
        Me.ButtonAntecedentes = New System.Windows.Forms.Button()
        Me.PanelInformeTXT = New System.Windows.Forms.Panel()
        Me.LabelSaltosLinea = New System.Windows.Forms.Label()
        Me.ComboBoxLineasBlanco = New System.Windows.Forms.ComboBox()
        Me.ButtonGenerarPDF = New System.Windows.Forms.Button()
        Me.ButtonCancelarPDF = New System.Windows.Forms.Button()
        Me.CheckBoxMembrete = New System.Windows.Forms.CheckBox()
        Me.CheckBoxLeyendaTratamiento = New System.Windows.Forms.CheckBox()
        Me.CheckBoxTratamiento = New System.Windows.Forms.CheckBox()
        Me.CheckBoxLeyendaReconocimiento = New System.Windows.Forms.CheckBox()
        Me.CheckBoxReconocimiento = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LabelUltimoAcceso = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LabelEspecialidad = New System.Windows.Forms.Label()
        Me.TimerAlertas = New System.Windows.Forms.Timer(Me.components)
        Me.PanTratamiento.SuspendLayout()
        Me.PanReconocimiento.SuspendLayout()
        Me.PanelInformeTXT.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabPaciente
        '
        Me.LabPaciente.AutoSize = True
        Me.LabPaciente.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabPaciente.ForeColor = System.Drawing.Color.Navy
        Me.LabPaciente.Location = New System.Drawing.Point(12, 39)
        Me.LabPaciente.Name = "LabPaciente"
        Me.LabPaciente.Size = New System.Drawing.Size(79, 20)
        Me.LabPaciente.TabIndex = 34
        Me.LabPaciente.Text = "Paciente"
        '
        'LabAlertas
        '
        Me.LabAlertas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabAlertas.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabAlertas.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabAlertas.ForeColor = System.Drawing.Color.Yellow
        Me.LabAlertas.Location = New System.Drawing.Point(258, 9)
        Me.LabAlertas.Name = "LabAlertas"
        Me.LabAlertas.Size = New System.Drawing.Size(321, 20)
        Me.LabAlertas.TabIndex = 35
        Me.LabAlertas.Text = "Alertas"
        Me.LabAlertas.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BtnAntecedentes
        '
        Me.BtnAntecedentes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnAntecedentes.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BtnAntecedentes.Image = CType(resources.GetObject("BtnAntecedentes.Image"), System.Drawing.Image)
        Me.BtnAntecedentes.Location = New System.Drawing.Point(715, 7)
        Me.BtnAntecedentes.Name = "BtnAntecedentes"
        Me.BtnAntecedentes.Size = New System.Drawing.Size(26, 26)
        Me.BtnAntecedentes.TabIndex = 41
        Me.BtnAntecedentes.TabStop = False
        Me.BtnAntecedentes.Text = " "
        Me.ToolTip1.SetToolTip(Me.BtnAntecedentes, "Ficha del paciente")
        Me.BtnAntecedentes.UseVisualStyleBackColor = False
        '
        'BtnRecetas
        '
        Me.BtnRecetas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnRecetas.BackColor = System.Drawing.Color.Transparent
        Me.BtnRecetas.FlatAppearance.BorderSize = 0
        Me.BtnRecetas.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnRecetas.Image = My.Resources.Resources.receta
        Me.BtnRecetas.Location = New System.Drawing.Point(742, 89)
        Me.BtnRecetas.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnRecetas.Name = "BtnRecetas"
        Me.BtnRecetas.Size = New System.Drawing.Size(26, 26)
        Me.BtnRecetas.TabIndex = 40
        Me.BtnRecetas.TabStop = False
        Me.BtnRecetas.Text = "Recetar"
        Me.ToolTip1.SetToolTip(Me.BtnRecetas, "Recetar... Tecla F8.")
        Me.BtnRecetas.UseVisualStyleBackColor = False
        '
        'BtnHoyTratamiento
        '
        Me.BtnHoyTratamiento.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnHoyTratamiento.BackColor = System.Drawing.Color.Transparent
        Me.BtnHoyTratamiento.FlatAppearance.BorderSize = 0
        Me.BtnHoyTratamiento.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnHoyTratamiento.Image = My.Resources.Resources.calendar
        Me.BtnHoyTratamiento.Location = New System.Drawing.Point(741, 60)
        Me.BtnHoyTratamiento.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnHoyTratamiento.Name = "BtnHoyTratamiento"
        Me.BtnHoyTratamiento.Size = New System.Drawing.Size(26, 26)
        Me.BtnHoyTratamiento.TabIndex = 26
        Me.BtnHoyTratamiento.TabStop = False
        Me.ToolTip1.SetToolTip(Me.BtnHoyTratamiento, "Inserta la fecha de hoy.  Tecla F2 ")
        Me.BtnHoyTratamiento.UseVisualStyleBackColor = False
        '
        'BtnListaTratamiento
        '
        Me.BtnListaTratamiento.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnListaTratamiento.BackColor = System.Drawing.Color.Transparent
        Me.BtnListaTratamiento.FlatAppearance.BorderSize = 0
        Me.BtnListaTratamiento.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnListaTratamiento.Image = My.Resources.Resources.mas_cosas
        Me.BtnListaTratamiento.Location = New System.Drawing.Point(743, 31)
        Me.BtnListaTratamiento.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnListaTratamiento.Name = "BtnListaTratamiento"
        Me.BtnListaTratamiento.Size = New System.Drawing.Size(26, 26)
        Me.BtnListaTratamiento.TabIndex = 30
        Me.BtnListaTratamiento.TabStop = False
        Me.ToolTip1.SetToolTip(Me.BtnListaTratamiento, "Opciones predefinidas. Tecla F1")
        Me.BtnListaTratamiento.UseVisualStyleBackColor = False
        '
        'BtnAmpliaTratamiento
        '
        Me.BtnAmpliaTratamiento.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnAmpliaTratamiento.BackColor = System.Drawing.Color.Transparent
        Me.BtnAmpliaTratamiento.FlatAppearance.BorderSize = 0
        Me.BtnAmpliaTratamiento.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnAmpliaTratamiento.Image = CType(resources.GetObject("BtnAmpliaTratamiento.Image"), System.Drawing.Image)
        Me.BtnAmpliaTratamiento.Location = New System.Drawing.Point(741, 2)
        Me.BtnAmpliaTratamiento.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnAmpliaTratamiento.Name = "BtnAmpliaTratamiento"
        Me.BtnAmpliaTratamiento.Size = New System.Drawing.Size(26, 26)
        Me.BtnAmpliaTratamiento.TabIndex = 50
        Me.BtnAmpliaTratamiento.TabStop = False
        Me.ToolTip1.SetToolTip(Me.BtnAmpliaTratamiento, "Ampliar verticalmente. Tecla F4.")
        Me.BtnAmpliaTratamiento.UseVisualStyleBackColor = False
        '
        'BtnHoyReconocimiento
        '
        Me.BtnHoyReconocimiento.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnHoyReconocimiento.BackColor = System.Drawing.Color.Transparent
        Me.BtnHoyReconocimiento.FlatAppearance.BorderSize = 0
        Me.BtnHoyReconocimiento.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnHoyReconocimiento.Image = My.Resources.Resources.calendar
        Me.BtnHoyReconocimiento.Location = New System.Drawing.Point(741, 63)
        Me.BtnHoyReconocimiento.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnHoyReconocimiento.Name = "BtnHoyReconocimiento"
        Me.BtnHoyReconocimiento.Size = New System.Drawing.Size(26, 26)
        Me.BtnHoyReconocimiento.TabIndex = 36
        Me.BtnHoyReconocimiento.TabStop = False
        Me.ToolTip1.SetToolTip(Me.BtnHoyReconocimiento, "Inserta la fecha de hoy.  Tecla F2 ")
        Me.BtnHoyReconocimiento.UseVisualStyleBackColor = False
        '
        'BtnListaReconocimiento
        '
        Me.BtnListaReconocimiento.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnListaReconocimiento.BackColor = System.Drawing.Color.Transparent
        Me.BtnListaReconocimiento.FlatAppearance.BorderSize = 0
        Me.BtnListaReconocimiento.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnListaReconocimiento.Image = My.Resources.Resources.mas_cosas
        Me.BtnListaReconocimiento.Location = New System.Drawing.Point(742, 33)
        Me.BtnListaReconocimiento.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnListaReconocimiento.Name = "BtnListaReconocimiento"
        Me.BtnListaReconocimiento.Size = New System.Drawing.Size(26, 26)
        Me.BtnListaReconocimiento.TabIndex = 38
        Me.BtnListaReconocimiento.TabStop = False
        Me.ToolTip1.SetToolTip(Me.BtnListaReconocimiento, "Opciones predefinidas. Tecla F1")
        Me.BtnListaReconocimiento.UseVisualStyleBackColor = False
        '
        'BtnAmpliaReconocimiento
        '
        Me.BtnAmpliaReconocimiento.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnAmpliaReconocimiento.BackColor = System.Drawing.Color.Transparent
        Me.BtnAmpliaReconocimiento.FlatAppearance.BorderSize = 0
        Me.BtnAmpliaReconocimiento.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnAmpliaReconocimiento.Image = CType(resources.GetObject("BtnAmpliaReconocimiento.Image"), System.Drawing.Image)
        Me.BtnAmpliaReconocimiento.Location = New System.Drawing.Point(741, 3)
        Me.BtnAmpliaReconocimiento.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnAmpliaReconocimiento.Name = "BtnAmpliaReconocimiento"
        Me.BtnAmpliaReconocimiento.Size = New System.Drawing.Size(26, 26)
        Me.BtnAmpliaReconocimiento.TabIndex = 48
        Me.BtnAmpliaReconocimiento.TabStop = False
        Me.ToolTip1.SetToolTip(Me.BtnAmpliaReconocimiento, "Ampliar verticalmente. Tecla F4.")
        Me.BtnAmpliaReconocimiento.UseVisualStyleBackColor = False
        '
        'BtnFotosDoble
        '
        Me.BtnFotosDoble.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnFotosDoble.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BtnFotosDoble.Image = CType(resources.GetObject("BtnFotosDoble.Image"), System.Drawing.Image)
        Me.BtnFotosDoble.Location = New System.Drawing.Point(682, 7)
        Me.BtnFotosDoble.Name = "BtnFotosDoble"
        Me.BtnFotosDoble.Size = New System.Drawing.Size(26, 26)
        Me.BtnFotosDoble.TabIndex = 56
        Me.BtnFotosDoble.TabStop = False
        Me.ToolTip1.SetToolTip(Me.BtnFotosDoble, "Visor Doble Fotos")
        Me.BtnFotosDoble.UseVisualStyleBackColor = False
        '
        'BtnFotos
        '
        Me.BtnFotos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnFotos.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BtnFotos.Image = CType(resources.GetObject("BtnFotos.Image"), System.Drawing.Image)
        Me.BtnFotos.Location = New System.Drawing.Point(649, 7)
        Me.BtnFotos.Name = "BtnFotos"
        Me.BtnFotos.Size = New System.Drawing.Size(26, 26)
        Me.BtnFotos.TabIndex = 55
        Me.BtnFotos.TabStop = False
        Me.ToolTip1.SetToolTip(Me.BtnFotos, "Acceso a fotos")
        Me.BtnFotos.UseVisualStyleBackColor = False
        '
        'ButtonSalvar
        '
        Me.ButtonSalvar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonSalvar.Image = My.Resources.Resources.salvar
        Me.ButtonSalvar.Location = New System.Drawing.Point(748, 7)
        Me.ButtonSalvar.Name = "ButtonSalvar"
        Me.ButtonSalvar.Size = New System.Drawing.Size(26, 26)
        Me.ButtonSalvar.TabIndex = 59
        Me.ButtonSalvar.TabStop = False
        Me.ButtonSalvar.Text = " "
        Me.ToolTip1.SetToolTip(Me.ButtonSalvar, "Grabar visita")
        Me.ButtonSalvar.UseVisualStyleBackColor = False
        '
        'ButtonInformePDF
        '
        Me.ButtonInformePDF.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonInformePDF.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonInformePDF.Image = My.Resources.Resources.report
        Me.ButtonInformePDF.Location = New System.Drawing.Point(616, 7)
        Me.ButtonInformePDF.Name = "ButtonInformePDF"
        Me.ButtonInformePDF.Size = New System.Drawing.Size(26, 26)
        Me.ButtonInformePDF.TabIndex = 66
        Me.ButtonInformePDF.TabStop = False
        Me.ToolTip1.SetToolTip(Me.ButtonInformePDF, "Generar informe en PDF")
        Me.ButtonInformePDF.UseVisualStyleBackColor = False
        '
        'PanTratamiento
        '
        Me.PanTratamiento.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanTratamiento.BackColor = System.Drawing.Color.LightSlateGray
        Me.PanTratamiento.Controls.Add(Me.TexTratamiento)
        Me.PanTratamiento.Controls.Add(Me.LabTratamiento)
        Me.PanTratamiento.Controls.Add(Me.BtnRecetas)
        Me.PanTratamiento.Controls.Add(Me.BtnHoyTratamiento)
        Me.PanTratamiento.Controls.Add(Me.BtnListaTratamiento)
        Me.PanTratamiento.Controls.Add(Me.BtnAmpliaTratamiento)
        Me.PanTratamiento.Location = New System.Drawing.Point(6, 302)
        Me.PanTratamiento.Name = "PanTratamiento"
        Me.PanTratamiento.Size = New System.Drawing.Size(770, 214)
        Me.PanTratamiento.TabIndex = 44
        '
        'TexTratamiento
        '
        Me.TexTratamiento.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TexTratamiento.BackColor = System.Drawing.Color.White
        Me.TexTratamiento.Location = New System.Drawing.Point(2, 19)
        Me.TexTratamiento.Multiline = True
        Me.TexTratamiento.Name = "TexTratamiento"
        Me.TexTratamiento.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TexTratamiento.Size = New System.Drawing.Size(739, 193)
        Me.TexTratamiento.TabIndex = 0
        Me.TexTratamiento.Tag = "Tratamiento"
        '
        'LabTratamiento
        '
        Me.LabTratamiento.BackColor = System.Drawing.Color.LightSlateGray
        Me.LabTratamiento.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabTratamiento.ForeColor = System.Drawing.Color.White
        Me.LabTratamiento.Location = New System.Drawing.Point(2, 2)
        Me.LabTratamiento.Name = "LabTratamiento"
        Me.LabTratamiento.Size = New System.Drawing.Size(146, 19)
        Me.LabTratamiento.TabIndex = 7
        Me.LabTratamiento.Text = "Tratamiento"
        '
        'PanReconocimiento
        '
        Me.PanReconocimiento.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanReconocimiento.BackColor = System.Drawing.Color.LightSlateGray
        Me.PanReconocimiento.Controls.Add(Me.BtnHoyReconocimiento)
        Me.PanReconocimiento.Controls.Add(Me.TexReconocimiento)
        Me.PanReconocimiento.Controls.Add(Me.BtnListaReconocimiento)
        Me.PanReconocimiento.Controls.Add(Me.BtnAmpliaReconocimiento)
        Me.PanReconocimiento.Controls.Add(Me.LabReconocimiento)
        Me.PanReconocimiento.Location = New System.Drawing.Point(6, 102)
        Me.PanReconocimiento.Name = "PanReconocimiento"
        Me.PanReconocimiento.Size = New System.Drawing.Size(770, 251)
        Me.PanReconocimiento.TabIndex = 42
        '
        'TexReconocimiento
        '
        Me.TexReconocimiento.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TexReconocimiento.BackColor = System.Drawing.Color.White
        Me.TexReconocimiento.Location = New System.Drawing.Point(2, 19)
        Me.TexReconocimiento.Multiline = True
        Me.TexReconocimiento.Name = "TexReconocimiento"
        Me.TexReconocimiento.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TexReconocimiento.Size = New System.Drawing.Size(739, 230)
        Me.TexReconocimiento.TabIndex = 0
        Me.TexReconocimiento.Tag = "Reconocimiento"
        '
        'LabReconocimiento
        '
        Me.LabReconocimiento.BackColor = System.Drawing.Color.LightSlateGray
        Me.LabReconocimiento.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabReconocimiento.ForeColor = System.Drawing.Color.White
        Me.LabReconocimiento.Location = New System.Drawing.Point(2, 1)
        Me.LabReconocimiento.Name = "LabReconocimiento"
        Me.LabReconocimiento.Size = New System.Drawing.Size(271, 19)
        Me.LabReconocimiento.TabIndex = 5
        Me.LabReconocimiento.Text = "Reconocimiento"
        '
        'ButtonAntecedentes
        '
        Me.ButtonAntecedentes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonAntecedentes.Image = My.Resources.Resources.mas_cosas
        Me.ButtonAntecedentes.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonAntecedentes.Location = New System.Drawing.Point(616, 37)
        Me.ButtonAntecedentes.Name = "ButtonAntecedentes"
        Me.ButtonAntecedentes.Size = New System.Drawing.Size(162, 23)
        Me.ButtonAntecedentes.TabIndex = 64
        Me.ButtonAntecedentes.Text = "Antecedentes"
        Me.ButtonAntecedentes.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonAntecedentes.UseVisualStyleBackColor = True
        '
        'PanelInformeTXT
        '
        Me.PanelInformeTXT.Controls.Add(Me.LabelSaltosLinea)
        Me.PanelInformeTXT.Controls.Add(Me.ComboBoxLineasBlanco)
        Me.PanelInformeTXT.Controls.Add(Me.ButtonGenerarPDF)
        Me.PanelInformeTXT.Controls.Add(Me.ButtonCancelarPDF)
        Me.PanelInformeTXT.Controls.Add(Me.CheckBoxMembrete)
        Me.PanelInformeTXT.Controls.Add(Me.CheckBoxLeyendaTratamiento)
        Me.PanelInformeTXT.Controls.Add(Me.CheckBoxTratamiento)
        Me.PanelInformeTXT.Controls.Add(Me.CheckBoxLeyendaReconocimiento)
        Me.PanelInformeTXT.Controls.Add(Me.CheckBoxReconocimiento)
        Me.PanelInformeTXT.Controls.Add(Me.Label2)
        Me.PanelInformeTXT.Location = New System.Drawing.Point(211, 261)
        Me.PanelInformeTXT.Name = "PanelInformeTXT"
        Me.PanelInformeTXT.Size = New System.Drawing.Size(432, 196)
        Me.PanelInformeTXT.TabIndex = 49
        Me.PanelInformeTXT.Visible = False
        '
        'LabelSaltosLinea
        '
        Me.LabelSaltosLinea.AutoSize = True
        Me.LabelSaltosLinea.Location = New System.Drawing.Point(14, 132)
        Me.LabelSaltosLinea.Name = "LabelSaltosLinea"
        Me.LabelSaltosLinea.Size = New System.Drawing.Size(280, 16)
        Me.LabelSaltosLinea.TabIndex = 13
        Me.LabelSaltosLinea.Text = "Nº de línea en blanco al comienzo del informe"
        Me.LabelSaltosLinea.Visible = False
        '
        'ComboBoxLineasBlanco
        '
        Me.ComboBoxLineasBlanco.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxLineasBlanco.FormattingEnabled = True
        Me.ComboBoxLineasBlanco.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.ComboBoxLineasBlanco.Location = New System.Drawing.Point(300, 124)
        Me.ComboBoxLineasBlanco.Name = "ComboBoxLineasBlanco"
        Me.ComboBoxLineasBlanco.Size = New System.Drawing.Size(51, 24)
        Me.ComboBoxLineasBlanco.TabIndex = 12
        Me.ComboBoxLineasBlanco.Visible = False
        '
        'ButtonGenerarPDF
        '
        Me.ButtonGenerarPDF.Location = New System.Drawing.Point(287, 158)
        Me.ButtonGenerarPDF.Name = "ButtonGenerarPDF"
        Me.ButtonGenerarPDF.Size = New System.Drawing.Size(132, 23)
        Me.ButtonGenerarPDF.TabIndex = 11
        Me.ButtonGenerarPDF.Text = "Generar PDF"
        Me.ButtonGenerarPDF.UseVisualStyleBackColor = True
        '
        'ButtonCancelarPDF
        '
        Me.ButtonCancelarPDF.Location = New System.Drawing.Point(206, 158)
        Me.ButtonCancelarPDF.Name = "ButtonCancelarPDF"
        Me.ButtonCancelarPDF.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancelarPDF.TabIndex = 10
        Me.ButtonCancelarPDF.Text = "Cancelar"
        Me.ButtonCancelarPDF.UseVisualStyleBackColor = True
        '
        'CheckBoxMembrete
        '
        Me.CheckBoxMembrete.AutoSize = True
        Me.CheckBoxMembrete.Checked = True
        Me.CheckBoxMembrete.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxMembrete.Location = New System.Drawing.Point(17, 108)
        Me.CheckBoxMembrete.Name = "CheckBoxMembrete"
        Me.CheckBoxMembrete.Size = New System.Drawing.Size(134, 20)
        Me.CheckBoxMembrete.TabIndex = 9
        Me.CheckBoxMembrete.Text = "Dibujar membrete"
        Me.CheckBoxMembrete.UseVisualStyleBackColor = True
        '
        'CheckBoxLeyendaTratamiento
        '
        Me.CheckBoxLeyendaTratamiento.AutoSize = True
        Me.CheckBoxLeyendaTratamiento.Checked = True
        Me.CheckBoxLeyendaTratamiento.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxLeyendaTratamiento.Location = New System.Drawing.Point(185, 67)
        Me.CheckBoxLeyendaTratamiento.Name = "CheckBoxLeyendaTratamiento"
        Me.CheckBoxLeyendaTratamiento.Size = New System.Drawing.Size(198, 20)
        Me.CheckBoxLeyendaTratamiento.TabIndex = 6
        Me.CheckBoxLeyendaTratamiento.Text = "Insertar leyenda Tratamiento"
        Me.CheckBoxLeyendaTratamiento.UseVisualStyleBackColor = True
        '
        'CheckBoxTratamiento
        '
        Me.CheckBoxTratamiento.AutoSize = True
        Me.CheckBoxTratamiento.Checked = True
        Me.CheckBoxTratamiento.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxTratamiento.Location = New System.Drawing.Point(17, 67)
        Me.CheckBoxTratamiento.Name = "CheckBoxTratamiento"
        Me.CheckBoxTratamiento.Size = New System.Drawing.Size(136, 20)
        Me.CheckBoxTratamiento.TabIndex = 4
        Me.CheckBoxTratamiento.Text = "Incluir Tratamiento"
        Me.CheckBoxTratamiento.UseVisualStyleBackColor = True
        '
        'CheckBoxLeyendaReconocimiento
        '
        Me.CheckBoxLeyendaReconocimiento.AutoSize = True
        Me.CheckBoxLeyendaReconocimiento.Checked = True
        Me.CheckBoxLeyendaReconocimiento.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxLeyendaReconocimiento.Location = New System.Drawing.Point(185, 43)
        Me.CheckBoxLeyendaReconocimiento.Name = "CheckBoxLeyendaReconocimiento"
        Me.CheckBoxLeyendaReconocimiento.Size = New System.Drawing.Size(224, 20)
        Me.CheckBoxLeyendaReconocimiento.TabIndex = 2
        Me.CheckBoxLeyendaReconocimiento.Text = "Insertar leyenda Reconocimiento"
        Me.CheckBoxLeyendaReconocimiento.UseVisualStyleBackColor = True
        '
        'CheckBoxReconocimiento
        '
        Me.CheckBoxReconocimiento.AutoSize = True
        Me.CheckBoxReconocimiento.Checked = True
        Me.CheckBoxReconocimiento.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxReconocimiento.Location = New System.Drawing.Point(17, 43)
        Me.CheckBoxReconocimiento.Name = "CheckBoxReconocimiento"
        Me.CheckBoxReconocimiento.Size = New System.Drawing.Size(162, 20)
        Me.CheckBoxReconocimiento.TabIndex = 1
        Me.CheckBoxReconocimiento.Text = "Incluir Reconocimiento"
        Me.CheckBoxReconocimiento.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(223, 16)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Opciones impresión informe en PDF"
        '
        'LabelUltimoAcceso
        '
        Me.LabelUltimoAcceso.AutoSize = True
        Me.LabelUltimoAcceso.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelUltimoAcceso.ForeColor = System.Drawing.Color.Navy
        Me.LabelUltimoAcceso.Location = New System.Drawing.Point(145, 67)
        Me.LabelUltimoAcceso.Name = "LabelUltimoAcceso"
        Me.LabelUltimoAcceso.Size = New System.Drawing.Size(149, 20)
        Me.LabelUltimoAcceso.TabIndex = 67
        Me.LabelUltimoAcceso.Text = "00/00/0000 00:00"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Navy
        Me.Label1.Location = New System.Drawing.Point(12, 67)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(127, 20)
        Me.Label1.TabIndex = 68
        Me.Label1.Text = "Último acceso:"
        '
        'LabelEspecialidad
        '
        Me.LabelEspecialidad.AutoSize = True
        Me.LabelEspecialidad.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelEspecialidad.ForeColor = System.Drawing.Color.Navy
        Me.LabelEspecialidad.Location = New System.Drawing.Point(13, 12)
        Me.LabelEspecialidad.Name = "LabelEspecialidad"
        Me.LabelEspecialidad.Size = New System.Drawing.Size(111, 20)
        Me.LabelEspecialidad.TabIndex = 69
        Me.LabelEspecialidad.Text = "Especialidad"
        '
        'TimerAlertas
        '
        Me.TimerAlertas.Interval = 500
        '
        'FormHCU
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(784, 523)
        Me.Controls.Add(Me.LabelEspecialidad)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LabelUltimoAcceso)
        Me.Controls.Add(Me.PanelInformeTXT)
        Me.Controls.Add(Me.ButtonInformePDF)
        Me.Controls.Add(Me.ButtonAntecedentes)
        Me.Controls.Add(Me.ButtonSalvar)
        Me.Controls.Add(Me.BtnFotosDoble)
        Me.Controls.Add(Me.BtnFotos)
        Me.Controls.Add(Me.BtnAntecedentes)
        Me.Controls.Add(Me.LabPaciente)
        Me.Controls.Add(Me.LabAlertas)
        Me.Controls.Add(Me.PanTratamiento)
        Me.Controls.Add(Me.PanReconocimiento)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "FormHCU"
        Me.Text = "Detalle visita"
        Me.PanTratamiento.ResumeLayout(False)
        Me.PanTratamiento.PerformLayout()
        Me.PanReconocimiento.ResumeLayout(False)
        Me.PanReconocimiento.PerformLayout()
        Me.PanelInformeTXT.ResumeLayout(False)
        Me.PanelInformeTXT.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabPaciente As System.Windows.Forms.Label
    Friend WithEvents LabAlertas As System.Windows.Forms.Label
    Friend WithEvents BtnAntecedentes As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents PanTratamiento As System.Windows.Forms.Panel
    Friend WithEvents TexTratamiento As System.Windows.Forms.TextBox
    Friend WithEvents LabTratamiento As System.Windows.Forms.Label
    Friend WithEvents BtnRecetas As System.Windows.Forms.Button
    Friend WithEvents BtnHoyTratamiento As System.Windows.Forms.Button
    Friend WithEvents BtnListaTratamiento As System.Windows.Forms.Button
    Friend WithEvents BtnAmpliaTratamiento As System.Windows.Forms.Button
    Friend WithEvents PanReconocimiento As System.Windows.Forms.Panel
    Friend WithEvents LabReconocimiento As System.Windows.Forms.Label
    Friend WithEvents TexReconocimiento As System.Windows.Forms.TextBox
    Friend WithEvents BtnListaReconocimiento As System.Windows.Forms.Button
    Friend WithEvents BtnHoyReconocimiento As System.Windows.Forms.Button
    Friend WithEvents BtnAmpliaReconocimiento As System.Windows.Forms.Button
    Friend WithEvents BtnFotosDoble As System.Windows.Forms.Button
    Friend WithEvents BtnFotos As System.Windows.Forms.Button
    Friend WithEvents ButtonSalvar As System.Windows.Forms.Button
    Friend WithEvents ButtonAntecedentes As System.Windows.Forms.Button
    Friend WithEvents ButtonInformePDF As System.Windows.Forms.Button
    Friend WithEvents PanelInformeTXT As System.Windows.Forms.Panel
    Friend WithEvents CheckBoxMembrete As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxLeyendaTratamiento As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxTratamiento As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxLeyendaReconocimiento As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxReconocimiento As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ButtonGenerarPDF As System.Windows.Forms.Button
    Friend WithEvents ButtonCancelarPDF As System.Windows.Forms.Button
    Friend WithEvents LabelSaltosLinea As System.Windows.Forms.Label
    Friend WithEvents ComboBoxLineasBlanco As System.Windows.Forms.ComboBox
    Friend WithEvents LabelUltimoAcceso As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LabelEspecialidad As System.Windows.Forms.Label
    Friend WithEvents TimerAlertas As System.Windows.Forms.Timer

End Class
