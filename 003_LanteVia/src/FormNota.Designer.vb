<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormNota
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormNota))
        Me.PanelUp = New System.Windows.Forms.Panel()
        Me.ButtonAceptar = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBoxMensaje = New System.Windows.Forms.TextBox()
        Me.LabelActiva = New System.Windows.Forms.Label()
        Me.ComboBoxGrupo = New System.Windows.Forms.ComboBox()
        Me.ButtonConfi = New System.Windows.Forms.Button()
        Me.ButtonAbrirHC = New System.Windows.Forms.Button()
        Me.ButtonAbrirFichaPaciente = New System.Windows.Forms.Button()
        Me.LabelID = New System.Windows.Forms.Label()
        Me.ButtonDesactivar = New System.Windows.Forms.Button()
        Me.ButtonInsertarFecha = New System.Windows.Forms.Button()
        Me.ButtonGrabar = New System.Windows.Forms.Button()
        Me.LabelEncargada = New System.Windows.Forms.Label()
        Me.LabelLeyendaDestinataria = New System.Windows.Forms.Label()
        Me.TextBoxAsunto = New System.Windows.Forms.TextBox()
        Me.ButtonPaciente = New System.Windows.Forms.Button()
        Me.TextBoxPaciente = New System.Windows.Forms.TextBox()
        Me.LabelLeyendaEncargada = New System.Windows.Forms.Label()
        Me.LabelActualizacion = New System.Windows.Forms.Label()
        Me.LabelAlta = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBoxNota = New System.Windows.Forms.TextBox()
        Me.LabelMensajin = New System.Windows.Forms.Label()
        Me.TimerMensajin = New System.Windows.Forms.Timer(Me.components)
        Me.ClbReceptores = New System.Windows.Forms.CheckedListBox()
        Me.PanelUp.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelUp
        '
        Me.PanelUp.BackColor = System.Drawing.Color.SteelBlue
        Me.PanelUp.Controls.Add(Me.ButtonAceptar)
        Me.PanelUp.Controls.Add(Me.Label5)
        Me.PanelUp.Controls.Add(Me.TextBoxMensaje)
        Me.PanelUp.Controls.Add(Me.LabelActiva)
        Me.PanelUp.Controls.Add(Me.ComboBoxGrupo)
        Me.PanelUp.Controls.Add(Me.ButtonConfi)
        Me.PanelUp.Controls.Add(Me.ButtonAbrirHC)
        Me.PanelUp.Controls.Add(Me.ButtonAbrirFichaPaciente)
        Me.PanelUp.Controls.Add(Me.LabelID)
        Me.PanelUp.Controls.Add(Me.ButtonDesactivar)
        Me.PanelUp.Controls.Add(Me.ButtonInsertarFecha)
        Me.PanelUp.Controls.Add(Me.ButtonGrabar)
        Me.PanelUp.Controls.Add(Me.LabelEncargada)
        Me.PanelUp.Controls.Add(Me.LabelLeyendaDestinataria)
        Me.PanelUp.Controls.Add(Me.TextBoxAsunto)
        Me.PanelUp.Controls.Add(Me.ButtonPaciente)
        Me.PanelUp.Controls.Add(Me.TextBoxPaciente)
        Me.PanelUp.Controls.Add(Me.LabelLeyendaEncargada)
        Me.PanelUp.Controls.Add(Me.LabelActualizacion)
        Me.PanelUp.Controls.Add(Me.LabelAlta)
        Me.PanelUp.Controls.Add(Me.Label4)
        Me.PanelUp.Controls.Add(Me.Label3)
        Me.PanelUp.Controls.Add(Me.Label2)
        Me.PanelUp.Controls.Add(Me.Label1)
        Me.PanelUp.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelUp.Location = New System.Drawing.Point(0, 0)
        Me.PanelUp.Name = "PanelUp"
        Me.PanelUp.Size = New System.Drawing.Size(800, 286)
        Me.PanelUp.TabIndex = 0
        '
        'ButtonAceptar
        '
        Me.ButtonAceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonAceptar.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonAceptar.Image = My.Resources.Resources.aceptar32x32
        Me.ButtonAceptar.Location = New System.Drawing.Point(744, 217)
        Me.ButtonAceptar.Name = "ButtonAceptar"
        Me.ButtonAceptar.Size = New System.Drawing.Size(53, 63)
        Me.ButtonAceptar.TabIndex = 82
        Me.ButtonAceptar.Text = "F2"
        Me.ButtonAceptar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonAceptar.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(8, 148)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(143, 24)
        Me.Label5.TabIndex = 81
        Me.Label5.Text = "Nuevo mensaje"
        '
        'TextBoxMensaje
        '
        Me.TextBoxMensaje.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxMensaje.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxMensaje.Location = New System.Drawing.Point(5, 175)
        Me.TextBoxMensaje.Multiline = True
        Me.TextBoxMensaje.Name = "TextBoxMensaje"
        Me.TextBoxMensaje.Size = New System.Drawing.Size(734, 105)
        Me.TextBoxMensaje.TabIndex = 80
        '
        'LabelActiva
        '
        Me.LabelActiva.AutoSize = True
        Me.LabelActiva.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelActiva.ForeColor = System.Drawing.Color.Yellow
        Me.LabelActiva.Location = New System.Drawing.Point(520, 140)
        Me.LabelActiva.Name = "LabelActiva"
        Me.LabelActiva.Size = New System.Drawing.Size(267, 16)
        Me.LabelActiva.TabIndex = 79
        Me.LabelActiva.Text = "EL EMISOR DESACTIVÓ ESTA NOTA"
        Me.LabelActiva.Visible = False
        '
        'ComboBoxGrupo
        '
        Me.ComboBoxGrupo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxGrupo.FormattingEnabled = True
        Me.ComboBoxGrupo.Location = New System.Drawing.Point(8, 117)
        Me.ComboBoxGrupo.Name = "ComboBoxGrupo"
        Me.ComboBoxGrupo.Size = New System.Drawing.Size(206, 21)
        Me.ComboBoxGrupo.TabIndex = 78
        '
        'ButtonConfi
        '
        Me.ButtonConfi.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonConfi.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonConfi.Image = My.Resources.Resources.config16
        Me.ButtonConfi.Location = New System.Drawing.Point(758, 13)
        Me.ButtonConfi.Name = "ButtonConfi"
        Me.ButtonConfi.Size = New System.Drawing.Size(30, 30)
        Me.ButtonConfi.TabIndex = 73
        Me.ButtonConfi.UseVisualStyleBackColor = False
        '
        'ButtonAbrirHC
        '
        Me.ButtonAbrirHC.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonAbrirHC.Image = My.Resources.Resources.listaBlanca1
        Me.ButtonAbrirHC.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonAbrirHC.Location = New System.Drawing.Point(688, 13)
        Me.ButtonAbrirHC.Name = "ButtonAbrirHC"
        Me.ButtonAbrirHC.Size = New System.Drawing.Size(64, 30)
        Me.ButtonAbrirHC.TabIndex = 47
        Me.ButtonAbrirHC.Text = "HC"
        Me.ButtonAbrirHC.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonAbrirHC.UseVisualStyleBackColor = True
        '
        'ButtonAbrirFichaPaciente
        '
        Me.ButtonAbrirFichaPaciente.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonAbrirFichaPaciente.Image = CType(resources.GetObject("ButtonAbrirFichaPaciente.Image"), System.Drawing.Image)
        Me.ButtonAbrirFichaPaciente.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonAbrirFichaPaciente.Location = New System.Drawing.Point(618, 13)
        Me.ButtonAbrirFichaPaciente.Name = "ButtonAbrirFichaPaciente"
        Me.ButtonAbrirFichaPaciente.Size = New System.Drawing.Size(64, 30)
        Me.ButtonAbrirFichaPaciente.TabIndex = 46
        Me.ButtonAbrirFichaPaciente.Text = "Ficha"
        Me.ButtonAbrirFichaPaciente.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonAbrirFichaPaciente.UseVisualStyleBackColor = True
        '
        'LabelID
        '
        Me.LabelID.AutoSize = True
        Me.LabelID.ForeColor = System.Drawing.Color.White
        Me.LabelID.Location = New System.Drawing.Point(679, 66)
        Me.LabelID.Name = "LabelID"
        Me.LabelID.Size = New System.Drawing.Size(24, 13)
        Me.LabelID.TabIndex = 39
        Me.LabelID.Text = "ID: "
        '
        'ButtonDesactivar
        '
        Me.ButtonDesactivar.Image = My.Resources.Resources.eliminar32
        Me.ButtonDesactivar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonDesactivar.Location = New System.Drawing.Point(606, 97)
        Me.ButtonDesactivar.Name = "ButtonDesactivar"
        Me.ButtonDesactivar.Size = New System.Drawing.Size(97, 41)
        Me.ButtonDesactivar.TabIndex = 38
        Me.ButtonDesactivar.Text = "Desactivar"
        Me.ButtonDesactivar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonDesactivar.UseVisualStyleBackColor = True
        '
        'ButtonInsertarFecha
        '
        Me.ButtonInsertarFecha.FlatAppearance.BorderSize = 0
        Me.ButtonInsertarFecha.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonInsertarFecha.Location = New System.Drawing.Point(372, 87)
        Me.ButtonInsertarFecha.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonInsertarFecha.Name = "ButtonInsertarFecha"
        Me.ButtonInsertarFecha.Size = New System.Drawing.Size(175, 41)
        Me.ButtonInsertarFecha.TabIndex = 37
        Me.ButtonInsertarFecha.TabStop = False
        Me.ButtonInsertarFecha.Text = "Insertar fecha y operario (F2)"
        Me.ButtonInsertarFecha.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonInsertarFecha.UseVisualStyleBackColor = True
        Me.ButtonInsertarFecha.Visible = False
        '
        'ButtonGrabar
        '
        Me.ButtonGrabar.Image = My.Resources.Resources.salvar
        Me.ButtonGrabar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonGrabar.Location = New System.Drawing.Point(709, 97)
        Me.ButtonGrabar.Name = "ButtonGrabar"
        Me.ButtonGrabar.Size = New System.Drawing.Size(88, 41)
        Me.ButtonGrabar.TabIndex = 15
        Me.ButtonGrabar.Text = "Grabar"
        Me.ButtonGrabar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonGrabar.UseVisualStyleBackColor = True
        '
        'LabelEncargada
        '
        Me.LabelEncargada.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelEncargada.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelEncargada.Location = New System.Drawing.Point(221, 115)
        Me.LabelEncargada.Name = "LabelEncargada"
        Me.LabelEncargada.Size = New System.Drawing.Size(200, 23)
        Me.LabelEncargada.TabIndex = 14
        '
        'LabelLeyendaDestinataria
        '
        Me.LabelLeyendaDestinataria.AutoSize = True
        Me.LabelLeyendaDestinataria.ForeColor = System.Drawing.Color.White
        Me.LabelLeyendaDestinataria.Location = New System.Drawing.Point(9, 101)
        Me.LabelLeyendaDestinataria.Name = "LabelLeyendaDestinataria"
        Me.LabelLeyendaDestinataria.Size = New System.Drawing.Size(67, 13)
        Me.LabelLeyendaDestinataria.TabIndex = 13
        Me.LabelLeyendaDestinataria.Text = "Receptor/es"
        '
        'TextBoxAsunto
        '
        Me.TextBoxAsunto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxAsunto.Location = New System.Drawing.Point(12, 61)
        Me.TextBoxAsunto.MaxLength = 250
        Me.TextBoxAsunto.Name = "TextBoxAsunto"
        Me.TextBoxAsunto.Size = New System.Drawing.Size(661, 22)
        Me.TextBoxAsunto.TabIndex = 11
        '
        'ButtonPaciente
        '
        Me.ButtonPaciente.Image = My.Resources.Resources.lupa16x16
        Me.ButtonPaciente.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonPaciente.Location = New System.Drawing.Point(516, 13)
        Me.ButtonPaciente.Name = "ButtonPaciente"
        Me.ButtonPaciente.Size = New System.Drawing.Size(96, 30)
        Me.ButtonPaciente.TabIndex = 10
        Me.ButtonPaciente.Text = "Seleccionar"
        Me.ButtonPaciente.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonPaciente.UseVisualStyleBackColor = True
        '
        'TextBoxPaciente
        '
        Me.TextBoxPaciente.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxPaciente.Location = New System.Drawing.Point(218, 20)
        Me.TextBoxPaciente.MaxLength = 45
        Me.TextBoxPaciente.Name = "TextBoxPaciente"
        Me.TextBoxPaciente.Size = New System.Drawing.Size(292, 22)
        Me.TextBoxPaciente.TabIndex = 9
        '
        'LabelLeyendaEncargada
        '
        Me.LabelLeyendaEncargada.AutoSize = True
        Me.LabelLeyendaEncargada.ForeColor = System.Drawing.Color.White
        Me.LabelLeyendaEncargada.Location = New System.Drawing.Point(222, 101)
        Me.LabelLeyendaEncargada.Name = "LabelLeyendaEncargada"
        Me.LabelLeyendaEncargada.Size = New System.Drawing.Size(38, 13)
        Me.LabelLeyendaEncargada.TabIndex = 8
        Me.LabelLeyendaEncargada.Text = "Emisor"
        '
        'LabelActualizacion
        '
        Me.LabelActualizacion.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelActualizacion.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelActualizacion.Location = New System.Drawing.Point(115, 17)
        Me.LabelActualizacion.Name = "LabelActualizacion"
        Me.LabelActualizacion.Size = New System.Drawing.Size(97, 23)
        Me.LabelActualizacion.TabIndex = 5
        Me.LabelActualizacion.Text = "00/00/0000"
        '
        'LabelAlta
        '
        Me.LabelAlta.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelAlta.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelAlta.Location = New System.Drawing.Point(12, 17)
        Me.LabelAlta.Name = "LabelAlta"
        Me.LabelAlta.Size = New System.Drawing.Size(97, 23)
        Me.LabelAlta.TabIndex = 4
        Me.LabelAlta.Text = "00/00/0000"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(13, 45)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Asunto"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(219, 4)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(49, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Paciente"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(116, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Actualización"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(13, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(25, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Alta"
        '
        'TextBoxNota
        '
        Me.TextBoxNota.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBoxNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxNota.Location = New System.Drawing.Point(168, 286)
        Me.TextBoxNota.Multiline = True
        Me.TextBoxNota.Name = "TextBoxNota"
        Me.TextBoxNota.ReadOnly = True
        Me.TextBoxNota.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxNota.Size = New System.Drawing.Size(632, 333)
        Me.TextBoxNota.TabIndex = 1
        '
        'LabelMensajin
        '
        Me.LabelMensajin.BackColor = System.Drawing.Color.Black
        Me.LabelMensajin.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LabelMensajin.ForeColor = System.Drawing.Color.Red
        Me.LabelMensajin.Location = New System.Drawing.Point(0, 619)
        Me.LabelMensajin.Name = "LabelMensajin"
        Me.LabelMensajin.Size = New System.Drawing.Size(800, 20)
        Me.LabelMensajin.TabIndex = 1013
        Me.LabelMensajin.Text = "MENSAJE DE ERROR"
        Me.LabelMensajin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelMensajin.Visible = False
        '
        'TimerMensajin
        '
        Me.TimerMensajin.Interval = 4000
        '
        'ClbReceptores
        '
        Me.ClbReceptores.CheckOnClick = True
        Me.ClbReceptores.Dock = System.Windows.Forms.DockStyle.Left
        Me.ClbReceptores.FormattingEnabled = True
        Me.ClbReceptores.Location = New System.Drawing.Point(0, 286)
        Me.ClbReceptores.Name = "ClbReceptores"
        Me.ClbReceptores.Size = New System.Drawing.Size(168, 333)
        Me.ClbReceptores.TabIndex = 38
        '
        'FormNota
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(800, 639)
        Me.Controls.Add(Me.TextBoxNota)
        Me.Controls.Add(Me.ClbReceptores)
        Me.Controls.Add(Me.LabelMensajin)
        Me.Controls.Add(Me.PanelUp)
        Me.MinimumSize = New System.Drawing.Size(816, 678)
        Me.Name = "FormNota"
        Me.Text = "Nota"
        Me.PanelUp.ResumeLayout(False)
        Me.PanelUp.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PanelUp As Panel
    Friend WithEvents LabelAlta As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents LabelActualizacion As Label
    Friend WithEvents LabelLeyendaEncargada As Label
    Friend WithEvents TextBoxNota As TextBox
    Friend WithEvents LabelEncargada As Label
    Friend WithEvents LabelLeyendaDestinataria As Label
    Friend WithEvents TextBoxAsunto As TextBox
    Friend WithEvents ButtonPaciente As Button
    Friend WithEvents TextBoxPaciente As TextBox
    Friend WithEvents LabelMensajin As Label
    Friend WithEvents TimerMensajin As Timer
    Friend WithEvents ButtonGrabar As Button
    Friend WithEvents ButtonInsertarFecha As Button
    Friend WithEvents ClbReceptores As CheckedListBox
    Friend WithEvents ButtonDesactivar As Button
    Friend WithEvents LabelID As Label
    Friend WithEvents ButtonAbrirFichaPaciente As Button
    Friend WithEvents ButtonAbrirHC As Button
    Friend WithEvents ButtonConfi As Button
    Friend WithEvents ComboBoxGrupo As ComboBox
    Friend WithEvents LabelActiva As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents TextBoxMensaje As TextBox
    Friend WithEvents ButtonAceptar As Button
End Class
