<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormProcesos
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
        Me.PanelUp = New System.Windows.Forms.Panel()
        Me.LabelEspecialidad = New System.Windows.Forms.Label()
        Me.ButtonFichaPaciente = New System.Windows.Forms.Button()
        Me.ButtonAntecedentes = New System.Windows.Forms.Button()
        Me.LabAlertas = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ButtonEditar = New System.Windows.Forms.Button()
        Me.ButtonNuevoProceso = New System.Windows.Forms.Button()
        Me.LabelPaciente = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PanelGranContenedor = New System.Windows.Forms.Panel()
        Me.TimerAlertas = New System.Windows.Forms.Timer(Me.components)
        Me.PanelUp.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelUp
        '
        Me.PanelUp.Controls.Add(Me.LabelEspecialidad)
        Me.PanelUp.Controls.Add(Me.ButtonFichaPaciente)
        Me.PanelUp.Controls.Add(Me.ButtonAntecedentes)
        Me.PanelUp.Controls.Add(Me.LabAlertas)
        Me.PanelUp.Controls.Add(Me.Panel1)
        Me.PanelUp.Controls.Add(Me.ButtonEditar)
        Me.PanelUp.Controls.Add(Me.ButtonNuevoProceso)
        Me.PanelUp.Controls.Add(Me.LabelPaciente)
        Me.PanelUp.Controls.Add(Me.Label1)
        Me.PanelUp.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelUp.Location = New System.Drawing.Point(0, 0)
        Me.PanelUp.Name = "PanelUp"
        Me.PanelUp.Size = New System.Drawing.Size(894, 81)
        Me.PanelUp.TabIndex = 0
        '
        'LabelEspecialidad
        '
        Me.LabelEspecialidad.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelEspecialidad.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelEspecialidad.Location = New System.Drawing.Point(440, 9)
        Me.LabelEspecialidad.Name = "LabelEspecialidad"
        Me.LabelEspecialidad.Size = New System.Drawing.Size(447, 23)
        Me.LabelEspecialidad.TabIndex = 71
        Me.LabelEspecialidad.Text = "LabelEspecialidad"
        Me.LabelEspecialidad.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ButtonFichaPaciente
        '
        Me.ButtonFichaPaciente.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonFichaPaciente.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonFichaPaciente.Image = My.Resources.Resources.FichaCliente
        Me.ButtonFichaPaciente.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonFichaPaciente.Location = New System.Drawing.Point(783, 41)
        Me.ButtonFichaPaciente.Name = "ButtonFichaPaciente"
        Me.ButtonFichaPaciente.Size = New System.Drawing.Size(104, 32)
        Me.ButtonFichaPaciente.TabIndex = 70
        Me.ButtonFichaPaciente.Text = "Paciente"
        Me.ButtonFichaPaciente.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonFichaPaciente.UseVisualStyleBackColor = False
        '
        'ButtonAntecedentes
        '
        Me.ButtonAntecedentes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonAntecedentes.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonAntecedentes.Image = My.Resources.Resources.mas_cosas
        Me.ButtonAntecedentes.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonAntecedentes.Location = New System.Drawing.Point(673, 41)
        Me.ButtonAntecedentes.Name = "ButtonAntecedentes"
        Me.ButtonAntecedentes.Size = New System.Drawing.Size(104, 32)
        Me.ButtonAntecedentes.TabIndex = 69
        Me.ButtonAntecedentes.Text = "Antecedentes"
        Me.ButtonAntecedentes.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonAntecedentes.UseVisualStyleBackColor = False
        '
        'LabAlertas
        '
        Me.LabAlertas.AutoSize = True
        Me.LabAlertas.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabAlertas.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabAlertas.ForeColor = System.Drawing.Color.Red
        Me.LabAlertas.Location = New System.Drawing.Point(12, 9)
        Me.LabAlertas.Name = "LabAlertas"
        Me.LabAlertas.Size = New System.Drawing.Size(135, 20)
        Me.LabAlertas.TabIndex = 67
        Me.LabAlertas.Text = "[SIN ALERTAS]"
        Me.LabAlertas.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 79)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(894, 2)
        Me.Panel1.TabIndex = 5
        '
        'ButtonEditar
        '
        Me.ButtonEditar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonEditar.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonEditar.Image = My.Resources.Resources.editar_documento
        Me.ButtonEditar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonEditar.Location = New System.Drawing.Point(563, 41)
        Me.ButtonEditar.Name = "ButtonEditar"
        Me.ButtonEditar.Size = New System.Drawing.Size(104, 32)
        Me.ButtonEditar.TabIndex = 3
        Me.ButtonEditar.Text = "Editar"
        Me.ButtonEditar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonEditar.UseVisualStyleBackColor = False
        '
        'ButtonNuevoProceso
        '
        Me.ButtonNuevoProceso.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonNuevoProceso.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonNuevoProceso.Image = My.Resources.Resources.nuevo_documento
        Me.ButtonNuevoProceso.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonNuevoProceso.Location = New System.Drawing.Point(453, 41)
        Me.ButtonNuevoProceso.Name = "ButtonNuevoProceso"
        Me.ButtonNuevoProceso.Size = New System.Drawing.Size(104, 32)
        Me.ButtonNuevoProceso.TabIndex = 2
        Me.ButtonNuevoProceso.Text = "Nuevo"
        Me.ButtonNuevoProceso.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonNuevoProceso.UseVisualStyleBackColor = False
        '
        'LabelPaciente
        '
        Me.LabelPaciente.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.LabelPaciente.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelPaciente.Location = New System.Drawing.Point(58, 46)
        Me.LabelPaciente.Name = "LabelPaciente"
        Me.LabelPaciente.Size = New System.Drawing.Size(379, 23)
        Me.LabelPaciente.TabIndex = 1
        Me.LabelPaciente.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 51)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Paciente"
        '
        'PanelGranContenedor
        '
        Me.PanelGranContenedor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelGranContenedor.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PanelGranContenedor.Location = New System.Drawing.Point(0, 87)
        Me.PanelGranContenedor.Name = "PanelGranContenedor"
        Me.PanelGranContenedor.Size = New System.Drawing.Size(894, 151)
        Me.PanelGranContenedor.TabIndex = 1
        '
        'TimerAlertas
        '
        Me.TimerAlertas.Interval = 500
        '
        'FormProcesos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(894, 450)
        Me.Controls.Add(Me.PanelGranContenedor)
        Me.Controls.Add(Me.PanelUp)
        Me.Name = "FormProcesos"
        Me.Text = "Historia Clínica"
        Me.PanelUp.ResumeLayout(False)
        Me.PanelUp.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelUp As Panel
    Friend WithEvents LabelPaciente As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents ButtonNuevoProceso As Button
    Friend WithEvents ButtonEditar As Button
    Friend WithEvents PanelGranContenedor As Panel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents LabAlertas As Label
    Friend WithEvents TimerAlertas As Timer
    Friend WithEvents ButtonFichaPaciente As Button
    Friend WithEvents ButtonAntecedentes As Button
    Friend WithEvents LabelEspecialidad As Label
End Class
