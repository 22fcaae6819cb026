<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormCita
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
        Me.LabelTitular = New System.Windows.Forms.Label()
        Me.LabelFecha = New System.Windows.Forms.Label()
        Me.LabelLeyendaHora = New System.Windows.Forms.Label()
        Me.LabelHora = New System.Windows.Forms.Label()
        Me.LabelDuracion = New System.Windows.Forms.Label()
        Me.LabelPaciente = New System.Windows.Forms.Label()
        Me.TextBoxPaciente = New System.Windows.Forms.TextBox()
        Me.ButtonBuscarPaciente = New System.Windows.Forms.Button()
        Me.LabelTelefono = New System.Windows.Forms.Label()
        Me.TextBoxTelefono = New System.Windows.Forms.TextBox()
        Me.LabelMovil = New System.Windows.Forms.Label()
        Me.TextBoxMovil = New System.Windows.Forms.TextBox()
        Me.CheckBoxPrimeraVez = New System.Windows.Forms.CheckBox()
        Me.LabelMotivo = New System.Windows.Forms.Label()
        Me.TextBoxMotivo = New System.Windows.Forms.TextBox()
        Me.LabelNotas = New System.Windows.Forms.Label()
        Me.TextBoxNotas = New System.Windows.Forms.TextBox()
        Me.ButtonAceptar = New System.Windows.Forms.Button()
        Me.ButtonCancelar = New System.Windows.Forms.Button()
        Me.UcSeleccionarHora1 = New UcSeleccionarHora()
        Me.SuspendLayout()
        '
        'LabelTitular
        '
        Me.LabelTitular.Location = New System.Drawing.Point(12, 9)
        Me.LabelTitular.Name = "LabelTitular"
        Me.LabelTitular.Size = New System.Drawing.Size(420, 20)
        Me.LabelTitular.TabIndex = 0
        Me.LabelTitular.Text = "Titular"
        Me.LabelTitular.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'LabelFecha
        '
        Me.LabelFecha.Location = New System.Drawing.Point(12, 32)
        Me.LabelFecha.Name = "LabelFecha"
        Me.LabelFecha.Size = New System.Drawing.Size(300, 18)
        Me.LabelFecha.TabIndex = 1
        Me.LabelFecha.Text = "Fecha"
        '
        'LabelLeyendaHora
        '
        Me.LabelLeyendaHora.Location = New System.Drawing.Point(320, 32)
        Me.LabelLeyendaHora.Name = "LabelLeyendaHora"
        Me.LabelLeyendaHora.Size = New System.Drawing.Size(40, 18)
        Me.LabelLeyendaHora.TabIndex = 2
        Me.LabelLeyendaHora.Text = "Hora:"
        '
        'LabelHora
        '
        Me.LabelHora.Location = New System.Drawing.Point(362, 28)
        Me.LabelHora.Name = "LabelHora"
        Me.LabelHora.Size = New System.Drawing.Size(70, 24)
        Me.LabelHora.TabIndex = 3
        Me.LabelHora.Text = "00:00"
        Me.LabelHora.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelHora.BackColor = System.Drawing.Color.LightBlue
        Me.LabelHora.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelHora.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelDuracion
        '
        Me.LabelDuracion.Location = New System.Drawing.Point(12, 56)
        Me.LabelDuracion.Name = "LabelDuracion"
        Me.LabelDuracion.Size = New System.Drawing.Size(420, 18)
        Me.LabelDuracion.TabIndex = 4
        Me.LabelDuracion.Text = ""
        '
        'LabelPaciente
        '
        Me.LabelPaciente.Location = New System.Drawing.Point(12, 84)
        Me.LabelPaciente.Name = "LabelPaciente"
        Me.LabelPaciente.Size = New System.Drawing.Size(120, 18)
        Me.LabelPaciente.TabIndex = 5
        Me.LabelPaciente.Text = "Paciente / nota"
        '
        'TextBoxPaciente
        '
        Me.TextBoxPaciente.Location = New System.Drawing.Point(12, 104)
        Me.TextBoxPaciente.Name = "TextBoxPaciente"
        Me.TextBoxPaciente.Size = New System.Drawing.Size(330, 20)
        Me.TextBoxPaciente.TabIndex = 6
        Me.TextBoxPaciente.MaxLength = 50
        '
        'ButtonBuscarPaciente
        '
        Me.ButtonBuscarPaciente.Location = New System.Drawing.Point(348, 102)
        Me.ButtonBuscarPaciente.Name = "ButtonBuscarPaciente"
        Me.ButtonBuscarPaciente.Size = New System.Drawing.Size(84, 24)
        Me.ButtonBuscarPaciente.TabIndex = 7
        Me.ButtonBuscarPaciente.Text = "Paciente..."
        '
        'LabelTelefono
        '
        Me.LabelTelefono.Location = New System.Drawing.Point(12, 132)
        Me.LabelTelefono.Name = "LabelTelefono"
        Me.LabelTelefono.Size = New System.Drawing.Size(100, 18)
        Me.LabelTelefono.TabIndex = 8
        Me.LabelTelefono.Text = "Teléfono"
        '
        'TextBoxTelefono
        '
        Me.TextBoxTelefono.Location = New System.Drawing.Point(12, 152)
        Me.TextBoxTelefono.Name = "TextBoxTelefono"
        Me.TextBoxTelefono.Size = New System.Drawing.Size(160, 20)
        Me.TextBoxTelefono.TabIndex = 9
        Me.TextBoxTelefono.MaxLength = 40
        '
        'LabelMovil
        '
        Me.LabelMovil.Location = New System.Drawing.Point(182, 132)
        Me.LabelMovil.Name = "LabelMovil"
        Me.LabelMovil.Size = New System.Drawing.Size(100, 18)
        Me.LabelMovil.TabIndex = 10
        Me.LabelMovil.Text = "Móvil"
        '
        'TextBoxMovil
        '
        Me.TextBoxMovil.Location = New System.Drawing.Point(182, 152)
        Me.TextBoxMovil.Name = "TextBoxMovil"
        Me.TextBoxMovil.Size = New System.Drawing.Size(120, 20)
        Me.TextBoxMovil.TabIndex = 11
        Me.TextBoxMovil.MaxLength = 15
        '
        'CheckBoxPrimeraVez
        '
        Me.CheckBoxPrimeraVez.Location = New System.Drawing.Point(312, 152)
        Me.CheckBoxPrimeraVez.Name = "CheckBoxPrimeraVez"
        Me.CheckBoxPrimeraVez.Size = New System.Drawing.Size(120, 20)
        Me.CheckBoxPrimeraVez.TabIndex = 12
        Me.CheckBoxPrimeraVez.Text = "Primera vez"
        '
        'LabelMotivo
        '
        Me.LabelMotivo.Location = New System.Drawing.Point(12, 180)
        Me.LabelMotivo.Name = "LabelMotivo"
        Me.LabelMotivo.Size = New System.Drawing.Size(120, 18)
        Me.LabelMotivo.TabIndex = 13
        Me.LabelMotivo.Text = "Motivo consulta"
        '
        'TextBoxMotivo
        '
        Me.TextBoxMotivo.Location = New System.Drawing.Point(12, 200)
        Me.TextBoxMotivo.Name = "TextBoxMotivo"
        Me.TextBoxMotivo.Size = New System.Drawing.Size(290, 20)
        Me.TextBoxMotivo.TabIndex = 14
        Me.TextBoxMotivo.MaxLength = 25
        '
        'LabelNotas
        '
        Me.LabelNotas.Location = New System.Drawing.Point(12, 228)
        Me.LabelNotas.Name = "LabelNotas"
        Me.LabelNotas.Size = New System.Drawing.Size(120, 18)
        Me.LabelNotas.TabIndex = 15
        Me.LabelNotas.Text = "Notas"
        '
        'TextBoxNotas
        '
        Me.TextBoxNotas.Location = New System.Drawing.Point(12, 248)
        Me.TextBoxNotas.Name = "TextBoxNotas"
        Me.TextBoxNotas.Size = New System.Drawing.Size(420, 90)
        Me.TextBoxNotas.TabIndex = 16
        Me.TextBoxNotas.Multiline = True
        Me.TextBoxNotas.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        '
        'ButtonAceptar
        '
        Me.ButtonAceptar.Location = New System.Drawing.Point(252, 350)
        Me.ButtonAceptar.Name = "ButtonAceptar"
        Me.ButtonAceptar.Size = New System.Drawing.Size(86, 28)
        Me.ButtonAceptar.TabIndex = 17
        Me.ButtonAceptar.Text = "Aceptar"
        '
        'ButtonCancelar
        '
        Me.ButtonCancelar.Location = New System.Drawing.Point(346, 350)
        Me.ButtonCancelar.Name = "ButtonCancelar"
        Me.ButtonCancelar.Size = New System.Drawing.Size(86, 28)
        Me.ButtonCancelar.TabIndex = 18
        Me.ButtonCancelar.Text = "Cancelar"
        '
        'UcSeleccionarHora1
        '
        Me.UcSeleccionarHora1.Location = New System.Drawing.Point(40, 60)
        Me.UcSeleccionarHora1.Name = "UcSeleccionarHora1"
        Me.UcSeleccionarHora1.Size = New System.Drawing.Size(361, 163)
        Me.UcSeleccionarHora1.TabIndex = 19
        Me.UcSeleccionarHora1.Visible = False
        '
        'FormCita
        '
        Me.AcceptButton = Me.ButtonAceptar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonCancelar
        Me.ClientSize = New System.Drawing.Size(444, 390)
        Me.Controls.Add(Me.UcSeleccionarHora1)
        Me.Controls.Add(Me.ButtonCancelar)
        Me.Controls.Add(Me.ButtonAceptar)
        Me.Controls.Add(Me.TextBoxNotas)
        Me.Controls.Add(Me.LabelNotas)
        Me.Controls.Add(Me.TextBoxMotivo)
        Me.Controls.Add(Me.LabelMotivo)
        Me.Controls.Add(Me.CheckBoxPrimeraVez)
        Me.Controls.Add(Me.TextBoxMovil)
        Me.Controls.Add(Me.LabelMovil)
        Me.Controls.Add(Me.TextBoxTelefono)
        Me.Controls.Add(Me.LabelTelefono)
        Me.Controls.Add(Me.ButtonBuscarPaciente)
        Me.Controls.Add(Me.TextBoxPaciente)
        Me.Controls.Add(Me.LabelPaciente)
        Me.Controls.Add(Me.LabelDuracion)
        Me.Controls.Add(Me.LabelHora)
        Me.Controls.Add(Me.LabelLeyendaHora)
        Me.Controls.Add(Me.LabelFecha)
        Me.Controls.Add(Me.LabelTitular)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormCita"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cita"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LabelTitular As System.Windows.Forms.Label
    Friend WithEvents LabelFecha As System.Windows.Forms.Label
    Friend WithEvents LabelLeyendaHora As System.Windows.Forms.Label
    Friend WithEvents LabelHora As System.Windows.Forms.Label
    Friend WithEvents LabelDuracion As System.Windows.Forms.Label
    Friend WithEvents LabelPaciente As System.Windows.Forms.Label
    Friend WithEvents TextBoxPaciente As System.Windows.Forms.TextBox
    Friend WithEvents ButtonBuscarPaciente As System.Windows.Forms.Button
    Friend WithEvents LabelTelefono As System.Windows.Forms.Label
    Friend WithEvents TextBoxTelefono As System.Windows.Forms.TextBox
    Friend WithEvents LabelMovil As System.Windows.Forms.Label
    Friend WithEvents TextBoxMovil As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxPrimeraVez As System.Windows.Forms.CheckBox
    Friend WithEvents LabelMotivo As System.Windows.Forms.Label
    Friend WithEvents TextBoxMotivo As System.Windows.Forms.TextBox
    Friend WithEvents LabelNotas As System.Windows.Forms.Label
    Friend WithEvents TextBoxNotas As System.Windows.Forms.TextBox
    Friend WithEvents ButtonAceptar As System.Windows.Forms.Button
    Friend WithEvents ButtonCancelar As System.Windows.Forms.Button
    Friend WithEvents UcSeleccionarHora1 As UcSeleccionarHora
End Class
