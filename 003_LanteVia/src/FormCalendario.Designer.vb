<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormCalendario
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
        Me.LabelAgenda = New System.Windows.Forms.Label()
        Me.ComboBoxAgenda = New System.Windows.Forms.ComboBox()
        Me.ButtonMesAnterior = New System.Windows.Forms.Button()
        Me.LabelMes = New System.Windows.Forms.Label()
        Me.ButtonMesSiguiente = New System.Windows.Forms.Button()
        Me.ButtonHoy = New System.Windows.Forms.Button()
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.LabelLeyenda = New System.Windows.Forms.Label()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelAgenda
        '
        Me.LabelAgenda.Location = New System.Drawing.Point(12, 15)
        Me.LabelAgenda.Name = "LabelAgenda"
        Me.LabelAgenda.Size = New System.Drawing.Size(50, 18)
        Me.LabelAgenda.TabIndex = 0
        Me.LabelAgenda.Text = "Agenda"
        '
        'ComboBoxAgenda
        '
        Me.ComboBoxAgenda.Location = New System.Drawing.Point(66, 12)
        Me.ComboBoxAgenda.Name = "ComboBoxAgenda"
        Me.ComboBoxAgenda.Size = New System.Drawing.Size(180, 21)
        Me.ComboBoxAgenda.TabIndex = 1
        Me.ComboBoxAgenda.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'ButtonMesAnterior
        '
        Me.ButtonMesAnterior.Location = New System.Drawing.Point(262, 10)
        Me.ButtonMesAnterior.Name = "ButtonMesAnterior"
        Me.ButtonMesAnterior.Size = New System.Drawing.Size(36, 25)
        Me.ButtonMesAnterior.TabIndex = 2
        Me.ButtonMesAnterior.Text = "<"
        '
        'LabelMes
        '
        Me.LabelMes.Location = New System.Drawing.Point(302, 10)
        Me.LabelMes.Name = "LabelMes"
        Me.LabelMes.Size = New System.Drawing.Size(200, 25)
        Me.LabelMes.TabIndex = 3
        Me.LabelMes.Text = "Mes"
        Me.LabelMes.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LabelMes.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'ButtonMesSiguiente
        '
        Me.ButtonMesSiguiente.Location = New System.Drawing.Point(506, 10)
        Me.ButtonMesSiguiente.Name = "ButtonMesSiguiente"
        Me.ButtonMesSiguiente.Size = New System.Drawing.Size(36, 25)
        Me.ButtonMesSiguiente.TabIndex = 4
        Me.ButtonMesSiguiente.Text = ">"
        '
        'ButtonHoy
        '
        Me.ButtonHoy.Location = New System.Drawing.Point(550, 10)
        Me.ButtonHoy.Name = "ButtonHoy"
        Me.ButtonHoy.Size = New System.Drawing.Size(60, 25)
        Me.ButtonHoy.TabIndex = 5
        Me.ButtonHoy.Text = "Hoy"
        '
        'DGV
        '
        Me.DGV.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGV.Location = New System.Drawing.Point(12, 44)
        Me.DGV.Name = "DGV"
        Me.DGV.Size = New System.Drawing.Size(600, 386)
        Me.DGV.TabIndex = 6
        Me.DGV.AllowUserToAddRows = False
        Me.DGV.AllowUserToDeleteRows = False
        Me.DGV.AllowUserToResizeRows = False
        Me.DGV.AllowUserToResizeColumns = False
        Me.DGV.ReadOnly = True
        Me.DGV.RowHeadersVisible = False
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DGV.MultiSelect = False
        Me.DGV.BackgroundColor = System.Drawing.Color.White
        '
        'LabelLeyenda
        '
        Me.LabelLeyenda.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelLeyenda.Location = New System.Drawing.Point(12, 436)
        Me.LabelLeyenda.Name = "LabelLeyenda"
        Me.LabelLeyenda.Size = New System.Drawing.Size(600, 18)
        Me.LabelLeyenda.TabIndex = 7
        Me.LabelLeyenda.Text = "Doble clic en un día para abrir su agenda. Cifra: huecos libres según la plantilla."
        '
        'FormCalendario
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(624, 462)
        Me.Controls.Add(Me.LabelLeyenda)
        Me.Controls.Add(Me.DGV)
        Me.Controls.Add(Me.ButtonHoy)
        Me.Controls.Add(Me.ButtonMesSiguiente)
        Me.Controls.Add(Me.LabelMes)
        Me.Controls.Add(Me.ButtonMesAnterior)
        Me.Controls.Add(Me.ComboBoxAgenda)
        Me.Controls.Add(Me.LabelAgenda)
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Name = "FormCalendario"
        Me.Text = "Calendario"
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LabelAgenda As System.Windows.Forms.Label
    Friend WithEvents ComboBoxAgenda As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonMesAnterior As System.Windows.Forms.Button
    Friend WithEvents LabelMes As System.Windows.Forms.Label
    Friend WithEvents ButtonMesSiguiente As System.Windows.Forms.Button
    Friend WithEvents ButtonHoy As System.Windows.Forms.Button
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents LabelLeyenda As System.Windows.Forms.Label
End Class
