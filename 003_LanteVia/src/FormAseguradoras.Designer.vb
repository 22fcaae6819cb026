<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormAseguradoras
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
        Me.components = New System.ComponentModel.Container()
        Me.LabelTitulo = New System.Windows.Forms.Label()
        Me.Dgv = New System.Windows.Forms.DataGridView()
        Me.TextBoxNueva = New System.Windows.Forms.TextBox()
        Me.ButtonAnadir = New System.Windows.Forms.Button()
        Me.LabelMensajin = New System.Windows.Forms.Label()
        Me.TimerMensajin = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'LabelTitulo
        '
        Me.LabelTitulo.AutoSize = True
        Me.LabelTitulo.Location = New System.Drawing.Point(10, 10)
        Me.LabelTitulo.Name = "LabelTitulo"
        Me.LabelTitulo.Size = New System.Drawing.Size(300, 13)
        Me.LabelTitulo.TabIndex = 0
        Me.LabelTitulo.Text = "Aseguradoras"
        '
        'TextBoxNueva
        '
        Me.TextBoxNueva.Location = New System.Drawing.Point(10, 32)
        Me.TextBoxNueva.MaxLength = 100
        Me.TextBoxNueva.Name = "TextBoxNueva"
        Me.TextBoxNueva.Size = New System.Drawing.Size(360, 20)
        Me.TextBoxNueva.TabIndex = 3
        '
        'ButtonAnadir
        '
        Me.ButtonAnadir.Location = New System.Drawing.Point(380, 30)
        Me.ButtonAnadir.Name = "ButtonAnadir"
        Me.ButtonAnadir.Size = New System.Drawing.Size(90, 23)
        Me.ButtonAnadir.TabIndex = 4
        Me.ButtonAnadir.Text = "Añadir"
        '
        'Dgv
        '
        Me.Dgv.Location = New System.Drawing.Point(10, 60)
        Me.Dgv.Name = "Dgv"
        Me.Dgv.Size = New System.Drawing.Size(460, 352)
        Me.Dgv.TabIndex = 1
        Me.Dgv.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Dgv.AllowUserToAddRows = False
        Me.Dgv.AllowUserToDeleteRows = False
        Me.Dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        '
        'LabelMensajin
        '
        Me.LabelMensajin.Location = New System.Drawing.Point(10, 420)
        Me.LabelMensajin.Name = "LabelMensajin"
        Me.LabelMensajin.Size = New System.Drawing.Size(460, 18)
        Me.LabelMensajin.TabIndex = 2
        Me.LabelMensajin.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelMensajin.Visible = False
        '
        'TimerMensajin
        '
        Me.TimerMensajin.Interval = 10000
        '
        'FormAseguradoras
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(480, 445)
        Me.Controls.Add(Me.LabelMensajin)
        Me.Controls.Add(Me.Dgv)
        Me.Controls.Add(Me.ButtonAnadir)
        Me.Controls.Add(Me.TextBoxNueva)
        Me.Controls.Add(Me.LabelTitulo)
        Me.Name = "FormAseguradoras"
        Me.Text = "Aseguradoras"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LabelTitulo As System.Windows.Forms.Label
    Friend WithEvents Dgv As System.Windows.Forms.DataGridView
    Friend WithEvents TextBoxNueva As System.Windows.Forms.TextBox
    Friend WithEvents ButtonAnadir As System.Windows.Forms.Button
    Friend WithEvents LabelMensajin As System.Windows.Forms.Label
    Friend WithEvents TimerMensajin As System.Windows.Forms.Timer
End Class
