<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormImagenes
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
        Me.PanelUp = New System.Windows.Forms.Panel()
        Me.LabelPaciente = New System.Windows.Forms.Label()
        Me.LabelTabla = New System.Windows.Forms.Label()
        Me.LabelNumImagenes = New System.Windows.Forms.Label()
        Me.PanelDown = New System.Windows.Forms.Panel()
        Me.LabelLeyendaObservaciones = New System.Windows.Forms.Label()
        Me.TextBoxObservaciones = New System.Windows.Forms.TextBox()
        Me.ButtonAnadir = New System.Windows.Forms.Button()
        Me.LabelMensajin = New System.Windows.Forms.Label()
        Me.Dgv = New System.Windows.Forms.DataGridView()
        Me.PictureBoxImagen = New System.Windows.Forms.PictureBox()
        Me.TimerMensajin = New System.Windows.Forms.Timer(Me.components)
        CType(Me.Dgv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxImagen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelUp.SuspendLayout()
        Me.PanelDown.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelUp
        '
        Me.PanelUp.Controls.Add(Me.LabelPaciente)
        Me.PanelUp.Controls.Add(Me.LabelTabla)
        Me.PanelUp.Controls.Add(Me.LabelNumImagenes)
        Me.PanelUp.Name = "PanelUp"
        Me.PanelUp.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelUp.Size = New System.Drawing.Size(800, 52)
        Me.PanelUp.TabIndex = 0
        '
        'LabelPaciente
        '
        Me.LabelPaciente.Name = "LabelPaciente"
        Me.LabelPaciente.AutoSize = True
        Me.LabelPaciente.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelPaciente.Location = New System.Drawing.Point(8, 6)
        Me.LabelPaciente.TabIndex = 0
        Me.LabelPaciente.Text = "PACIENTE"
        '
        'LabelTabla
        '
        Me.LabelTabla.Name = "LabelTabla"
        Me.LabelTabla.AutoSize = True
        Me.LabelTabla.Location = New System.Drawing.Point(8, 30)
        Me.LabelTabla.TabIndex = 1
        Me.LabelTabla.Text = "TABLA"
        '
        'LabelNumImagenes
        '
        Me.LabelNumImagenes.Name = "LabelNumImagenes"
        Me.LabelNumImagenes.AutoSize = True
        Me.LabelNumImagenes.Location = New System.Drawing.Point(690, 30)
        Me.LabelNumImagenes.TabIndex = 2
        Me.LabelNumImagenes.Text = "Nº imágenes: 0"
        Me.LabelNumImagenes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        'PanelDown
        '
        Me.PanelDown.Controls.Add(Me.LabelLeyendaObservaciones)
        Me.PanelDown.Controls.Add(Me.TextBoxObservaciones)
        Me.PanelDown.Controls.Add(Me.ButtonAnadir)
        Me.PanelDown.Name = "PanelDown"
        Me.PanelDown.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelDown.Size = New System.Drawing.Size(800, 36)
        Me.PanelDown.TabIndex = 1
        '
        'LabelLeyendaObservaciones
        '
        Me.LabelLeyendaObservaciones.Name = "LabelLeyendaObservaciones"
        Me.LabelLeyendaObservaciones.AutoSize = True
        Me.LabelLeyendaObservaciones.Location = New System.Drawing.Point(8, 11)
        Me.LabelLeyendaObservaciones.TabIndex = 0
        Me.LabelLeyendaObservaciones.Text = "OBSERVACIONES"
        '
        'TextBoxObservaciones
        '
        Me.TextBoxObservaciones.Name = "TextBoxObservaciones"
        Me.TextBoxObservaciones.Location = New System.Drawing.Point(104, 8)
        Me.TextBoxObservaciones.Size = New System.Drawing.Size(560, 20)
        Me.TextBoxObservaciones.TabIndex = 1
        Me.TextBoxObservaciones.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        'ButtonAnadir
        '
        Me.ButtonAnadir.Name = "ButtonAnadir"
        Me.ButtonAnadir.Location = New System.Drawing.Point(680, 6)
        Me.ButtonAnadir.Size = New System.Drawing.Size(110, 23)
        Me.ButtonAnadir.TabIndex = 2
        Me.ButtonAnadir.Text = "Añadir imagen"
        Me.ButtonAnadir.UseVisualStyleBackColor = True
        Me.ButtonAnadir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        'LabelMensajin
        '
        Me.LabelMensajin.Name = "LabelMensajin"
        Me.LabelMensajin.BackColor = System.Drawing.Color.Black
        Me.LabelMensajin.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LabelMensajin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LabelMensajin.Visible = False
        Me.LabelMensajin.Size = New System.Drawing.Size(100, 23)
        Me.LabelMensajin.TabIndex = 99
        '
        'Dgv
        '
        Me.Dgv.Name = "Dgv"
        Me.Dgv.AllowUserToAddRows = False
        Me.Dgv.AllowUserToDeleteRows = False
        Me.Dgv.ReadOnly = True
        Me.Dgv.RowHeadersVisible = False
        Me.Dgv.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Dgv.MultiSelect = False
        Me.Dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Dgv.Dock = System.Windows.Forms.DockStyle.Left
        Me.Dgv.Size = New System.Drawing.Size(300, 400)
        Me.Dgv.TabIndex = 2
        '
        'PictureBoxImagen
        '
        Me.PictureBoxImagen.Name = "PictureBoxImagen"
        Me.PictureBoxImagen.BackColor = System.Drawing.Color.Black
        Me.PictureBoxImagen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBoxImagen.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxImagen.TabIndex = 3
        Me.PictureBoxImagen.TabStop = False
        '
        'TimerMensajin
        '
        Me.TimerMensajin.Interval = 10000
        '
        'FormImagenes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PictureBoxImagen)
        Me.Controls.Add(Me.Dgv)
        Me.Controls.Add(Me.LabelMensajin)
        Me.Controls.Add(Me.PanelDown)
        Me.Controls.Add(Me.PanelUp)
        Me.ClientSize = New System.Drawing.Size(800, 540)
        Me.Text = "Imágenes"
        Me.Name = "FormImagenes"
        CType(Me.Dgv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxImagen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelUp.ResumeLayout(False)
        Me.PanelUp.PerformLayout()
        Me.PanelDown.ResumeLayout(False)
        Me.PanelDown.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PanelUp As Panel
    Friend WithEvents LabelPaciente As Label
    Friend WithEvents LabelTabla As Label
    Friend WithEvents LabelNumImagenes As Label
    Friend WithEvents PanelDown As Panel
    Friend WithEvents LabelLeyendaObservaciones As Label
    Friend WithEvents TextBoxObservaciones As TextBox
    Friend WithEvents ButtonAnadir As Button
    Friend WithEvents LabelMensajin As Label
    Friend WithEvents Dgv As DataGridView
    Friend WithEvents PictureBoxImagen As PictureBox
    Friend WithEvents TimerMensajin As Timer
End Class
