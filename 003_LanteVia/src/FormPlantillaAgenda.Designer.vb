<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormPlantillaAgenda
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
        Me.DgvPlantilla = New System.Windows.Forms.DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ComboBoxIntervalo = New System.Windows.Forms.ComboBox()
        Me.TextBoxDesde = New System.Windows.Forms.TextBox()
        Me.TextBoxHasta = New System.Windows.Forms.TextBox()
        Me.ButtonGenerarPlantilla = New System.Windows.Forms.Button()
        Me.CmsMain = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Tsm1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Tsm2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Tsm3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Tsm4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ComboBoxHuecos = New System.Windows.Forms.ComboBox()
        Me.ButtonGrabar = New System.Windows.Forms.Button()
        Me.ComboBoxOperarios = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ClbDias = New System.Windows.Forms.CheckedListBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.UcSeleccionarHora = New LanteVia.UcSeleccionarHora()
        CType(Me.DgvPlantilla, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CmsMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'DgvPlantilla
        '
        Me.DgvPlantilla.AllowUserToAddRows = False
        Me.DgvPlantilla.AllowUserToDeleteRows = False
        Me.DgvPlantilla.AllowUserToResizeColumns = False
        Me.DgvPlantilla.AllowUserToResizeRows = False
        Me.DgvPlantilla.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DgvPlantilla.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvPlantilla.Location = New System.Drawing.Point(230, 12)
        Me.DgvPlantilla.Name = "DgvPlantilla"
        Me.DgvPlantilla.ReadOnly = True
        Me.DgvPlantilla.RowHeadersVisible = False
        Me.DgvPlantilla.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DgvPlantilla.Size = New System.Drawing.Size(284, 461)
        Me.DgvPlantilla.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 59)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Intervalo"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 102)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Desde"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(85, 102)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Hasta"
        '
        'ComboBoxIntervalo
        '
        Me.ComboBoxIntervalo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxIntervalo.FormattingEnabled = True
        Me.ComboBoxIntervalo.Items.AddRange(New Object() {"5", "10", "15", "20", "30", "60"})
        Me.ComboBoxIntervalo.Location = New System.Drawing.Point(12, 77)
        Me.ComboBoxIntervalo.Name = "ComboBoxIntervalo"
        Me.ComboBoxIntervalo.Size = New System.Drawing.Size(67, 21)
        Me.ComboBoxIntervalo.TabIndex = 4
        '
        'TextBoxDesde
        '
        Me.TextBoxDesde.BackColor = System.Drawing.Color.LightSkyBlue
        Me.TextBoxDesde.Location = New System.Drawing.Point(15, 118)
        Me.TextBoxDesde.MaxLength = 5
        Me.TextBoxDesde.Name = "TextBoxDesde"
        Me.TextBoxDesde.ReadOnly = True
        Me.TextBoxDesde.Size = New System.Drawing.Size(67, 20)
        Me.TextBoxDesde.TabIndex = 5
        Me.TextBoxDesde.Text = "09:00"
        Me.TextBoxDesde.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBoxHasta
        '
        Me.TextBoxHasta.BackColor = System.Drawing.Color.LightSkyBlue
        Me.TextBoxHasta.Location = New System.Drawing.Point(85, 118)
        Me.TextBoxHasta.MaxLength = 5
        Me.TextBoxHasta.Name = "TextBoxHasta"
        Me.TextBoxHasta.ReadOnly = True
        Me.TextBoxHasta.Size = New System.Drawing.Size(67, 20)
        Me.TextBoxHasta.TabIndex = 6
        Me.TextBoxHasta.Text = "21:00"
        Me.TextBoxHasta.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ButtonGenerarPlantilla
        '
        Me.ButtonGenerarPlantilla.Location = New System.Drawing.Point(12, 319)
        Me.ButtonGenerarPlantilla.Name = "ButtonGenerarPlantilla"
        Me.ButtonGenerarPlantilla.Size = New System.Drawing.Size(212, 23)
        Me.ButtonGenerarPlantilla.TabIndex = 7
        Me.ButtonGenerarPlantilla.Text = "Generar Plantilla"
        Me.ButtonGenerarPlantilla.UseVisualStyleBackColor = True
        '
        'CmsMain
        '
        Me.CmsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Tsm1, Me.Tsm2, Me.Tsm3, Me.Tsm4})
        Me.CmsMain.Name = "CmsMain"
        Me.CmsMain.Size = New System.Drawing.Size(156, 92)
        '
        'Tsm1
        '
        Me.Tsm1.Name = "Tsm1"
        Me.Tsm1.Size = New System.Drawing.Size(155, 22)
        Me.Tsm1.Text = "Disponible"
        '
        'Tsm2
        '
        Me.Tsm2.Name = "Tsm2"
        Me.Tsm2.Size = New System.Drawing.Size(155, 22)
        Me.Tsm2.Text = "Semidisponible"
        '
        'Tsm3
        '
        Me.Tsm3.Name = "Tsm3"
        Me.Tsm3.Size = New System.Drawing.Size(155, 22)
        Me.Tsm3.Text = "No disponible"
        '
        'Tsm4
        '
        Me.Tsm4.Name = "Tsm4"
        Me.Tsm4.Size = New System.Drawing.Size(155, 22)
        Me.Tsm4.Text = "Aseguradora"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 144)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(84, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Huecos sin hora"
        '
        'ComboBoxHuecos
        '
        Me.ComboBoxHuecos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxHuecos.FormattingEnabled = True
        Me.ComboBoxHuecos.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9"})
        Me.ComboBoxHuecos.Location = New System.Drawing.Point(12, 160)
        Me.ComboBoxHuecos.Name = "ComboBoxHuecos"
        Me.ComboBoxHuecos.Size = New System.Drawing.Size(84, 21)
        Me.ComboBoxHuecos.TabIndex = 9
        '
        'ButtonGrabar
        '
        Me.ButtonGrabar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonGrabar.Location = New System.Drawing.Point(12, 450)
        Me.ButtonGrabar.Name = "ButtonGrabar"
        Me.ButtonGrabar.Size = New System.Drawing.Size(212, 23)
        Me.ButtonGrabar.TabIndex = 10
        Me.ButtonGrabar.Text = "Grabar Plantilla"
        Me.ButtonGrabar.UseVisualStyleBackColor = True
        '
        'ComboBoxOperarios
        '
        Me.ComboBoxOperarios.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxOperarios.FormattingEnabled = True
        Me.ComboBoxOperarios.Location = New System.Drawing.Point(12, 28)
        Me.ComboBoxOperarios.Name = "ComboBoxOperarios"
        Me.ComboBoxOperarios.Size = New System.Drawing.Size(212, 21)
        Me.ComboBoxOperarios.TabIndex = 11
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 12)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(101, 13)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Titular de la agenda"
        '
        'ClbDias
        '
        Me.ClbDias.CheckOnClick = True
        Me.ClbDias.FormattingEnabled = True
        Me.ClbDias.Items.AddRange(New Object() {"Lunes", "Martes", "Miércoles", "Jueves", "Viernes", "Sábado", "Domingo"})
        Me.ClbDias.Location = New System.Drawing.Point(12, 204)
        Me.ClbDias.Name = "ClbDias"
        Me.ClbDias.Size = New System.Drawing.Size(120, 109)
        Me.ClbDias.TabIndex = 13
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 188)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(35, 13)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "Día/s"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(85, 81)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(44, 13)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "Minutos"
        '
        'UcSeleccionarHora
        '
        Me.UcSeleccionarHora.HoraInicial = ""
        Me.UcSeleccionarHora.HoraSeleccionada = ""
        Me.UcSeleccionarHora.Intervalo = 1
        Me.UcSeleccionarHora.Location = New System.Drawing.Point(138, 59)
        Me.UcSeleccionarHora.Name = "UcSeleccionarHora"
        Me.UcSeleccionarHora.ObjetoDestino = Nothing
        Me.UcSeleccionarHora.Size = New System.Drawing.Size(362, 161)
        Me.UcSeleccionarHora.SumarMinuto = True
        Me.UcSeleccionarHora.TabIndex = 18
        Me.UcSeleccionarHora.Visible = False
        '
        'FormPlantillaAgenda
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(526, 485)
        Me.Controls.Add(Me.UcSeleccionarHora)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.ClbDias)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.ComboBoxOperarios)
        Me.Controls.Add(Me.ButtonGrabar)
        Me.Controls.Add(Me.ComboBoxHuecos)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ButtonGenerarPlantilla)
        Me.Controls.Add(Me.TextBoxHasta)
        Me.Controls.Add(Me.TextBoxDesde)
        Me.Controls.Add(Me.ComboBoxIntervalo)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DgvPlantilla)
        Me.MinimizeBox = False
        Me.Name = "FormPlantillaAgenda"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Plantilla Agenda"
        CType(Me.DgvPlantilla, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CmsMain.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DgvPlantilla As DataGridView
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents ComboBoxIntervalo As ComboBox
    Friend WithEvents TextBoxDesde As TextBox
    Friend WithEvents TextBoxHasta As TextBox
    Friend WithEvents ButtonGenerarPlantilla As Button
    Friend WithEvents CmsMain As ContextMenuStrip
    Friend WithEvents Tsm1 As ToolStripMenuItem
    Friend WithEvents Label4 As Label
    Friend WithEvents ComboBoxHuecos As ComboBox
    Friend WithEvents ButtonGrabar As Button
    Friend WithEvents ComboBoxOperarios As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents ClbDias As CheckedListBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Tsm2 As ToolStripMenuItem
    Friend WithEvents Tsm3 As ToolStripMenuItem
    Friend WithEvents Tsm4 As ToolStripMenuItem
    Friend WithEvents Label7 As Label
    Friend WithEvents UcSeleccionarHora As UcSeleccionarHora
End Class
