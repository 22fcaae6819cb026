<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormConsentimientosTxt
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Dgv = New System.Windows.Forms.DataGridView()
        Me.LabelId = New System.Windows.Forms.Label()
        Me.LabelLeyendaTitulo = New System.Windows.Forms.Label()
        Me.TextBoxTitulo = New System.Windows.Forms.TextBox()
        Me.LabelLeyendaContenido = New System.Windows.Forms.Label()
        Me.TextBoxContenido = New System.Windows.Forms.TextBox()
        Me.LabelLeyendaParametros = New System.Windows.Forms.Label()
        Me.CheckedListBoxParametros = New System.Windows.Forms.CheckedListBox()
        Me.ButtonNuevo = New System.Windows.Forms.Button()
        Me.ButtonGrabar = New System.Windows.Forms.Button()
        Me.ButtonEliminar = New System.Windows.Forms.Button()
        Me.ButtonCapturar = New System.Windows.Forms.Button()
        Me.LabelMensajin = New System.Windows.Forms.Label()
        Me.TimerMensajin = New System.Windows.Forms.Timer(Me.components)
        CType(Me.Dgv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Dgv
        '
        Me.Dgv.Name = "Dgv"
        Me.Dgv.AllowUserToAddRows = False
        Me.Dgv.AllowUserToDeleteRows = False
        Me.Dgv.ReadOnly = True
        Me.Dgv.RowHeadersVisible = False
        Me.Dgv.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Dgv.MultiSelect = False
        Me.Dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Dgv.Dock = System.Windows.Forms.DockStyle.Left
        Me.Dgv.Size = New System.Drawing.Size(260, 477)
        Me.Dgv.TabIndex = 0
        '
        'LabelId
        '
        Me.LabelId.Name = "LabelId"
        Me.LabelId.AutoSize = True
        Me.LabelId.Location = New System.Drawing.Point(272, 12)
        Me.LabelId.TabIndex = 1
        Me.LabelId.Text = "NUEVO"
        '
        'LabelLeyendaTitulo
        '
        Me.LabelLeyendaTitulo.Name = "LabelLeyendaTitulo"
        Me.LabelLeyendaTitulo.AutoSize = True
        Me.LabelLeyendaTitulo.Location = New System.Drawing.Point(272, 36)
        Me.LabelLeyendaTitulo.TabIndex = 2
        Me.LabelLeyendaTitulo.Text = "TÍTULO"
        '
        'TextBoxTitulo
        '
        Me.TextBoxTitulo.Name = "TextBoxTitulo"
        Me.TextBoxTitulo.Location = New System.Drawing.Point(272, 52)
        Me.TextBoxTitulo.Size = New System.Drawing.Size(500, 20)
        Me.TextBoxTitulo.TabIndex = 3
        Me.TextBoxTitulo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        'LabelLeyendaContenido
        '
        Me.LabelLeyendaContenido.Name = "LabelLeyendaContenido"
        Me.LabelLeyendaContenido.AutoSize = True
        Me.LabelLeyendaContenido.Location = New System.Drawing.Point(272, 80)
        Me.LabelLeyendaContenido.TabIndex = 4
        Me.LabelLeyendaContenido.Text = "CONTENIDO (parámetros entre corchetes: [DOCTOR], [ZONA], [COMPLICACIONES])"
        '
        'TextBoxContenido
        '
        Me.TextBoxContenido.Name = "TextBoxContenido"
        Me.TextBoxContenido.Multiline = True
        Me.TextBoxContenido.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxContenido.Location = New System.Drawing.Point(272, 96)
        Me.TextBoxContenido.Size = New System.Drawing.Size(500, 230)
        Me.TextBoxContenido.TabIndex = 5
        Me.TextBoxContenido.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        'LabelLeyendaParametros
        '
        Me.LabelLeyendaParametros.Name = "LabelLeyendaParametros"
        Me.LabelLeyendaParametros.AutoSize = True
        Me.LabelLeyendaParametros.Location = New System.Drawing.Point(272, 334)
        Me.LabelLeyendaParametros.TabIndex = 6
        Me.LabelLeyendaParametros.Text = "PARÁMETROS"
        Me.LabelLeyendaParametros.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        '
        'CheckedListBoxParametros
        '
        Me.CheckedListBoxParametros.Name = "CheckedListBoxParametros"
        Me.CheckedListBoxParametros.CheckOnClick = True
        Me.CheckedListBoxParametros.Location = New System.Drawing.Point(272, 350)
        Me.CheckedListBoxParametros.Size = New System.Drawing.Size(250, 94)
        Me.CheckedListBoxParametros.TabIndex = 7
        Me.CheckedListBoxParametros.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        '
        'ButtonNuevo
        '
        Me.ButtonNuevo.Name = "ButtonNuevo"
        Me.ButtonNuevo.Location = New System.Drawing.Point(682, 350)
        Me.ButtonNuevo.Size = New System.Drawing.Size(90, 23)
        Me.ButtonNuevo.TabIndex = 8
        Me.ButtonNuevo.Text = "Nuevo"
        Me.ButtonNuevo.UseVisualStyleBackColor = True
        Me.ButtonNuevo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        'ButtonGrabar
        '
        Me.ButtonGrabar.Name = "ButtonGrabar"
        Me.ButtonGrabar.Location = New System.Drawing.Point(682, 379)
        Me.ButtonGrabar.Size = New System.Drawing.Size(90, 23)
        Me.ButtonGrabar.TabIndex = 9
        Me.ButtonGrabar.Text = "Grabar"
        Me.ButtonGrabar.UseVisualStyleBackColor = True
        Me.ButtonGrabar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        'ButtonEliminar
        '
        Me.ButtonEliminar.Name = "ButtonEliminar"
        Me.ButtonEliminar.Location = New System.Drawing.Point(682, 408)
        Me.ButtonEliminar.Size = New System.Drawing.Size(90, 23)
        Me.ButtonEliminar.TabIndex = 10
        Me.ButtonEliminar.Text = "Eliminar"
        Me.ButtonEliminar.UseVisualStyleBackColor = True
        Me.ButtonEliminar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        'ButtonCapturar
        '
        Me.ButtonCapturar.Name = "ButtonCapturar"
        Me.ButtonCapturar.Location = New System.Drawing.Point(586, 421)
        Me.ButtonCapturar.Size = New System.Drawing.Size(90, 23)
        Me.ButtonCapturar.TabIndex = 11
        Me.ButtonCapturar.Text = "Seleccionar"
        Me.ButtonCapturar.UseVisualStyleBackColor = True
        Me.ButtonCapturar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        'LabelMensajin
        '
        Me.LabelMensajin.Name = "LabelMensajin"
        Me.LabelMensajin.BackColor = System.Drawing.Color.Black
        Me.LabelMensajin.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LabelMensajin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LabelMensajin.Visible = False
        Me.LabelMensajin.Size = New System.Drawing.Size(100, 23)
        Me.LabelMensajin.TabIndex = 99
        '
        'TimerMensajin
        '
        Me.TimerMensajin.Interval = 10000
        '
        'FormConsentimientosTxt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LabelMensajin)
        Me.Controls.Add(Me.ButtonCapturar)
        Me.Controls.Add(Me.ButtonEliminar)
        Me.Controls.Add(Me.ButtonGrabar)
        Me.Controls.Add(Me.ButtonNuevo)
        Me.Controls.Add(Me.CheckedListBoxParametros)
        Me.Controls.Add(Me.LabelLeyendaParametros)
        Me.Controls.Add(Me.TextBoxContenido)
        Me.Controls.Add(Me.LabelLeyendaContenido)
        Me.Controls.Add(Me.TextBoxTitulo)
        Me.Controls.Add(Me.LabelLeyendaTitulo)
        Me.Controls.Add(Me.LabelId)
        Me.Controls.Add(Me.Dgv)
        Me.ClientSize = New System.Drawing.Size(784, 500)
        Me.Text = "Consentimientos"
        Me.Name = "FormConsentimientosTxt"
        CType(Me.Dgv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Dgv As DataGridView
    Friend WithEvents LabelId As Label
    Friend WithEvents LabelLeyendaTitulo As Label
    Friend WithEvents TextBoxTitulo As TextBox
    Friend WithEvents LabelLeyendaContenido As Label
    Friend WithEvents TextBoxContenido As TextBox
    Friend WithEvents LabelLeyendaParametros As Label
    Friend WithEvents CheckedListBoxParametros As CheckedListBox
    Friend WithEvents ButtonNuevo As Button
    Friend WithEvents ButtonGrabar As Button
    Friend WithEvents ButtonEliminar As Button
    Friend WithEvents ButtonCapturar As Button
    Friend WithEvents LabelMensajin As Label
    Friend WithEvents TimerMensajin As Timer
End Class
