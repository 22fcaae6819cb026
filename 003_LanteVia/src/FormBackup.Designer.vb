<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormBackup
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LabelDestino = New System.Windows.Forms.Label()
        Me.ButtonExaminar = New System.Windows.Forms.Button()
        Me.ButtonCopia = New System.Windows.Forms.Button()
        Me.Fbd = New System.Windows.Forms.FolderBrowserDialog()
        Me.Mensajin = New LanteVia.Mensajin()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(24, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(162, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Destino de la copia de seguridad"
        '
        'LabelDestino
        '
        Me.LabelDestino.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelDestino.Location = New System.Drawing.Point(24, 44)
        Me.LabelDestino.Name = "LabelDestino"
        Me.LabelDestino.Size = New System.Drawing.Size(672, 23)
        Me.LabelDestino.TabIndex = 1
        Me.LabelDestino.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonExaminar
        '
        Me.ButtonExaminar.Location = New System.Drawing.Point(702, 44)
        Me.ButtonExaminar.Name = "ButtonExaminar"
        Me.ButtonExaminar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonExaminar.TabIndex = 2
        Me.ButtonExaminar.Text = "Seleccionar"
        Me.ButtonExaminar.UseVisualStyleBackColor = True
        '
        'ButtonCopia
        '
        Me.ButtonCopia.Location = New System.Drawing.Point(528, 110)
        Me.ButtonCopia.Name = "ButtonCopia"
        Me.ButtonCopia.Size = New System.Drawing.Size(249, 23)
        Me.ButtonCopia.TabIndex = 3
        Me.ButtonCopia.Text = "Hacer copia de seguridad"
        Me.ButtonCopia.UseVisualStyleBackColor = True
        '
        'Mensajin
        '
        Me.Mensajin.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Mensajin.Location = New System.Drawing.Point(0, 140)
        Me.Mensajin.Name = "Mensajin"
        Me.Mensajin.Size = New System.Drawing.Size(800, 30)
        Me.Mensajin.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(25, 75)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(559, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Recomendación: seleccione una unidad externa, como un pendrive o disco duro exter" &
    "no, como destino para la copia"
        '
        'FormBackup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 170)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Mensajin)
        Me.Controls.Add(Me.ButtonCopia)
        Me.Controls.Add(Me.ButtonExaminar)
        Me.Controls.Add(Me.LabelDestino)
        Me.Controls.Add(Me.Label1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormBackup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Copia de seguridad"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents LabelDestino As Label
    Friend WithEvents ButtonExaminar As Button
    Friend WithEvents ButtonCopia As Button
    Friend WithEvents Fbd As FolderBrowserDialog
    Friend WithEvents Mensajin As Mensajin
    Friend WithEvents Label2 As Label
End Class
