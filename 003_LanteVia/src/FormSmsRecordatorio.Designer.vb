<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSmsRecordatorio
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.PanelUp = New System.Windows.Forms.Panel()
        Me.ButtonBuscar = New System.Windows.Forms.Button()
        Me.TextBoxBusca = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LabelTotalRegistros = New System.Windows.Forms.Label()
        Me.LabelNumSmsEnviar = New System.Windows.Forms.Label()
        Me.CheckBoxMarcar = New System.Windows.Forms.CheckBox()
        Me.LabelCredito = New System.Windows.Forms.Label()
        Me.LabelSmsExito = New System.Windows.Forms.Label()
        Me.LabelPorcentaje = New System.Windows.Forms.Label()
        Me.LabelNumSmsEnviados = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.ButtonEnviar = New System.Windows.Forms.Button()
        Me.ButtonVerFichaPaciente = New System.Windows.Forms.Button()
        Me.BtnRefrescar = New System.Windows.Forms.Button()
        Me.DtpFecha = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Dgv = New System.Windows.Forms.DataGridView()
        Me.IDCita = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Fecha = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cp = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AGENDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.HORA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PACIENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TELEFONO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MOVIL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MOVILSMS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ESTADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NUMSMS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ENVIAR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.LabelMensajin = New System.Windows.Forms.Label()
        Me.TimerMensajin = New System.Windows.Forms.Timer(Me.components)
        Me.PanelUp.SuspendLayout()
        CType(Me.Dgv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelUp
        '
        Me.PanelUp.Controls.Add(Me.ButtonBuscar)
        Me.PanelUp.Controls.Add(Me.TextBoxBusca)
        Me.PanelUp.Controls.Add(Me.Label2)
        Me.PanelUp.Controls.Add(Me.LabelTotalRegistros)
        Me.PanelUp.Controls.Add(Me.LabelNumSmsEnviar)
        Me.PanelUp.Controls.Add(Me.CheckBoxMarcar)
        Me.PanelUp.Controls.Add(Me.LabelCredito)
        Me.PanelUp.Controls.Add(Me.LabelSmsExito)
        Me.PanelUp.Controls.Add(Me.LabelPorcentaje)
        Me.PanelUp.Controls.Add(Me.LabelNumSmsEnviados)
        Me.PanelUp.Controls.Add(Me.ProgressBar1)
        Me.PanelUp.Controls.Add(Me.ButtonEnviar)
        Me.PanelUp.Controls.Add(Me.ButtonVerFichaPaciente)
        Me.PanelUp.Controls.Add(Me.BtnRefrescar)
        Me.PanelUp.Controls.Add(Me.DtpFecha)
        Me.PanelUp.Controls.Add(Me.Label1)
        Me.PanelUp.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelUp.Location = New System.Drawing.Point(0, 0)
        Me.PanelUp.Name = "PanelUp"
        Me.PanelUp.Size = New System.Drawing.Size(1014, 105)
        Me.PanelUp.TabIndex = 0
        '
        'ButtonBuscar
        '
        Me.ButtonBuscar.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonBuscar.Image = My.Resources.Resources.lupa16x16
        Me.ButtonBuscar.Location = New System.Drawing.Point(427, 67)
        Me.ButtonBuscar.Name = "ButtonBuscar"
        Me.ButtonBuscar.Size = New System.Drawing.Size(30, 30)
        Me.ButtonBuscar.TabIndex = 54
        Me.ButtonBuscar.UseVisualStyleBackColor = False
        '
        'TextBoxBusca
        '
        Me.TextBoxBusca.Location = New System.Drawing.Point(208, 77)
        Me.TextBoxBusca.Name = "TextBoxBusca"
        Me.TextBoxBusca.Size = New System.Drawing.Size(213, 20)
        Me.TextBoxBusca.TabIndex = 53
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(205, 61)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(99, 13)
        Me.Label2.TabIndex = 52
        Me.Label2.Text = "Localiza paciente..."
        '
        'LabelTotalRegistros
        '
        Me.LabelTotalRegistros.AutoSize = True
        Me.LabelTotalRegistros.Location = New System.Drawing.Point(3, 77)
        Me.LabelTotalRegistros.Name = "LabelTotalRegistros"
        Me.LabelTotalRegistros.Size = New System.Drawing.Size(101, 13)
        Me.LabelTotalRegistros.TabIndex = 50
        Me.LabelTotalRegistros.Text = "LabelTotalRegistros"
        '
        'LabelNumSmsEnviar
        '
        Me.LabelNumSmsEnviar.AutoSize = True
        Me.LabelNumSmsEnviar.Location = New System.Drawing.Point(895, 26)
        Me.LabelNumSmsEnviar.Name = "LabelNumSmsEnviar"
        Me.LabelNumSmsEnviar.Size = New System.Drawing.Size(98, 13)
        Me.LabelNumSmsEnviar.TabIndex = 49
        Me.LabelNumSmsEnviar.Text = "Nº SMS a enviar: 0"
        '
        'CheckBoxMarcar
        '
        Me.CheckBoxMarcar.AutoSize = True
        Me.CheckBoxMarcar.Location = New System.Drawing.Point(858, 84)
        Me.CheckBoxMarcar.Name = "CheckBoxMarcar"
        Me.CheckBoxMarcar.Size = New System.Drawing.Size(144, 17)
        Me.CheckBoxMarcar.TabIndex = 48
        Me.CheckBoxMarcar.Text = "Marcar/Desmarcar todos"
        Me.CheckBoxMarcar.UseVisualStyleBackColor = True
        '
        'LabelCredito
        '
        Me.LabelCredito.AutoSize = True
        Me.LabelCredito.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCredito.Location = New System.Drawing.Point(610, 84)
        Me.LabelCredito.Name = "LabelCredito"
        Me.LabelCredito.Size = New System.Drawing.Size(78, 13)
        Me.LabelCredito.TabIndex = 47
        Me.LabelCredito.Text = "LabelCredito"
        '
        'LabelSmsExito
        '
        Me.LabelSmsExito.AutoSize = True
        Me.LabelSmsExito.Location = New System.Drawing.Point(895, 64)
        Me.LabelSmsExito.Name = "LabelSmsExito"
        Me.LabelSmsExito.Size = New System.Drawing.Size(98, 13)
        Me.LabelSmsExito.TabIndex = 46
        Me.LabelSmsExito.Text = "Nº SMS exitosos: 0"
        '
        'LabelPorcentaje
        '
        Me.LabelPorcentaje.AutoSize = True
        Me.LabelPorcentaje.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.LabelPorcentaje.Location = New System.Drawing.Point(853, 56)
        Me.LabelPorcentaje.Name = "LabelPorcentaje"
        Me.LabelPorcentaje.Size = New System.Drawing.Size(21, 13)
        Me.LabelPorcentaje.TabIndex = 45
        Me.LabelPorcentaje.Text = "0%"
        Me.LabelPorcentaje.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelNumSmsEnviados
        '
        Me.LabelNumSmsEnviados.AutoSize = True
        Me.LabelNumSmsEnviados.Location = New System.Drawing.Point(895, 45)
        Me.LabelNumSmsEnviados.Name = "LabelNumSmsEnviados"
        Me.LabelNumSmsEnviados.Size = New System.Drawing.Size(103, 13)
        Me.LabelNumSmsEnviados.TabIndex = 44
        Me.LabelNumSmsEnviados.Text = "Nº SMS enviados: 0"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(613, 50)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(235, 23)
        Me.ProgressBar1.TabIndex = 43
        '
        'ButtonEnviar
        '
        Me.ButtonEnviar.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonEnviar.Image = My.Resources.Resources.enviar
        Me.ButtonEnviar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonEnviar.Location = New System.Drawing.Point(611, 5)
        Me.ButtonEnviar.Name = "ButtonEnviar"
        Me.ButtonEnviar.Size = New System.Drawing.Size(275, 43)
        Me.ButtonEnviar.TabIndex = 42
        Me.ButtonEnviar.Text = "ENVIAR"
        Me.ButtonEnviar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonEnviar.UseVisualStyleBackColor = False
        '
        'ButtonVerFichaPaciente
        '
        Me.ButtonVerFichaPaciente.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonVerFichaPaciente.Image = My.Resources.Resources.FichaCliente
        Me.ButtonVerFichaPaciente.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonVerFichaPaciente.Location = New System.Drawing.Point(463, 55)
        Me.ButtonVerFichaPaciente.Name = "ButtonVerFichaPaciente"
        Me.ButtonVerFichaPaciente.Size = New System.Drawing.Size(129, 42)
        Me.ButtonVerFichaPaciente.TabIndex = 41
        Me.ButtonVerFichaPaciente.Text = "Ficha paciente"
        Me.ButtonVerFichaPaciente.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonVerFichaPaciente.UseVisualStyleBackColor = False
        '
        'BtnRefrescar
        '
        Me.BtnRefrescar.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BtnRefrescar.Image = My.Resources.Resources.refrescar1
        Me.BtnRefrescar.Location = New System.Drawing.Point(170, 12)
        Me.BtnRefrescar.Name = "BtnRefrescar"
        Me.BtnRefrescar.Size = New System.Drawing.Size(30, 30)
        Me.BtnRefrescar.TabIndex = 40
        Me.BtnRefrescar.UseVisualStyleBackColor = False
        '
        'DtpFecha
        '
        Me.DtpFecha.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFecha.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFecha.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtpFecha.Location = New System.Drawing.Point(60, 16)
        Me.DtpFecha.Name = "DtpFecha"
        Me.DtpFecha.Size = New System.Drawing.Size(104, 26)
        Me.DtpFecha.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "FECHA"
        '
        'Dgv
        '
        Me.Dgv.AllowUserToAddRows = False
        Me.Dgv.AllowUserToDeleteRows = False
        Me.Dgv.AllowUserToResizeColumns = False
        Me.Dgv.AllowUserToResizeRows = False
        Me.Dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Dgv.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.IDCita, Me.Fecha, Me.cp, Me.AGENDA, Me.HORA, Me.PACIENTE, Me.TELEFONO, Me.MOVIL, Me.MOVILSMS, Me.ESTADO, Me.NUMSMS, Me.ENVIAR})
        Me.Dgv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dgv.Location = New System.Drawing.Point(0, 105)
        Me.Dgv.MultiSelect = False
        Me.Dgv.Name = "Dgv"
        Me.Dgv.RowHeadersVisible = False
        Me.Dgv.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Dgv.Size = New System.Drawing.Size(1014, 329)
        Me.Dgv.TabIndex = 1
        '
        'IDCita
        '
        Me.IDCita.HeaderText = "IDCita"
        Me.IDCita.Name = "IDCita"
        Me.IDCita.ReadOnly = True
        Me.IDCita.Visible = False
        '
        'Fecha
        '
        Me.Fecha.HeaderText = "Fecha"
        Me.Fecha.Name = "Fecha"
        Me.Fecha.ReadOnly = True
        Me.Fecha.Visible = False
        '
        'cp
        '
        Me.cp.HeaderText = "cp"
        Me.cp.Name = "cp"
        Me.cp.Visible = False
        '
        'AGENDA
        '
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.AGENDA.DefaultCellStyle = DataGridViewCellStyle1
        Me.AGENDA.HeaderText = "AGENDA"
        Me.AGENDA.Name = "AGENDA"
        Me.AGENDA.ReadOnly = True
        Me.AGENDA.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.AGENDA.Width = 150
        '
        'HORA
        '
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.HORA.DefaultCellStyle = DataGridViewCellStyle2
        Me.HORA.HeaderText = "HORA"
        Me.HORA.Name = "HORA"
        Me.HORA.ReadOnly = True
        Me.HORA.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.HORA.Width = 50
        '
        'PACIENTE
        '
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PACIENTE.DefaultCellStyle = DataGridViewCellStyle3
        Me.PACIENTE.HeaderText = "PACIENTE"
        Me.PACIENTE.Name = "PACIENTE"
        Me.PACIENTE.ReadOnly = True
        Me.PACIENTE.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.PACIENTE.Width = 250
        '
        'TELEFONO
        '
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TELEFONO.DefaultCellStyle = DataGridViewCellStyle4
        Me.TELEFONO.HeaderText = "TELEFONO"
        Me.TELEFONO.Name = "TELEFONO"
        Me.TELEFONO.ReadOnly = True
        Me.TELEFONO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'MOVIL
        '
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.MOVIL.DefaultCellStyle = DataGridViewCellStyle5
        Me.MOVIL.HeaderText = "MOVIL"
        Me.MOVIL.Name = "MOVIL"
        Me.MOVIL.ReadOnly = True
        Me.MOVIL.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'MOVILSMS
        '
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.MOVILSMS.DefaultCellStyle = DataGridViewCellStyle6
        Me.MOVILSMS.HeaderText = "MOVIL SMS"
        Me.MOVILSMS.Name = "MOVILSMS"
        Me.MOVILSMS.ReadOnly = True
        Me.MOVILSMS.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ESTADO
        '
        Me.ESTADO.HeaderText = "ESTADO CITA"
        Me.ESTADO.Name = "ESTADO"
        Me.ESTADO.ReadOnly = True
        Me.ESTADO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ESTADO.Width = 150
        '
        'NUMSMS
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.NUMSMS.DefaultCellStyle = DataGridViewCellStyle7
        Me.NUMSMS.HeaderText = "Nº SMS"
        Me.NUMSMS.Name = "NUMSMS"
        Me.NUMSMS.ReadOnly = True
        Me.NUMSMS.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.NUMSMS.Width = 60
        '
        'ENVIAR
        '
        Me.ENVIAR.HeaderText = "V"
        Me.ENVIAR.Name = "ENVIAR"
        Me.ENVIAR.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ENVIAR.Width = 25
        '
        'LabelMensajin
        '
        Me.LabelMensajin.BackColor = System.Drawing.Color.Black
        Me.LabelMensajin.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LabelMensajin.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelMensajin.ForeColor = System.Drawing.Color.White
        Me.LabelMensajin.Location = New System.Drawing.Point(0, 414)
        Me.LabelMensajin.Name = "LabelMensajin"
        Me.LabelMensajin.Size = New System.Drawing.Size(1014, 20)
        Me.LabelMensajin.TabIndex = 47
        Me.LabelMensajin.Text = "LabelMensajin"
        Me.LabelMensajin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelMensajin.Visible = False
        '
        'TimerMensajin
        '
        Me.TimerMensajin.Interval = 5000
        '
        'FormSmsRecordatorio
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1014, 434)
        Me.Controls.Add(Me.LabelMensajin)
        Me.Controls.Add(Me.Dgv)
        Me.Controls.Add(Me.PanelUp)
        Me.Name = "FormSmsRecordatorio"
        Me.Text = "SMS recordatorio cita"
        Me.PanelUp.ResumeLayout(False)
        Me.PanelUp.PerformLayout()
        CType(Me.Dgv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelUp As Panel
    Friend WithEvents DtpFecha As DateTimePicker
    Friend WithEvents Label1 As Label
    Friend WithEvents BtnRefrescar As Button
    Friend WithEvents Dgv As DataGridView
    Friend WithEvents ButtonVerFichaPaciente As Button
    Friend WithEvents LabelMensajin As Label
    Friend WithEvents TimerMensajin As Timer
    Friend WithEvents ButtonEnviar As Button
    Friend WithEvents ProgressBar1 As ProgressBar
    Friend WithEvents LabelNumSmsEnviados As Label
    Friend WithEvents LabelSmsExito As Label
    Friend WithEvents LabelPorcentaje As Label
    Friend WithEvents LabelCredito As Label
    Friend WithEvents CheckBoxMarcar As CheckBox
    Friend WithEvents IDCita As DataGridViewTextBoxColumn
    Friend WithEvents Fecha As DataGridViewTextBoxColumn
    Friend WithEvents cp As DataGridViewTextBoxColumn
    Friend WithEvents AGENDA As DataGridViewTextBoxColumn
    Friend WithEvents HORA As DataGridViewTextBoxColumn
    Friend WithEvents PACIENTE As DataGridViewTextBoxColumn
    Friend WithEvents TELEFONO As DataGridViewTextBoxColumn
    Friend WithEvents MOVIL As DataGridViewTextBoxColumn
    Friend WithEvents MOVILSMS As DataGridViewTextBoxColumn
    Friend WithEvents ESTADO As DataGridViewTextBoxColumn
    Friend WithEvents NUMSMS As DataGridViewTextBoxColumn
    Friend WithEvents ENVIAR As DataGridViewCheckBoxColumn
    Friend WithEvents LabelNumSmsEnviar As Label
    Friend WithEvents LabelTotalRegistros As Label
    Friend WithEvents TextBoxBusca As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents ButtonBuscar As Button
End Class
