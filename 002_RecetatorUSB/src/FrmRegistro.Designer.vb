<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmRegistro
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmRegistro))
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TexCodigo = New System.Windows.Forms.TextBox()
        Me.BtnCancelar = New System.Windows.Forms.Button()
        Me.BtnActivarManual = New System.Windows.Forms.Button()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ButtonObtenerCodigo = New System.Windows.Forms.Button()
        Me.LabelNumColegiado = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(12, 285)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(238, 20)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Introduzca código activación"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TexCodigo
        '
        Me.TexCodigo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TexCodigo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TexCodigo.Location = New System.Drawing.Point(269, 279)
        Me.TexCodigo.MaxLength = 20
        Me.TexCodigo.Name = "TexCodigo"
        Me.TexCodigo.Size = New System.Drawing.Size(445, 26)
        Me.TexCodigo.TabIndex = 12
        '
        'BtnCancelar
        '
        Me.BtnCancelar.FlatAppearance.BorderSize = 0
        Me.BtnCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnCancelar.Image = CType(resources.GetObject("BtnCancelar.Image"), System.Drawing.Image)
        Me.BtnCancelar.Location = New System.Drawing.Point(621, 12)
        Me.BtnCancelar.Name = "BtnCancelar"
        Me.BtnCancelar.Size = New System.Drawing.Size(113, 47)
        Me.BtnCancelar.TabIndex = 60
        Me.BtnCancelar.UseVisualStyleBackColor = True
        '
        'BtnActivarManual
        '
        Me.BtnActivarManual.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.BtnActivarManual.FlatAppearance.BorderSize = 0
        Me.BtnActivarManual.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnActivarManual.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnActivarManual.ForeColor = System.Drawing.Color.White
        Me.BtnActivarManual.Location = New System.Drawing.Point(625, 311)
        Me.BtnActivarManual.Name = "BtnActivarManual"
        Me.BtnActivarManual.Size = New System.Drawing.Size(89, 47)
        Me.BtnActivarManual.TabIndex = 59
        Me.BtnActivarManual.Text = "Activar"
        Me.BtnActivarManual.UseVisualStyleBackColor = False
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel1.Location = New System.Drawing.Point(23, 380)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(195, 20)
        Me.LinkLabel1.TabIndex = 64
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Adquirir licencia de uso"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(230, 239)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 66
        Me.PictureBox1.TabStop = False
        '
        'ButtonObtenerCodigo
        '
        Me.ButtonObtenerCodigo.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ButtonObtenerCodigo.FlatAppearance.BorderSize = 0
        Me.ButtonObtenerCodigo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonObtenerCodigo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonObtenerCodigo.ForeColor = System.Drawing.Color.White
        Me.ButtonObtenerCodigo.Location = New System.Drawing.Point(269, 215)
        Me.ButtonObtenerCodigo.Name = "ButtonObtenerCodigo"
        Me.ButtonObtenerCodigo.Size = New System.Drawing.Size(445, 47)
        Me.ButtonObtenerCodigo.TabIndex = 67
        Me.ButtonObtenerCodigo.Text = "Obtener código por Internet"
        Me.ButtonObtenerCodigo.UseVisualStyleBackColor = False
        '
        'LabelNumColegiado
        '
        Me.LabelNumColegiado.AutoSize = True
        Me.LabelNumColegiado.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelNumColegiado.ForeColor = System.Drawing.Color.White
        Me.LabelNumColegiado.Location = New System.Drawing.Point(266, 180)
        Me.LabelNumColegiado.Name = "LabelNumColegiado"
        Me.LabelNumColegiado.Size = New System.Drawing.Size(183, 24)
        Me.LabelNumColegiado.TabIndex = 68
        Me.LabelNumColegiado.Text = "LabelNumColegiado"
        '
        'FrmRegistro
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(143, Byte), Integer), CType(CType(199, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(746, 412)
        Me.Controls.Add(Me.LabelNumColegiado)
        Me.Controls.Add(Me.ButtonObtenerCodigo)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.BtnCancelar)
        Me.Controls.Add(Me.BtnActivarManual)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TexCodigo)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "FrmRegistro"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TexCodigo As System.Windows.Forms.TextBox
    Friend WithEvents BtnCancelar As System.Windows.Forms.Button
    Friend WithEvents BtnActivarManual As System.Windows.Forms.Button
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ButtonObtenerCodigo As System.Windows.Forms.Button
    Friend WithEvents LabelNumColegiado As System.Windows.Forms.Label
End Class
