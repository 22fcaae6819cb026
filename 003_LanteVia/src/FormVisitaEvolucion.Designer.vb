<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormVisitaEvolucion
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
        components = New ComponentModel.Container()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(FormVisitaEvolucion))
        PanelUp = New Panel()
        ButtonBorrar = New Button()
        BtnFotosDoble = New Button()
        LabelMedicoModificacion = New Label()
        BtnFotos = New Button()
        LabelMedicoVisita = New Label()
        ButtonGrabar = New Button()
        LabelFechaModificacion = New Label()
        LabelPaciente = New Label()
        LabelFechaVisita = New Label()
        Label3 = New Label()
        Label7 = New Label()
        Label4 = New Label()
        Label6 = New Label()
        Label5 = New Label()
        TabControl1 = New TabControl()
        TpEvolucion = New TabPage()
        Panel1 = New Panel()
        TexEvolucion = New TextBox()
        Label1 = New Label()
        BtnListaEvolucion = New Button()
        TpTratamiento = New TabPage()
        PanTratamiento = New Panel()
        TexTratamiento = New TextBox()
        LabTratamiento = New Label()
        BtnRecetas = New Button()
        BtnListaTratamiento = New Button()
        TimerMensajin = New Timer(components)
        PanelDown = New Panel()
        LabelMensajin = New Label()
        PanelUp.SuspendLayout()
        TabControl1.SuspendLayout()
        TpEvolucion.SuspendLayout()
        Panel1.SuspendLayout()
        TpTratamiento.SuspendLayout()
        PanTratamiento.SuspendLayout()
        PanelDown.SuspendLayout()
        SuspendLayout()
        ' 
        ' PanelUp
        ' 
        PanelUp.Controls.Add(ButtonBorrar)
        PanelUp.Controls.Add(BtnFotosDoble)
        PanelUp.Controls.Add(LabelMedicoModificacion)
        PanelUp.Controls.Add(BtnFotos)
        PanelUp.Controls.Add(LabelMedicoVisita)
        PanelUp.Controls.Add(ButtonGrabar)
        PanelUp.Controls.Add(LabelFechaModificacion)
        PanelUp.Controls.Add(LabelPaciente)
        PanelUp.Controls.Add(LabelFechaVisita)
        PanelUp.Controls.Add(Label3)
        PanelUp.Controls.Add(Label7)
        PanelUp.Controls.Add(Label4)
        PanelUp.Controls.Add(Label6)
        PanelUp.Controls.Add(Label5)
        PanelUp.Dock = DockStyle.Top
        PanelUp.Location = New Point(0, 0)
        PanelUp.Name = "PanelUp"
        PanelUp.Size = New Size(800, 86)
        PanelUp.TabIndex = 1
        ' 
        ' ButtonBorrar
        ' 
        ButtonBorrar.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        ButtonBorrar.BackColor = Color.FromArgb(CByte(224), CByte(224), CByte(224))
        ButtonBorrar.Image = My.Resources.Resources.goma_borrar16
        ButtonBorrar.Location = New Point(528, 51)
        ButtonBorrar.Name = "ButtonBorrar"
        ButtonBorrar.Size = New Size(69, 32)
        ButtonBorrar.TabIndex = 75
        ButtonBorrar.TabStop = False
        ButtonBorrar.Text = "Borrar"
        ButtonBorrar.TextImageRelation = TextImageRelation.ImageBeforeText
        ButtonBorrar.UseVisualStyleBackColor = False
        ' 
        ' BtnFotosDoble
        ' 
        BtnFotosDoble.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        BtnFotosDoble.BackColor = Color.FromArgb(CByte(224), CByte(224), CByte(224))
        BtnFotosDoble.Image = CType(resources.GetObject("BtnFotosDoble.Image"), Image)
        BtnFotosDoble.Location = New Point(701, 51)
        BtnFotosDoble.Name = "BtnFotosDoble"
        BtnFotosDoble.Size = New Size(96, 32)
        BtnFotosDoble.TabIndex = 74
        BtnFotosDoble.TabStop = False
        BtnFotosDoble.Text = "Visor doble"
        BtnFotosDoble.TextImageRelation = TextImageRelation.ImageBeforeText
        BtnFotosDoble.UseVisualStyleBackColor = False
        ' 
        ' LabelMedicoModificacion
        ' 
        LabelMedicoModificacion.BackColor = Color.MediumSeaGreen
        LabelMedicoModificacion.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        LabelMedicoModificacion.Location = New Point(331, 55)
        LabelMedicoModificacion.Name = "LabelMedicoModificacion"
        LabelMedicoModificacion.Size = New Size(141, 23)
        LabelMedicoModificacion.TabIndex = 72
        LabelMedicoModificacion.Tag = "ColorEspecial"
        LabelMedicoModificacion.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' BtnFotos
        ' 
        BtnFotos.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        BtnFotos.BackColor = Color.FromArgb(CByte(224), CByte(224), CByte(224))
        BtnFotos.Image = CType(resources.GetObject("BtnFotos.Image"), Image)
        BtnFotos.Location = New Point(603, 51)
        BtnFotos.Name = "BtnFotos"
        BtnFotos.Size = New Size(96, 32)
        BtnFotos.TabIndex = 73
        BtnFotos.TabStop = False
        BtnFotos.Text = "Fotos"
        BtnFotos.TextImageRelation = TextImageRelation.ImageBeforeText
        BtnFotos.UseVisualStyleBackColor = False
        ' 
        ' LabelMedicoVisita
        ' 
        LabelMedicoVisita.BackColor = Color.MediumSeaGreen
        LabelMedicoVisita.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        LabelMedicoVisita.Location = New Point(99, 55)
        LabelMedicoVisita.Name = "LabelMedicoVisita"
        LabelMedicoVisita.Size = New Size(141, 23)
        LabelMedicoVisita.TabIndex = 71
        LabelMedicoVisita.Tag = "ColorEspecial"
        LabelMedicoVisita.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' ButtonGrabar
        ' 
        ButtonGrabar.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        ButtonGrabar.Image = My.Resources.Resources.salvar
        ButtonGrabar.ImageAlign = ContentAlignment.MiddleLeft
        ButtonGrabar.Location = New Point(701, 3)
        ButtonGrabar.Name = "ButtonGrabar"
        ButtonGrabar.Size = New Size(96, 47)
        ButtonGrabar.TabIndex = 71
        ButtonGrabar.Text = "Grabar"
        ButtonGrabar.TextAlign = ContentAlignment.MiddleRight
        ButtonGrabar.UseVisualStyleBackColor = True
        ' 
        ' LabelFechaModificacion
        ' 
        LabelFechaModificacion.BackColor = Color.MediumSeaGreen
        LabelFechaModificacion.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        LabelFechaModificacion.Location = New Point(247, 55)
        LabelFechaModificacion.Name = "LabelFechaModificacion"
        LabelFechaModificacion.Size = New Size(78, 23)
        LabelFechaModificacion.TabIndex = 70
        LabelFechaModificacion.Tag = "ColorEspecial"
        LabelFechaModificacion.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' LabelPaciente
        ' 
        LabelPaciente.BackColor = Color.MediumSeaGreen
        LabelPaciente.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        LabelPaciente.Location = New Point(67, 13)
        LabelPaciente.Name = "LabelPaciente"
        LabelPaciente.Size = New Size(379, 23)
        LabelPaciente.TabIndex = 3
        LabelPaciente.Tag = "ColorEspecial"
        LabelPaciente.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' LabelFechaVisita
        ' 
        LabelFechaVisita.BackColor = Color.MediumSeaGreen
        LabelFechaVisita.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        LabelFechaVisita.Location = New Point(15, 55)
        LabelFechaVisita.Name = "LabelFechaVisita"
        LabelFechaVisita.Size = New Size(78, 23)
        LabelFechaVisita.TabIndex = 69
        LabelFechaVisita.Tag = "ColorEspecial"
        LabelFechaVisita.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Location = New Point(12, 18)
        Label3.Name = "Label3"
        Label3.Size = New Size(49, 13)
        Label3.TabIndex = 2
        Label3.Text = "Paciente"
        ' 
        ' Label7
        ' 
        Label7.AutoSize = True
        Label7.Location = New Point(331, 40)
        Label7.Name = "Label7"
        Label7.Size = New Size(104, 13)
        Label7.TabIndex = 68
        Label7.Text = "Médico modificación"
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.Location = New Point(12, 40)
        Label4.Name = "Label4"
        Label4.Size = New Size(64, 13)
        Label4.TabIndex = 65
        Label4.Text = "Fecha visita"
        ' 
        ' Label6
        ' 
        Label6.AutoSize = True
        Label6.Location = New Point(247, 40)
        Label6.Name = "Label6"
        Label6.Size = New Size(78, 13)
        Label6.TabIndex = 67
        Label6.Text = "F. modificación"
        ' 
        ' Label5
        ' 
        Label5.AutoSize = True
        Label5.Location = New Point(99, 40)
        Label5.Name = "Label5"
        Label5.Size = New Size(69, 13)
        Label5.TabIndex = 66
        Label5.Text = "Médico visita"
        ' 
        ' TabControl1
        ' 
        TabControl1.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        TabControl1.Controls.Add(TpEvolucion)
        TabControl1.Controls.Add(TpTratamiento)
        TabControl1.Location = New Point(8, 92)
        TabControl1.Name = "TabControl1"
        TabControl1.SelectedIndex = 0
        TabControl1.Size = New Size(780, 318)
        TabControl1.TabIndex = 2
        ' 
        ' TpEvolucion
        ' 
        TpEvolucion.Controls.Add(Panel1)
        TpEvolucion.Location = New Point(4, 22)
        TpEvolucion.Name = "TpEvolucion"
        TpEvolucion.Padding = New Padding(3)
        TpEvolucion.Size = New Size(772, 292)
        TpEvolucion.TabIndex = 0
        TpEvolucion.Text = "Evolución"
        TpEvolucion.UseVisualStyleBackColor = True
        ' 
        ' Panel1
        ' 
        Panel1.BackColor = Color.LightSlateGray
        Panel1.Controls.Add(TexEvolucion)
        Panel1.Controls.Add(Label1)
        Panel1.Controls.Add(BtnListaEvolucion)
        Panel1.Dock = DockStyle.Fill
        Panel1.Location = New Point(3, 3)
        Panel1.Name = "Panel1"
        Panel1.Size = New Size(766, 286)
        Panel1.TabIndex = 55
        ' 
        ' TexEvolucion
        ' 
        TexEvolucion.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        TexEvolucion.BackColor = Color.White
        TexEvolucion.Location = New Point(2, 19)
        TexEvolucion.Multiline = True
        TexEvolucion.Name = "TexEvolucion"
        TexEvolucion.ScrollBars = ScrollBars.Both
        TexEvolucion.Size = New Size(735, 265)
        TexEvolucion.TabIndex = 0
        TexEvolucion.Tag = "Tratamiento"
        ' 
        ' Label1
        ' 
        Label1.BackColor = Color.LightSlateGray
        Label1.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label1.ForeColor = Color.White
        Label1.Location = New Point(2, 2)
        Label1.Name = "Label1"
        Label1.Size = New Size(196, 19)
        Label1.TabIndex = 7
        Label1.Text = "Evolución del proceso"
        ' 
        ' BtnListaEvolucion
        ' 
        BtnListaEvolucion.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        BtnListaEvolucion.BackColor = Color.Transparent
        BtnListaEvolucion.FlatAppearance.BorderSize = 0
        BtnListaEvolucion.FlatStyle = FlatStyle.Flat
        BtnListaEvolucion.Image = My.Resources.Resources.mas_cosas
        BtnListaEvolucion.Location = New Point(738, 24)
        BtnListaEvolucion.Margin = New Padding(2)
        BtnListaEvolucion.Name = "BtnListaEvolucion"
        BtnListaEvolucion.Size = New Size(26, 26)
        BtnListaEvolucion.TabIndex = 30
        BtnListaEvolucion.TabStop = False
        BtnListaEvolucion.UseVisualStyleBackColor = False
        ' 
        ' TpTratamiento
        ' 
        TpTratamiento.Controls.Add(PanTratamiento)
        TpTratamiento.Location = New Point(4, 22)
        TpTratamiento.Name = "TpTratamiento"
        TpTratamiento.Padding = New Padding(3)
        TpTratamiento.Size = New Size(772, 292)
        TpTratamiento.TabIndex = 1
        TpTratamiento.Text = "Tratamiento"
        TpTratamiento.UseVisualStyleBackColor = True
        ' 
        ' PanTratamiento
        ' 
        PanTratamiento.BackColor = Color.LightSlateGray
        PanTratamiento.Controls.Add(TexTratamiento)
        PanTratamiento.Controls.Add(LabTratamiento)
        PanTratamiento.Controls.Add(BtnRecetas)
        PanTratamiento.Controls.Add(BtnListaTratamiento)
        PanTratamiento.Dock = DockStyle.Fill
        PanTratamiento.Location = New Point(3, 3)
        PanTratamiento.Name = "PanTratamiento"
        PanTratamiento.Size = New Size(766, 286)
        PanTratamiento.TabIndex = 55
        ' 
        ' TexTratamiento
        ' 
        TexTratamiento.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        TexTratamiento.BackColor = Color.White
        TexTratamiento.Location = New Point(2, 19)
        TexTratamiento.Multiline = True
        TexTratamiento.Name = "TexTratamiento"
        TexTratamiento.ScrollBars = ScrollBars.Both
        TexTratamiento.Size = New Size(735, 265)
        TexTratamiento.TabIndex = 0
        TexTratamiento.Tag = "Tratamiento"
        ' 
        ' LabTratamiento
        ' 
        LabTratamiento.BackColor = Color.LightSlateGray
        LabTratamiento.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        LabTratamiento.ForeColor = Color.White
        LabTratamiento.Location = New Point(2, 2)
        LabTratamiento.Name = "LabTratamiento"
        LabTratamiento.Size = New Size(146, 19)
        LabTratamiento.TabIndex = 7
        LabTratamiento.Text = "Tratamiento visita"
        ' 
        ' BtnRecetas
        ' 
        BtnRecetas.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        BtnRecetas.BackColor = Color.Transparent
        BtnRecetas.FlatAppearance.BorderSize = 0
        BtnRecetas.FlatStyle = FlatStyle.Flat
        BtnRecetas.Image = My.Resources.Resources.receta
        BtnRecetas.Location = New Point(738, 62)
        BtnRecetas.Margin = New Padding(2)
        BtnRecetas.Name = "BtnRecetas"
        BtnRecetas.Size = New Size(26, 26)
        BtnRecetas.TabIndex = 40
        BtnRecetas.TabStop = False
        BtnRecetas.Text = "Recetar"
        BtnRecetas.UseVisualStyleBackColor = False
        ' 
        ' BtnListaTratamiento
        ' 
        BtnListaTratamiento.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        BtnListaTratamiento.BackColor = Color.Transparent
        BtnListaTratamiento.FlatAppearance.BorderSize = 0
        BtnListaTratamiento.FlatStyle = FlatStyle.Flat
        BtnListaTratamiento.Image = My.Resources.Resources.mas_cosas
        BtnListaTratamiento.Location = New Point(738, 24)
        BtnListaTratamiento.Margin = New Padding(2)
        BtnListaTratamiento.Name = "BtnListaTratamiento"
        BtnListaTratamiento.Size = New Size(26, 26)
        BtnListaTratamiento.TabIndex = 30
        BtnListaTratamiento.TabStop = False
        BtnListaTratamiento.UseVisualStyleBackColor = False
        ' 
        ' TimerMensajin
        ' 
        TimerMensajin.Interval = 10000
        ' 
        ' PanelDown
        ' 
        PanelDown.Controls.Add(LabelMensajin)
        PanelDown.Dock = DockStyle.Bottom
        PanelDown.Location = New Point(0, 416)
        PanelDown.Name = "PanelDown"
        PanelDown.Size = New Size(800, 34)
        PanelDown.TabIndex = 73
        ' 
        ' LabelMensajin
        ' 
        LabelMensajin.BackColor = Color.Black
        LabelMensajin.Dock = DockStyle.Bottom
        LabelMensajin.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        LabelMensajin.ForeColor = Color.White
        LabelMensajin.Location = New Point(0, 8)
        LabelMensajin.Name = "LabelMensajin"
        LabelMensajin.Size = New Size(800, 26)
        LabelMensajin.TabIndex = 57
        LabelMensajin.Text = "LabelMensajin"
        LabelMensajin.TextAlign = ContentAlignment.MiddleLeft
        LabelMensajin.Visible = False
        ' 
        ' FormVisitaEvolucion
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(800, 450)
        Controls.Add(PanelDown)
        Controls.Add(TabControl1)
        Controls.Add(PanelUp)
        Name = "FormVisitaEvolucion"
        Text = "Visita de evolución"
        PanelUp.ResumeLayout(False)
        PanelUp.PerformLayout()
        TabControl1.ResumeLayout(False)
        TpEvolucion.ResumeLayout(False)
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        TpTratamiento.ResumeLayout(False)
        PanTratamiento.ResumeLayout(False)
        PanTratamiento.PerformLayout()
        PanelDown.ResumeLayout(False)
        ResumeLayout(False)
    End Sub

    Friend WithEvents PanelUp As Panel
    Friend WithEvents LabelPaciente As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TpEvolucion As TabPage
    Friend WithEvents TpTratamiento As TabPage
    Friend WithEvents LabelMedicoModificacion As Label
    Friend WithEvents LabelMedicoVisita As Label
    Friend WithEvents LabelFechaModificacion As Label
    Friend WithEvents LabelFechaVisita As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents TimerMensajin As Timer
    Friend WithEvents PanelDown As Panel
    Friend WithEvents LabelMensajin As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents TexEvolucion As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents BtnListaEvolucion As Button
    Friend WithEvents PanTratamiento As Panel
    Friend WithEvents TexTratamiento As TextBox
    Friend WithEvents LabTratamiento As Label
    Friend WithEvents BtnRecetas As Button
    Friend WithEvents BtnListaTratamiento As Button
    Friend WithEvents ButtonGrabar As Button
    Friend WithEvents BtnFotosDoble As Button
    Friend WithEvents BtnFotos As Button
    Friend WithEvents ButtonBorrar As Button
End Class
