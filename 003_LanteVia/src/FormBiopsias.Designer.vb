<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormBiopsias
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
        Me.DtpDesde = New System.Windows.Forms.DateTimePicker()
        Me.ComboBoxMedicos = New System.Windows.Forms.ComboBox()
        Me.LabelPaciente = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ButtonSeleccionarPaciente = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ButtonPendientes = New System.Windows.Forms.Button()
        Me.ButtonBuscaId = New System.Windows.Forms.Button()
        Me.TextBoxId = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PanelDown = New System.Windows.Forms.Panel()
        Me.LabelMensajin = New System.Windows.Forms.Label()
        Me.Dgv = New System.Windows.Forms.DataGridView()
        Me.TimerMensajin = New System.Windows.Forms.Timer(Me.components)
        Me.PanelUp.SuspendLayout()
        Me.PanelDown.SuspendLayout()
        CType(Me.Dgv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelUp
        '
        Me.PanelUp.BackColor = System.Drawing.Color.LightGreen
        Me.PanelUp.Controls.Add(Me.DtpDesde)
        Me.PanelUp.Controls.Add(Me.ComboBoxMedicos)
        Me.PanelUp.Controls.Add(Me.LabelPaciente)
        Me.PanelUp.Controls.Add(Me.Label5)
        Me.PanelUp.Controls.Add(Me.ButtonSeleccionarPaciente)
        Me.PanelUp.Controls.Add(Me.Panel3)
        Me.PanelUp.Controls.Add(Me.Label3)
        Me.PanelUp.Controls.Add(Me.Panel2)
        Me.PanelUp.Controls.Add(Me.Label2)
        Me.PanelUp.Controls.Add(Me.Panel1)
        Me.PanelUp.Controls.Add(Me.ButtonPendientes)
        Me.PanelUp.Controls.Add(Me.ButtonBuscaId)
        Me.PanelUp.Controls.Add(Me.TextBoxId)
        Me.PanelUp.Controls.Add(Me.Label1)
        Me.PanelUp.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelUp.Location = New System.Drawing.Point(0, 0)
        Me.PanelUp.Name = "PanelUp"
        Me.PanelUp.Size = New System.Drawing.Size(1116, 60)
        Me.PanelUp.TabIndex = 0
        '
        'DtpDesde
        '
        Me.DtpDesde.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtpDesde.Location = New System.Drawing.Point(12, 29)
        Me.DtpDesde.Name = "DtpDesde"
        Me.DtpDesde.Size = New System.Drawing.Size(97, 20)
        Me.DtpDesde.TabIndex = 17
        '
        'ComboBoxMedicos
        '
        Me.ComboBoxMedicos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxMedicos.FormattingEnabled = True
        Me.ComboBoxMedicos.Location = New System.Drawing.Point(675, 29)
        Me.ComboBoxMedicos.Name = "ComboBoxMedicos"
        Me.ComboBoxMedicos.Size = New System.Drawing.Size(185, 21)
        Me.ComboBoxMedicos.TabIndex = 16
        '
        'LabelPaciente
        '
        Me.LabelPaciente.BackColor = System.Drawing.Color.Green
        Me.LabelPaciente.ForeColor = System.Drawing.Color.White
        Me.LabelPaciente.Location = New System.Drawing.Point(343, 29)
        Me.LabelPaciente.Name = "LabelPaciente"
        Me.LabelPaciente.Size = New System.Drawing.Size(262, 23)
        Me.LabelPaciente.TabIndex = 13
        Me.LabelPaciente.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(672, 13)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(75, 13)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "POR MEDICO"
        '
        'ButtonSeleccionarPaciente
        '
        Me.ButtonSeleccionarPaciente.Image = My.Resources.Resources.lupa16x16
        Me.ButtonSeleccionarPaciente.Location = New System.Drawing.Point(611, 18)
        Me.ButtonSeleccionarPaciente.Name = "ButtonSeleccionarPaciente"
        Me.ButtonSeleccionarPaciente.Size = New System.Drawing.Size(29, 34)
        Me.ButtonSeleccionarPaciente.TabIndex = 12
        Me.ButtonSeleccionarPaciente.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonSeleccionarPaciente.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Gray
        Me.Panel3.Location = New System.Drawing.Point(653, 13)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(4, 37)
        Me.Panel3.TabIndex = 14
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(343, 14)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(86, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "POR PACIENTE"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Gray
        Me.Panel2.Location = New System.Drawing.Point(322, 13)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(4, 37)
        Me.Panel2.TabIndex = 9
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(76, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "PENDIENTES"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Gray
        Me.Panel1.Location = New System.Drawing.Point(157, 13)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(4, 37)
        Me.Panel1.TabIndex = 8
        '
        'ButtonPendientes
        '
        Me.ButtonPendientes.Image = My.Resources.Resources.refrescar1
        Me.ButtonPendientes.Location = New System.Drawing.Point(115, 15)
        Me.ButtonPendientes.Name = "ButtonPendientes"
        Me.ButtonPendientes.Size = New System.Drawing.Size(29, 34)
        Me.ButtonPendientes.TabIndex = 7
        Me.ButtonPendientes.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonPendientes.UseVisualStyleBackColor = True
        '
        'ButtonBuscaId
        '
        Me.ButtonBuscaId.Image = My.Resources.Resources.refrescar1
        Me.ButtonBuscaId.Location = New System.Drawing.Point(282, 13)
        Me.ButtonBuscaId.Name = "ButtonBuscaId"
        Me.ButtonBuscaId.Size = New System.Drawing.Size(29, 34)
        Me.ButtonBuscaId.TabIndex = 6
        Me.ButtonBuscaId.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonBuscaId.UseVisualStyleBackColor = True
        '
        'TextBoxId
        '
        Me.TextBoxId.Location = New System.Drawing.Point(176, 27)
        Me.TextBoxId.Name = "TextBoxId"
        Me.TextBoxId.Size = New System.Drawing.Size(100, 20)
        Me.TextBoxId.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(173, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "POR ID"
        '
        'PanelDown
        '
        Me.PanelDown.BackColor = System.Drawing.Color.LightGreen
        Me.PanelDown.Controls.Add(Me.LabelMensajin)
        Me.PanelDown.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelDown.Location = New System.Drawing.Point(0, 534)
        Me.PanelDown.Name = "PanelDown"
        Me.PanelDown.Size = New System.Drawing.Size(1116, 27)
        Me.PanelDown.TabIndex = 1
        '
        'LabelMensajin
        '
        Me.LabelMensajin.BackColor = System.Drawing.Color.Black
        Me.LabelMensajin.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LabelMensajin.ForeColor = System.Drawing.Color.Red
        Me.LabelMensajin.Location = New System.Drawing.Point(0, 7)
        Me.LabelMensajin.Name = "LabelMensajin"
        Me.LabelMensajin.Size = New System.Drawing.Size(1116, 20)
        Me.LabelMensajin.TabIndex = 1012
        Me.LabelMensajin.Text = "MENSAJE DE ERROR"
        Me.LabelMensajin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelMensajin.Visible = False
        '
        'Dgv
        '
        Me.Dgv.AllowUserToAddRows = False
        Me.Dgv.AllowUserToDeleteRows = False
        Me.Dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Dgv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dgv.Location = New System.Drawing.Point(0, 60)
        Me.Dgv.MultiSelect = False
        Me.Dgv.Name = "Dgv"
        Me.Dgv.ReadOnly = True
        Me.Dgv.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Dgv.Size = New System.Drawing.Size(1116, 474)
        Me.Dgv.TabIndex = 2
        '
        'TimerMensajin
        '
        Me.TimerMensajin.Interval = 4000
        '
        'FormBiopsias
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1116, 561)
        Me.Controls.Add(Me.Dgv)
        Me.Controls.Add(Me.PanelDown)
        Me.Controls.Add(Me.PanelUp)
        Me.Name = "FormBiopsias"
        Me.Text = "Control de laboratorios"
        Me.PanelUp.ResumeLayout(False)
        Me.PanelUp.PerformLayout()
        Me.PanelDown.ResumeLayout(False)
        CType(Me.Dgv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelUp As Panel
    Friend WithEvents PanelDown As Panel
    Friend WithEvents Dgv As DataGridView
    Friend WithEvents TextBoxId As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents ButtonBuscaId As Button
    Friend WithEvents LabelMensajin As Label
    Friend WithEvents TimerMensajin As Timer
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Label2 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents ButtonPendientes As Button
    Friend WithEvents LabelPaciente As Label
    Friend WithEvents ButtonSeleccionarPaciente As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Panel3 As Panel
    Friend WithEvents ComboBoxMedicos As ComboBox
    Friend WithEvents DtpDesde As DateTimePicker
End Class
