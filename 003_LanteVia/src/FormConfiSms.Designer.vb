<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormConfiSms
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
        Me.TextBoxMensaje = New System.Windows.Forms.TextBox()
        Me.LabelNumCaracteres = New System.Windows.Forms.Label()
        Me.LabelNumCreditos = New System.Windows.Forms.Label()
        Me.TextBoxUsuario = New System.Windows.Forms.TextBox()
        Me.TextBoxClave = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBoxRemitente = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ButtonGrabar = New System.Windows.Forms.Button()
        Me.ButtonQuitarParametro = New System.Windows.Forms.Button()
        Me.ButtonInsertarParametro = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ComboBoxParametros = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 93)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(47, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Mensaje"
        '
        'TextBoxMensaje
        '
        Me.TextBoxMensaje.Location = New System.Drawing.Point(15, 109)
        Me.TextBoxMensaje.Multiline = True
        Me.TextBoxMensaje.Name = "TextBoxMensaje"
        Me.TextBoxMensaje.Size = New System.Drawing.Size(330, 127)
        Me.TextBoxMensaje.TabIndex = 1
        '
        'LabelNumCaracteres
        '
        Me.LabelNumCaracteres.Location = New System.Drawing.Point(156, 93)
        Me.LabelNumCaracteres.Name = "LabelNumCaracteres"
        Me.LabelNumCaracteres.Size = New System.Drawing.Size(189, 13)
        Me.LabelNumCaracteres.TabIndex = 2
        Me.LabelNumCaracteres.Text = "LabelNumCaracteres"
        Me.LabelNumCaracteres.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelNumCreditos
        '
        Me.LabelNumCreditos.Location = New System.Drawing.Point(15, 239)
        Me.LabelNumCreditos.Name = "LabelNumCreditos"
        Me.LabelNumCreditos.Size = New System.Drawing.Size(330, 13)
        Me.LabelNumCreditos.TabIndex = 3
        Me.LabelNumCreditos.Text = "LabelNumCreditos"
        Me.LabelNumCreditos.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBoxUsuario
        '
        Me.TextBoxUsuario.Location = New System.Drawing.Point(12, 393)
        Me.TextBoxUsuario.Name = "TextBoxUsuario"
        Me.TextBoxUsuario.Size = New System.Drawing.Size(333, 20)
        Me.TextBoxUsuario.TabIndex = 4
        '
        'TextBoxClave
        '
        Me.TextBoxClave.Location = New System.Drawing.Point(15, 441)
        Me.TextBoxClave.Name = "TextBoxClave"
        Me.TextBoxClave.Size = New System.Drawing.Size(330, 20)
        Me.TextBoxClave.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 377)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Usuario"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 425)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(34, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Clave"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 329)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Remitente"
        '
        'TextBoxRemitente
        '
        Me.TextBoxRemitente.Location = New System.Drawing.Point(12, 345)
        Me.TextBoxRemitente.MaxLength = 11
        Me.TextBoxRemitente.Name = "TextBoxRemitente"
        Me.TextBoxRemitente.Size = New System.Drawing.Size(333, 20)
        Me.TextBoxRemitente.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(12, 3)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(339, 86)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "El módulo de envío de SMS usa el servicio de envío de SMS masivos de la compañía " & _
    "Mensatek. Este servicio y su coste es independiente de esta aplicación."
        '
        'ButtonGrabar
        '
        Me.ButtonGrabar.Location = New System.Drawing.Point(270, 474)
        Me.ButtonGrabar.Name = "ButtonGrabar"
        Me.ButtonGrabar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonGrabar.TabIndex = 11
        Me.ButtonGrabar.Text = "Grabar"
        Me.ButtonGrabar.UseVisualStyleBackColor = True
        '
        'ButtonQuitarParametro
        '
        Me.ButtonQuitarParametro.Location = New System.Drawing.Point(77, 292)
        Me.ButtonQuitarParametro.Name = "ButtonQuitarParametro"
        Me.ButtonQuitarParametro.Size = New System.Drawing.Size(58, 23)
        Me.ButtonQuitarParametro.TabIndex = 15
        Me.ButtonQuitarParametro.Text = "Eliminar"
        Me.ButtonQuitarParametro.UseVisualStyleBackColor = True
        '
        'ButtonInsertarParametro
        '
        Me.ButtonInsertarParametro.Location = New System.Drawing.Point(13, 292)
        Me.ButtonInsertarParametro.Name = "ButtonInsertarParametro"
        Me.ButtonInsertarParametro.Size = New System.Drawing.Size(58, 23)
        Me.ButtonInsertarParametro.TabIndex = 14
        Me.ButtonInsertarParametro.Text = "Insertar"
        Me.ButtonInsertarParametro.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(11, 255)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(102, 13)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Parámetros mensaje"
        '
        'ComboBoxParametros
        '
        Me.ComboBoxParametros.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxParametros.FormattingEnabled = True
        Me.ComboBoxParametros.Items.AddRange(New Object() {"FECHA", "HORA", "EMPRESA"})
        Me.ComboBoxParametros.Location = New System.Drawing.Point(11, 271)
        Me.ComboBoxParametros.Name = "ComboBoxParametros"
        Me.ComboBoxParametros.Size = New System.Drawing.Size(124, 21)
        Me.ComboBoxParametros.TabIndex = 12
        '
        'FormConfiSms
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(363, 504)
        Me.Controls.Add(Me.ButtonQuitarParametro)
        Me.Controls.Add(Me.ButtonInsertarParametro)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.ComboBoxParametros)
        Me.Controls.Add(Me.ButtonGrabar)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TextBoxRemitente)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBoxClave)
        Me.Controls.Add(Me.TextBoxUsuario)
        Me.Controls.Add(Me.LabelNumCreditos)
        Me.Controls.Add(Me.LabelNumCaracteres)
        Me.Controls.Add(Me.TextBoxMensaje)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FormConfiSms"
        Me.Text = "Módulo SMS. Configuración"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBoxMensaje As System.Windows.Forms.TextBox
    Friend WithEvents LabelNumCaracteres As System.Windows.Forms.Label
    Friend WithEvents LabelNumCreditos As System.Windows.Forms.Label
    Friend WithEvents TextBoxUsuario As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxClave As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBoxRemitente As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ButtonGrabar As System.Windows.Forms.Button
    Friend WithEvents ButtonQuitarParametro As System.Windows.Forms.Button
    Friend WithEvents ButtonInsertarParametro As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxParametros As System.Windows.Forms.ComboBox
End Class
