<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormEspera
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.PanelUp = New System.Windows.Forms.Panel()
        Me.ButtonEliminar = New System.Windows.Forms.Button()
        Me.ButtonEditar = New System.Windows.Forms.Button()
        Me.ButtonNuevo = New System.Windows.Forms.Button()
        Me.TimerMensajin = New System.Windows.Forms.Timer(Me.components)
        Me.PanelDown = New System.Windows.Forms.Panel()
        Me.LabelMensajin = New System.Windows.Forms.Label()
        Me.Dgv = New System.Windows.Forms.DataGridView()
        Me.PanelRegistro = New System.Windows.Forms.Panel()
        Me.ButtonSeleccionarPaciente = New System.Windows.Forms.Button()
        Me.ButtonCancelar = New System.Windows.Forms.Button()
        Me.ButtonAceptar = New System.Windows.Forms.Button()
        Me.ComboBoxTitular = New System.Windows.Forms.ComboBox()
        Me.TextBoxNotas = New System.Windows.Forms.TextBox()
        Me.TextBoxMotivo = New System.Windows.Forms.TextBox()
        Me.TextBoxMovil = New System.Windows.Forms.TextBox()
        Me.TextBoxTelefono = New System.Windows.Forms.TextBox()
        Me.TextBoxPaciente = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ButtonCopiar = New System.Windows.Forms.Button()
        Me.ButtonCortar = New System.Windows.Forms.Button()
        Me.ButtonPegar = New System.Windows.Forms.Button()
        Me.PanelUp.SuspendLayout()
        Me.PanelDown.SuspendLayout()
        CType(Me.Dgv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelRegistro.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelUp
        '
        Me.PanelUp.Controls.Add(Me.ButtonPegar)
        Me.PanelUp.Controls.Add(Me.ButtonCortar)
        Me.PanelUp.Controls.Add(Me.ButtonCopiar)
        Me.PanelUp.Controls.Add(Me.ButtonEliminar)
        Me.PanelUp.Controls.Add(Me.ButtonEditar)
        Me.PanelUp.Controls.Add(Me.ButtonNuevo)
        Me.PanelUp.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelUp.Location = New System.Drawing.Point(0, 0)
        Me.PanelUp.Name = "PanelUp"
        Me.PanelUp.Size = New System.Drawing.Size(1195, 46)
        Me.PanelUp.TabIndex = 0
        '
        'ButtonEliminar
        '
        Me.ButtonEliminar.Location = New System.Drawing.Point(174, 12)
        Me.ButtonEliminar.Name = "ButtonEliminar"
        Me.ButtonEliminar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonEliminar.TabIndex = 2
        Me.ButtonEliminar.Text = "Eliminar"
        Me.ButtonEliminar.UseVisualStyleBackColor = True
        '
        'ButtonEditar
        '
        Me.ButtonEditar.Location = New System.Drawing.Point(93, 12)
        Me.ButtonEditar.Name = "ButtonEditar"
        Me.ButtonEditar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonEditar.TabIndex = 1
        Me.ButtonEditar.Text = "Editar"
        Me.ButtonEditar.UseVisualStyleBackColor = True
        '
        'ButtonNuevo
        '
        Me.ButtonNuevo.Location = New System.Drawing.Point(12, 12)
        Me.ButtonNuevo.Name = "ButtonNuevo"
        Me.ButtonNuevo.Size = New System.Drawing.Size(75, 23)
        Me.ButtonNuevo.TabIndex = 0
        Me.ButtonNuevo.Text = "Nuevo"
        Me.ButtonNuevo.UseVisualStyleBackColor = True
        '
        'TimerMensajin
        '
        Me.TimerMensajin.Interval = 10000
        '
        'PanelDown
        '
        Me.PanelDown.Controls.Add(Me.LabelMensajin)
        Me.PanelDown.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelDown.Location = New System.Drawing.Point(0, 420)
        Me.PanelDown.Name = "PanelDown"
        Me.PanelDown.Size = New System.Drawing.Size(1195, 30)
        Me.PanelDown.TabIndex = 56
        '
        'LabelMensajin
        '
        Me.LabelMensajin.BackColor = System.Drawing.Color.Black
        Me.LabelMensajin.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LabelMensajin.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelMensajin.ForeColor = System.Drawing.Color.White
        Me.LabelMensajin.Location = New System.Drawing.Point(0, 4)
        Me.LabelMensajin.Name = "LabelMensajin"
        Me.LabelMensajin.Size = New System.Drawing.Size(1195, 26)
        Me.LabelMensajin.TabIndex = 55
        Me.LabelMensajin.Text = "LabelMensajin"
        Me.LabelMensajin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelMensajin.Visible = False
        '
        'Dgv
        '
        Me.Dgv.AllowUserToAddRows = False
        Me.Dgv.AllowUserToDeleteRows = False
        Me.Dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Dgv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dgv.Location = New System.Drawing.Point(0, 46)
        Me.Dgv.MultiSelect = False
        Me.Dgv.Name = "Dgv"
        Me.Dgv.ReadOnly = True
        Me.Dgv.Size = New System.Drawing.Size(1195, 374)
        Me.Dgv.TabIndex = 57
        '
        'PanelRegistro
        '
        Me.PanelRegistro.BackColor = System.Drawing.Color.Gray
        Me.PanelRegistro.Controls.Add(Me.ButtonSeleccionarPaciente)
        Me.PanelRegistro.Controls.Add(Me.ButtonCancelar)
        Me.PanelRegistro.Controls.Add(Me.ButtonAceptar)
        Me.PanelRegistro.Controls.Add(Me.ComboBoxTitular)
        Me.PanelRegistro.Controls.Add(Me.TextBoxNotas)
        Me.PanelRegistro.Controls.Add(Me.TextBoxMotivo)
        Me.PanelRegistro.Controls.Add(Me.TextBoxMovil)
        Me.PanelRegistro.Controls.Add(Me.TextBoxTelefono)
        Me.PanelRegistro.Controls.Add(Me.TextBoxPaciente)
        Me.PanelRegistro.Controls.Add(Me.Label6)
        Me.PanelRegistro.Controls.Add(Me.Label5)
        Me.PanelRegistro.Controls.Add(Me.Label4)
        Me.PanelRegistro.Controls.Add(Me.Label3)
        Me.PanelRegistro.Controls.Add(Me.Label2)
        Me.PanelRegistro.Controls.Add(Me.Label1)
        Me.PanelRegistro.Location = New System.Drawing.Point(12, 61)
        Me.PanelRegistro.Name = "PanelRegistro"
        Me.PanelRegistro.Size = New System.Drawing.Size(496, 215)
        Me.PanelRegistro.TabIndex = 58
        Me.PanelRegistro.Visible = False
        '
        'ButtonSeleccionarPaciente
        '
        Me.ButtonSeleccionarPaciente.Image = My.Resources.Resources.lupa16x16
        Me.ButtonSeleccionarPaciente.Location = New System.Drawing.Point(451, 3)
        Me.ButtonSeleccionarPaciente.Name = "ButtonSeleccionarPaciente"
        Me.ButtonSeleccionarPaciente.Size = New System.Drawing.Size(31, 32)
        Me.ButtonSeleccionarPaciente.TabIndex = 14
        Me.ButtonSeleccionarPaciente.UseVisualStyleBackColor = True
        '
        'ButtonCancelar
        '
        Me.ButtonCancelar.Location = New System.Drawing.Point(328, 179)
        Me.ButtonCancelar.Name = "ButtonCancelar"
        Me.ButtonCancelar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancelar.TabIndex = 13
        Me.ButtonCancelar.Text = "Cancelar"
        Me.ButtonCancelar.UseVisualStyleBackColor = True
        '
        'ButtonAceptar
        '
        Me.ButtonAceptar.Location = New System.Drawing.Point(409, 179)
        Me.ButtonAceptar.Name = "ButtonAceptar"
        Me.ButtonAceptar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonAceptar.TabIndex = 12
        Me.ButtonAceptar.Text = "Aceptar"
        Me.ButtonAceptar.UseVisualStyleBackColor = True
        '
        'ComboBoxTitular
        '
        Me.ComboBoxTitular.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxTitular.FormattingEnabled = True
        Me.ComboBoxTitular.Location = New System.Drawing.Point(66, 114)
        Me.ComboBoxTitular.Name = "ComboBoxTitular"
        Me.ComboBoxTitular.Size = New System.Drawing.Size(236, 21)
        Me.ComboBoxTitular.TabIndex = 11
        '
        'TextBoxNotas
        '
        Me.TextBoxNotas.Location = New System.Drawing.Point(66, 141)
        Me.TextBoxNotas.MaxLength = 250
        Me.TextBoxNotas.Name = "TextBoxNotas"
        Me.TextBoxNotas.Size = New System.Drawing.Size(379, 20)
        Me.TextBoxNotas.TabIndex = 10
        '
        'TextBoxMotivo
        '
        Me.TextBoxMotivo.Location = New System.Drawing.Point(66, 88)
        Me.TextBoxMotivo.MaxLength = 25
        Me.TextBoxMotivo.Name = "TextBoxMotivo"
        Me.TextBoxMotivo.Size = New System.Drawing.Size(379, 20)
        Me.TextBoxMotivo.TabIndex = 9
        '
        'TextBoxMovil
        '
        Me.TextBoxMovil.Location = New System.Drawing.Point(66, 61)
        Me.TextBoxMovil.MaxLength = 9
        Me.TextBoxMovil.Name = "TextBoxMovil"
        Me.TextBoxMovil.Size = New System.Drawing.Size(161, 20)
        Me.TextBoxMovil.TabIndex = 8
        '
        'TextBoxTelefono
        '
        Me.TextBoxTelefono.Location = New System.Drawing.Point(66, 35)
        Me.TextBoxTelefono.MaxLength = 40
        Me.TextBoxTelefono.Name = "TextBoxTelefono"
        Me.TextBoxTelefono.Size = New System.Drawing.Size(161, 20)
        Me.TextBoxTelefono.TabIndex = 7
        '
        'TextBoxPaciente
        '
        Me.TextBoxPaciente.Location = New System.Drawing.Point(66, 9)
        Me.TextBoxPaciente.MaxLength = 70
        Me.TextBoxPaciente.Name = "TextBoxPaciente"
        Me.TextBoxPaciente.Size = New System.Drawing.Size(379, 20)
        Me.TextBoxPaciente.TabIndex = 6
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(11, 148)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(35, 13)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Notas"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(11, 122)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(44, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Agenda"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(11, 95)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Motivo"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(11, 68)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(32, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Móvil"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(11, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Teléfono"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(11, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Paciente"
        '
        'ButtonCopiar
        '
        Me.ButtonCopiar.Location = New System.Drawing.Point(255, 12)
        Me.ButtonCopiar.Name = "ButtonCopiar"
        Me.ButtonCopiar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCopiar.TabIndex = 3
        Me.ButtonCopiar.Text = "Copiar"
        Me.ButtonCopiar.UseVisualStyleBackColor = True
        '
        'ButtonCortar
        '
        Me.ButtonCortar.Location = New System.Drawing.Point(336, 12)
        Me.ButtonCortar.Name = "ButtonCortar"
        Me.ButtonCortar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCortar.TabIndex = 4
        Me.ButtonCortar.Text = "Cortar"
        Me.ButtonCortar.UseVisualStyleBackColor = True
        '
        'ButtonPegar
        '
        Me.ButtonPegar.Location = New System.Drawing.Point(417, 12)
        Me.ButtonPegar.Name = "ButtonPegar"
        Me.ButtonPegar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonPegar.TabIndex = 5
        Me.ButtonPegar.Text = "Pegar"
        Me.ButtonPegar.UseVisualStyleBackColor = True
        '
        'FormEspera
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1195, 450)
        Me.Controls.Add(Me.PanelRegistro)
        Me.Controls.Add(Me.Dgv)
        Me.Controls.Add(Me.PanelDown)
        Me.Controls.Add(Me.PanelUp)
        Me.Name = "FormEspera"
        Me.Text = "Lista de espera"
        Me.PanelUp.ResumeLayout(False)
        Me.PanelDown.ResumeLayout(False)
        CType(Me.Dgv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelRegistro.ResumeLayout(False)
        Me.PanelRegistro.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelUp As Panel
    Friend WithEvents TimerMensajin As Timer
    Friend WithEvents PanelDown As Panel
    Friend WithEvents LabelMensajin As Label
    Friend WithEvents Dgv As DataGridView
    Friend WithEvents PanelRegistro As Panel
    Friend WithEvents ButtonCancelar As Button
    Friend WithEvents ButtonAceptar As Button
    Friend WithEvents ComboBoxTitular As ComboBox
    Friend WithEvents TextBoxNotas As TextBox
    Friend WithEvents TextBoxMotivo As TextBox
    Friend WithEvents TextBoxMovil As TextBox
    Friend WithEvents TextBoxTelefono As TextBox
    Friend WithEvents TextBoxPaciente As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents ButtonEliminar As Button
    Friend WithEvents ButtonEditar As Button
    Friend WithEvents ButtonNuevo As Button
    Friend WithEvents ButtonSeleccionarPaciente As Button
    Friend WithEvents ButtonCopiar As Button
    Friend WithEvents ButtonCortar As Button
    Friend WithEvents ButtonPegar As Button
End Class
