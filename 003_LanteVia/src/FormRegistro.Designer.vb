<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormRegistro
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LabelCIF = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBoxCodigo = New System.Windows.Forms.TextBox()
        Me.ButtonActivar = New System.Windows.Forms.Button()
        Me.ButtonCerrar = New System.Windows.Forms.Button()
        Me.LabelMensaje = New System.Windows.Forms.Label()
        Me.LinkLabelLicencia = New System.Windows.Forms.LinkLabel()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(15, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(400, 30)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Introduzca el código de licencia facilitado para el CIF o NIF de la empresa."
        '
        'LabelCIF
        '
        Me.LabelCIF.AutoSize = True
        Me.LabelCIF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelCIF.Location = New System.Drawing.Point(15, 45)
        Me.LabelCIF.Name = "LabelCIF"
        Me.LabelCIF.Size = New System.Drawing.Size(60, 13)
        Me.LabelCIF.TabIndex = 1
        Me.LabelCIF.Text = "CIF / NIF:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 75)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Código de licencia"
        '
        'TextBoxCodigo
        '
        Me.TextBoxCodigo.Location = New System.Drawing.Point(125, 72)
        Me.TextBoxCodigo.Name = "TextBoxCodigo"
        Me.TextBoxCodigo.Size = New System.Drawing.Size(290, 20)
        Me.TextBoxCodigo.TabIndex = 3
        '
        'LabelMensaje
        '
        Me.LabelMensaje.ForeColor = System.Drawing.Color.Red
        Me.LabelMensaje.Location = New System.Drawing.Point(15, 100)
        Me.LabelMensaje.Name = "LabelMensaje"
        Me.LabelMensaje.Size = New System.Drawing.Size(400, 18)
        Me.LabelMensaje.TabIndex = 4
        Me.LabelMensaje.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LinkLabelLicencia
        '
        Me.LinkLabelLicencia.AutoSize = True
        Me.LinkLabelLicencia.Location = New System.Drawing.Point(15, 128)
        Me.LinkLabelLicencia.Name = "LinkLabelLicencia"
        Me.LinkLabelLicencia.Size = New System.Drawing.Size(100, 13)
        Me.LinkLabelLicencia.TabIndex = 5
        Me.LinkLabelLicencia.TabStop = True
        Me.LinkLabelLicencia.Text = "Adquirir licencia"
        '
        'ButtonActivar
        '
        Me.ButtonActivar.Location = New System.Drawing.Point(215, 155)
        Me.ButtonActivar.Name = "ButtonActivar"
        Me.ButtonActivar.Size = New System.Drawing.Size(95, 28)
        Me.ButtonActivar.TabIndex = 6
        Me.ButtonActivar.Text = "Activar"
        Me.ButtonActivar.UseVisualStyleBackColor = True
        '
        'ButtonCerrar
        '
        Me.ButtonCerrar.Location = New System.Drawing.Point(320, 155)
        Me.ButtonCerrar.Name = "ButtonCerrar"
        Me.ButtonCerrar.Size = New System.Drawing.Size(95, 28)
        Me.ButtonCerrar.TabIndex = 7
        Me.ButtonCerrar.Text = "Cerrar"
        Me.ButtonCerrar.UseVisualStyleBackColor = True
        '
        'FormRegistro
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(434, 197)
        Me.Controls.Add(Me.ButtonCerrar)
        Me.Controls.Add(Me.ButtonActivar)
        Me.Controls.Add(Me.LinkLabelLicencia)
        Me.Controls.Add(Me.LabelMensaje)
        Me.Controls.Add(Me.TextBoxCodigo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LabelCIF)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormRegistro"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Activación de la aplicación"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LabelCIF As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBoxCodigo As System.Windows.Forms.TextBox
    Friend WithEvents ButtonActivar As System.Windows.Forms.Button
    Friend WithEvents ButtonCerrar As System.Windows.Forms.Button
    Friend WithEvents LabelMensaje As System.Windows.Forms.Label
    Friend WithEvents LinkLabelLicencia As System.Windows.Forms.LinkLabel
End Class
