<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormOpciones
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
        Me.LabelTitulo = New System.Windows.Forms.Label()
        Me.LstTextos = New System.Windows.Forms.ListBox()
        Me.TexNuevo = New System.Windows.Forms.TextBox()
        Me.BtnAnadir = New System.Windows.Forms.Button()
        Me.BtnBorrar = New System.Windows.Forms.Button()
        Me.BtnAceptar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LabelTitulo
        '
        Me.LabelTitulo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTitulo.Location = New System.Drawing.Point(12, 9)
        Me.LabelTitulo.Name = "LabelTitulo"
        Me.LabelTitulo.Size = New System.Drawing.Size(460, 24)
        Me.LabelTitulo.TabIndex = 0
        Me.LabelTitulo.Text = "Titulo"
        '
        'LstTextos
        '
        Me.LstTextos.HorizontalScrollbar = True
        Me.LstTextos.Location = New System.Drawing.Point(12, 40)
        Me.LstTextos.Name = "LstTextos"
        Me.LstTextos.Size = New System.Drawing.Size(460, 264)
        Me.LstTextos.TabIndex = 1
        '
        'TexNuevo
        '
        Me.TexNuevo.Location = New System.Drawing.Point(12, 316)
        Me.TexNuevo.Name = "TexNuevo"
        Me.TexNuevo.Size = New System.Drawing.Size(376, 20)
        Me.TexNuevo.TabIndex = 2
        '
        'BtnAnadir
        '
        Me.BtnAnadir.Location = New System.Drawing.Point(397, 314)
        Me.BtnAnadir.Name = "BtnAnadir"
        Me.BtnAnadir.Size = New System.Drawing.Size(75, 23)
        Me.BtnAnadir.TabIndex = 3
        Me.BtnAnadir.Text = "Añadir"
        '
        'BtnBorrar
        '
        Me.BtnBorrar.Location = New System.Drawing.Point(12, 348)
        Me.BtnBorrar.Name = "BtnBorrar"
        Me.BtnBorrar.Size = New System.Drawing.Size(75, 23)
        Me.BtnBorrar.TabIndex = 4
        Me.BtnBorrar.Text = "Borrar"
        '
        'BtnAceptar
        '
        Me.BtnAceptar.Location = New System.Drawing.Point(397, 348)
        Me.BtnAceptar.Name = "BtnAceptar"
        Me.BtnAceptar.Size = New System.Drawing.Size(75, 23)
        Me.BtnAceptar.TabIndex = 5
        Me.BtnAceptar.Text = "Aceptar"
        '
        'FormOpciones
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 383)
        Me.Controls.Add(Me.LabelTitulo)
        Me.Controls.Add(Me.LstTextos)
        Me.Controls.Add(Me.TexNuevo)
        Me.Controls.Add(Me.BtnAnadir)
        Me.Controls.Add(Me.BtnBorrar)
        Me.Controls.Add(Me.BtnAceptar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormOpciones"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Textos predefinidos"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelTitulo As Label
    Friend WithEvents LstTextos As ListBox
    Friend WithEvents TexNuevo As TextBox
    Friend WithEvents BtnAnadir As Button
    Friend WithEvents BtnBorrar As Button
    Friend WithEvents BtnAceptar As Button
End Class
