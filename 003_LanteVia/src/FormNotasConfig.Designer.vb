<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormNotasConfig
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
        Me.ListBoxHabilitados = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ButtonAdd = New System.Windows.Forms.Button()
        Me.ButtonDelete = New System.Windows.Forms.Button()
        Me.ListBoxNotas = New System.Windows.Forms.ListBox()
        Me.ButtonClose = New System.Windows.Forms.Button()
        Me.ButtonGrabar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ListBoxHabilitados
        '
        Me.ListBoxHabilitados.FormattingEnabled = True
        Me.ListBoxHabilitados.Location = New System.Drawing.Point(15, 25)
        Me.ListBoxHabilitados.Name = "ListBoxHabilitados"
        Me.ListBoxHabilitados.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.ListBoxHabilitados.Size = New System.Drawing.Size(147, 225)
        Me.ListBoxHabilitados.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(101, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Usuarios habilitados"
        '
        'ButtonAdd
        '
        Me.ButtonAdd.Image = My.Resources.Resources.flecha_derecha
        Me.ButtonAdd.Location = New System.Drawing.Point(168, 25)
        Me.ButtonAdd.Name = "ButtonAdd"
        Me.ButtonAdd.Size = New System.Drawing.Size(50, 50)
        Me.ButtonAdd.TabIndex = 2
        Me.ButtonAdd.UseVisualStyleBackColor = True
        '
        'ButtonDelete
        '
        Me.ButtonDelete.Image = My.Resources.Resources.flecha_izquierda
        Me.ButtonDelete.Location = New System.Drawing.Point(168, 81)
        Me.ButtonDelete.Name = "ButtonDelete"
        Me.ButtonDelete.Size = New System.Drawing.Size(50, 50)
        Me.ButtonDelete.TabIndex = 3
        Me.ButtonDelete.UseVisualStyleBackColor = True
        '
        'ListBoxNotas
        '
        Me.ListBoxNotas.FormattingEnabled = True
        Me.ListBoxNotas.Location = New System.Drawing.Point(224, 25)
        Me.ListBoxNotas.Name = "ListBoxNotas"
        Me.ListBoxNotas.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.ListBoxNotas.Size = New System.Drawing.Size(147, 225)
        Me.ListBoxNotas.TabIndex = 4
        '
        'ButtonClose
        '
        Me.ButtonClose.Image = My.Resources.Resources.cancelar_negro_32
        Me.ButtonClose.Location = New System.Drawing.Point(265, 259)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(50, 50)
        Me.ButtonClose.TabIndex = 5
        Me.ButtonClose.UseVisualStyleBackColor = True
        '
        'ButtonGrabar
        '
        Me.ButtonGrabar.Image = My.Resources.Resources.aceptar32x32
        Me.ButtonGrabar.Location = New System.Drawing.Point(321, 259)
        Me.ButtonGrabar.Name = "ButtonGrabar"
        Me.ButtonGrabar.Size = New System.Drawing.Size(50, 50)
        Me.ButtonGrabar.TabIndex = 6
        Me.ButtonGrabar.UseVisualStyleBackColor = True
        '
        'FormNotasConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSalmon
        Me.ClientSize = New System.Drawing.Size(388, 321)
        Me.Controls.Add(Me.ButtonGrabar)
        Me.Controls.Add(Me.ButtonClose)
        Me.Controls.Add(Me.ListBoxNotas)
        Me.Controls.Add(Me.ButtonDelete)
        Me.Controls.Add(Me.ButtonAdd)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ListBoxHabilitados)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FormNotasConfig"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FormNotasConfig"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ListBoxHabilitados As ListBox
    Friend WithEvents Label1 As Label
    Friend WithEvents ButtonAdd As Button
    Friend WithEvents ButtonDelete As Button
    Friend WithEvents ListBoxNotas As ListBox
    Friend WithEvents ButtonClose As Button
    Friend WithEvents ButtonGrabar As Button
End Class
