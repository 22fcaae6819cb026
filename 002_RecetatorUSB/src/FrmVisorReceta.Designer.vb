<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmVisorReceta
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
        Me.PanelBotones = New System.Windows.Forms.Panel()
        Me.LabEstado = New System.Windows.Forms.Label()
        Me.LabCopias = New System.Windows.Forms.Label()
        Me.BtnCerrar = New System.Windows.Forms.Button()
        Me.BtnImprimir = New System.Windows.Forms.Button()
        Me.PicVista = New System.Windows.Forms.PictureBox()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PanelBotones.SuspendLayout()
        CType(Me.PicVista, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelBotones
        '
        Me.PanelBotones.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.PanelBotones.Controls.Add(Me.LabEstado)
        Me.PanelBotones.Controls.Add(Me.LabCopias)
        Me.PanelBotones.Controls.Add(Me.BtnCerrar)
        Me.PanelBotones.Controls.Add(Me.BtnImprimir)
        Me.PanelBotones.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelBotones.Location = New System.Drawing.Point(0, 0)
        Me.PanelBotones.Name = "PanelBotones"
        Me.PanelBotones.Size = New System.Drawing.Size(620, 64)
        Me.PanelBotones.TabIndex = 0
        '
        'LabEstado
        '
        Me.LabEstado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabEstado.ForeColor = System.Drawing.Color.Yellow
        Me.LabEstado.Location = New System.Drawing.Point(250, 30)
        Me.LabEstado.Name = "LabEstado"
        Me.LabEstado.Size = New System.Drawing.Size(360, 32)
        Me.LabEstado.TabIndex = 3
        '
        'LabCopias
        '
        Me.LabCopias.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabCopias.ForeColor = System.Drawing.Color.White
        Me.LabCopias.Location = New System.Drawing.Point(250, 8)
        Me.LabCopias.Name = "LabCopias"
        Me.LabCopias.Size = New System.Drawing.Size(360, 20)
        Me.LabCopias.TabIndex = 2
        '
        'BtnCerrar
        '
        Me.BtnCerrar.BackColor = System.Drawing.Color.Firebrick
        Me.BtnCerrar.FlatAppearance.BorderSize = 0
        Me.BtnCerrar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnCerrar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnCerrar.ForeColor = System.Drawing.Color.White
        Me.BtnCerrar.Location = New System.Drawing.Point(126, 10)
        Me.BtnCerrar.Name = "BtnCerrar"
        Me.BtnCerrar.Size = New System.Drawing.Size(110, 44)
        Me.BtnCerrar.TabIndex = 1
        Me.BtnCerrar.Text = "Cerrar"
        Me.BtnCerrar.UseVisualStyleBackColor = False
        '
        'BtnImprimir
        '
        Me.BtnImprimir.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.BtnImprimir.FlatAppearance.BorderSize = 0
        Me.BtnImprimir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnImprimir.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnImprimir.ForeColor = System.Drawing.Color.White
        Me.BtnImprimir.Location = New System.Drawing.Point(10, 10)
        Me.BtnImprimir.Name = "BtnImprimir"
        Me.BtnImprimir.Size = New System.Drawing.Size(110, 44)
        Me.BtnImprimir.TabIndex = 0
        Me.BtnImprimir.Text = "Imprimir"
        Me.BtnImprimir.UseVisualStyleBackColor = False
        '
        'PicVista
        '
        Me.PicVista.BackColor = System.Drawing.Color.Gray
        Me.PicVista.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PicVista.Location = New System.Drawing.Point(0, 64)
        Me.PicVista.Name = "PicVista"
        Me.PicVista.Size = New System.Drawing.Size(620, 796)
        Me.PicVista.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PicVista.TabIndex = 1
        Me.PicVista.TabStop = False
        '
        'PrintDocument1
        '
        Me.PrintDocument1.DocumentName = "Receta"
        '
        'FrmVisorReceta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(620, 860)
        Me.Controls.Add(Me.PicVista)
        Me.Controls.Add(Me.PanelBotones)
        Me.Name = "FrmVisorReceta"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "RecetatorUSB. Receta"
        Me.PanelBotones.ResumeLayout(False)
        CType(Me.PicVista, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelBotones As System.Windows.Forms.Panel
    Friend WithEvents LabEstado As System.Windows.Forms.Label
    Friend WithEvents LabCopias As System.Windows.Forms.Label
    Friend WithEvents BtnCerrar As System.Windows.Forms.Button
    Friend WithEvents BtnImprimir As System.Windows.Forms.Button
    Friend WithEvents PicVista As System.Windows.Forms.PictureBox
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
End Class
