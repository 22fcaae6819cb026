<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormGesDocDetalle
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.LabelPaciente = New System.Windows.Forms.Label()
        Me.LabelLeyendaTipo = New System.Windows.Forms.Label()
        Me.ComboBoxTipo = New System.Windows.Forms.ComboBox()
        Me.LabelLeyendaFecha = New System.Windows.Forms.Label()
        Me.DtpFecha = New System.Windows.Forms.DateTimePicker()
        Me.LabelLeyendaArchivo = New System.Windows.Forms.Label()
        Me.TextBoxArchivo = New System.Windows.Forms.TextBox()
        Me.ButtonExaminar = New System.Windows.Forms.Button()
        Me.LabelLeyendaNota = New System.Windows.Forms.Label()
        Me.TextBoxNota = New System.Windows.Forms.TextBox()
        Me.ButtonGrabar = New System.Windows.Forms.Button()
        Me.ButtonCancelar = New System.Windows.Forms.Button()
        Me.LabelMensajin = New System.Windows.Forms.Label()
        Me.TimerMensajin = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'LabelPaciente
        '
        Me.LabelPaciente.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelPaciente.Location = New System.Drawing.Point(12, 9)
        Me.LabelPaciente.Name = "LabelPaciente"
        Me.LabelPaciente.Size = New System.Drawing.Size(460, 22)
        Me.LabelPaciente.TabIndex = 0
        Me.LabelPaciente.Text = "PACIENTE"
        '
        'LabelLeyendaTipo
        '
        Me.LabelLeyendaTipo.AutoSize = True
        Me.LabelLeyendaTipo.Location = New System.Drawing.Point(12, 44)
        Me.LabelLeyendaTipo.Name = "LabelLeyendaTipo"
        Me.LabelLeyendaTipo.Size = New System.Drawing.Size(32, 13)
        Me.LabelLeyendaTipo.TabIndex = 1
        Me.LabelLeyendaTipo.Text = "TIPO"
        '
        'ComboBoxTipo
        '
        Me.ComboBoxTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxTipo.Location = New System.Drawing.Point(80, 41)
        Me.ComboBoxTipo.Name = "ComboBoxTipo"
        Me.ComboBoxTipo.Size = New System.Drawing.Size(220, 21)
        Me.ComboBoxTipo.TabIndex = 2
        '
        'LabelLeyendaFecha
        '
        Me.LabelLeyendaFecha.AutoSize = True
        Me.LabelLeyendaFecha.Location = New System.Drawing.Point(310, 44)
        Me.LabelLeyendaFecha.Name = "LabelLeyendaFecha"
        Me.LabelLeyendaFecha.Size = New System.Drawing.Size(42, 13)
        Me.LabelLeyendaFecha.TabIndex = 3
        Me.LabelLeyendaFecha.Text = "FECHA"
        '
        'DtpFecha
        '
        Me.DtpFecha.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtpFecha.Location = New System.Drawing.Point(367, 41)
        Me.DtpFecha.Name = "DtpFecha"
        Me.DtpFecha.Size = New System.Drawing.Size(105, 20)
        Me.DtpFecha.TabIndex = 4
        '
        'LabelLeyendaArchivo
        '
        Me.LabelLeyendaArchivo.AutoSize = True
        Me.LabelLeyendaArchivo.Location = New System.Drawing.Point(12, 75)
        Me.LabelLeyendaArchivo.Name = "LabelLeyendaArchivo"
        Me.LabelLeyendaArchivo.Size = New System.Drawing.Size(57, 13)
        Me.LabelLeyendaArchivo.TabIndex = 5
        Me.LabelLeyendaArchivo.Text = "ARCHIVO"
        '
        'TextBoxArchivo
        '
        Me.TextBoxArchivo.Location = New System.Drawing.Point(80, 72)
        Me.TextBoxArchivo.Name = "TextBoxArchivo"
        Me.TextBoxArchivo.ReadOnly = True
        Me.TextBoxArchivo.Size = New System.Drawing.Size(311, 20)
        Me.TextBoxArchivo.TabIndex = 6
        '
        'ButtonExaminar
        '
        Me.ButtonExaminar.Location = New System.Drawing.Point(397, 70)
        Me.ButtonExaminar.Name = "ButtonExaminar"
        Me.ButtonExaminar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonExaminar.TabIndex = 7
        Me.ButtonExaminar.Text = "Examinar"
        Me.ButtonExaminar.UseVisualStyleBackColor = True
        '
        'LabelLeyendaNota
        '
        Me.LabelLeyendaNota.AutoSize = True
        Me.LabelLeyendaNota.Location = New System.Drawing.Point(12, 105)
        Me.LabelLeyendaNota.Name = "LabelLeyendaNota"
        Me.LabelLeyendaNota.Size = New System.Drawing.Size(37, 13)
        Me.LabelLeyendaNota.TabIndex = 8
        Me.LabelLeyendaNota.Text = "NOTA"
        '
        'TextBoxNota
        '
        Me.TextBoxNota.Location = New System.Drawing.Point(80, 102)
        Me.TextBoxNota.Multiline = True
        Me.TextBoxNota.Name = "TextBoxNota"
        Me.TextBoxNota.Size = New System.Drawing.Size(392, 60)
        Me.TextBoxNota.TabIndex = 9
        '
        'ButtonGrabar
        '
        Me.ButtonGrabar.Location = New System.Drawing.Point(397, 172)
        Me.ButtonGrabar.Name = "ButtonGrabar"
        Me.ButtonGrabar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonGrabar.TabIndex = 10
        Me.ButtonGrabar.Text = "Grabar"
        Me.ButtonGrabar.UseVisualStyleBackColor = True
        '
        'ButtonCancelar
        '
        Me.ButtonCancelar.Location = New System.Drawing.Point(316, 172)
        Me.ButtonCancelar.Name = "ButtonCancelar"
        Me.ButtonCancelar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancelar.TabIndex = 11
        Me.ButtonCancelar.Text = "Cancelar"
        Me.ButtonCancelar.UseVisualStyleBackColor = True
        '
        'LabelMensajin
        '
        Me.LabelMensajin.BackColor = System.Drawing.Color.Black
        Me.LabelMensajin.Location = New System.Drawing.Point(12, 172)
        Me.LabelMensajin.Name = "LabelMensajin"
        Me.LabelMensajin.Size = New System.Drawing.Size(290, 23)
        Me.LabelMensajin.TabIndex = 12
        Me.LabelMensajin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LabelMensajin.Visible = False
        '
        'TimerMensajin
        '
        Me.TimerMensajin.Interval = 10000
        '
        'FormGesDocDetalle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 207)
        Me.Controls.Add(Me.LabelMensajin)
        Me.Controls.Add(Me.ButtonCancelar)
        Me.Controls.Add(Me.ButtonGrabar)
        Me.Controls.Add(Me.TextBoxNota)
        Me.Controls.Add(Me.LabelLeyendaNota)
        Me.Controls.Add(Me.ButtonExaminar)
        Me.Controls.Add(Me.TextBoxArchivo)
        Me.Controls.Add(Me.LabelLeyendaArchivo)
        Me.Controls.Add(Me.DtpFecha)
        Me.Controls.Add(Me.LabelLeyendaFecha)
        Me.Controls.Add(Me.ComboBoxTipo)
        Me.Controls.Add(Me.LabelLeyendaTipo)
        Me.Controls.Add(Me.LabelPaciente)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormGesDocDetalle"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Documento"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LabelPaciente As Label
    Friend WithEvents LabelLeyendaTipo As Label
    Friend WithEvents ComboBoxTipo As ComboBox
    Friend WithEvents LabelLeyendaFecha As Label
    Friend WithEvents DtpFecha As DateTimePicker
    Friend WithEvents LabelLeyendaArchivo As Label
    Friend WithEvents TextBoxArchivo As TextBox
    Friend WithEvents ButtonExaminar As Button
    Friend WithEvents LabelLeyendaNota As Label
    Friend WithEvents TextBoxNota As TextBox
    Friend WithEvents ButtonGrabar As Button
    Friend WithEvents ButtonCancelar As Button
    Friend WithEvents LabelMensajin As Label
    Friend WithEvents TimerMensajin As Timer
End Class
