<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormCambiaClave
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LabelUsuario = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBoxClaveActual = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBoxClaveNueva = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBoxClaveRepita = New System.Windows.Forms.TextBox()
        Me.LabelMensaje = New System.Windows.Forms.Label()
        Me.ButtonAceptar = New System.Windows.Forms.Button()
        Me.ButtonCerrar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LabelUsuario
        '
        Me.LabelUsuario.AutoSize = True
        Me.LabelUsuario.Location = New System.Drawing.Point(15, 12)
        Me.LabelUsuario.Name = "LabelUsuario"
        Me.LabelUsuario.Size = New System.Drawing.Size(300, 13)
        Me.LabelUsuario.TabIndex = 0
        Me.LabelUsuario.Text = "Usuario:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Contraseña actual"
        '
        'TextBoxClaveActual
        '
        Me.TextBoxClaveActual.Location = New System.Drawing.Point(150, 39)
        Me.TextBoxClaveActual.Name = "TextBoxClaveActual"
        Me.TextBoxClaveActual.Size = New System.Drawing.Size(170, 20)
        Me.TextBoxClaveActual.TabIndex = 2
        Me.TextBoxClaveActual.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Nueva contraseña"
        '
        'TextBoxClaveNueva
        '
        Me.TextBoxClaveNueva.Location = New System.Drawing.Point(150, 69)
        Me.TextBoxClaveNueva.Name = "TextBoxClaveNueva"
        Me.TextBoxClaveNueva.Size = New System.Drawing.Size(170, 20)
        Me.TextBoxClaveNueva.TabIndex = 4
        Me.TextBoxClaveNueva.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 102)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Repita la contraseña"
        '
        'TextBoxClaveRepita
        '
        Me.TextBoxClaveRepita.Location = New System.Drawing.Point(150, 99)
        Me.TextBoxClaveRepita.Name = "TextBoxClaveRepita"
        Me.TextBoxClaveRepita.Size = New System.Drawing.Size(170, 20)
        Me.TextBoxClaveRepita.TabIndex = 6
        Me.TextBoxClaveRepita.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        '
        'LabelMensaje
        '
        Me.LabelMensaje.Location = New System.Drawing.Point(15, 128)
        Me.LabelMensaje.Name = "LabelMensaje"
        Me.LabelMensaje.Size = New System.Drawing.Size(305, 18)
        Me.LabelMensaje.TabIndex = 7
        Me.LabelMensaje.ForeColor = System.Drawing.Color.Red
        Me.LabelMensaje.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ButtonAceptar
        '
        Me.ButtonAceptar.Location = New System.Drawing.Point(120, 155)
        Me.ButtonAceptar.Name = "ButtonAceptar"
        Me.ButtonAceptar.Size = New System.Drawing.Size(95, 28)
        Me.ButtonAceptar.TabIndex = 8
        Me.ButtonAceptar.Text = "Aceptar"
        Me.ButtonAceptar.UseVisualStyleBackColor = True
        '
        'ButtonCerrar
        '
        Me.ButtonCerrar.Location = New System.Drawing.Point(225, 155)
        Me.ButtonCerrar.Name = "ButtonCerrar"
        Me.ButtonCerrar.Size = New System.Drawing.Size(95, 28)
        Me.ButtonCerrar.TabIndex = 9
        Me.ButtonCerrar.Text = "Cerrar"
        Me.ButtonCerrar.UseVisualStyleBackColor = True
        '
        'FormCambiaClave
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(340, 197)
        Me.Controls.Add(Me.ButtonCerrar)
        Me.Controls.Add(Me.ButtonAceptar)
        Me.Controls.Add(Me.LabelMensaje)
        Me.Controls.Add(Me.TextBoxClaveRepita)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBoxClaveNueva)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBoxClaveActual)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LabelUsuario)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.AcceptButton = Me.ButtonAceptar
        Me.Name = "FormCambiaClave"
        Me.Text = "Cambiar contraseña"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LabelUsuario As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBoxClaveActual As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBoxClaveNueva As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBoxClaveRepita As System.Windows.Forms.TextBox
    Friend WithEvents LabelMensaje As System.Windows.Forms.Label
    Friend WithEvents ButtonAceptar As System.Windows.Forms.Button
    Friend WithEvents ButtonCerrar As System.Windows.Forms.Button
End Class
