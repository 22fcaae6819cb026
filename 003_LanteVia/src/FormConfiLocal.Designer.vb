<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormConfiLocal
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
        Me.CheckBoxLocal = New System.Windows.Forms.CheckBox()
        Me.TextBoxRuta = New System.Windows.Forms.TextBox()
        Me.ButtonExaminar = New System.Windows.Forms.Button()
        Me.LabelBaseDatos = New System.Windows.Forms.Label()
        Me.LabelMensaje = New System.Windows.Forms.Label()
        Me.ButtonGrabar = New System.Windows.Forms.Button()
        Me.ButtonCerrar = New System.Windows.Forms.Button()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Carpeta de los datos"
        '
        'CheckBoxLocal
        '
        Me.CheckBoxLocal.Location = New System.Drawing.Point(15, 38)
        Me.CheckBoxLocal.Name = "CheckBoxLocal"
        Me.CheckBoxLocal.Size = New System.Drawing.Size(300, 20)
        Me.CheckBoxLocal.TabIndex = 1
        Me.CheckBoxLocal.Text = "Carpeta local por defecto"
        '
        'TextBoxRuta
        '
        Me.TextBoxRuta.Location = New System.Drawing.Point(15, 64)
        Me.TextBoxRuta.Name = "TextBoxRuta"
        Me.TextBoxRuta.Size = New System.Drawing.Size(390, 20)
        Me.TextBoxRuta.TabIndex = 2
        '
        'ButtonExaminar
        '
        Me.ButtonExaminar.Location = New System.Drawing.Point(410, 61)
        Me.ButtonExaminar.Name = "ButtonExaminar"
        Me.ButtonExaminar.Size = New System.Drawing.Size(75, 25)
        Me.ButtonExaminar.TabIndex = 3
        Me.ButtonExaminar.Text = "Examinar"
        Me.ButtonExaminar.UseVisualStyleBackColor = True
        '
        'LabelBaseDatos
        '
        Me.LabelBaseDatos.AutoSize = True
        Me.LabelBaseDatos.Location = New System.Drawing.Point(15, 94)
        Me.LabelBaseDatos.Name = "LabelBaseDatos"
        Me.LabelBaseDatos.Size = New System.Drawing.Size(300, 13)
        Me.LabelBaseDatos.TabIndex = 4
        Me.LabelBaseDatos.Text = "Base de datos:"
        '
        'LabelMensaje
        '
        Me.LabelMensaje.Location = New System.Drawing.Point(15, 115)
        Me.LabelMensaje.Name = "LabelMensaje"
        Me.LabelMensaje.Size = New System.Drawing.Size(470, 18)
        Me.LabelMensaje.TabIndex = 5
        Me.LabelMensaje.ForeColor = System.Drawing.Color.Red
        Me.LabelMensaje.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ButtonGrabar
        '
        Me.ButtonGrabar.Location = New System.Drawing.Point(285, 142)
        Me.ButtonGrabar.Name = "ButtonGrabar"
        Me.ButtonGrabar.Size = New System.Drawing.Size(95, 28)
        Me.ButtonGrabar.TabIndex = 6
        Me.ButtonGrabar.Text = "Grabar"
        Me.ButtonGrabar.UseVisualStyleBackColor = True
        '
        'ButtonCerrar
        '
        Me.ButtonCerrar.Location = New System.Drawing.Point(390, 142)
        Me.ButtonCerrar.Name = "ButtonCerrar"
        Me.ButtonCerrar.Size = New System.Drawing.Size(95, 28)
        Me.ButtonCerrar.TabIndex = 7
        Me.ButtonCerrar.Text = "Cerrar"
        Me.ButtonCerrar.UseVisualStyleBackColor = True
        '
        'FormConfiLocal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(500, 185)
        Me.Controls.Add(Me.ButtonCerrar)
        Me.Controls.Add(Me.ButtonGrabar)
        Me.Controls.Add(Me.LabelMensaje)
        Me.Controls.Add(Me.LabelBaseDatos)
        Me.Controls.Add(Me.ButtonExaminar)
        Me.Controls.Add(Me.TextBoxRuta)
        Me.Controls.Add(Me.CheckBoxLocal)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Name = "FormConfiLocal"
        Me.Text = "Modificar ruta de los datos"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxLocal As System.Windows.Forms.CheckBox
    Friend WithEvents TextBoxRuta As System.Windows.Forms.TextBox
    Friend WithEvents ButtonExaminar As System.Windows.Forms.Button
    Friend WithEvents LabelBaseDatos As System.Windows.Forms.Label
    Friend WithEvents LabelMensaje As System.Windows.Forms.Label
    Friend WithEvents ButtonGrabar As System.Windows.Forms.Button
    Friend WithEvents ButtonCerrar As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
End Class
