<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormBiopsiaFechas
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.LabelId = New System.Windows.Forms.Label()
        Me.LabelPaciente = New System.Windows.Forms.Label()
        Me.LabelLeyendaFecha = New System.Windows.Forms.Label()
        Me.DtpFecha = New System.Windows.Forms.DateTimePicker()
        Me.ButtonActualizar = New System.Windows.Forms.Button()
        Me.ButtonCancelar = New System.Windows.Forms.Button()
        Me.PanelUp = New System.Windows.Forms.Panel()
        Me.PanelUp.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabelId
        '
        Me.LabelId.AutoSize = True
        Me.LabelId.Location = New System.Drawing.Point(4, 6)
        Me.LabelId.Name = "LabelId"
        Me.LabelId.Size = New System.Drawing.Size(38, 13)
        Me.LabelId.TabIndex = 0
        Me.LabelId.Text = "ID: XX"
        '
        'LabelPaciente
        '
        Me.LabelPaciente.Location = New System.Drawing.Point(4, 29)
        Me.LabelPaciente.Name = "LabelPaciente"
        Me.LabelPaciente.Size = New System.Drawing.Size(331, 22)
        Me.LabelPaciente.TabIndex = 1
        Me.LabelPaciente.Text = "PACIENTE: XX"
        Me.LabelPaciente.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelLeyendaFecha
        '
        Me.LabelLeyendaFecha.AutoSize = True
        Me.LabelLeyendaFecha.Location = New System.Drawing.Point(113, 79)
        Me.LabelLeyendaFecha.Name = "LabelLeyendaFecha"
        Me.LabelLeyendaFecha.Size = New System.Drawing.Size(96, 13)
        Me.LabelLeyendaFecha.TabIndex = 2
        Me.LabelLeyendaFecha.Text = "FECHA DE ENVÍO"
        '
        'DtpFecha
        '
        Me.DtpFecha.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtpFecha.Location = New System.Drawing.Point(116, 95)
        Me.DtpFecha.Name = "DtpFecha"
        Me.DtpFecha.Size = New System.Drawing.Size(105, 20)
        Me.DtpFecha.TabIndex = 4
        '
        'ButtonActualizar
        '
        Me.ButtonActualizar.Location = New System.Drawing.Point(170, 132)
        Me.ButtonActualizar.Name = "ButtonActualizar"
        Me.ButtonActualizar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonActualizar.TabIndex = 6
        Me.ButtonActualizar.Text = "Actualizar"
        Me.ButtonActualizar.UseVisualStyleBackColor = True
        '
        'ButtonCancelar
        '
        Me.ButtonCancelar.Location = New System.Drawing.Point(89, 132)
        Me.ButtonCancelar.Name = "ButtonCancelar"
        Me.ButtonCancelar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancelar.TabIndex = 7
        Me.ButtonCancelar.Text = "Cancelar"
        Me.ButtonCancelar.UseVisualStyleBackColor = True
        '
        'PanelUp
        '
        Me.PanelUp.BackColor = System.Drawing.Color.LightGreen
        Me.PanelUp.Controls.Add(Me.LabelId)
        Me.PanelUp.Controls.Add(Me.LabelPaciente)
        Me.PanelUp.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelUp.Location = New System.Drawing.Point(0, 0)
        Me.PanelUp.Name = "PanelUp"
        Me.PanelUp.Size = New System.Drawing.Size(338, 67)
        Me.PanelUp.TabIndex = 8
        '
        'FormBiopsiaFechas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(338, 176)
        Me.Controls.Add(Me.PanelUp)
        Me.Controls.Add(Me.ButtonCancelar)
        Me.Controls.Add(Me.ButtonActualizar)
        Me.Controls.Add(Me.DtpFecha)
        Me.Controls.Add(Me.LabelLeyendaFecha)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FormBiopsiaFechas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FormBiopsiaFechas"
        Me.PanelUp.ResumeLayout(False)
        Me.PanelUp.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LabelId As Label
    Friend WithEvents LabelPaciente As Label
    Friend WithEvents LabelLeyendaFecha As Label
    Friend WithEvents DtpFecha As DateTimePicker
    Friend WithEvents ButtonActualizar As Button
    Friend WithEvents ButtonCancelar As Button
    Friend WithEvents PanelUp As Panel
End Class
