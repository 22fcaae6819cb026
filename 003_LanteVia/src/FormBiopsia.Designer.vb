<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormBiopsia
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LabelPacienteNombre = New System.Windows.Forms.Label()
        Me.LabelPacienteNacimiento = New System.Windows.Forms.Label()
        Me.LabelMedico = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LabelFecha = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TextBoxDatos = New System.Windows.Forms.TextBox()
        Me.TextBoxMaterial = New System.Windows.Forms.TextBox()
        Me.TextBoxObservaciones = New System.Windows.Forms.TextBox()
        Me.ButtonListo = New System.Windows.Forms.Button()
        Me.LabelSeleccionarLaboratorio = New System.Windows.Forms.Label()
        Me.LabelLaboratorio = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.LabelIdentificador = New System.Windows.Forms.Label()
        Me.LabelMensajin = New System.Windows.Forms.Label()
        Me.TimerMensajin = New System.Windows.Forms.Timer(Me.components)
        Me.ButtonCerrar = New System.Windows.Forms.Button()
        Me.CheckBoxMembrete = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(377, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(329, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Solicitud de Estudio Anatomopatológico"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.LightGreen
        Me.Label3.Location = New System.Drawing.Point(33, 69)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(646, 23)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Paciente"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.LightGreen
        Me.Label4.Location = New System.Drawing.Point(33, 96)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(646, 23)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Fecha nacimiento"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.LightGreen
        Me.Label5.Location = New System.Drawing.Point(33, 124)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(646, 23)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Médico solicitante"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelPacienteNombre
        '
        Me.LabelPacienteNombre.AutoSize = True
        Me.LabelPacienteNombre.BackColor = System.Drawing.Color.LightGreen
        Me.LabelPacienteNombre.Location = New System.Drawing.Point(134, 75)
        Me.LabelPacienteNombre.Name = "LabelPacienteNombre"
        Me.LabelPacienteNombre.Size = New System.Drawing.Size(112, 13)
        Me.LabelPacienteNombre.TabIndex = 5
        Me.LabelPacienteNombre.Text = "LabelPacienteNombre"
        '
        'LabelPacienteNacimiento
        '
        Me.LabelPacienteNacimiento.AutoSize = True
        Me.LabelPacienteNacimiento.BackColor = System.Drawing.Color.LightGreen
        Me.LabelPacienteNacimiento.Location = New System.Drawing.Point(134, 101)
        Me.LabelPacienteNacimiento.Name = "LabelPacienteNacimiento"
        Me.LabelPacienteNacimiento.Size = New System.Drawing.Size(128, 13)
        Me.LabelPacienteNacimiento.TabIndex = 6
        Me.LabelPacienteNacimiento.Text = "LabelPacienteNacimiento"
        '
        'LabelMedico
        '
        Me.LabelMedico.AutoSize = True
        Me.LabelMedico.BackColor = System.Drawing.Color.LightGreen
        Me.LabelMedico.Location = New System.Drawing.Point(134, 129)
        Me.LabelMedico.Name = "LabelMedico"
        Me.LabelMedico.Size = New System.Drawing.Size(68, 13)
        Me.LabelMedico.TabIndex = 7
        Me.LabelMedico.Text = "LabelMedico"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.LightGreen
        Me.Label2.Location = New System.Drawing.Point(33, 151)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(646, 23)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Fecha de la toma"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelFecha
        '
        Me.LabelFecha.AutoSize = True
        Me.LabelFecha.BackColor = System.Drawing.Color.LightGreen
        Me.LabelFecha.Location = New System.Drawing.Point(134, 156)
        Me.LabelFecha.Name = "LabelFecha"
        Me.LabelFecha.Size = New System.Drawing.Size(63, 13)
        Me.LabelFecha.TabIndex = 9
        Me.LabelFecha.Text = "LabelFecha"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(36, 225)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(177, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Datos clínicos / Diagnóstico clínico"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(36, 332)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(191, 13)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "Material remitido / Tipo de intervención"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(36, 432)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(78, 13)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "Observaciones"
        '
        'TextBoxDatos
        '
        Me.TextBoxDatos.Location = New System.Drawing.Point(39, 241)
        Me.TextBoxDatos.Multiline = True
        Me.TextBoxDatos.Name = "TextBoxDatos"
        Me.TextBoxDatos.Size = New System.Drawing.Size(640, 70)
        Me.TextBoxDatos.TabIndex = 13
        '
        'TextBoxMaterial
        '
        Me.TextBoxMaterial.Location = New System.Drawing.Point(36, 348)
        Me.TextBoxMaterial.Multiline = True
        Me.TextBoxMaterial.Name = "TextBoxMaterial"
        Me.TextBoxMaterial.Size = New System.Drawing.Size(640, 70)
        Me.TextBoxMaterial.TabIndex = 14
        '
        'TextBoxObservaciones
        '
        Me.TextBoxObservaciones.Location = New System.Drawing.Point(39, 448)
        Me.TextBoxObservaciones.Multiline = True
        Me.TextBoxObservaciones.Name = "TextBoxObservaciones"
        Me.TextBoxObservaciones.Size = New System.Drawing.Size(640, 70)
        Me.TextBoxObservaciones.TabIndex = 15
        '
        'ButtonListo
        '
        Me.ButtonListo.Location = New System.Drawing.Point(423, 527)
        Me.ButtonListo.Name = "ButtonListo"
        Me.ButtonListo.Size = New System.Drawing.Size(256, 23)
        Me.ButtonListo.TabIndex = 16
        Me.ButtonListo.Text = "GRABAR Y GENERAR DOCUMENTO"
        Me.ButtonListo.UseVisualStyleBackColor = True
        '
        'LabelSeleccionarLaboratorio
        '
        Me.LabelSeleccionarLaboratorio.BackColor = System.Drawing.Color.LightGreen
        Me.LabelSeleccionarLaboratorio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSeleccionarLaboratorio.Location = New System.Drawing.Point(33, 178)
        Me.LabelSeleccionarLaboratorio.Name = "LabelSeleccionarLaboratorio"
        Me.LabelSeleccionarLaboratorio.Size = New System.Drawing.Size(646, 23)
        Me.LabelSeleccionarLaboratorio.TabIndex = 17
        Me.LabelSeleccionarLaboratorio.Text = "Laboratorio"
        Me.LabelSeleccionarLaboratorio.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelLaboratorio
        '
        Me.LabelLaboratorio.AutoSize = True
        Me.LabelLaboratorio.BackColor = System.Drawing.Color.LightGreen
        Me.LabelLaboratorio.Location = New System.Drawing.Point(134, 183)
        Me.LabelLaboratorio.Name = "LabelLaboratorio"
        Me.LabelLaboratorio.Size = New System.Drawing.Size(86, 13)
        Me.LabelLaboratorio.TabIndex = 18
        Me.LabelLaboratorio.Text = "LabelLaboratorio"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.LightGreen
        Me.Label10.Location = New System.Drawing.Point(33, 42)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(646, 23)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "Identificador"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelIdentificador
        '
        Me.LabelIdentificador.AutoSize = True
        Me.LabelIdentificador.BackColor = System.Drawing.Color.LightGreen
        Me.LabelIdentificador.Location = New System.Drawing.Point(134, 47)
        Me.LabelIdentificador.Name = "LabelIdentificador"
        Me.LabelIdentificador.Size = New System.Drawing.Size(91, 13)
        Me.LabelIdentificador.TabIndex = 20
        Me.LabelIdentificador.Text = "LabelIdentificador"
        '
        'LabelMensajin
        '
        Me.LabelMensajin.BackColor = System.Drawing.Color.Black
        Me.LabelMensajin.ForeColor = System.Drawing.Color.Lime
        Me.LabelMensajin.Location = New System.Drawing.Point(0, 0)
        Me.LabelMensajin.Name = "LabelMensajin"
        Me.LabelMensajin.Size = New System.Drawing.Size(355, 23)
        Me.LabelMensajin.TabIndex = 21
        Me.LabelMensajin.Text = "LabelMensajin"
        Me.LabelMensajin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TimerMensajin
        '
        Me.TimerMensajin.Interval = 6000
        '
        'ButtonCerrar
        '
        Me.ButtonCerrar.Location = New System.Drawing.Point(342, 527)
        Me.ButtonCerrar.Name = "ButtonCerrar"
        Me.ButtonCerrar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCerrar.TabIndex = 22
        Me.ButtonCerrar.Text = "Cerrar"
        Me.ButtonCerrar.UseVisualStyleBackColor = True
        '
        'CheckBoxMembrete
        '
        Me.CheckBoxMembrete.AutoSize = True
        Me.CheckBoxMembrete.Checked = True
        Me.CheckBoxMembrete.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxMembrete.Location = New System.Drawing.Point(39, 532)
        Me.CheckBoxMembrete.Name = "CheckBoxMembrete"
        Me.CheckBoxMembrete.Size = New System.Drawing.Size(94, 17)
        Me.CheckBoxMembrete.TabIndex = 23
        Me.CheckBoxMembrete.Text = "Con membrete"
        Me.CheckBoxMembrete.UseVisualStyleBackColor = True
        '
        'FormBiopsia
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(709, 562)
        Me.Controls.Add(Me.CheckBoxMembrete)
        Me.Controls.Add(Me.ButtonCerrar)
        Me.Controls.Add(Me.LabelMensajin)
        Me.Controls.Add(Me.LabelIdentificador)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.LabelLaboratorio)
        Me.Controls.Add(Me.LabelSeleccionarLaboratorio)
        Me.Controls.Add(Me.ButtonListo)
        Me.Controls.Add(Me.TextBoxObservaciones)
        Me.Controls.Add(Me.TextBoxMaterial)
        Me.Controls.Add(Me.TextBoxDatos)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.LabelFecha)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LabelMedico)
        Me.Controls.Add(Me.LabelPacienteNacimiento)
        Me.Controls.Add(Me.LabelPacienteNombre)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormBiopsia"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Solicitud de Estudio Anatomopatológico"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents LabelPacienteNombre As Label
    Friend WithEvents LabelPacienteNacimiento As Label
    Friend WithEvents LabelMedico As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents LabelFecha As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents TextBoxDatos As TextBox
    Friend WithEvents TextBoxMaterial As TextBox
    Friend WithEvents TextBoxObservaciones As TextBox
    Friend WithEvents ButtonListo As Button
    Friend WithEvents LabelSeleccionarLaboratorio As Label
    Friend WithEvents LabelLaboratorio As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents LabelIdentificador As Label
    Friend WithEvents LabelMensajin As Label
    Friend WithEvents TimerMensajin As Timer
    Friend WithEvents ButtonCerrar As Button
    Friend WithEvents CheckBoxMembrete As CheckBox
End Class
