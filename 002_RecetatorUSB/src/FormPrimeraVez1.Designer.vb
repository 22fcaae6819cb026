<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormPrimeraVez1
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
        Me.ButtonCancelar = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ButtonEspana = New System.Windows.Forms.Button()
        Me.ButtonOtro = New System.Windows.Forms.Button()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ButtonCancelar
        '
        Me.ButtonCancelar.FlatAppearance.BorderSize = 0
        Me.ButtonCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonCancelar.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonCancelar.ForeColor = System.Drawing.Color.White
        Me.ButtonCancelar.Image = Global.RecetatorUSB.My.Resources.Resources.cancelar_negro_32
        Me.ButtonCancelar.Location = New System.Drawing.Point(311, 12)
        Me.ButtonCancelar.Name = "ButtonCancelar"
        Me.ButtonCancelar.Size = New System.Drawing.Size(40, 40)
        Me.ButtonCancelar.TabIndex = 69
        Me.ButtonCancelar.UseVisualStyleBackColor = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.Image = Global.RecetatorUSB.My.Resources.Resources.RecetatorUSBazul
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(240, 71)
        Me.PictureBox1.TabIndex = 68
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(82, 99)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(180, 20)
        Me.Label1.TabIndex = 70
        Me.Label1.Text = "SELECCIONE SU PAÍS"
        '
        'ButtonEspana
        '
        Me.ButtonEspana.FlatAppearance.BorderSize = 0
        Me.ButtonEspana.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonEspana.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonEspana.ForeColor = System.Drawing.Color.White
        Me.ButtonEspana.Location = New System.Drawing.Point(90, 143)
        Me.ButtonEspana.Name = "ButtonEspana"
        Me.ButtonEspana.Size = New System.Drawing.Size(166, 45)
        Me.ButtonEspana.TabIndex = 72
        Me.ButtonEspana.Text = "ESPAÑA"
        Me.ButtonEspana.UseVisualStyleBackColor = False
        '
        'ButtonOtro
        '
        Me.ButtonOtro.FlatAppearance.BorderSize = 0
        Me.ButtonOtro.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonOtro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonOtro.ForeColor = System.Drawing.Color.White
        Me.ButtonOtro.Location = New System.Drawing.Point(90, 202)
        Me.ButtonOtro.Name = "ButtonOtro"
        Me.ButtonOtro.Size = New System.Drawing.Size(166, 45)
        Me.ButtonOtro.TabIndex = 71
        Me.ButtonOtro.Text = "OTRO"
        Me.ButtonOtro.UseVisualStyleBackColor = False
        '
        'FormPrimeraVez1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(143, Byte), Integer), CType(CType(199, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(360, 263)
        Me.Controls.Add(Me.ButtonEspana)
        Me.Controls.Add(Me.ButtonOtro)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ButtonCancelar)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FormPrimeraVez1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FormPrimeraVez2"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonCancelar As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ButtonEspana As System.Windows.Forms.Button
    Friend WithEvents ButtonOtro As System.Windows.Forms.Button
End Class
