<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormEnfermeriaMotivos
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
        Me.PanelUp = New System.Windows.Forms.Panel()
        Me.PanelDown = New System.Windows.Forms.Panel()
        Me.Mensajin = New LanteVia.Mensajin()
        Me.Dgv = New System.Windows.Forms.DataGridView()
        Me.ButtonCapturar = New System.Windows.Forms.Button()
        Me.PanelUp.SuspendLayout()
        Me.PanelDown.SuspendLayout()
        CType(Me.Dgv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelUp
        '
        Me.PanelUp.Controls.Add(Me.ButtonCapturar)
        Me.PanelUp.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelUp.Location = New System.Drawing.Point(0, 0)
        Me.PanelUp.Name = "PanelUp"
        Me.PanelUp.Size = New System.Drawing.Size(586, 49)
        Me.PanelUp.TabIndex = 0
        '
        'PanelDown
        '
        Me.PanelDown.Controls.Add(Me.Mensajin)
        Me.PanelDown.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelDown.Location = New System.Drawing.Point(0, 416)
        Me.PanelDown.Name = "PanelDown"
        Me.PanelDown.Size = New System.Drawing.Size(586, 34)
        Me.PanelDown.TabIndex = 1
        '
        'Mensajin
        '
        Me.Mensajin.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Mensajin.Location = New System.Drawing.Point(0, 4)
        Me.Mensajin.Name = "Mensajin"
        Me.Mensajin.Size = New System.Drawing.Size(586, 30)
        Me.Mensajin.TabIndex = 0
        '
        'Dgv
        '
        Me.Dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Dgv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dgv.Location = New System.Drawing.Point(0, 49)
        Me.Dgv.MultiSelect = False
        Me.Dgv.Name = "Dgv"
        Me.Dgv.Size = New System.Drawing.Size(586, 367)
        Me.Dgv.TabIndex = 2
        '
        'ButtonCapturar
        '
        Me.ButtonCapturar.Location = New System.Drawing.Point(12, 12)
        Me.ButtonCapturar.Name = "ButtonCapturar"
        Me.ButtonCapturar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCapturar.TabIndex = 0
        Me.ButtonCapturar.Text = "Capturar"
        Me.ButtonCapturar.UseVisualStyleBackColor = True
        '
        'FormEnfermeriaMotivos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(586, 450)
        Me.Controls.Add(Me.Dgv)
        Me.Controls.Add(Me.PanelDown)
        Me.Controls.Add(Me.PanelUp)
        Me.Name = "FormEnfermeriaMotivos"
        Me.Text = "Motivos de enfermería"
        Me.PanelUp.ResumeLayout(False)
        Me.PanelDown.ResumeLayout(False)
        CType(Me.Dgv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelUp As Panel
    Friend WithEvents PanelDown As Panel
    Friend WithEvents Mensajin As Mensajin
    Friend WithEvents Dgv As DataGridView
    Friend WithEvents ButtonCapturar As Button
End Class
