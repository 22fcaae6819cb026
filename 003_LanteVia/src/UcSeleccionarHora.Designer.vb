<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UcSeleccionarHora
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LabelHora = New System.Windows.Forms.Label()
        Me.LabelMinutos = New System.Windows.Forms.Label()
        Me.ButtonHoraMas = New System.Windows.Forms.Button()
        Me.ButtonMinutosMenos = New System.Windows.Forms.Button()
        Me.ButtonMinutosMas = New System.Windows.Forms.Button()
        Me.ButtonHoraMenos = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ButtonHoraMasTres = New System.Windows.Forms.Button()
        Me.ButtonHoraMenosTres = New System.Windows.Forms.Button()
        Me.ButtonMinutosMenosUno = New System.Windows.Forms.Button()
        Me.ButtonMinutosMenosCinco = New System.Windows.Forms.Button()
        Me.ButtonMinutosMasUno = New System.Windows.Forms.Button()
        Me.ButtonMinutosMasCinco = New System.Windows.Forms.Button()
        Me.ButtonCancela = New System.Windows.Forms.Button()
        Me.ButtonOk = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(73, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "HORA"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(237, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "MINUTOS"
        '
        'LabelHora
        '
        Me.LabelHora.BackColor = System.Drawing.Color.SteelBlue
        Me.LabelHora.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelHora.ForeColor = System.Drawing.Color.White
        Me.LabelHora.Location = New System.Drawing.Point(71, 25)
        Me.LabelHora.Name = "LabelHora"
        Me.LabelHora.Size = New System.Drawing.Size(40, 83)
        Me.LabelHora.TabIndex = 2
        Me.LabelHora.Text = "00"
        Me.LabelHora.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelMinutos
        '
        Me.LabelMinutos.BackColor = System.Drawing.Color.SteelBlue
        Me.LabelMinutos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelMinutos.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelMinutos.ForeColor = System.Drawing.Color.White
        Me.LabelMinutos.Location = New System.Drawing.Point(240, 25)
        Me.LabelMinutos.Name = "LabelMinutos"
        Me.LabelMinutos.Size = New System.Drawing.Size(49, 83)
        Me.LabelMinutos.TabIndex = 3
        Me.LabelMinutos.Text = "00"
        Me.LabelMinutos.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ButtonHoraMas
        '
        Me.ButtonHoraMas.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonHoraMas.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonHoraMas.Location = New System.Drawing.Point(117, 83)
        Me.ButtonHoraMas.Name = "ButtonHoraMas"
        Me.ButtonHoraMas.Size = New System.Drawing.Size(50, 25)
        Me.ButtonHoraMas.TabIndex = 4
        Me.ButtonHoraMas.Tag = "1"
        Me.ButtonHoraMas.Text = "+ 1"
        Me.ButtonHoraMas.UseVisualStyleBackColor = True
        '
        'ButtonMinutosMenos
        '
        Me.ButtonMinutosMenos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonMinutosMenos.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonMinutosMenos.Location = New System.Drawing.Point(184, 83)
        Me.ButtonMinutosMenos.Name = "ButtonMinutosMenos"
        Me.ButtonMinutosMenos.Size = New System.Drawing.Size(50, 25)
        Me.ButtonMinutosMenos.TabIndex = 5
        Me.ButtonMinutosMenos.Text = "- X"
        Me.ButtonMinutosMenos.UseVisualStyleBackColor = True
        '
        'ButtonMinutosMas
        '
        Me.ButtonMinutosMas.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonMinutosMas.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonMinutosMas.Location = New System.Drawing.Point(295, 83)
        Me.ButtonMinutosMas.Name = "ButtonMinutosMas"
        Me.ButtonMinutosMas.Size = New System.Drawing.Size(50, 25)
        Me.ButtonMinutosMas.TabIndex = 6
        Me.ButtonMinutosMas.Text = "+ X"
        Me.ButtonMinutosMas.UseVisualStyleBackColor = True
        '
        'ButtonHoraMenos
        '
        Me.ButtonHoraMenos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonHoraMenos.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonHoraMenos.Location = New System.Drawing.Point(15, 83)
        Me.ButtonHoraMenos.Name = "ButtonHoraMenos"
        Me.ButtonHoraMenos.Size = New System.Drawing.Size(50, 25)
        Me.ButtonHoraMenos.TabIndex = 7
        Me.ButtonHoraMenos.Tag = "1"
        Me.ButtonHoraMenos.Text = "- 1"
        Me.ButtonHoraMenos.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.LightSkyBlue
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.ButtonHoraMasTres)
        Me.Panel1.Controls.Add(Me.ButtonHoraMenosTres)
        Me.Panel1.Controls.Add(Me.ButtonMinutosMenosUno)
        Me.Panel1.Controls.Add(Me.ButtonMinutosMenosCinco)
        Me.Panel1.Controls.Add(Me.ButtonMinutosMasUno)
        Me.Panel1.Controls.Add(Me.ButtonMinutosMasCinco)
        Me.Panel1.Controls.Add(Me.ButtonCancela)
        Me.Panel1.Controls.Add(Me.ButtonOk)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.ButtonHoraMenos)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.ButtonMinutosMas)
        Me.Panel1.Controls.Add(Me.LabelHora)
        Me.Panel1.Controls.Add(Me.ButtonMinutosMenos)
        Me.Panel1.Controls.Add(Me.LabelMinutos)
        Me.Panel1.Controls.Add(Me.ButtonHoraMas)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(365, 155)
        Me.Panel1.TabIndex = 8
        '
        'ButtonHoraMasTres
        '
        Me.ButtonHoraMasTres.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonHoraMasTres.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonHoraMasTres.Location = New System.Drawing.Point(117, 25)
        Me.ButtonHoraMasTres.Name = "ButtonHoraMasTres"
        Me.ButtonHoraMasTres.Size = New System.Drawing.Size(50, 25)
        Me.ButtonHoraMasTres.TabIndex = 16
        Me.ButtonHoraMasTres.Tag = "3"
        Me.ButtonHoraMasTres.Text = "+ 3"
        Me.ButtonHoraMasTres.UseVisualStyleBackColor = True
        '
        'ButtonHoraMenosTres
        '
        Me.ButtonHoraMenosTres.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonHoraMenosTres.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonHoraMenosTres.Location = New System.Drawing.Point(15, 25)
        Me.ButtonHoraMenosTres.Name = "ButtonHoraMenosTres"
        Me.ButtonHoraMenosTres.Size = New System.Drawing.Size(50, 25)
        Me.ButtonHoraMenosTres.TabIndex = 15
        Me.ButtonHoraMenosTres.Tag = "3"
        Me.ButtonHoraMenosTres.Text = "- 3"
        Me.ButtonHoraMenosTres.UseVisualStyleBackColor = True
        '
        'ButtonMinutosMenosUno
        '
        Me.ButtonMinutosMenosUno.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonMinutosMenosUno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonMinutosMenosUno.Location = New System.Drawing.Point(184, 25)
        Me.ButtonMinutosMenosUno.Name = "ButtonMinutosMenosUno"
        Me.ButtonMinutosMenosUno.Size = New System.Drawing.Size(50, 25)
        Me.ButtonMinutosMenosUno.TabIndex = 14
        Me.ButtonMinutosMenosUno.Tag = "1"
        Me.ButtonMinutosMenosUno.Text = "- 1"
        Me.ButtonMinutosMenosUno.UseVisualStyleBackColor = True
        '
        'ButtonMinutosMenosCinco
        '
        Me.ButtonMinutosMenosCinco.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonMinutosMenosCinco.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonMinutosMenosCinco.Location = New System.Drawing.Point(184, 54)
        Me.ButtonMinutosMenosCinco.Name = "ButtonMinutosMenosCinco"
        Me.ButtonMinutosMenosCinco.Size = New System.Drawing.Size(50, 25)
        Me.ButtonMinutosMenosCinco.TabIndex = 13
        Me.ButtonMinutosMenosCinco.Tag = "5"
        Me.ButtonMinutosMenosCinco.Text = "- 5"
        Me.ButtonMinutosMenosCinco.UseVisualStyleBackColor = True
        '
        'ButtonMinutosMasUno
        '
        Me.ButtonMinutosMasUno.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonMinutosMasUno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonMinutosMasUno.Location = New System.Drawing.Point(295, 25)
        Me.ButtonMinutosMasUno.Name = "ButtonMinutosMasUno"
        Me.ButtonMinutosMasUno.Size = New System.Drawing.Size(50, 25)
        Me.ButtonMinutosMasUno.TabIndex = 12
        Me.ButtonMinutosMasUno.Tag = "1"
        Me.ButtonMinutosMasUno.Text = "+ 1"
        Me.ButtonMinutosMasUno.UseVisualStyleBackColor = True
        '
        'ButtonMinutosMasCinco
        '
        Me.ButtonMinutosMasCinco.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonMinutosMasCinco.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonMinutosMasCinco.Location = New System.Drawing.Point(295, 54)
        Me.ButtonMinutosMasCinco.Name = "ButtonMinutosMasCinco"
        Me.ButtonMinutosMasCinco.Size = New System.Drawing.Size(50, 25)
        Me.ButtonMinutosMasCinco.TabIndex = 11
        Me.ButtonMinutosMasCinco.Tag = "5"
        Me.ButtonMinutosMasCinco.Text = "+ 5"
        Me.ButtonMinutosMasCinco.UseVisualStyleBackColor = True
        '
        'ButtonCancela
        '
        Me.ButtonCancela.Location = New System.Drawing.Point(15, 124)
        Me.ButtonCancela.Name = "ButtonCancela"
        Me.ButtonCancela.Size = New System.Drawing.Size(73, 23)
        Me.ButtonCancela.TabIndex = 10
        Me.ButtonCancela.Text = "CANCELA"
        Me.ButtonCancela.UseVisualStyleBackColor = True
        '
        'ButtonOk
        '
        Me.ButtonOk.Location = New System.Drawing.Point(252, 124)
        Me.ButtonOk.Name = "ButtonOk"
        Me.ButtonOk.Size = New System.Drawing.Size(93, 23)
        Me.ButtonOk.TabIndex = 9
        Me.ButtonOk.Text = "A C E P T A R"
        Me.ButtonOk.UseVisualStyleBackColor = True
        '
        'UcSeleccionarHora
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel1)
        Me.Name = "UcSeleccionarHora"
        Me.Size = New System.Drawing.Size(365, 155)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents LabelHora As Label
    Friend WithEvents LabelMinutos As Label
    Friend WithEvents ButtonHoraMas As Button
    Friend WithEvents ButtonMinutosMenos As Button
    Friend WithEvents ButtonMinutosMas As Button
    Friend WithEvents ButtonHoraMenos As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents ButtonOk As Button
    Friend WithEvents ButtonCancela As Button
    Friend WithEvents ButtonMinutosMasUno As Button
    Friend WithEvents ButtonMinutosMasCinco As Button
    Friend WithEvents ButtonMinutosMenosUno As Button
    Friend WithEvents ButtonMinutosMenosCinco As Button
    Friend WithEvents ButtonHoraMasTres As Button
    Friend WithEvents ButtonHoraMenosTres As Button
End Class
