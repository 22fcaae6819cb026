<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormVisita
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormVisita))
        Me.DTPfechaC = New System.Windows.Forms.DateTimePicker()
        Me.LabelFecha = New System.Windows.Forms.Label()
        Me.MonthCalendar1 = New System.Windows.Forms.MonthCalendar()
        Me.LabPaciente = New System.Windows.Forms.Label()
        Me.LabAlertas = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BtnAntecedentes = New System.Windows.Forms.Button()
        Me.BtnRecetas = New System.Windows.Forms.Button()
        Me.BtnHoyTratamiento = New System.Windows.Forms.Button()
        Me.BtnListaTratamiento = New System.Windows.Forms.Button()
        Me.BtnAmpliaTratamiento = New System.Windows.Forms.Button()
        Me.BtnListaDiagnostico = New System.Windows.Forms.Button()
        Me.BtnHoyDiagnostico = New System.Windows.Forms.Button()
        Me.BtnAmpliaDiagnostico = New System.Windows.Forms.Button()
        Me.BtnHoyReconocimiento = New System.Windows.Forms.Button()
        Me.BtnListaReconocimiento = New System.Windows.Forms.Button()
        Me.BtnAmpliaReconocimiento = New System.Windows.Forms.Button()
        Me.BtnFotosDoble = New System.Windows.Forms.Button()
        Me.BtnFotos = New System.Windows.Forms.Button()
        Me.BtnInforme = New System.Windows.Forms.Button()
        Me.BtnHoyMotivo = New System.Windows.Forms.Button()
        Me.BtnAmpliaMotivo = New System.Windows.Forms.Button()
        Me.ButtonSalvar = New System.Windows.Forms.Button()
        Me.BtnListaMotivo = New System.Windows.Forms.Button()
        Me.ButtonInformePDF = New System.Windows.Forms.Button()
        Me.PanTratamiento = New System.Windows.Forms.Panel()
        Me.TexTratamiento = New System.Windows.Forms.TextBox()
        Me.LabTratamiento = New System.Windows.Forms.Label()
        Me.PanReconocimiento = New System.Windows.Forms.Panel()
        Me.TexReconocimiento = New System.Windows.Forms.TextBox()
        Me.LabReconocimiento = New System.Windows.Forms.Label()
        Me.PanDiagnostico = New System.Windows.Forms.Panel()
        Me.TexDiagnostico = New System.Windows.Forms.TextBox()
        Me.LabDiagnostico = New System.Windows.Forms.Label()
        Me.LabelMedico = New System.Windows.Forms.Label()
        Me.PanelMotivo = New System.Windows.Forms.Panel()
        Me.TextBoxMotivoConsulta = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ButtonEvolucion = New System.Windows.Forms.Button()
        Me.ButtonAntecedentes = New System.Windows.Forms.Button()
        Me.PanelInformeTXT = New System.Windows.Forms.Panel()
        Me.LabelSaltosLinea = New System.Windows.Forms.Label()
        Me.ComboBoxLineasBlanco = New System.Windows.Forms.ComboBox()
        Me.ButtonGenerarPDF = New System.Windows.Forms.Button()
        Me.ButtonCancelarPDF = New System.Windows.Forms.Button()
        Me.CheckBoxMembrete = New System.Windows.Forms.CheckBox()
        Me.CheckBoxLeyendaMotivo = New System.Windows.Forms.CheckBox()
        Me.CheckBoxMotivo = New System.Windows.Forms.CheckBox()
        Me.CheckBoxLeyendaTratamiento = New System.Windows.Forms.CheckBox()
        Me.CheckBoxLeyendaDiagnostico = New System.Windows.Forms.CheckBox()
        Me.CheckBoxTratamiento = New System.Windows.Forms.CheckBox()
        Me.CheckBoxDiagnostico = New System.Windows.Forms.CheckBox()
        Me.CheckBoxLeyendaReconocimiento = New System.Windows.Forms.CheckBox()
        Me.CheckBoxReconocimiento = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PanTratamiento.SuspendLayout()
        Me.PanReconocimiento.SuspendLayout()
        Me.PanDiagnostico.SuspendLayout()
        Me.PanelMotivo.SuspendLayout()
        Me.PanelInformeTXT.SuspendLayout()
        Me.SuspendLayout()
        '
        'DTPfechaC
        '
        Me.DTPfechaC.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DTPfechaC.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTPfechaC.Location = New System.Drawing.Point(725, 36)
        Me.DTPfechaC.MaxDate = New Date(2099, 12, 31, 0, 0, 0, 0)
        Me.DTPfechaC.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.DTPfechaC.Name = "DTPfechaC"
        Me.DTPfechaC.Size = New System.Drawing.Size(93, 22)
        Me.DTPfechaC.TabIndex = 0
        '
        'LabelFecha
        '
        Me.LabelFecha.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelFecha.AutoSize = True
        Me.LabelFecha.Location = New System.Drawing.Point(601, 42)
        Me.LabelFecha.Name = "LabelFecha"
        Me.LabelFecha.Size = New System.Drawing.Size(118, 16)
        Me.LabelFecha.TabIndex = 29
        Me.LabelFecha.Text = "Fecha de consulta"
        '
        'MonthCalendar1
        '
        Me.MonthCalendar1.Location = New System.Drawing.Point(434, 527)
        Me.MonthCalendar1.Name = "MonthCalendar1"
        Me.MonthCalendar1.TabIndex = 31
        Me.MonthCalendar1.Visible = False
        '
        'LabPaciente
        '
        Me.LabPaciente.AutoSize = True
        Me.LabPaciente.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabPaciente.ForeColor = System.Drawing.Color.Navy
        Me.LabPaciente.Location = New System.Drawing.Point(12, 9)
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
        Me.LabAlertas.ForeColor = System.Drawing.Color.Maroon
        Me.LabAlertas.Location = New System.Drawing.Point(298, 9)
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
        Me.BtnAntecedentes.Location = New System.Drawing.Point(756, 7)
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
        Me.BtnRecetas.Location = New System.Drawing.Point(784, 89)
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
        Me.BtnHoyTratamiento.Location = New System.Drawing.Point(783, 60)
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
        Me.BtnListaTratamiento.Location = New System.Drawing.Point(785, 31)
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
        Me.BtnAmpliaTratamiento.Location = New System.Drawing.Point(783, 2)
        Me.BtnAmpliaTratamiento.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnAmpliaTratamiento.Name = "BtnAmpliaTratamiento"
        Me.BtnAmpliaTratamiento.Size = New System.Drawing.Size(26, 26)
        Me.BtnAmpliaTratamiento.TabIndex = 50
        Me.BtnAmpliaTratamiento.TabStop = False
        Me.ToolTip1.SetToolTip(Me.BtnAmpliaTratamiento, "Ampliar verticalmente. Tecla F4.")
        Me.BtnAmpliaTratamiento.UseVisualStyleBackColor = False
        '
        'BtnListaDiagnostico
        '
        Me.BtnListaDiagnostico.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnListaDiagnostico.BackColor = System.Drawing.Color.Transparent
        Me.BtnListaDiagnostico.FlatAppearance.BorderSize = 0
        Me.BtnListaDiagnostico.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnListaDiagnostico.Image = My.Resources.Resources.mas_cosas
        Me.BtnListaDiagnostico.Location = New System.Drawing.Point(786, 32)
        Me.BtnListaDiagnostico.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnListaDiagnostico.Name = "BtnListaDiagnostico"
        Me.BtnListaDiagnostico.Size = New System.Drawing.Size(26, 26)
        Me.BtnListaDiagnostico.TabIndex = 37
        Me.BtnListaDiagnostico.TabStop = False
        Me.ToolTip1.SetToolTip(Me.BtnListaDiagnostico, "Opciones predefinidas. Tecla F1")
        Me.BtnListaDiagnostico.UseVisualStyleBackColor = False
        '
        'BtnHoyDiagnostico
        '
        Me.BtnHoyDiagnostico.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnHoyDiagnostico.BackColor = System.Drawing.Color.Transparent
        Me.BtnHoyDiagnostico.FlatAppearance.BorderSize = 0
        Me.BtnHoyDiagnostico.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnHoyDiagnostico.Image = My.Resources.Resources.calendar
        Me.BtnHoyDiagnostico.Location = New System.Drawing.Point(785, 62)
        Me.BtnHoyDiagnostico.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnHoyDiagnostico.Name = "BtnHoyDiagnostico"
        Me.BtnHoyDiagnostico.Size = New System.Drawing.Size(26, 26)
        Me.BtnHoyDiagnostico.TabIndex = 32
        Me.BtnHoyDiagnostico.TabStop = False
        Me.ToolTip1.SetToolTip(Me.BtnHoyDiagnostico, "Inserta la fecha de hoy.  Tecla F2 ")
        Me.BtnHoyDiagnostico.UseVisualStyleBackColor = False
        '
        'BtnAmpliaDiagnostico
        '
        Me.BtnAmpliaDiagnostico.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnAmpliaDiagnostico.BackColor = System.Drawing.Color.Transparent
        Me.BtnAmpliaDiagnostico.FlatAppearance.BorderSize = 0
        Me.BtnAmpliaDiagnostico.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnAmpliaDiagnostico.Image = CType(resources.GetObject("BtnAmpliaDiagnostico.Image"), System.Drawing.Image)
        Me.BtnAmpliaDiagnostico.Location = New System.Drawing.Point(786, 2)
        Me.BtnAmpliaDiagnostico.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnAmpliaDiagnostico.Name = "BtnAmpliaDiagnostico"
        Me.BtnAmpliaDiagnostico.Size = New System.Drawing.Size(26, 26)
        Me.BtnAmpliaDiagnostico.TabIndex = 49
        Me.BtnAmpliaDiagnostico.TabStop = False
        Me.ToolTip1.SetToolTip(Me.BtnAmpliaDiagnostico, "Ampliar verticalmente. Tecla F4.")
        Me.BtnAmpliaDiagnostico.UseVisualStyleBackColor = False
        '
        'BtnHoyReconocimiento
        '
        Me.BtnHoyReconocimiento.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnHoyReconocimiento.BackColor = System.Drawing.Color.Transparent
        Me.BtnHoyReconocimiento.FlatAppearance.BorderSize = 0
        Me.BtnHoyReconocimiento.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnHoyReconocimiento.Image = My.Resources.Resources.calendar
        Me.BtnHoyReconocimiento.Location = New System.Drawing.Point(783, 63)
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
        Me.BtnListaReconocimiento.Location = New System.Drawing.Point(784, 33)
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
        Me.BtnAmpliaReconocimiento.Location = New System.Drawing.Point(783, 3)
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
        Me.BtnFotosDoble.Location = New System.Drawing.Point(723, 7)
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
        Me.BtnFotos.Location = New System.Drawing.Point(690, 7)
        Me.BtnFotos.Name = "BtnFotos"
        Me.BtnFotos.Size = New System.Drawing.Size(26, 26)
        Me.BtnFotos.TabIndex = 55
        Me.BtnFotos.TabStop = False
        Me.ToolTip1.SetToolTip(Me.BtnFotos, "Acceso a fotos")
        Me.BtnFotos.UseVisualStyleBackColor = False
        '
        'BtnInforme
        '
        Me.BtnInforme.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnInforme.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BtnInforme.Image = My.Resources.Resources.reportWord
        Me.BtnInforme.Location = New System.Drawing.Point(657, 7)
        Me.BtnInforme.Name = "BtnInforme"
        Me.BtnInforme.Size = New System.Drawing.Size(26, 26)
        Me.BtnInforme.TabIndex = 57
        Me.BtnInforme.TabStop = False
        Me.ToolTip1.SetToolTip(Me.BtnInforme, "Generar informe en Word")
        Me.BtnInforme.UseVisualStyleBackColor = False
        '
        'BtnHoyMotivo
        '
        Me.BtnHoyMotivo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnHoyMotivo.BackColor = System.Drawing.Color.Transparent
        Me.BtnHoyMotivo.FlatAppearance.BorderSize = 0
        Me.BtnHoyMotivo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnHoyMotivo.Image = My.Resources.Resources.calendar
        Me.BtnHoyMotivo.Location = New System.Drawing.Point(784, 56)
        Me.BtnHoyMotivo.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnHoyMotivo.Name = "BtnHoyMotivo"
        Me.BtnHoyMotivo.Size = New System.Drawing.Size(26, 26)
        Me.BtnHoyMotivo.TabIndex = 37
        Me.BtnHoyMotivo.TabStop = False
        Me.ToolTip1.SetToolTip(Me.BtnHoyMotivo, "Inserta la fecha de hoy.  Tecla F2 ")
        Me.BtnHoyMotivo.UseVisualStyleBackColor = False
        '
        'BtnAmpliaMotivo
        '
        Me.BtnAmpliaMotivo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnAmpliaMotivo.BackColor = System.Drawing.Color.Transparent
        Me.BtnAmpliaMotivo.FlatAppearance.BorderSize = 0
        Me.BtnAmpliaMotivo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnAmpliaMotivo.Image = CType(resources.GetObject("BtnAmpliaMotivo.Image"), System.Drawing.Image)
        Me.BtnAmpliaMotivo.Location = New System.Drawing.Point(785, 4)
        Me.BtnAmpliaMotivo.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnAmpliaMotivo.Name = "BtnAmpliaMotivo"
        Me.BtnAmpliaMotivo.Size = New System.Drawing.Size(26, 26)
        Me.BtnAmpliaMotivo.TabIndex = 49
        Me.BtnAmpliaMotivo.TabStop = False
        Me.ToolTip1.SetToolTip(Me.BtnAmpliaMotivo, "Ampliar verticalmente. Tecla F4.")
        Me.BtnAmpliaMotivo.UseVisualStyleBackColor = False
        '
        'ButtonSalvar
        '
        Me.ButtonSalvar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonSalvar.Image = My.Resources.Resources.salvar
        Me.ButtonSalvar.Location = New System.Drawing.Point(789, 7)
        Me.ButtonSalvar.Name = "ButtonSalvar"
        Me.ButtonSalvar.Size = New System.Drawing.Size(26, 26)
        Me.ButtonSalvar.TabIndex = 59
        Me.ButtonSalvar.TabStop = False
        Me.ButtonSalvar.Text = " "
        Me.ToolTip1.SetToolTip(Me.ButtonSalvar, "Grabar visita")
        Me.ButtonSalvar.UseVisualStyleBackColor = False
        '
        'BtnListaMotivo
        '
        Me.BtnListaMotivo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnListaMotivo.BackColor = System.Drawing.Color.Transparent
        Me.BtnListaMotivo.FlatAppearance.BorderSize = 0
        Me.BtnListaMotivo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnListaMotivo.Image = My.Resources.Resources.mas_cosas
        Me.BtnListaMotivo.Location = New System.Drawing.Point(785, 30)
        Me.BtnListaMotivo.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnListaMotivo.Name = "BtnListaMotivo"
        Me.BtnListaMotivo.Size = New System.Drawing.Size(26, 26)
        Me.BtnListaMotivo.TabIndex = 50
        Me.BtnListaMotivo.TabStop = False
        Me.ToolTip1.SetToolTip(Me.BtnListaMotivo, "Opciones predefinidas. Tecla F1")
        Me.BtnListaMotivo.UseVisualStyleBackColor = False
        '
        'ButtonInformePDF
        '
        Me.ButtonInformePDF.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonInformePDF.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonInformePDF.Image = My.Resources.Resources.report
        Me.ButtonInformePDF.Location = New System.Drawing.Point(625, 7)
        Me.ButtonInformePDF.Name = "ButtonInformePDF"
        Me.ButtonInformePDF.Size = New System.Drawing.Size(26, 26)
        Me.ButtonInformePDF.TabIndex = 66
        Me.ButtonInformePDF.TabStop = False
        Me.ToolTip1.SetToolTip(Me.ButtonInformePDF, "Generar informe en PDF")
        Me.ButtonInformePDF.UseVisualStyleBackColor = False
        '
        'PanTratamiento
        '
        Me.PanTratamiento.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanTratamiento.BackColor = System.Drawing.Color.LightSlateGray
        Me.PanTratamiento.Controls.Add(Me.TexTratamiento)
        Me.PanTratamiento.Controls.Add(Me.LabTratamiento)
        Me.PanTratamiento.Controls.Add(Me.BtnRecetas)
        Me.PanTratamiento.Controls.Add(Me.BtnHoyTratamiento)
        Me.PanTratamiento.Controls.Add(Me.BtnListaTratamiento)
        Me.PanTratamiento.Controls.Add(Me.BtnAmpliaTratamiento)
        Me.PanTratamiento.Location = New System.Drawing.Point(6, 479)
        Me.PanTratamiento.Name = "PanTratamiento"
        Me.PanTratamiento.Size = New System.Drawing.Size(812, 129)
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
        Me.TexTratamiento.Size = New System.Drawing.Size(781, 108)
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
        Me.PanReconocimiento.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanReconocimiento.BackColor = System.Drawing.Color.LightSlateGray
        Me.PanReconocimiento.Controls.Add(Me.BtnHoyReconocimiento)
        Me.PanReconocimiento.Controls.Add(Me.TexReconocimiento)
        Me.PanReconocimiento.Controls.Add(Me.BtnListaReconocimiento)
        Me.PanReconocimiento.Controls.Add(Me.BtnAmpliaReconocimiento)
        Me.PanReconocimiento.Controls.Add(Me.LabReconocimiento)
        Me.PanReconocimiento.Location = New System.Drawing.Point(6, 151)
        Me.PanReconocimiento.Name = "PanReconocimiento"
        Me.PanReconocimiento.Size = New System.Drawing.Size(812, 203)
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
        Me.TexReconocimiento.Size = New System.Drawing.Size(781, 182)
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
        'PanDiagnostico
        '
        Me.PanDiagnostico.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanDiagnostico.BackColor = System.Drawing.Color.LightSlateGray
        Me.PanDiagnostico.Controls.Add(Me.TexDiagnostico)
        Me.PanDiagnostico.Controls.Add(Me.LabDiagnostico)
        Me.PanDiagnostico.Controls.Add(Me.BtnListaDiagnostico)
        Me.PanDiagnostico.Controls.Add(Me.BtnHoyDiagnostico)
        Me.PanDiagnostico.Controls.Add(Me.BtnAmpliaDiagnostico)
        Me.PanDiagnostico.Location = New System.Drawing.Point(6, 360)
        Me.PanDiagnostico.Name = "PanDiagnostico"
        Me.PanDiagnostico.Size = New System.Drawing.Size(812, 113)
        Me.PanDiagnostico.TabIndex = 43
        '
        'TexDiagnostico
        '
        Me.TexDiagnostico.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TexDiagnostico.BackColor = System.Drawing.Color.White
        Me.TexDiagnostico.Location = New System.Drawing.Point(2, 19)
        Me.TexDiagnostico.Multiline = True
        Me.TexDiagnostico.Name = "TexDiagnostico"
        Me.TexDiagnostico.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TexDiagnostico.Size = New System.Drawing.Size(781, 92)
        Me.TexDiagnostico.TabIndex = 0
        Me.TexDiagnostico.Tag = "Diagnostico"
        '
        'LabDiagnostico
        '
        Me.LabDiagnostico.BackColor = System.Drawing.Color.LightSlateGray
        Me.LabDiagnostico.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabDiagnostico.ForeColor = System.Drawing.Color.White
        Me.LabDiagnostico.Location = New System.Drawing.Point(2, 2)
        Me.LabDiagnostico.Name = "LabDiagnostico"
        Me.LabDiagnostico.Size = New System.Drawing.Size(146, 19)
        Me.LabDiagnostico.TabIndex = 6
        Me.LabDiagnostico.Text = "Diagnóstico"
        '
        'LabelMedico
        '
        Me.LabelMedico.AutoSize = True
        Me.LabelMedico.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelMedico.ForeColor = System.Drawing.Color.Navy
        Me.LabelMedico.Location = New System.Drawing.Point(12, 38)
        Me.LabelMedico.Name = "LabelMedico"
        Me.LabelMedico.Size = New System.Drawing.Size(66, 20)
        Me.LabelMedico.TabIndex = 58
        Me.LabelMedico.Text = "Médico"
        '
        'PanelMotivo
        '
        Me.PanelMotivo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelMotivo.BackColor = System.Drawing.Color.LightSlateGray
        Me.PanelMotivo.Controls.Add(Me.BtnListaMotivo)
        Me.PanelMotivo.Controls.Add(Me.BtnAmpliaMotivo)
        Me.PanelMotivo.Controls.Add(Me.BtnHoyMotivo)
        Me.PanelMotivo.Controls.Add(Me.TextBoxMotivoConsulta)
        Me.PanelMotivo.Controls.Add(Me.Label1)
        Me.PanelMotivo.Location = New System.Drawing.Point(5, 64)
        Me.PanelMotivo.Name = "PanelMotivo"
        Me.PanelMotivo.Size = New System.Drawing.Size(813, 81)
        Me.PanelMotivo.TabIndex = 50
        '
        'TextBoxMotivoConsulta
        '
        Me.TextBoxMotivoConsulta.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxMotivoConsulta.BackColor = System.Drawing.Color.White
        Me.TextBoxMotivoConsulta.Location = New System.Drawing.Point(2, 19)
        Me.TextBoxMotivoConsulta.Multiline = True
        Me.TextBoxMotivoConsulta.Name = "TextBoxMotivoConsulta"
        Me.TextBoxMotivoConsulta.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBoxMotivoConsulta.Size = New System.Drawing.Size(782, 60)
        Me.TextBoxMotivoConsulta.TabIndex = 0
        Me.TextBoxMotivoConsulta.Tag = "Motivo"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.LightSlateGray
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(2, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(166, 19)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Motivo de la consulta"
        '
        'ButtonEvolucion
        '
        Me.ButtonEvolucion.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonEvolucion.Image = My.Resources.Resources.mas_cosas
        Me.ButtonEvolucion.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonEvolucion.Location = New System.Drawing.Point(475, 35)
        Me.ButtonEvolucion.Name = "ButtonEvolucion"
        Me.ButtonEvolucion.Size = New System.Drawing.Size(120, 23)
        Me.ButtonEvolucion.TabIndex = 65
        Me.ButtonEvolucion.Text = "Evolución"
        Me.ButtonEvolucion.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonEvolucion.UseVisualStyleBackColor = True
        '
        'ButtonAntecedentes
        '
        Me.ButtonAntecedentes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonAntecedentes.Image = My.Resources.Resources.mas_cosas
        Me.ButtonAntecedentes.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonAntecedentes.Location = New System.Drawing.Point(349, 35)
        Me.ButtonAntecedentes.Name = "ButtonAntecedentes"
        Me.ButtonAntecedentes.Size = New System.Drawing.Size(120, 23)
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
        Me.PanelInformeTXT.Controls.Add(Me.CheckBoxLeyendaMotivo)
        Me.PanelInformeTXT.Controls.Add(Me.CheckBoxMotivo)
        Me.PanelInformeTXT.Controls.Add(Me.CheckBoxLeyendaTratamiento)
        Me.PanelInformeTXT.Controls.Add(Me.CheckBoxLeyendaDiagnostico)
        Me.PanelInformeTXT.Controls.Add(Me.CheckBoxTratamiento)
        Me.PanelInformeTXT.Controls.Add(Me.CheckBoxDiagnostico)
        Me.PanelInformeTXT.Controls.Add(Me.CheckBoxLeyendaReconocimiento)
        Me.PanelInformeTXT.Controls.Add(Me.CheckBoxReconocimiento)
        Me.PanelInformeTXT.Controls.Add(Me.Label2)
        Me.PanelInformeTXT.Location = New System.Drawing.Point(148, 12)
        Me.PanelInformeTXT.Name = "PanelInformeTXT"
        Me.PanelInformeTXT.Size = New System.Drawing.Size(432, 260)
        Me.PanelInformeTXT.TabIndex = 49
        Me.PanelInformeTXT.Visible = False
        '
        'LabelSaltosLinea
        '
        Me.LabelSaltosLinea.AutoSize = True
        Me.LabelSaltosLinea.Location = New System.Drawing.Point(14, 196)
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
        Me.ComboBoxLineasBlanco.Location = New System.Drawing.Point(300, 188)
        Me.ComboBoxLineasBlanco.Name = "ComboBoxLineasBlanco"
        Me.ComboBoxLineasBlanco.Size = New System.Drawing.Size(51, 24)
        Me.ComboBoxLineasBlanco.TabIndex = 12
        Me.ComboBoxLineasBlanco.Visible = False
        '
        'ButtonGenerarPDF
        '
        Me.ButtonGenerarPDF.Location = New System.Drawing.Point(287, 222)
        Me.ButtonGenerarPDF.Name = "ButtonGenerarPDF"
        Me.ButtonGenerarPDF.Size = New System.Drawing.Size(132, 23)
        Me.ButtonGenerarPDF.TabIndex = 11
        Me.ButtonGenerarPDF.Text = "Generar PDF"
        Me.ButtonGenerarPDF.UseVisualStyleBackColor = True
        '
        'ButtonCancelarPDF
        '
        Me.ButtonCancelarPDF.Location = New System.Drawing.Point(206, 222)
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
        Me.CheckBoxMembrete.Location = New System.Drawing.Point(17, 172)
        Me.CheckBoxMembrete.Name = "CheckBoxMembrete"
        Me.CheckBoxMembrete.Size = New System.Drawing.Size(134, 20)
        Me.CheckBoxMembrete.TabIndex = 9
        Me.CheckBoxMembrete.Text = "Dibujar membrete"
        Me.CheckBoxMembrete.UseVisualStyleBackColor = True
        '
        'CheckBoxLeyendaMotivo
        '
        Me.CheckBoxLeyendaMotivo.AutoSize = True
        Me.CheckBoxLeyendaMotivo.Location = New System.Drawing.Point(185, 45)
        Me.CheckBoxLeyendaMotivo.Name = "CheckBoxLeyendaMotivo"
        Me.CheckBoxLeyendaMotivo.Size = New System.Drawing.Size(166, 20)
        Me.CheckBoxLeyendaMotivo.TabIndex = 8
        Me.CheckBoxLeyendaMotivo.Text = "Insertar leyenda Motivo"
        Me.CheckBoxLeyendaMotivo.UseVisualStyleBackColor = True
        '
        'CheckBoxMotivo
        '
        Me.CheckBoxMotivo.AutoSize = True
        Me.CheckBoxMotivo.Location = New System.Drawing.Point(17, 47)
        Me.CheckBoxMotivo.Name = "CheckBoxMotivo"
        Me.CheckBoxMotivo.Size = New System.Drawing.Size(104, 20)
        Me.CheckBoxMotivo.TabIndex = 7
        Me.CheckBoxMotivo.Text = "Incluir Motivo"
        Me.CheckBoxMotivo.UseVisualStyleBackColor = True
        '
        'CheckBoxLeyendaTratamiento
        '
        Me.CheckBoxLeyendaTratamiento.AutoSize = True
        Me.CheckBoxLeyendaTratamiento.Checked = True
        Me.CheckBoxLeyendaTratamiento.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxLeyendaTratamiento.Location = New System.Drawing.Point(185, 127)
        Me.CheckBoxLeyendaTratamiento.Name = "CheckBoxLeyendaTratamiento"
        Me.CheckBoxLeyendaTratamiento.Size = New System.Drawing.Size(198, 20)
        Me.CheckBoxLeyendaTratamiento.TabIndex = 6
        Me.CheckBoxLeyendaTratamiento.Text = "Insertar leyenda Tratamiento"
        Me.CheckBoxLeyendaTratamiento.UseVisualStyleBackColor = True
        '
        'CheckBoxLeyendaDiagnostico
        '
        Me.CheckBoxLeyendaDiagnostico.AutoSize = True
        Me.CheckBoxLeyendaDiagnostico.Checked = True
        Me.CheckBoxLeyendaDiagnostico.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxLeyendaDiagnostico.Location = New System.Drawing.Point(185, 101)
        Me.CheckBoxLeyendaDiagnostico.Name = "CheckBoxLeyendaDiagnostico"
        Me.CheckBoxLeyendaDiagnostico.Size = New System.Drawing.Size(198, 20)
        Me.CheckBoxLeyendaDiagnostico.TabIndex = 5
        Me.CheckBoxLeyendaDiagnostico.Text = "Insertar leyenda Diagnóstico"
        Me.CheckBoxLeyendaDiagnostico.UseVisualStyleBackColor = True
        '
        'CheckBoxTratamiento
        '
        Me.CheckBoxTratamiento.AutoSize = True
        Me.CheckBoxTratamiento.Checked = True
        Me.CheckBoxTratamiento.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxTratamiento.Location = New System.Drawing.Point(17, 127)
        Me.CheckBoxTratamiento.Name = "CheckBoxTratamiento"
        Me.CheckBoxTratamiento.Size = New System.Drawing.Size(136, 20)
        Me.CheckBoxTratamiento.TabIndex = 4
        Me.CheckBoxTratamiento.Text = "Incluir Tratamiento"
        Me.CheckBoxTratamiento.UseVisualStyleBackColor = True
        '
        'CheckBoxDiagnostico
        '
        Me.CheckBoxDiagnostico.AutoSize = True
        Me.CheckBoxDiagnostico.Checked = True
        Me.CheckBoxDiagnostico.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxDiagnostico.Location = New System.Drawing.Point(17, 101)
        Me.CheckBoxDiagnostico.Name = "CheckBoxDiagnostico"
        Me.CheckBoxDiagnostico.Size = New System.Drawing.Size(136, 20)
        Me.CheckBoxDiagnostico.TabIndex = 3
        Me.CheckBoxDiagnostico.Text = "Incluir Diagnóstico"
        Me.CheckBoxDiagnostico.UseVisualStyleBackColor = True
        '
        'CheckBoxLeyendaReconocimiento
        '
        Me.CheckBoxLeyendaReconocimiento.AutoSize = True
        Me.CheckBoxLeyendaReconocimiento.Checked = True
        Me.CheckBoxLeyendaReconocimiento.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxLeyendaReconocimiento.Location = New System.Drawing.Point(185, 73)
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
        Me.CheckBoxReconocimiento.Location = New System.Drawing.Point(17, 73)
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
        'FormVisita
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(824, 608)
        Me.Controls.Add(Me.PanelInformeTXT)
        Me.Controls.Add(Me.ButtonInformePDF)
        Me.Controls.Add(Me.ButtonEvolucion)
        Me.Controls.Add(Me.ButtonAntecedentes)
        Me.Controls.Add(Me.ButtonSalvar)
        Me.Controls.Add(Me.PanelMotivo)
        Me.Controls.Add(Me.LabelMedico)
        Me.Controls.Add(Me.BtnInforme)
        Me.Controls.Add(Me.BtnFotosDoble)
        Me.Controls.Add(Me.BtnFotos)
        Me.Controls.Add(Me.BtnAntecedentes)
        Me.Controls.Add(Me.LabPaciente)
        Me.Controls.Add(Me.LabAlertas)
        Me.Controls.Add(Me.DTPfechaC)
        Me.Controls.Add(Me.MonthCalendar1)
        Me.Controls.Add(Me.LabelFecha)
        Me.Controls.Add(Me.PanTratamiento)
        Me.Controls.Add(Me.PanDiagnostico)
        Me.Controls.Add(Me.PanReconocimiento)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MinimumSize = New System.Drawing.Size(832, 607)
        Me.Name = "FormVisita"
        Me.Text = "Detalle visita"
        Me.PanTratamiento.ResumeLayout(False)
        Me.PanTratamiento.PerformLayout()
        Me.PanReconocimiento.ResumeLayout(False)
        Me.PanReconocimiento.PerformLayout()
        Me.PanDiagnostico.ResumeLayout(False)
        Me.PanDiagnostico.PerformLayout()
        Me.PanelMotivo.ResumeLayout(False)
        Me.PanelMotivo.PerformLayout()
        Me.PanelInformeTXT.ResumeLayout(False)
        Me.PanelInformeTXT.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents DTPfechaC As System.Windows.Forms.DateTimePicker
    Friend WithEvents LabelFecha As System.Windows.Forms.Label
    Friend WithEvents MonthCalendar1 As System.Windows.Forms.MonthCalendar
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
    Friend WithEvents PanDiagnostico As System.Windows.Forms.Panel
    Friend WithEvents TexDiagnostico As System.Windows.Forms.TextBox
    Friend WithEvents LabDiagnostico As System.Windows.Forms.Label
    Friend WithEvents BtnListaDiagnostico As System.Windows.Forms.Button
    Friend WithEvents BtnHoyDiagnostico As System.Windows.Forms.Button
    Friend WithEvents BtnAmpliaDiagnostico As System.Windows.Forms.Button
    Friend WithEvents BtnFotosDoble As System.Windows.Forms.Button
    Friend WithEvents BtnFotos As System.Windows.Forms.Button
    Friend WithEvents BtnInforme As System.Windows.Forms.Button
    Friend WithEvents LabelMedico As System.Windows.Forms.Label
    Friend WithEvents PanelMotivo As System.Windows.Forms.Panel
    Friend WithEvents TextBoxMotivoConsulta As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BtnHoyMotivo As System.Windows.Forms.Button
    Friend WithEvents BtnAmpliaMotivo As System.Windows.Forms.Button
    Friend WithEvents ButtonSalvar As System.Windows.Forms.Button
    Friend WithEvents BtnListaMotivo As System.Windows.Forms.Button
    Friend WithEvents ButtonEvolucion As System.Windows.Forms.Button
    Friend WithEvents ButtonAntecedentes As System.Windows.Forms.Button
    Friend WithEvents ButtonInformePDF As System.Windows.Forms.Button
    Friend WithEvents PanelInformeTXT As System.Windows.Forms.Panel
    Friend WithEvents CheckBoxMembrete As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxLeyendaMotivo As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxMotivo As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxLeyendaTratamiento As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxLeyendaDiagnostico As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxTratamiento As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxDiagnostico As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxLeyendaReconocimiento As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxReconocimiento As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ButtonGenerarPDF As System.Windows.Forms.Button
    Friend WithEvents ButtonCancelarPDF As System.Windows.Forms.Button
    Friend WithEvents LabelSaltosLinea As System.Windows.Forms.Label
    Friend WithEvents ComboBoxLineasBlanco As System.Windows.Forms.ComboBox
End Class
