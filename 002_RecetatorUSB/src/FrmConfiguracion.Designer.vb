<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmConfiguracion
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmConfiguracion))
        Me.BtnCodifica = New System.Windows.Forms.Button()
        Me.BtnDecodifica = New System.Windows.Forms.Button()
        Me.BtnRegistrar = New System.Windows.Forms.Button()
        Me.TexAcodificar = New System.Windows.Forms.TextBox()
        Me.TexAdescodificar = New System.Windows.Forms.TextBox()
        Me.LabCodificado = New System.Windows.Forms.Label()
        Me.LabDescodificado = New System.Windows.Forms.Label()
        Me.PanOculta = New System.Windows.Forms.Panel()
        Me.BtnGeneradorXML = New System.Windows.Forms.Button()
        Me.BtnConfiguracion = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.BtnHoy = New System.Windows.Forms.Button()
        Me.TexClave = New System.Windows.Forms.TextBox()
        Me.LabClave = New System.Windows.Forms.Label()
        Me.BtnAceptar = New System.Windows.Forms.Button()
        Me.BtnBorrarRecetasImpresas = New System.Windows.Forms.Button()
        Me.BtnBorrarPlantillasRecetas = New System.Windows.Forms.Button()
        Me.BtnBorrarPacientes = New System.Windows.Forms.Button()
        Me.BtnBorrarCofiguracion = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CmbModo = New System.Windows.Forms.ComboBox()
        Me.BtnSalvarModo = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PanTipoUso = New System.Windows.Forms.Panel()
        Me.PanOculta.SuspendLayout()
        Me.PanTipoUso.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnCodifica
        '
        Me.BtnCodifica.Location = New System.Drawing.Point(302, 18)
        Me.BtnCodifica.Name = "BtnCodifica"
        Me.BtnCodifica.Size = New System.Drawing.Size(91, 30)
        Me.BtnCodifica.TabIndex = 0
        Me.BtnCodifica.Text = "codifica"
        Me.BtnCodifica.UseVisualStyleBackColor = True
        '
        'BtnDecodifica
        '
        Me.BtnDecodifica.Location = New System.Drawing.Point(302, 80)
        Me.BtnDecodifica.Name = "BtnDecodifica"
        Me.BtnDecodifica.Size = New System.Drawing.Size(91, 30)
        Me.BtnDecodifica.TabIndex = 1
        Me.BtnDecodifica.Text = "Decodifica"
        Me.BtnDecodifica.UseVisualStyleBackColor = True
        '
        'BtnRegistrar
        '
        Me.BtnRegistrar.Location = New System.Drawing.Point(302, 154)
        Me.BtnRegistrar.Name = "BtnRegistrar"
        Me.BtnRegistrar.Size = New System.Drawing.Size(91, 30)
        Me.BtnRegistrar.TabIndex = 2
        Me.BtnRegistrar.Text = "Registrar"
        Me.BtnRegistrar.UseVisualStyleBackColor = True
        '
        'TexAcodificar
        '
        Me.TexAcodificar.Location = New System.Drawing.Point(23, 22)
        Me.TexAcodificar.Name = "TexAcodificar"
        Me.TexAcodificar.Size = New System.Drawing.Size(262, 22)
        Me.TexAcodificar.TabIndex = 3
        '
        'TexAdescodificar
        '
        Me.TexAdescodificar.Location = New System.Drawing.Point(23, 84)
        Me.TexAdescodificar.Name = "TexAdescodificar"
        Me.TexAdescodificar.Size = New System.Drawing.Size(262, 22)
        Me.TexAdescodificar.TabIndex = 4
        '
        'LabCodificado
        '
        Me.LabCodificado.BackColor = System.Drawing.Color.Silver
        Me.LabCodificado.Location = New System.Drawing.Point(23, 175)
        Me.LabCodificado.Name = "LabCodificado"
        Me.LabCodificado.Size = New System.Drawing.Size(262, 22)
        Me.LabCodificado.TabIndex = 5
        Me.LabCodificado.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabDescodificado
        '
        Me.LabDescodificado.BackColor = System.Drawing.Color.Silver
        Me.LabDescodificado.Location = New System.Drawing.Point(23, 141)
        Me.LabDescodificado.Name = "LabDescodificado"
        Me.LabDescodificado.Size = New System.Drawing.Size(262, 22)
        Me.LabDescodificado.TabIndex = 6
        Me.LabDescodificado.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanOculta
        '
        Me.PanOculta.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PanOculta.Controls.Add(Me.BtnGeneradorXML)
        Me.PanOculta.Controls.Add(Me.BtnConfiguracion)
        Me.PanOculta.Controls.Add(Me.Label2)
        Me.PanOculta.Controls.Add(Me.BtnHoy)
        Me.PanOculta.Controls.Add(Me.TexAdescodificar)
        Me.PanOculta.Controls.Add(Me.LabDescodificado)
        Me.PanOculta.Controls.Add(Me.BtnCodifica)
        Me.PanOculta.Controls.Add(Me.LabCodificado)
        Me.PanOculta.Controls.Add(Me.BtnDecodifica)
        Me.PanOculta.Controls.Add(Me.BtnRegistrar)
        Me.PanOculta.Controls.Add(Me.TexAcodificar)
        Me.PanOculta.Location = New System.Drawing.Point(402, 12)
        Me.PanOculta.Name = "PanOculta"
        Me.PanOculta.Size = New System.Drawing.Size(422, 265)
        Me.PanOculta.TabIndex = 7
        Me.PanOculta.Visible = False
        '
        'BtnGeneradorXML
        '
        Me.BtnGeneradorXML.Location = New System.Drawing.Point(276, 225)
        Me.BtnGeneradorXML.Name = "BtnGeneradorXML"
        Me.BtnGeneradorXML.Size = New System.Drawing.Size(117, 27)
        Me.BtnGeneradorXML.TabIndex = 21
        Me.BtnGeneradorXML.Text = "Generador XML"
        Me.BtnGeneradorXML.UseVisualStyleBackColor = True
        '
        'BtnConfiguracion
        '
        Me.BtnConfiguracion.Location = New System.Drawing.Point(23, 225)
        Me.BtnConfiguracion.Name = "BtnConfiguracion"
        Me.BtnConfiguracion.Size = New System.Drawing.Size(192, 27)
        Me.BtnConfiguracion.TabIndex = 9
        Me.BtnConfiguracion.Text = "Configuracion Vertical"
        Me.BtnConfiguracion.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(23, 109)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(212, 16)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Las clave de dia solo 6 caracterss"
        '
        'BtnHoy
        '
        Me.BtnHoy.Location = New System.Drawing.Point(26, 51)
        Me.BtnHoy.Name = "BtnHoy"
        Me.BtnHoy.Size = New System.Drawing.Size(189, 23)
        Me.BtnHoy.TabIndex = 7
        Me.BtnHoy.Text = "Generar una clave para Hoy"
        Me.BtnHoy.UseVisualStyleBackColor = True
        '
        'TexClave
        '
        Me.TexClave.Location = New System.Drawing.Point(63, 92)
        Me.TexClave.Name = "TexClave"
        Me.TexClave.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TexClave.Size = New System.Drawing.Size(215, 22)
        Me.TexClave.TabIndex = 8
        '
        'LabClave
        '
        Me.LabClave.AutoSize = True
        Me.LabClave.Location = New System.Drawing.Point(14, 95)
        Me.LabClave.Name = "LabClave"
        Me.LabClave.Size = New System.Drawing.Size(43, 16)
        Me.LabClave.TabIndex = 9
        Me.LabClave.Text = "Clave"
        Me.ToolTip1.SetToolTip(Me.LabClave, "api...1%")
        '
        'BtnAceptar
        '
        Me.BtnAceptar.Location = New System.Drawing.Point(284, 92)
        Me.BtnAceptar.Name = "BtnAceptar"
        Me.BtnAceptar.Size = New System.Drawing.Size(75, 23)
        Me.BtnAceptar.TabIndex = 11
        Me.BtnAceptar.Text = "Aceptar"
        Me.BtnAceptar.UseVisualStyleBackColor = True
        '
        'BtnBorrarRecetasImpresas
        '
        Me.BtnBorrarRecetasImpresas.Location = New System.Drawing.Point(87, 270)
        Me.BtnBorrarRecetasImpresas.Name = "BtnBorrarRecetasImpresas"
        Me.BtnBorrarRecetasImpresas.Size = New System.Drawing.Size(191, 23)
        Me.BtnBorrarRecetasImpresas.TabIndex = 12
        Me.BtnBorrarRecetasImpresas.Text = "Borrar recetas ya impresas"
        Me.BtnBorrarRecetasImpresas.UseVisualStyleBackColor = True
        '
        'BtnBorrarPlantillasRecetas
        '
        Me.BtnBorrarPlantillasRecetas.Location = New System.Drawing.Point(87, 386)
        Me.BtnBorrarPlantillasRecetas.Name = "BtnBorrarPlantillasRecetas"
        Me.BtnBorrarPlantillasRecetas.Size = New System.Drawing.Size(191, 23)
        Me.BtnBorrarPlantillasRecetas.TabIndex = 13
        Me.BtnBorrarPlantillasRecetas.Text = "Borrar fichero medicamentos"
        Me.BtnBorrarPlantillasRecetas.UseVisualStyleBackColor = True
        '
        'BtnBorrarPacientes
        '
        Me.BtnBorrarPacientes.Location = New System.Drawing.Point(87, 357)
        Me.BtnBorrarPacientes.Name = "BtnBorrarPacientes"
        Me.BtnBorrarPacientes.Size = New System.Drawing.Size(191, 23)
        Me.BtnBorrarPacientes.TabIndex = 14
        Me.BtnBorrarPacientes.Text = "Borrar fichero pacientes"
        Me.BtnBorrarPacientes.UseVisualStyleBackColor = True
        '
        'BtnBorrarCofiguracion
        '
        Me.BtnBorrarCofiguracion.Location = New System.Drawing.Point(87, 299)
        Me.BtnBorrarCofiguracion.Name = "BtnBorrarCofiguracion"
        Me.BtnBorrarCofiguracion.Size = New System.Drawing.Size(191, 23)
        Me.BtnBorrarCofiguracion.TabIndex = 15
        Me.BtnBorrarCofiguracion.Text = "Resetear la configuración"
        Me.BtnBorrarCofiguracion.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(87, 328)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(191, 23)
        Me.Button1.TabIndex = 16
        Me.Button1.Text = "Eliminar recetas.xml"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'CmbModo
        '
        Me.CmbModo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbModo.FormattingEnabled = True
        Me.CmbModo.Items.AddRange(New Object() {"1 MEDICO", "2 ODONTOLOGO", "3 PODOLOGO", "4 INTERNACIONAL"})
        Me.CmbModo.Location = New System.Drawing.Point(54, 50)
        Me.CmbModo.Name = "CmbModo"
        Me.CmbModo.Size = New System.Drawing.Size(191, 24)
        Me.CmbModo.TabIndex = 17
        '
        'BtnSalvarModo
        '
        Me.BtnSalvarModo.Location = New System.Drawing.Point(251, 45)
        Me.BtnSalvarModo.Name = "BtnSalvarModo"
        Me.BtnSalvarModo.Size = New System.Drawing.Size(75, 37)
        Me.BtnSalvarModo.TabIndex = 18
        Me.BtnSalvarModo.Text = "Salvar"
        Me.BtnSalvarModo.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(51, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 16)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "Tipo de uso"
        '
        'PanTipoUso
        '
        Me.PanTipoUso.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.PanTipoUso.Controls.Add(Me.Label1)
        Me.PanTipoUso.Controls.Add(Me.CmbModo)
        Me.PanTipoUso.Controls.Add(Me.BtnSalvarModo)
        Me.PanTipoUso.Location = New System.Drawing.Point(0, 134)
        Me.PanTipoUso.Name = "PanTipoUso"
        Me.PanTipoUso.Size = New System.Drawing.Size(384, 114)
        Me.PanTipoUso.TabIndex = 20
        '
        'FrmConfiguracion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(971, 425)
        Me.Controls.Add(Me.PanTipoUso)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.BtnBorrarCofiguracion)
        Me.Controls.Add(Me.BtnBorrarPacientes)
        Me.Controls.Add(Me.BtnBorrarPlantillasRecetas)
        Me.Controls.Add(Me.BtnBorrarRecetasImpresas)
        Me.Controls.Add(Me.BtnAceptar)
        Me.Controls.Add(Me.PanOculta)
        Me.Controls.Add(Me.LabClave)
        Me.Controls.Add(Me.TexClave)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmConfiguracion"
        Me.Text = "Configuración"
        Me.PanOculta.ResumeLayout(False)
        Me.PanOculta.PerformLayout()
        Me.PanTipoUso.ResumeLayout(False)
        Me.PanTipoUso.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BtnCodifica As System.Windows.Forms.Button
    Friend WithEvents BtnDecodifica As System.Windows.Forms.Button
    Friend WithEvents BtnRegistrar As System.Windows.Forms.Button
    Friend WithEvents TexAcodificar As System.Windows.Forms.TextBox
    Friend WithEvents TexAdescodificar As System.Windows.Forms.TextBox
    Friend WithEvents LabCodificado As System.Windows.Forms.Label
    Friend WithEvents LabDescodificado As System.Windows.Forms.Label
    Friend WithEvents PanOculta As System.Windows.Forms.Panel
    Friend WithEvents TexClave As System.Windows.Forms.TextBox
    Friend WithEvents LabClave As System.Windows.Forms.Label
    Friend WithEvents BtnAceptar As System.Windows.Forms.Button
    Friend WithEvents BtnHoy As System.Windows.Forms.Button
    Friend WithEvents BtnBorrarRecetasImpresas As System.Windows.Forms.Button
    Friend WithEvents BtnBorrarPlantillasRecetas As System.Windows.Forms.Button
    Friend WithEvents BtnBorrarPacientes As System.Windows.Forms.Button
    Friend WithEvents BtnBorrarCofiguracion As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents BtnConfiguracion As System.Windows.Forms.Button
    Friend WithEvents CmbModo As System.Windows.Forms.ComboBox
    Friend WithEvents BtnSalvarModo As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PanTipoUso As System.Windows.Forms.Panel
    Friend WithEvents BtnGeneradorXML As System.Windows.Forms.Button
End Class
