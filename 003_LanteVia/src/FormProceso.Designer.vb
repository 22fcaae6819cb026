<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormProceso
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormProceso))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.PanelUp = New System.Windows.Forms.Panel()
        Me.ButtonSolicitudPrueba = New System.Windows.Forms.Button()
        Me.ButtonBiopsia = New System.Windows.Forms.Button()
        Me.ButtonBorrar = New System.Windows.Forms.Button()
        Me.ButtonInformePDF = New System.Windows.Forms.Button()
        Me.LabelMedicoModificacion = New System.Windows.Forms.Label()
        Me.BtnInforme = New System.Windows.Forms.Button()
        Me.LabelMedicoAlta = New System.Windows.Forms.Label()
        Me.BtnFotosDoble = New System.Windows.Forms.Button()
        Me.LabelFechaModificacion = New System.Windows.Forms.Label()
        Me.BtnFotos = New System.Windows.Forms.Button()
        Me.LabelFechaAlta = New System.Windows.Forms.Label()
        Me.ButtonGrabar = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ButtonRecetar = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ButtonFichaPaciente = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ButtonAntecedentes = New System.Windows.Forms.Button()
        Me.LabAlertas = New System.Windows.Forms.Label()
        Me.LabelPaciente = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TabControlProceso = New System.Windows.Forms.TabControl()
        Me.TpMotivo = New System.Windows.Forms.TabPage()
        Me.PanelMotivo = New System.Windows.Forms.Panel()
        Me.BtnListaMotivo = New System.Windows.Forms.Button()
        Me.TextBoxMotivoConsulta = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TpExploracion = New System.Windows.Forms.TabPage()
        Me.PanReconocimiento = New System.Windows.Forms.Panel()
        Me.TexExploracion = New System.Windows.Forms.TextBox()
        Me.BtnListaExploracion = New System.Windows.Forms.Button()
        Me.LabReconocimiento = New System.Windows.Forms.Label()
        Me.TpPruebas = New System.Windows.Forms.TabPage()
        Me.PanPruebas = New System.Windows.Forms.Panel()
        Me.TexPruebas = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.BtnListaPruebas = New System.Windows.Forms.Button()
        Me.TpDiagnóstico = New System.Windows.Forms.TabPage()
        Me.PanDiagnostico = New System.Windows.Forms.Panel()
        Me.TexDiagnostico = New System.Windows.Forms.TextBox()
        Me.LabDiagnostico = New System.Windows.Forms.Label()
        Me.BtnListaDiagnostico = New System.Windows.Forms.Button()
        Me.TpTratamiento = New System.Windows.Forms.TabPage()
        Me.PanTratamiento = New System.Windows.Forms.Panel()
        Me.TexTratamiento = New System.Windows.Forms.TextBox()
        Me.LabTratamiento = New System.Windows.Forms.Label()
        Me.BtnRecetas = New System.Windows.Forms.Button()
        Me.BtnListaTratamiento = New System.Windows.Forms.Button()
        Me.TpEvolucion = New System.Windows.Forms.TabPage()
        Me.ButtonEditarVisita = New System.Windows.Forms.Button()
        Me.ButtonNuevaVisita = New System.Windows.Forms.Button()
        Me.DgvEvolucion = New System.Windows.Forms.DataGridView()
        Me.PanelInformeTXT = New System.Windows.Forms.Panel()
        Me.ComboBoxLineasBlancoFirma = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.CheckBoxLeyendaPruebas = New System.Windows.Forms.CheckBox()
        Me.CheckBoxPruebas = New System.Windows.Forms.CheckBox()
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
        Me.Label8 = New System.Windows.Forms.Label()
        Me.PanelDown = New System.Windows.Forms.Panel()
        Me.LabelMensajin = New System.Windows.Forms.Label()
        Me.TimerAlertas = New System.Windows.Forms.Timer(Me.components)
        Me.TimerMensajin = New System.Windows.Forms.Timer(Me.components)
        Me.PanelUp.SuspendLayout()
        Me.TabControlProceso.SuspendLayout()
        Me.TpMotivo.SuspendLayout()
        Me.PanelMotivo.SuspendLayout()
        Me.TpExploracion.SuspendLayout()
        Me.PanReconocimiento.SuspendLayout()
        Me.TpPruebas.SuspendLayout()
        Me.PanPruebas.SuspendLayout()
        Me.TpDiagnóstico.SuspendLayout()
        Me.PanDiagnostico.SuspendLayout()
        Me.TpTratamiento.SuspendLayout()
        Me.PanTratamiento.SuspendLayout()
        Me.TpEvolucion.SuspendLayout()
        CType(Me.DgvEvolucion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelInformeTXT.SuspendLayout()
        Me.PanelDown.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelUp
        '
        Me.PanelUp.Controls.Add(Me.ButtonSolicitudPrueba)
        Me.PanelUp.Controls.Add(Me.ButtonBiopsia)
        Me.PanelUp.Controls.Add(Me.ButtonBorrar)
        Me.PanelUp.Controls.Add(Me.ButtonInformePDF)
        Me.PanelUp.Controls.Add(Me.LabelMedicoModificacion)
        Me.PanelUp.Controls.Add(Me.BtnInforme)
        Me.PanelUp.Controls.Add(Me.LabelMedicoAlta)
        Me.PanelUp.Controls.Add(Me.BtnFotosDoble)
        Me.PanelUp.Controls.Add(Me.LabelFechaModificacion)
        Me.PanelUp.Controls.Add(Me.BtnFotos)
        Me.PanelUp.Controls.Add(Me.LabelFechaAlta)
        Me.PanelUp.Controls.Add(Me.ButtonGrabar)
        Me.PanelUp.Controls.Add(Me.Label7)
        Me.PanelUp.Controls.Add(Me.ButtonRecetar)
        Me.PanelUp.Controls.Add(Me.Label6)
        Me.PanelUp.Controls.Add(Me.Label5)
        Me.PanelUp.Controls.Add(Me.ButtonFichaPaciente)
        Me.PanelUp.Controls.Add(Me.Label4)
        Me.PanelUp.Controls.Add(Me.ButtonAntecedentes)
        Me.PanelUp.Controls.Add(Me.LabAlertas)
        Me.PanelUp.Controls.Add(Me.LabelPaciente)
        Me.PanelUp.Controls.Add(Me.Label3)
        Me.PanelUp.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelUp.Location = New System.Drawing.Point(0, 0)
        Me.PanelUp.Name = "PanelUp"
        Me.PanelUp.Size = New System.Drawing.Size(1446, 127)
        Me.PanelUp.TabIndex = 0
        '
        'ButtonSolicitudPrueba
        '
        Me.ButtonSolicitudPrueba.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonSolicitudPrueba.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonSolicitudPrueba.Image = My.Resources.Resources.microscopio16
        Me.ButtonSolicitudPrueba.Location = New System.Drawing.Point(1211, 86)
        Me.ButtonSolicitudPrueba.Name = "ButtonSolicitudPrueba"
        Me.ButtonSolicitudPrueba.Size = New System.Drawing.Size(124, 32)
        Me.ButtonSolicitudPrueba.TabIndex = 78
        Me.ButtonSolicitudPrueba.TabStop = False
        Me.ButtonSolicitudPrueba.Text = "Solicitud prueba"
        Me.ButtonSolicitudPrueba.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonSolicitudPrueba.UseVisualStyleBackColor = False
        '
        'ButtonBiopsia
        '
        Me.ButtonBiopsia.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonBiopsia.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonBiopsia.Image = My.Resources.Resources.microscopio16
        Me.ButtonBiopsia.Location = New System.Drawing.Point(1081, 86)
        Me.ButtonBiopsia.Name = "ButtonBiopsia"
        Me.ButtonBiopsia.Size = New System.Drawing.Size(124, 32)
        Me.ButtonBiopsia.TabIndex = 77
        Me.ButtonBiopsia.TabStop = False
        Me.ButtonBiopsia.Text = "Solicitud biopsia"
        Me.ButtonBiopsia.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonBiopsia.UseVisualStyleBackColor = False
        '
        'ButtonBorrar
        '
        Me.ButtonBorrar.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonBorrar.Image = My.Resources.Resources.goma_borrar16
        Me.ButtonBorrar.Location = New System.Drawing.Point(13, 86)
        Me.ButtonBorrar.Name = "ButtonBorrar"
        Me.ButtonBorrar.Size = New System.Drawing.Size(62, 32)
        Me.ButtonBorrar.TabIndex = 76
        Me.ButtonBorrar.TabStop = False
        Me.ButtonBorrar.Text = "Borrar"
        Me.ButtonBorrar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonBorrar.UseVisualStyleBackColor = False
        '
        'ButtonInformePDF
        '
        Me.ButtonInformePDF.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonInformePDF.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonInformePDF.Image = My.Resources.Resources.report
        Me.ButtonInformePDF.Location = New System.Drawing.Point(1341, 86)
        Me.ButtonInformePDF.Name = "ButtonInformePDF"
        Me.ButtonInformePDF.Size = New System.Drawing.Size(96, 32)
        Me.ButtonInformePDF.TabIndex = 74
        Me.ButtonInformePDF.TabStop = False
        Me.ButtonInformePDF.Text = "Informe PDF"
        Me.ButtonInformePDF.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonInformePDF.UseVisualStyleBackColor = False
        '
        'LabelMedicoModificacion
        '
        Me.LabelMedicoModificacion.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.LabelMedicoModificacion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelMedicoModificacion.Location = New System.Drawing.Point(329, 60)
        Me.LabelMedicoModificacion.Name = "LabelMedicoModificacion"
        Me.LabelMedicoModificacion.Size = New System.Drawing.Size(141, 23)
        Me.LabelMedicoModificacion.TabIndex = 64
        Me.LabelMedicoModificacion.Tag = "ColorEspecial"
        Me.LabelMedicoModificacion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtnInforme
        '
        Me.BtnInforme.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnInforme.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BtnInforme.Image = My.Resources.Resources.reportWord
        Me.BtnInforme.Location = New System.Drawing.Point(979, 86)
        Me.BtnInforme.Name = "BtnInforme"
        Me.BtnInforme.Size = New System.Drawing.Size(96, 32)
        Me.BtnInforme.TabIndex = 73
        Me.BtnInforme.TabStop = False
        Me.BtnInforme.Text = "Informe Word"
        Me.BtnInforme.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.BtnInforme.UseVisualStyleBackColor = False
        '
        'LabelMedicoAlta
        '
        Me.LabelMedicoAlta.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.LabelMedicoAlta.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelMedicoAlta.Location = New System.Drawing.Point(97, 60)
        Me.LabelMedicoAlta.Name = "LabelMedicoAlta"
        Me.LabelMedicoAlta.Size = New System.Drawing.Size(141, 23)
        Me.LabelMedicoAlta.TabIndex = 63
        Me.LabelMedicoAlta.Tag = "ColorEspecial"
        Me.LabelMedicoAlta.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtnFotosDoble
        '
        Me.BtnFotosDoble.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnFotosDoble.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BtnFotosDoble.Image = CType(resources.GetObject("BtnFotosDoble.Image"), System.Drawing.Image)
        Me.BtnFotosDoble.Location = New System.Drawing.Point(1341, 48)
        Me.BtnFotosDoble.Name = "BtnFotosDoble"
        Me.BtnFotosDoble.Size = New System.Drawing.Size(96, 32)
        Me.BtnFotosDoble.TabIndex = 72
        Me.BtnFotosDoble.TabStop = False
        Me.BtnFotosDoble.Text = "Visor doble"
        Me.BtnFotosDoble.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.BtnFotosDoble.UseVisualStyleBackColor = False
        '
        'LabelFechaModificacion
        '
        Me.LabelFechaModificacion.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.LabelFechaModificacion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelFechaModificacion.Location = New System.Drawing.Point(245, 60)
        Me.LabelFechaModificacion.Name = "LabelFechaModificacion"
        Me.LabelFechaModificacion.Size = New System.Drawing.Size(78, 23)
        Me.LabelFechaModificacion.TabIndex = 62
        Me.LabelFechaModificacion.Tag = "ColorEspecial"
        Me.LabelFechaModificacion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtnFotos
        '
        Me.BtnFotos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnFotos.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BtnFotos.Image = CType(resources.GetObject("BtnFotos.Image"), System.Drawing.Image)
        Me.BtnFotos.Location = New System.Drawing.Point(1239, 48)
        Me.BtnFotos.Name = "BtnFotos"
        Me.BtnFotos.Size = New System.Drawing.Size(96, 32)
        Me.BtnFotos.TabIndex = 71
        Me.BtnFotos.TabStop = False
        Me.BtnFotos.Text = "Fotos"
        Me.BtnFotos.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.BtnFotos.UseVisualStyleBackColor = False
        '
        'LabelFechaAlta
        '
        Me.LabelFechaAlta.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.LabelFechaAlta.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelFechaAlta.Location = New System.Drawing.Point(13, 60)
        Me.LabelFechaAlta.Name = "LabelFechaAlta"
        Me.LabelFechaAlta.Size = New System.Drawing.Size(78, 23)
        Me.LabelFechaAlta.TabIndex = 61
        Me.LabelFechaAlta.Tag = "ColorEspecial"
        Me.LabelFechaAlta.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonGrabar
        '
        Me.ButtonGrabar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonGrabar.Image = My.Resources.Resources.salvar
        Me.ButtonGrabar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonGrabar.Location = New System.Drawing.Point(1341, 10)
        Me.ButtonGrabar.Name = "ButtonGrabar"
        Me.ButtonGrabar.Size = New System.Drawing.Size(96, 32)
        Me.ButtonGrabar.TabIndex = 70
        Me.ButtonGrabar.Text = "Grabar"
        Me.ButtonGrabar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonGrabar.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(329, 45)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(104, 13)
        Me.Label7.TabIndex = 60
        Me.Label7.Text = "Médico modificación"
        '
        'ButtonRecetar
        '
        Me.ButtonRecetar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonRecetar.Image = My.Resources.Resources.receta
        Me.ButtonRecetar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonRecetar.Location = New System.Drawing.Point(1137, 10)
        Me.ButtonRecetar.Name = "ButtonRecetar"
        Me.ButtonRecetar.Size = New System.Drawing.Size(96, 32)
        Me.ButtonRecetar.TabIndex = 69
        Me.ButtonRecetar.Text = "Recetar"
        Me.ButtonRecetar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonRecetar.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(245, 45)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(78, 13)
        Me.Label6.TabIndex = 59
        Me.Label6.Text = "F. modificación"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(97, 45)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(42, 13)
        Me.Label5.TabIndex = 58
        Me.Label5.Text = "Médico"
        '
        'ButtonFichaPaciente
        '
        Me.ButtonFichaPaciente.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonFichaPaciente.Image = My.Resources.Resources.FichaCliente
        Me.ButtonFichaPaciente.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonFichaPaciente.Location = New System.Drawing.Point(1239, 10)
        Me.ButtonFichaPaciente.Name = "ButtonFichaPaciente"
        Me.ButtonFichaPaciente.Size = New System.Drawing.Size(96, 32)
        Me.ButtonFichaPaciente.TabIndex = 68
        Me.ButtonFichaPaciente.Text = "Paciente"
        Me.ButtonFichaPaciente.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonFichaPaciente.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 45)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(37, 13)
        Me.Label4.TabIndex = 57
        Me.Label4.Text = "Fecha"
        '
        'ButtonAntecedentes
        '
        Me.ButtonAntecedentes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonAntecedentes.Image = My.Resources.Resources.mas_cosas
        Me.ButtonAntecedentes.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonAntecedentes.Location = New System.Drawing.Point(1035, 10)
        Me.ButtonAntecedentes.Name = "ButtonAntecedentes"
        Me.ButtonAntecedentes.Size = New System.Drawing.Size(96, 32)
        Me.ButtonAntecedentes.TabIndex = 67
        Me.ButtonAntecedentes.Text = "Antecedentes"
        Me.ButtonAntecedentes.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonAntecedentes.UseVisualStyleBackColor = True
        '
        'LabAlertas
        '
        Me.LabAlertas.AutoSize = True
        Me.LabAlertas.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabAlertas.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabAlertas.ForeColor = System.Drawing.Color.LightSeaGreen
        Me.LabAlertas.Location = New System.Drawing.Point(452, 13)
        Me.LabAlertas.Name = "LabAlertas"
        Me.LabAlertas.Size = New System.Drawing.Size(135, 20)
        Me.LabAlertas.TabIndex = 66
        Me.LabAlertas.Text = "[SIN ALERTAS]"
        Me.LabAlertas.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelPaciente
        '
        Me.LabelPaciente.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.LabelPaciente.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelPaciente.Location = New System.Drawing.Point(67, 13)
        Me.LabelPaciente.Name = "LabelPaciente"
        Me.LabelPaciente.Size = New System.Drawing.Size(379, 23)
        Me.LabelPaciente.TabIndex = 3
        Me.LabelPaciente.Tag = "ColorEspecial"
        Me.LabelPaciente.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(49, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Paciente"
        '
        'TabControlProceso
        '
        Me.TabControlProceso.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControlProceso.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.TabControlProceso.Controls.Add(Me.TpMotivo)
        Me.TabControlProceso.Controls.Add(Me.TpExploracion)
        Me.TabControlProceso.Controls.Add(Me.TpPruebas)
        Me.TabControlProceso.Controls.Add(Me.TpDiagnóstico)
        Me.TabControlProceso.Controls.Add(Me.TpTratamiento)
        Me.TabControlProceso.Controls.Add(Me.TpEvolucion)
        Me.TabControlProceso.Location = New System.Drawing.Point(12, 133)
        Me.TabControlProceso.Name = "TabControlProceso"
        Me.TabControlProceso.SelectedIndex = 0
        Me.TabControlProceso.Size = New System.Drawing.Size(1422, 460)
        Me.TabControlProceso.TabIndex = 55
        '
        'TpMotivo
        '
        Me.TpMotivo.Controls.Add(Me.PanelMotivo)
        Me.TpMotivo.Location = New System.Drawing.Point(4, 25)
        Me.TpMotivo.Name = "TpMotivo"
        Me.TpMotivo.Padding = New System.Windows.Forms.Padding(3)
        Me.TpMotivo.Size = New System.Drawing.Size(1414, 431)
        Me.TpMotivo.TabIndex = 0
        Me.TpMotivo.Text = "Motivo"
        Me.TpMotivo.UseVisualStyleBackColor = True
        '
        'PanelMotivo
        '
        Me.PanelMotivo.BackColor = System.Drawing.Color.LightSlateGray
        Me.PanelMotivo.Controls.Add(Me.BtnListaMotivo)
        Me.PanelMotivo.Controls.Add(Me.TextBoxMotivoConsulta)
        Me.PanelMotivo.Controls.Add(Me.Label1)
        Me.PanelMotivo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMotivo.Location = New System.Drawing.Point(3, 3)
        Me.PanelMotivo.Name = "PanelMotivo"
        Me.PanelMotivo.Size = New System.Drawing.Size(1408, 425)
        Me.PanelMotivo.TabIndex = 55
        '
        'BtnListaMotivo
        '
        Me.BtnListaMotivo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnListaMotivo.BackColor = System.Drawing.Color.Transparent
        Me.BtnListaMotivo.FlatAppearance.BorderSize = 0
        Me.BtnListaMotivo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnListaMotivo.Image = My.Resources.Resources.mas_cosas
        Me.BtnListaMotivo.Location = New System.Drawing.Point(1380, 24)
        Me.BtnListaMotivo.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnListaMotivo.Name = "BtnListaMotivo"
        Me.BtnListaMotivo.Size = New System.Drawing.Size(26, 26)
        Me.BtnListaMotivo.TabIndex = 50
        Me.BtnListaMotivo.TabStop = False
        Me.BtnListaMotivo.UseVisualStyleBackColor = False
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
        Me.TextBoxMotivoConsulta.Size = New System.Drawing.Size(1377, 404)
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
        'TpExploracion
        '
        Me.TpExploracion.Controls.Add(Me.PanReconocimiento)
        Me.TpExploracion.Location = New System.Drawing.Point(4, 25)
        Me.TpExploracion.Name = "TpExploracion"
        Me.TpExploracion.Padding = New System.Windows.Forms.Padding(3)
        Me.TpExploracion.Size = New System.Drawing.Size(1414, 431)
        Me.TpExploracion.TabIndex = 1
        Me.TpExploracion.Text = "Exploración"
        Me.TpExploracion.UseVisualStyleBackColor = True
        '
        'PanReconocimiento
        '
        Me.PanReconocimiento.BackColor = System.Drawing.Color.LightSlateGray
        Me.PanReconocimiento.Controls.Add(Me.TexExploracion)
        Me.PanReconocimiento.Controls.Add(Me.BtnListaExploracion)
        Me.PanReconocimiento.Controls.Add(Me.LabReconocimiento)
        Me.PanReconocimiento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanReconocimiento.Location = New System.Drawing.Point(3, 3)
        Me.PanReconocimiento.Name = "PanReconocimiento"
        Me.PanReconocimiento.Size = New System.Drawing.Size(1408, 425)
        Me.PanReconocimiento.TabIndex = 52
        '
        'TexExploracion
        '
        Me.TexExploracion.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TexExploracion.BackColor = System.Drawing.Color.White
        Me.TexExploracion.Location = New System.Drawing.Point(2, 19)
        Me.TexExploracion.Multiline = True
        Me.TexExploracion.Name = "TexExploracion"
        Me.TexExploracion.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TexExploracion.Size = New System.Drawing.Size(1377, 404)
        Me.TexExploracion.TabIndex = 0
        Me.TexExploracion.Tag = "Reconocimiento"
        '
        'BtnListaExploracion
        '
        Me.BtnListaExploracion.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnListaExploracion.BackColor = System.Drawing.Color.Transparent
        Me.BtnListaExploracion.FlatAppearance.BorderSize = 0
        Me.BtnListaExploracion.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnListaExploracion.Image = My.Resources.Resources.mas_cosas
        Me.BtnListaExploracion.Location = New System.Drawing.Point(1380, 24)
        Me.BtnListaExploracion.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnListaExploracion.Name = "BtnListaExploracion"
        Me.BtnListaExploracion.Size = New System.Drawing.Size(26, 26)
        Me.BtnListaExploracion.TabIndex = 38
        Me.BtnListaExploracion.TabStop = False
        Me.BtnListaExploracion.UseVisualStyleBackColor = False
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
        Me.LabReconocimiento.Text = "Exploración inicial"
        '
        'TpPruebas
        '
        Me.TpPruebas.Controls.Add(Me.PanPruebas)
        Me.TpPruebas.Location = New System.Drawing.Point(4, 25)
        Me.TpPruebas.Name = "TpPruebas"
        Me.TpPruebas.Padding = New System.Windows.Forms.Padding(3)
        Me.TpPruebas.Size = New System.Drawing.Size(1414, 431)
        Me.TpPruebas.TabIndex = 2
        Me.TpPruebas.Text = "Pruebas"
        Me.TpPruebas.UseVisualStyleBackColor = True
        '
        'PanPruebas
        '
        Me.PanPruebas.BackColor = System.Drawing.Color.LightSlateGray
        Me.PanPruebas.Controls.Add(Me.TexPruebas)
        Me.PanPruebas.Controls.Add(Me.Label2)
        Me.PanPruebas.Controls.Add(Me.BtnListaPruebas)
        Me.PanPruebas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanPruebas.Location = New System.Drawing.Point(3, 3)
        Me.PanPruebas.Name = "PanPruebas"
        Me.PanPruebas.Size = New System.Drawing.Size(1408, 425)
        Me.PanPruebas.TabIndex = 55
        '
        'TexPruebas
        '
        Me.TexPruebas.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TexPruebas.BackColor = System.Drawing.Color.White
        Me.TexPruebas.Location = New System.Drawing.Point(2, 19)
        Me.TexPruebas.Multiline = True
        Me.TexPruebas.Name = "TexPruebas"
        Me.TexPruebas.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TexPruebas.Size = New System.Drawing.Size(1377, 404)
        Me.TexPruebas.TabIndex = 0
        Me.TexPruebas.Tag = "Tratamiento"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.LightSlateGray
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(2, 2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(227, 19)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Pruebas complementarias"
        '
        'BtnListaPruebas
        '
        Me.BtnListaPruebas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnListaPruebas.BackColor = System.Drawing.Color.Transparent
        Me.BtnListaPruebas.FlatAppearance.BorderSize = 0
        Me.BtnListaPruebas.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnListaPruebas.Image = My.Resources.Resources.mas_cosas
        Me.BtnListaPruebas.Location = New System.Drawing.Point(1380, 24)
        Me.BtnListaPruebas.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnListaPruebas.Name = "BtnListaPruebas"
        Me.BtnListaPruebas.Size = New System.Drawing.Size(26, 26)
        Me.BtnListaPruebas.TabIndex = 30
        Me.BtnListaPruebas.TabStop = False
        Me.BtnListaPruebas.UseVisualStyleBackColor = False
        '
        'TpDiagnóstico
        '
        Me.TpDiagnóstico.Controls.Add(Me.PanDiagnostico)
        Me.TpDiagnóstico.Location = New System.Drawing.Point(4, 25)
        Me.TpDiagnóstico.Name = "TpDiagnóstico"
        Me.TpDiagnóstico.Padding = New System.Windows.Forms.Padding(3)
        Me.TpDiagnóstico.Size = New System.Drawing.Size(1414, 431)
        Me.TpDiagnóstico.TabIndex = 3
        Me.TpDiagnóstico.Text = "Diagnóstico"
        Me.TpDiagnóstico.UseVisualStyleBackColor = True
        '
        'PanDiagnostico
        '
        Me.PanDiagnostico.BackColor = System.Drawing.Color.LightSlateGray
        Me.PanDiagnostico.Controls.Add(Me.TexDiagnostico)
        Me.PanDiagnostico.Controls.Add(Me.LabDiagnostico)
        Me.PanDiagnostico.Controls.Add(Me.BtnListaDiagnostico)
        Me.PanDiagnostico.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanDiagnostico.Location = New System.Drawing.Point(3, 3)
        Me.PanDiagnostico.Name = "PanDiagnostico"
        Me.PanDiagnostico.Size = New System.Drawing.Size(1408, 425)
        Me.PanDiagnostico.TabIndex = 53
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
        Me.TexDiagnostico.Size = New System.Drawing.Size(1377, 404)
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
        Me.LabDiagnostico.Text = "Diagnóstico clínico"
        '
        'BtnListaDiagnostico
        '
        Me.BtnListaDiagnostico.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnListaDiagnostico.BackColor = System.Drawing.Color.Transparent
        Me.BtnListaDiagnostico.FlatAppearance.BorderSize = 0
        Me.BtnListaDiagnostico.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnListaDiagnostico.Image = My.Resources.Resources.mas_cosas
        Me.BtnListaDiagnostico.Location = New System.Drawing.Point(1380, 24)
        Me.BtnListaDiagnostico.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnListaDiagnostico.Name = "BtnListaDiagnostico"
        Me.BtnListaDiagnostico.Size = New System.Drawing.Size(26, 26)
        Me.BtnListaDiagnostico.TabIndex = 37
        Me.BtnListaDiagnostico.TabStop = False
        Me.BtnListaDiagnostico.UseVisualStyleBackColor = False
        '
        'TpTratamiento
        '
        Me.TpTratamiento.Controls.Add(Me.PanTratamiento)
        Me.TpTratamiento.Location = New System.Drawing.Point(4, 25)
        Me.TpTratamiento.Name = "TpTratamiento"
        Me.TpTratamiento.Padding = New System.Windows.Forms.Padding(3)
        Me.TpTratamiento.Size = New System.Drawing.Size(1414, 431)
        Me.TpTratamiento.TabIndex = 4
        Me.TpTratamiento.Text = "Tratamiento"
        Me.TpTratamiento.UseVisualStyleBackColor = True
        '
        'PanTratamiento
        '
        Me.PanTratamiento.BackColor = System.Drawing.Color.LightSlateGray
        Me.PanTratamiento.Controls.Add(Me.TexTratamiento)
        Me.PanTratamiento.Controls.Add(Me.LabTratamiento)
        Me.PanTratamiento.Controls.Add(Me.BtnRecetas)
        Me.PanTratamiento.Controls.Add(Me.BtnListaTratamiento)
        Me.PanTratamiento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanTratamiento.Location = New System.Drawing.Point(3, 3)
        Me.PanTratamiento.Name = "PanTratamiento"
        Me.PanTratamiento.Size = New System.Drawing.Size(1408, 425)
        Me.PanTratamiento.TabIndex = 54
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
        Me.TexTratamiento.Size = New System.Drawing.Size(1377, 404)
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
        Me.LabTratamiento.Text = "Tratamiento inicial"
        '
        'BtnRecetas
        '
        Me.BtnRecetas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnRecetas.BackColor = System.Drawing.Color.Transparent
        Me.BtnRecetas.FlatAppearance.BorderSize = 0
        Me.BtnRecetas.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnRecetas.Image = My.Resources.Resources.receta
        Me.BtnRecetas.Location = New System.Drawing.Point(1380, 62)
        Me.BtnRecetas.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnRecetas.Name = "BtnRecetas"
        Me.BtnRecetas.Size = New System.Drawing.Size(26, 26)
        Me.BtnRecetas.TabIndex = 40
        Me.BtnRecetas.TabStop = False
        Me.BtnRecetas.Text = "Recetar"
        Me.BtnRecetas.UseVisualStyleBackColor = False
        '
        'BtnListaTratamiento
        '
        Me.BtnListaTratamiento.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnListaTratamiento.BackColor = System.Drawing.Color.Transparent
        Me.BtnListaTratamiento.FlatAppearance.BorderSize = 0
        Me.BtnListaTratamiento.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnListaTratamiento.Image = My.Resources.Resources.mas_cosas
        Me.BtnListaTratamiento.Location = New System.Drawing.Point(1380, 24)
        Me.BtnListaTratamiento.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnListaTratamiento.Name = "BtnListaTratamiento"
        Me.BtnListaTratamiento.Size = New System.Drawing.Size(26, 26)
        Me.BtnListaTratamiento.TabIndex = 30
        Me.BtnListaTratamiento.TabStop = False
        Me.BtnListaTratamiento.UseVisualStyleBackColor = False
        '
        'TpEvolucion
        '
        Me.TpEvolucion.Controls.Add(Me.ButtonEditarVisita)
        Me.TpEvolucion.Controls.Add(Me.ButtonNuevaVisita)
        Me.TpEvolucion.Controls.Add(Me.DgvEvolucion)
        Me.TpEvolucion.Location = New System.Drawing.Point(4, 25)
        Me.TpEvolucion.Name = "TpEvolucion"
        Me.TpEvolucion.Padding = New System.Windows.Forms.Padding(3)
        Me.TpEvolucion.Size = New System.Drawing.Size(1414, 431)
        Me.TpEvolucion.TabIndex = 5
        Me.TpEvolucion.Text = "Evolución"
        Me.TpEvolucion.UseVisualStyleBackColor = True
        '
        'ButtonEditarVisita
        '
        Me.ButtonEditarVisita.Image = My.Resources.Resources.editar_documento
        Me.ButtonEditarVisita.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonEditarVisita.Location = New System.Drawing.Point(119, 6)
        Me.ButtonEditarVisita.Name = "ButtonEditarVisita"
        Me.ButtonEditarVisita.Size = New System.Drawing.Size(104, 32)
        Me.ButtonEditarVisita.TabIndex = 75
        Me.ButtonEditarVisita.Text = "Editar"
        Me.ButtonEditarVisita.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonEditarVisita.UseVisualStyleBackColor = True
        '
        'ButtonNuevaVisita
        '
        Me.ButtonNuevaVisita.Image = My.Resources.Resources.nuevo_documento
        Me.ButtonNuevaVisita.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonNuevaVisita.Location = New System.Drawing.Point(9, 6)
        Me.ButtonNuevaVisita.Name = "ButtonNuevaVisita"
        Me.ButtonNuevaVisita.Size = New System.Drawing.Size(104, 32)
        Me.ButtonNuevaVisita.TabIndex = 74
        Me.ButtonNuevaVisita.Text = "Nuevo"
        Me.ButtonNuevaVisita.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonNuevaVisita.UseVisualStyleBackColor = True
        '
        'DgvEvolucion
        '
        Me.DgvEvolucion.AllowUserToAddRows = False
        Me.DgvEvolucion.AllowUserToDeleteRows = False
        Me.DgvEvolucion.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DgvEvolucion.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvEvolucion.Location = New System.Drawing.Point(9, 44)
        Me.DgvEvolucion.MultiSelect = False
        Me.DgvEvolucion.Name = "DgvEvolucion"
        Me.DgvEvolucion.ReadOnly = True
        Me.DgvEvolucion.RowHeadersVisible = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DgvEvolucion.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DgvEvolucion.RowTemplate.Height = 100
        Me.DgvEvolucion.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DgvEvolucion.Size = New System.Drawing.Size(1399, 420)
        Me.DgvEvolucion.TabIndex = 73
        '
        'PanelInformeTXT
        '
        Me.PanelInformeTXT.Controls.Add(Me.ComboBoxLineasBlancoFirma)
        Me.PanelInformeTXT.Controls.Add(Me.Label9)
        Me.PanelInformeTXT.Controls.Add(Me.CheckBoxLeyendaPruebas)
        Me.PanelInformeTXT.Controls.Add(Me.CheckBoxPruebas)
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
        Me.PanelInformeTXT.Controls.Add(Me.Label8)
        Me.PanelInformeTXT.Location = New System.Drawing.Point(3, 195)
        Me.PanelInformeTXT.Name = "PanelInformeTXT"
        Me.PanelInformeTXT.Size = New System.Drawing.Size(432, 278)
        Me.PanelInformeTXT.TabIndex = 71
        Me.PanelInformeTXT.Visible = False
        '
        'ComboBoxLineasBlancoFirma
        '
        Me.ComboBoxLineasBlancoFirma.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxLineasBlancoFirma.FormattingEnabled = True
        Me.ComboBoxLineasBlancoFirma.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.ComboBoxLineasBlancoFirma.Location = New System.Drawing.Point(256, 170)
        Me.ComboBoxLineasBlancoFirma.Name = "ComboBoxLineasBlancoFirma"
        Me.ComboBoxLineasBlancoFirma.Size = New System.Drawing.Size(51, 21)
        Me.ComboBoxLineasBlancoFirma.TabIndex = 17
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(16, 173)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(234, 13)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "Nº de línea en blanco antes de firma del médico"
        '
        'CheckBoxLeyendaPruebas
        '
        Me.CheckBoxLeyendaPruebas.AutoSize = True
        Me.CheckBoxLeyendaPruebas.Checked = True
        Me.CheckBoxLeyendaPruebas.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxLeyendaPruebas.Location = New System.Drawing.Point(185, 97)
        Me.CheckBoxLeyendaPruebas.Name = "CheckBoxLeyendaPruebas"
        Me.CheckBoxLeyendaPruebas.Size = New System.Drawing.Size(143, 17)
        Me.CheckBoxLeyendaPruebas.TabIndex = 15
        Me.CheckBoxLeyendaPruebas.Text = "Insertar leyenda Pruebas"
        Me.CheckBoxLeyendaPruebas.UseVisualStyleBackColor = True
        '
        'CheckBoxPruebas
        '
        Me.CheckBoxPruebas.AutoSize = True
        Me.CheckBoxPruebas.Checked = True
        Me.CheckBoxPruebas.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxPruebas.Location = New System.Drawing.Point(17, 97)
        Me.CheckBoxPruebas.Name = "CheckBoxPruebas"
        Me.CheckBoxPruebas.Size = New System.Drawing.Size(96, 17)
        Me.CheckBoxPruebas.TabIndex = 14
        Me.CheckBoxPruebas.Text = "Incluir Pruebas"
        Me.CheckBoxPruebas.UseVisualStyleBackColor = True
        '
        'ButtonGenerarPDF
        '
        Me.ButtonGenerarPDF.Location = New System.Drawing.Point(287, 247)
        Me.ButtonGenerarPDF.Name = "ButtonGenerarPDF"
        Me.ButtonGenerarPDF.Size = New System.Drawing.Size(132, 23)
        Me.ButtonGenerarPDF.TabIndex = 11
        Me.ButtonGenerarPDF.Text = "Generar PDF"
        Me.ButtonGenerarPDF.UseVisualStyleBackColor = True
        '
        'ButtonCancelarPDF
        '
        Me.ButtonCancelarPDF.Location = New System.Drawing.Point(206, 247)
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
        Me.CheckBoxMembrete.Location = New System.Drawing.Point(17, 201)
        Me.CheckBoxMembrete.Name = "CheckBoxMembrete"
        Me.CheckBoxMembrete.Size = New System.Drawing.Size(108, 17)
        Me.CheckBoxMembrete.TabIndex = 9
        Me.CheckBoxMembrete.Text = "Dibujar membrete"
        Me.CheckBoxMembrete.UseVisualStyleBackColor = True
        '
        'CheckBoxLeyendaMotivo
        '
        Me.CheckBoxLeyendaMotivo.AutoSize = True
        Me.CheckBoxLeyendaMotivo.Location = New System.Drawing.Point(185, 45)
        Me.CheckBoxLeyendaMotivo.Name = "CheckBoxLeyendaMotivo"
        Me.CheckBoxLeyendaMotivo.Size = New System.Drawing.Size(136, 17)
        Me.CheckBoxLeyendaMotivo.TabIndex = 8
        Me.CheckBoxLeyendaMotivo.Text = "Insertar leyenda Motivo"
        Me.CheckBoxLeyendaMotivo.UseVisualStyleBackColor = True
        '
        'CheckBoxMotivo
        '
        Me.CheckBoxMotivo.AutoSize = True
        Me.CheckBoxMotivo.Location = New System.Drawing.Point(17, 47)
        Me.CheckBoxMotivo.Name = "CheckBoxMotivo"
        Me.CheckBoxMotivo.Size = New System.Drawing.Size(89, 17)
        Me.CheckBoxMotivo.TabIndex = 7
        Me.CheckBoxMotivo.Text = "Incluir Motivo"
        Me.CheckBoxMotivo.UseVisualStyleBackColor = True
        '
        'CheckBoxLeyendaTratamiento
        '
        Me.CheckBoxLeyendaTratamiento.AutoSize = True
        Me.CheckBoxLeyendaTratamiento.Checked = True
        Me.CheckBoxLeyendaTratamiento.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxLeyendaTratamiento.Location = New System.Drawing.Point(185, 149)
        Me.CheckBoxLeyendaTratamiento.Name = "CheckBoxLeyendaTratamiento"
        Me.CheckBoxLeyendaTratamiento.Size = New System.Drawing.Size(160, 17)
        Me.CheckBoxLeyendaTratamiento.TabIndex = 6
        Me.CheckBoxLeyendaTratamiento.Text = "Insertar leyenda Tratamiento"
        Me.CheckBoxLeyendaTratamiento.UseVisualStyleBackColor = True
        '
        'CheckBoxLeyendaDiagnostico
        '
        Me.CheckBoxLeyendaDiagnostico.AutoSize = True
        Me.CheckBoxLeyendaDiagnostico.Checked = True
        Me.CheckBoxLeyendaDiagnostico.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxLeyendaDiagnostico.Location = New System.Drawing.Point(185, 123)
        Me.CheckBoxLeyendaDiagnostico.Name = "CheckBoxLeyendaDiagnostico"
        Me.CheckBoxLeyendaDiagnostico.Size = New System.Drawing.Size(160, 17)
        Me.CheckBoxLeyendaDiagnostico.TabIndex = 5
        Me.CheckBoxLeyendaDiagnostico.Text = "Insertar leyenda Diagnóstico"
        Me.CheckBoxLeyendaDiagnostico.UseVisualStyleBackColor = True
        '
        'CheckBoxTratamiento
        '
        Me.CheckBoxTratamiento.AutoSize = True
        Me.CheckBoxTratamiento.Checked = True
        Me.CheckBoxTratamiento.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxTratamiento.Location = New System.Drawing.Point(17, 147)
        Me.CheckBoxTratamiento.Name = "CheckBoxTratamiento"
        Me.CheckBoxTratamiento.Size = New System.Drawing.Size(113, 17)
        Me.CheckBoxTratamiento.TabIndex = 4
        Me.CheckBoxTratamiento.Text = "Incluir Tratamiento"
        Me.CheckBoxTratamiento.UseVisualStyleBackColor = True
        '
        'CheckBoxDiagnostico
        '
        Me.CheckBoxDiagnostico.AutoSize = True
        Me.CheckBoxDiagnostico.Checked = True
        Me.CheckBoxDiagnostico.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxDiagnostico.Location = New System.Drawing.Point(17, 122)
        Me.CheckBoxDiagnostico.Name = "CheckBoxDiagnostico"
        Me.CheckBoxDiagnostico.Size = New System.Drawing.Size(113, 17)
        Me.CheckBoxDiagnostico.TabIndex = 3
        Me.CheckBoxDiagnostico.Text = "Incluir Diagnóstico"
        Me.CheckBoxDiagnostico.UseVisualStyleBackColor = True
        '
        'CheckBoxLeyendaReconocimiento
        '
        Me.CheckBoxLeyendaReconocimiento.AutoSize = True
        Me.CheckBoxLeyendaReconocimiento.Checked = True
        Me.CheckBoxLeyendaReconocimiento.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxLeyendaReconocimiento.Location = New System.Drawing.Point(185, 71)
        Me.CheckBoxLeyendaReconocimiento.Name = "CheckBoxLeyendaReconocimiento"
        Me.CheckBoxLeyendaReconocimiento.Size = New System.Drawing.Size(159, 17)
        Me.CheckBoxLeyendaReconocimiento.TabIndex = 2
        Me.CheckBoxLeyendaReconocimiento.Text = "Insertar leyenda Exploración"
        Me.CheckBoxLeyendaReconocimiento.UseVisualStyleBackColor = True
        '
        'CheckBoxReconocimiento
        '
        Me.CheckBoxReconocimiento.AutoSize = True
        Me.CheckBoxReconocimiento.Checked = True
        Me.CheckBoxReconocimiento.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxReconocimiento.Location = New System.Drawing.Point(17, 72)
        Me.CheckBoxReconocimiento.Name = "CheckBoxReconocimiento"
        Me.CheckBoxReconocimiento.Size = New System.Drawing.Size(112, 17)
        Me.CheckBoxReconocimiento.TabIndex = 1
        Me.CheckBoxReconocimiento.Text = "Incluir Exploración"
        Me.CheckBoxReconocimiento.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(14, 17)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(175, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Opciones impresión informe en PDF"
        '
        'PanelDown
        '
        Me.PanelDown.Controls.Add(Me.LabelMensajin)
        Me.PanelDown.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelDown.Location = New System.Drawing.Point(0, 599)
        Me.PanelDown.Name = "PanelDown"
        Me.PanelDown.Size = New System.Drawing.Size(1446, 34)
        Me.PanelDown.TabIndex = 56
        '
        'LabelMensajin
        '
        Me.LabelMensajin.BackColor = System.Drawing.Color.Black
        Me.LabelMensajin.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LabelMensajin.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelMensajin.ForeColor = System.Drawing.Color.White
        Me.LabelMensajin.Location = New System.Drawing.Point(0, 8)
        Me.LabelMensajin.Name = "LabelMensajin"
        Me.LabelMensajin.Size = New System.Drawing.Size(1446, 26)
        Me.LabelMensajin.TabIndex = 57
        Me.LabelMensajin.Text = "LabelMensajin"
        Me.LabelMensajin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelMensajin.Visible = False
        '
        'TimerAlertas
        '
        Me.TimerAlertas.Interval = 500
        '
        'TimerMensajin
        '
        Me.TimerMensajin.Interval = 10000
        '
        'FormProceso
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Teal
        Me.ClientSize = New System.Drawing.Size(1446, 633)
        Me.Controls.Add(Me.PanelInformeTXT)
        Me.Controls.Add(Me.PanelDown)
        Me.Controls.Add(Me.TabControlProceso)
        Me.Controls.Add(Me.PanelUp)
        Me.Name = "FormProceso"
        Me.Text = "Proceso de paciente"
        Me.PanelUp.ResumeLayout(False)
        Me.PanelUp.PerformLayout()
        Me.TabControlProceso.ResumeLayout(False)
        Me.TpMotivo.ResumeLayout(False)
        Me.PanelMotivo.ResumeLayout(False)
        Me.PanelMotivo.PerformLayout()
        Me.TpExploracion.ResumeLayout(False)
        Me.PanReconocimiento.ResumeLayout(False)
        Me.PanReconocimiento.PerformLayout()
        Me.TpPruebas.ResumeLayout(False)
        Me.PanPruebas.ResumeLayout(False)
        Me.PanPruebas.PerformLayout()
        Me.TpDiagnóstico.ResumeLayout(False)
        Me.PanDiagnostico.ResumeLayout(False)
        Me.PanDiagnostico.PerformLayout()
        Me.TpTratamiento.ResumeLayout(False)
        Me.PanTratamiento.ResumeLayout(False)
        Me.PanTratamiento.PerformLayout()
        Me.TpEvolucion.ResumeLayout(False)
        CType(Me.DgvEvolucion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelInformeTXT.ResumeLayout(False)
        Me.PanelInformeTXT.PerformLayout()
        Me.PanelDown.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelUp As Panel
    Friend WithEvents TabControlProceso As TabControl
    Friend WithEvents TpMotivo As TabPage
    Friend WithEvents PanelMotivo As Panel
    Friend WithEvents BtnListaMotivo As Button
    Friend WithEvents TextBoxMotivoConsulta As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents TpExploracion As TabPage
    Friend WithEvents PanReconocimiento As Panel
    Friend WithEvents TexExploracion As TextBox
    Friend WithEvents BtnListaExploracion As Button
    Friend WithEvents LabReconocimiento As Label
    Friend WithEvents TpPruebas As TabPage
    Friend WithEvents PanPruebas As Panel
    Friend WithEvents TexPruebas As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents BtnListaPruebas As Button
    Friend WithEvents TpDiagnóstico As TabPage
    Friend WithEvents PanDiagnostico As Panel
    Friend WithEvents TexDiagnostico As TextBox
    Friend WithEvents LabDiagnostico As Label
    Friend WithEvents BtnListaDiagnostico As Button
    Friend WithEvents TpTratamiento As TabPage
    Friend WithEvents PanTratamiento As Panel
    Friend WithEvents TexTratamiento As TextBox
    Friend WithEvents LabTratamiento As Label
    Friend WithEvents BtnRecetas As Button
    Friend WithEvents BtnListaTratamiento As Button
    Friend WithEvents TpEvolucion As TabPage
    Friend WithEvents PanelDown As Panel
    Friend WithEvents LabelPaciente As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents ButtonRecetar As Button
    Friend WithEvents ButtonFichaPaciente As Button
    Friend WithEvents ButtonAntecedentes As Button
    Friend WithEvents LabAlertas As Label
    Friend WithEvents TimerAlertas As Timer
    Friend WithEvents LabelMensajin As Label
    Friend WithEvents TimerMensajin As Timer
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents LabelFechaAlta As Label
    Friend WithEvents LabelFechaModificacion As Label
    Friend WithEvents LabelMedicoAlta As Label
    Friend WithEvents LabelMedicoModificacion As Label
    Friend WithEvents DgvEvolucion As DataGridView
    Friend WithEvents ButtonEditarVisita As Button
    Friend WithEvents ButtonNuevaVisita As Button
    Friend WithEvents ButtonGrabar As Button
    Friend WithEvents PanelInformeTXT As Panel
    Friend WithEvents ButtonGenerarPDF As Button
    Friend WithEvents ButtonCancelarPDF As Button
    Friend WithEvents CheckBoxMembrete As CheckBox
    Friend WithEvents CheckBoxLeyendaMotivo As CheckBox
    Friend WithEvents CheckBoxMotivo As CheckBox
    Friend WithEvents CheckBoxLeyendaTratamiento As CheckBox
    Friend WithEvents CheckBoxLeyendaDiagnostico As CheckBox
    Friend WithEvents CheckBoxTratamiento As CheckBox
    Friend WithEvents CheckBoxDiagnostico As CheckBox
    Friend WithEvents CheckBoxLeyendaReconocimiento As CheckBox
    Friend WithEvents CheckBoxReconocimiento As CheckBox
    Friend WithEvents Label8 As Label
    Friend WithEvents ButtonInformePDF As Button
    Friend WithEvents BtnInforme As Button
    Friend WithEvents BtnFotosDoble As Button
    Friend WithEvents BtnFotos As Button
    Friend WithEvents CheckBoxLeyendaPruebas As CheckBox
    Friend WithEvents CheckBoxPruebas As CheckBox
    Friend WithEvents ComboBoxLineasBlancoFirma As ComboBox
    Friend WithEvents Label9 As Label
    Friend WithEvents ButtonBorrar As Button
    Friend WithEvents ButtonBiopsia As Button
    Friend WithEvents ButtonSolicitudPrueba As Button
End Class
