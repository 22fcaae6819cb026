<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormEnfermeriaHistorico
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.PanelDown = New System.Windows.Forms.Panel()
        Me.Mensajin = New LanteVia.Mensajin()
        Me.Tt = New System.Windows.Forms.ToolTip(Me.components)
        Me.ButtonNuevo = New System.Windows.Forms.Button()
        Me.ButtonEditar = New System.Windows.Forms.Button()
        Me.ButtonBorrar = New System.Windows.Forms.Button()
        Me.ButtonRedimensionarObservaciones = New System.Windows.Forms.Button()
        Me.PanelContenido = New System.Windows.Forms.Panel()
        Me.PanelContenidoGrid = New System.Windows.Forms.Panel()
        Me.Dgv = New System.Windows.Forms.DataGridView()
        Me.PanelContenidoMenu = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LabelPaciente = New System.Windows.Forms.Label()
        Me.LabelTitulo = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBoxObservaciones = New System.Windows.Forms.TextBox()
        Me.PanelUp = New System.Windows.Forms.Panel()
        Me.PanelDown.SuspendLayout()
        Me.PanelContenido.SuspendLayout()
        Me.PanelContenidoGrid.SuspendLayout()
        CType(Me.Dgv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelContenidoMenu.SuspendLayout()
        Me.PanelUp.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelDown
        '
        Me.PanelDown.Controls.Add(Me.Mensajin)
        Me.PanelDown.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelDown.Location = New System.Drawing.Point(0, 527)
        Me.PanelDown.Name = "PanelDown"
        Me.PanelDown.Size = New System.Drawing.Size(784, 34)
        Me.PanelDown.TabIndex = 60
        '
        'Mensajin
        '
        Me.Mensajin.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Mensajin.Location = New System.Drawing.Point(0, 4)
        Me.Mensajin.Name = "Mensajin"
        Me.Mensajin.Size = New System.Drawing.Size(784, 30)
        Me.Mensajin.TabIndex = 0
        '
        'ButtonNuevo
        '
        Me.ButtonNuevo.Image = My.Resources.Resources.nuevo32
        Me.ButtonNuevo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonNuevo.Location = New System.Drawing.Point(166, 7)
        Me.ButtonNuevo.Name = "ButtonNuevo"
        Me.ButtonNuevo.Size = New System.Drawing.Size(140, 40)
        Me.ButtonNuevo.TabIndex = 6
        Me.ButtonNuevo.Text = "Nueva visita"
        Me.ButtonNuevo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Tt.SetToolTip(Me.ButtonNuevo, "Agregar una nueva visita")
        Me.ButtonNuevo.UseVisualStyleBackColor = True
        '
        'ButtonEditar
        '
        Me.ButtonEditar.Image = My.Resources.Resources.editar32
        Me.ButtonEditar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonEditar.Location = New System.Drawing.Point(312, 7)
        Me.ButtonEditar.Name = "ButtonEditar"
        Me.ButtonEditar.Size = New System.Drawing.Size(140, 40)
        Me.ButtonEditar.TabIndex = 7
        Me.ButtonEditar.Text = "Editar visita"
        Me.ButtonEditar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Tt.SetToolTip(Me.ButtonEditar, "Editar la visita seleccionada")
        Me.ButtonEditar.UseVisualStyleBackColor = True
        '
        'ButtonBorrar
        '
        Me.ButtonBorrar.Image = My.Resources.Resources.eliminar32
        Me.ButtonBorrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonBorrar.Location = New System.Drawing.Point(458, 7)
        Me.ButtonBorrar.Name = "ButtonBorrar"
        Me.ButtonBorrar.Size = New System.Drawing.Size(140, 40)
        Me.ButtonBorrar.TabIndex = 8
        Me.ButtonBorrar.Text = "Eliiminar visita"
        Me.ButtonBorrar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Tt.SetToolTip(Me.ButtonBorrar, "Eliminar visita seleccionada")
        Me.ButtonBorrar.UseVisualStyleBackColor = True
        '
        'ButtonRedimensionarObservaciones
        '
        Me.ButtonRedimensionarObservaciones.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonRedimensionarObservaciones.Image = My.Resources.Resources.maximizar32
        Me.ButtonRedimensionarObservaciones.Location = New System.Drawing.Point(732, 40)
        Me.ButtonRedimensionarObservaciones.Name = "ButtonRedimensionarObservaciones"
        Me.ButtonRedimensionarObservaciones.Size = New System.Drawing.Size(40, 40)
        Me.ButtonRedimensionarObservaciones.TabIndex = 12
        Me.Tt.SetToolTip(Me.ButtonRedimensionarObservaciones, "Redimen")
        Me.ButtonRedimensionarObservaciones.UseVisualStyleBackColor = True
        '
        'PanelContenido
        '
        Me.PanelContenido.Controls.Add(Me.PanelContenidoGrid)
        Me.PanelContenido.Controls.Add(Me.PanelContenidoMenu)
        Me.PanelContenido.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelContenido.Location = New System.Drawing.Point(0, 209)
        Me.PanelContenido.Name = "PanelContenido"
        Me.PanelContenido.Size = New System.Drawing.Size(784, 318)
        Me.PanelContenido.TabIndex = 62
        '
        'PanelContenidoGrid
        '
        Me.PanelContenidoGrid.Controls.Add(Me.Dgv)
        Me.PanelContenidoGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelContenidoGrid.Location = New System.Drawing.Point(0, 53)
        Me.PanelContenidoGrid.Name = "PanelContenidoGrid"
        Me.PanelContenidoGrid.Size = New System.Drawing.Size(784, 265)
        Me.PanelContenidoGrid.TabIndex = 64
        '
        'Dgv
        '
        Me.Dgv.AllowUserToAddRows = False
        Me.Dgv.AllowUserToDeleteRows = False
        Me.Dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Dgv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dgv.Location = New System.Drawing.Point(0, 0)
        Me.Dgv.MultiSelect = False
        Me.Dgv.Name = "Dgv"
        Me.Dgv.ReadOnly = True
        Me.Dgv.Size = New System.Drawing.Size(784, 265)
        Me.Dgv.TabIndex = 63
        '
        'PanelContenidoMenu
        '
        Me.PanelContenidoMenu.Controls.Add(Me.ButtonBorrar)
        Me.PanelContenidoMenu.Controls.Add(Me.ButtonEditar)
        Me.PanelContenidoMenu.Controls.Add(Me.Label2)
        Me.PanelContenidoMenu.Controls.Add(Me.ButtonNuevo)
        Me.PanelContenidoMenu.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelContenidoMenu.Location = New System.Drawing.Point(0, 0)
        Me.PanelContenidoMenu.Name = "PanelContenidoMenu"
        Me.PanelContenidoMenu.Size = New System.Drawing.Size(784, 53)
        Me.PanelContenidoMenu.TabIndex = 63
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(140, 20)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Histórico de visitas"
        '
        'LabelPaciente
        '
        Me.LabelPaciente.AutoSize = True
        Me.LabelPaciente.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelPaciente.Location = New System.Drawing.Point(12, 38)
        Me.LabelPaciente.Name = "LabelPaciente"
        Me.LabelPaciente.Size = New System.Drawing.Size(142, 24)
        Me.LabelPaciente.TabIndex = 4
        Me.LabelPaciente.Text = "LabelPaciente"
        '
        'LabelTitulo
        '
        Me.LabelTitulo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelTitulo.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTitulo.Location = New System.Drawing.Point(-4, 13)
        Me.LabelTitulo.Name = "LabelTitulo"
        Me.LabelTitulo.Size = New System.Drawing.Size(776, 24)
        Me.LabelTitulo.TabIndex = 5
        Me.LabelTitulo.Text = "LabelTitulo"
        Me.LabelTitulo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 68)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(114, 20)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Observaciones"
        '
        'TextBoxObservaciones
        '
        Me.TextBoxObservaciones.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxObservaciones.Location = New System.Drawing.Point(16, 91)
        Me.TextBoxObservaciones.Multiline = True
        Me.TextBoxObservaciones.Name = "TextBoxObservaciones"
        Me.TextBoxObservaciones.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxObservaciones.Size = New System.Drawing.Size(756, 100)
        Me.TextBoxObservaciones.TabIndex = 10
        '
        'PanelUp
        '
        Me.PanelUp.Controls.Add(Me.ButtonRedimensionarObservaciones)
        Me.PanelUp.Controls.Add(Me.TextBoxObservaciones)
        Me.PanelUp.Controls.Add(Me.Label1)
        Me.PanelUp.Controls.Add(Me.LabelTitulo)
        Me.PanelUp.Controls.Add(Me.LabelPaciente)
        Me.PanelUp.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelUp.Location = New System.Drawing.Point(0, 0)
        Me.PanelUp.Name = "PanelUp"
        Me.PanelUp.Size = New System.Drawing.Size(784, 209)
        Me.PanelUp.TabIndex = 59
        '
        'FormEnfermeriaHistorico
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 561)
        Me.Controls.Add(Me.PanelContenido)
        Me.Controls.Add(Me.PanelDown)
        Me.Controls.Add(Me.PanelUp)
        Me.Name = "FormEnfermeriaHistorico"
        Me.Text = "Pendiente de asignar"
        Me.PanelDown.ResumeLayout(False)
        Me.PanelContenido.ResumeLayout(False)
        Me.PanelContenidoGrid.ResumeLayout(False)
        CType(Me.Dgv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelContenidoMenu.ResumeLayout(False)
        Me.PanelContenidoMenu.PerformLayout()
        Me.PanelUp.ResumeLayout(False)
        Me.PanelUp.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelDown As Panel
    Friend WithEvents Mensajin As Mensajin
    Friend WithEvents Tt As ToolTip
    Friend WithEvents PanelContenido As Panel
    Friend WithEvents PanelContenidoMenu As Panel
    Friend WithEvents ButtonBorrar As Button
    Friend WithEvents ButtonEditar As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents ButtonNuevo As Button
    Friend WithEvents LabelPaciente As Label
    Friend WithEvents LabelTitulo As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents TextBoxObservaciones As TextBox
    Friend WithEvents ButtonRedimensionarObservaciones As Button
    Friend WithEvents PanelUp As Panel
    Friend WithEvents PanelContenidoGrid As Panel
    Friend WithEvents Dgv As DataGridView
End Class
