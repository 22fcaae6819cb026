<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmGenerator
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
        Me.BtnGenerar = New System.Windows.Forms.Button()
        Me.TexNombre = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TexApellido1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TexApellido2 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TexNumeroColegiado = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TexEspecialidad = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TexCpostal = New System.Windows.Forms.TextBox()
        Me.TexDireccion = New System.Windows.Forms.TextBox()
        Me.TexMunicipio = New System.Windows.Forms.TextBox()
        Me.TexTipoVial = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TexLote = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TexNumeroRecetas = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TexNumIni = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'BtnGenerar
        '
        Me.BtnGenerar.Location = New System.Drawing.Point(232, 340)
        Me.BtnGenerar.Name = "BtnGenerar"
        Me.BtnGenerar.Size = New System.Drawing.Size(211, 30)
        Me.BtnGenerar.TabIndex = 0
        Me.BtnGenerar.Text = "Generar fichero XML de recetas"
        Me.BtnGenerar.UseVisualStyleBackColor = True
        '
        'TexNombre
        '
        Me.TexNombre.Location = New System.Drawing.Point(128, 22)
        Me.TexNombre.MaxLength = 30
        Me.TexNombre.Name = "TexNombre"
        Me.TexNombre.Size = New System.Drawing.Size(179, 22)
        Me.TexNombre.TabIndex = 1
        Me.TexNombre.Text = "Dra. "
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(68, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Nombre"
        '
        'TexApellido1
        '
        Me.TexApellido1.Location = New System.Drawing.Point(128, 50)
        Me.TexApellido1.MaxLength = 30
        Me.TexApellido1.Name = "TexApellido1"
        Me.TexApellido1.Size = New System.Drawing.Size(179, 22)
        Me.TexApellido1.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(50, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 16)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Apellidos 1"
        '
        'TexApellido2
        '
        Me.TexApellido2.Location = New System.Drawing.Point(128, 78)
        Me.TexApellido2.MaxLength = 30
        Me.TexApellido2.Name = "TexApellido2"
        Me.TexApellido2.Size = New System.Drawing.Size(179, 22)
        Me.TexApellido2.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(50, 81)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(75, 16)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Apellidos 2"
        '
        'TexNumeroColegiado
        '
        Me.TexNumeroColegiado.Location = New System.Drawing.Point(128, 106)
        Me.TexNumeroColegiado.MaxLength = 10
        Me.TexNumeroColegiado.Name = "TexNumeroColegiado"
        Me.TexNumeroColegiado.Size = New System.Drawing.Size(93, 22)
        Me.TexNumeroColegiado.TabIndex = 7
        Me.TexNumeroColegiado.Text = "282812345"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(36, 109)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(89, 16)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Nº Colegiado"
        '
        'TexEspecialidad
        '
        Me.TexEspecialidad.Location = New System.Drawing.Point(128, 134)
        Me.TexEspecialidad.MaxLength = 30
        Me.TexEspecialidad.Name = "TexEspecialidad"
        Me.TexEspecialidad.Size = New System.Drawing.Size(179, 22)
        Me.TexEspecialidad.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(34, 137)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(88, 16)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Especialidad"
        '
        'TexCpostal
        '
        Me.TexCpostal.Location = New System.Drawing.Point(128, 162)
        Me.TexCpostal.MaxLength = 8
        Me.TexCpostal.Name = "TexCpostal"
        Me.TexCpostal.Size = New System.Drawing.Size(54, 22)
        Me.TexCpostal.TabIndex = 11
        Me.TexCpostal.Text = "28001"
        '
        'TexDireccion
        '
        Me.TexDireccion.Location = New System.Drawing.Point(128, 215)
        Me.TexDireccion.MaxLength = 40
        Me.TexDireccion.Name = "TexDireccion"
        Me.TexDireccion.Size = New System.Drawing.Size(315, 22)
        Me.TexDireccion.TabIndex = 12
        '
        'TexMunicipio
        '
        Me.TexMunicipio.Location = New System.Drawing.Point(128, 243)
        Me.TexMunicipio.MaxLength = 40
        Me.TexMunicipio.Name = "TexMunicipio"
        Me.TexMunicipio.Size = New System.Drawing.Size(315, 22)
        Me.TexMunicipio.TabIndex = 13
        '
        'TexTipoVial
        '
        Me.TexTipoVial.Location = New System.Drawing.Point(128, 190)
        Me.TexTipoVial.MaxLength = 10
        Me.TexTipoVial.Name = "TexTipoVial"
        Me.TexTipoVial.Size = New System.Drawing.Size(73, 22)
        Me.TexTipoVial.TabIndex = 14
        Me.TexTipoVial.Text = "Calle"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(61, 165)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(61, 16)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "C. Postal"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(61, 193)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(59, 16)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "Tipo Via"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(61, 218)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(65, 16)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "Direccion"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(57, 246)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(65, 16)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "Municipio"
        '
        'TexLote
        '
        Me.TexLote.Location = New System.Drawing.Point(128, 271)
        Me.TexLote.MaxLength = 5
        Me.TexLote.Name = "TexLote"
        Me.TexLote.Size = New System.Drawing.Size(54, 22)
        Me.TexLote.TabIndex = 19
        Me.TexLote.Text = "12345"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(88, 274)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(34, 16)
        Me.Label10.TabIndex = 20
        Me.Label10.Text = "Lote"
        '
        'TexNumeroRecetas
        '
        Me.TexNumeroRecetas.Location = New System.Drawing.Point(128, 299)
        Me.TexNumeroRecetas.MaxLength = 4
        Me.TexNumeroRecetas.Name = "TexNumeroRecetas"
        Me.TexNumeroRecetas.Size = New System.Drawing.Size(39, 22)
        Me.TexNumeroRecetas.TabIndex = 21
        Me.TexNumeroRecetas.Text = "500"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(23, 302)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(99, 16)
        Me.Label11.TabIndex = 22
        Me.Label11.Text = "Nº total recetas"
        '
        'TexNumIni
        '
        Me.TexNumIni.Location = New System.Drawing.Point(128, 327)
        Me.TexNumIni.MaxLength = 6
        Me.TexNumIni.Name = "TexNumIni"
        Me.TexNumIni.Size = New System.Drawing.Size(54, 22)
        Me.TexNumIni.TabIndex = 23
        Me.TexNumIni.Text = "235550"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(23, 330)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(101, 16)
        Me.Label12.TabIndex = 24
        Me.Label12.Text = "Nº inicial receta"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(229, 109)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(99, 16)
        Me.Label13.TabIndex = 25
        Me.Label13.Text = "(Solo numeros)"
        '
        'FrmGenerator
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(465, 384)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.TexNumIni)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.TexNumeroRecetas)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.TexLote)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TexTipoVial)
        Me.Controls.Add(Me.TexMunicipio)
        Me.Controls.Add(Me.TexDireccion)
        Me.Controls.Add(Me.TexCpostal)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TexEspecialidad)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TexNumeroColegiado)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TexApellido2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TexApellido1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TexNombre)
        Me.Controls.Add(Me.BtnGenerar)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "FrmGenerator"
        Me.Text = "Generator"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BtnGenerar As System.Windows.Forms.Button
    Friend WithEvents TexNombre As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TexApellido1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TexApellido2 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TexNumeroColegiado As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TexEspecialidad As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TexCpostal As System.Windows.Forms.TextBox
    Friend WithEvents TexDireccion As System.Windows.Forms.TextBox
    Friend WithEvents TexMunicipio As System.Windows.Forms.TextBox
    Friend WithEvents TexTipoVial As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TexLote As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TexNumeroRecetas As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TexNumIni As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
End Class
