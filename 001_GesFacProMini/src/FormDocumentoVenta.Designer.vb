<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormDocumentoVenta
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.LabelTitular = New System.Windows.Forms.Label()
        Me.LabelCodigo = New System.Windows.Forms.Label()
        Me.TextBoxCodigo = New System.Windows.Forms.TextBox()
        Me.ButtonAnadir = New System.Windows.Forms.Button()
        Me.DataGridViewLineas = New System.Windows.Forms.DataGridView()
        Me.LabelNotas = New System.Windows.Forms.Label()
        Me.TextBoxNotas = New System.Windows.Forms.TextBox()
        Me.LabelTotal = New System.Windows.Forms.Label()
        Me.ButtonGrabar = New System.Windows.Forms.Button()
        Me.ButtonCancelar = New System.Windows.Forms.Button()
        CType(Me.DataGridViewLineas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelTitular
        '
        Me.LabelTitular.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelTitular.Location = New System.Drawing.Point(12, 9)
        Me.LabelTitular.Name = "LabelTitular"
        Me.LabelTitular.Size = New System.Drawing.Size(760, 50)
        Me.LabelTitular.Text = "Titular"
        '
        'LabelCodigo
        '
        Me.LabelCodigo.AutoSize = True
        Me.LabelCodigo.Location = New System.Drawing.Point(12, 72)
        Me.LabelCodigo.Name = "LabelCodigo"
        Me.LabelCodigo.Size = New System.Drawing.Size(95, 13)
        Me.LabelCodigo.Text = "Código de artículo:"
        '
        'TextBoxCodigo
        '
        Me.TextBoxCodigo.Location = New System.Drawing.Point(120, 69)
        Me.TextBoxCodigo.Name = "TextBoxCodigo"
        Me.TextBoxCodigo.Size = New System.Drawing.Size(150, 20)
        Me.TextBoxCodigo.TabIndex = 0
        '
        'ButtonAnadir
        '
        Me.ButtonAnadir.Location = New System.Drawing.Point(280, 66)
        Me.ButtonAnadir.Name = "ButtonAnadir"
        Me.ButtonAnadir.Size = New System.Drawing.Size(90, 25)
        Me.ButtonAnadir.TabIndex = 1
        Me.ButtonAnadir.Text = "Añadir"
        Me.ButtonAnadir.UseVisualStyleBackColor = True
        '
        'DataGridViewLineas
        '
        Me.DataGridViewLineas.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridViewLineas.Location = New System.Drawing.Point(12, 100)
        Me.DataGridViewLineas.Name = "DataGridViewLineas"
        Me.DataGridViewLineas.Size = New System.Drawing.Size(760, 260)
        Me.DataGridViewLineas.TabIndex = 2
        '
        'LabelNotas
        '
        Me.LabelNotas.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelNotas.AutoSize = True
        Me.LabelNotas.Location = New System.Drawing.Point(12, 372)
        Me.LabelNotas.Name = "LabelNotas"
        Me.LabelNotas.Size = New System.Drawing.Size(38, 13)
        Me.LabelNotas.Text = "Notas:"
        '
        'TextBoxNotas
        '
        Me.TextBoxNotas.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextBoxNotas.Location = New System.Drawing.Point(60, 369)
        Me.TextBoxNotas.Multiline = True
        Me.TextBoxNotas.Name = "TextBoxNotas"
        Me.TextBoxNotas.Size = New System.Drawing.Size(450, 60)
        Me.TextBoxNotas.TabIndex = 3
        '
        'LabelTotal
        '
        Me.LabelTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelTotal.Location = New System.Drawing.Point(520, 369)
        Me.LabelTotal.Name = "LabelTotal"
        Me.LabelTotal.Size = New System.Drawing.Size(252, 20)
        Me.LabelTotal.Text = "Total: 0,00"
        Me.LabelTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ButtonGrabar
        '
        Me.ButtonGrabar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonGrabar.Location = New System.Drawing.Point(566, 404)
        Me.ButtonGrabar.Name = "ButtonGrabar"
        Me.ButtonGrabar.Size = New System.Drawing.Size(100, 28)
        Me.ButtonGrabar.TabIndex = 4
        Me.ButtonGrabar.Text = "Grabar"
        Me.ButtonGrabar.UseVisualStyleBackColor = True
        '
        'ButtonCancelar
        '
        Me.ButtonCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancelar.Location = New System.Drawing.Point(672, 404)
        Me.ButtonCancelar.Name = "ButtonCancelar"
        Me.ButtonCancelar.Size = New System.Drawing.Size(100, 28)
        Me.ButtonCancelar.TabIndex = 5
        Me.ButtonCancelar.Text = "Cancelar"
        Me.ButtonCancelar.UseVisualStyleBackColor = True
        '
        'FormDocumentoVenta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonCancelar
        Me.ClientSize = New System.Drawing.Size(784, 441)
        Me.Controls.Add(Me.LabelTitular)
        Me.Controls.Add(Me.LabelCodigo)
        Me.Controls.Add(Me.TextBoxCodigo)
        Me.Controls.Add(Me.ButtonAnadir)
        Me.Controls.Add(Me.DataGridViewLineas)
        Me.Controls.Add(Me.LabelNotas)
        Me.Controls.Add(Me.TextBoxNotas)
        Me.Controls.Add(Me.LabelTotal)
        Me.Controls.Add(Me.ButtonGrabar)
        Me.Controls.Add(Me.ButtonCancelar)
        Me.Name = "FormDocumentoVenta"
        Me.Text = "Factura"
        CType(Me.DataGridViewLineas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents LabelTitular As System.Windows.Forms.Label
    Friend WithEvents LabelCodigo As System.Windows.Forms.Label
    Friend WithEvents TextBoxCodigo As System.Windows.Forms.TextBox
    Friend WithEvents ButtonAnadir As System.Windows.Forms.Button
    Friend WithEvents DataGridViewLineas As System.Windows.Forms.DataGridView
    Friend WithEvents LabelNotas As System.Windows.Forms.Label
    Friend WithEvents TextBoxNotas As System.Windows.Forms.TextBox
    Friend WithEvents LabelTotal As System.Windows.Forms.Label
    Friend WithEvents ButtonGrabar As System.Windows.Forms.Button
    Friend WithEvents ButtonCancelar As System.Windows.Forms.Button
End Class
