''' <summary>
''' Lets the user pick two patient records and merge one into the other. Each selection button opens
''' FormPacientes as a modal picker and stores the chosen patient's id and account id in the form's
''' fields. The merge button checks that both patients are set and different, and that a kept
''' patient is chosen in the combo box. It then asks for confirmation and passes the merged and kept
''' ids to ClasePaciente.Fusionar.
''' </summary>
Public Class FormPacientesFusionar
    ''' <summary>
    ''' Zero means no patient is chosen yet. The merge is refused while either is zero, and a
    ''' successful merge sets both back to zero.
    ''' </summary>
    Dim idPaciente1 As Integer = 0
    Dim idPaciente2 As Integer = 0

    ''' <summary>
    ''' Account ids are captured with each patient and follow it when the kept and merged roles are
    ''' assigned.
    ''' </summary>
    Dim idCuenta1 As Integer = 0
    Dim idCuenta2 As Integer = 0

    Private Sub FormPacientesFusionar_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'colores del formulario
        Me.Location = New Point(0, 0)
        Me.BackColor = My.Settings.ColorFormPrincipal
        ' Only direct children of the form are recolored, so labels or checkboxes inside
        ' containers keep their colors.
        For Each oControl As Control In Me.Controls
            If TypeOf oControl Is Label Or TypeOf oControl Is CheckBox Then
                oControl.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
    End Sub

    Private Sub ButtonSeleccionarPaciente1_Click(sender As Object, e As EventArgs) Handles ButtonSeleccionarPaciente1.Click
        Me.Cursor = Cursors.WaitCursor
        ' The picker opens in capture mode with the "FUSIONAR" origin. If it closes with no
        ' selection, the earlier choice for this slot stays.
        Dim frm As New FormPacientes
        frm.vieneDesde = "FUSIONAR"
        frm.modoCaptura = True
        frm.StartPosition = FormStartPosition.CenterScreen
        frm.ShowDialog()
        If frm.ePacienteSeleccionado IsNot Nothing Then
            idPaciente1 = frm.ePacienteSeleccionado.PacienteCp
            idCuenta1 = frm.ePacienteSeleccionado.PacienteCuentaId
            Me.TextBoxPaciente1.Text = frm.ePacienteSeleccionado.PacienteApellidos & " " & frm.ePacienteSeleccionado.PacienteNombre
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ButtonSeleccionarPaciente2_Click(sender As Object, e As EventArgs) Handles ButtonSeleccionarPaciente2.Click
        Me.Cursor = Cursors.WaitCursor
        ' Same flow as the first slot, but fills slot 2.
        Dim frm As New FormPacientes
        frm.vieneDesde = "FUSIONAR"
        frm.modoCaptura = True
        frm.StartPosition = FormStartPosition.CenterScreen
        frm.ShowDialog()
        If frm.ePacienteSeleccionado IsNot Nothing Then
            idPaciente2 = frm.ePacienteSeleccionado.PacienteCp
            idCuenta2 = frm.ePacienteSeleccionado.PacienteCuentaId
            Me.TextBoxPaciente2.Text = frm.ePacienteSeleccionado.PacienteApellidos & " " & frm.ePacienteSeleccionado.PacienteNombre
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ButtonFusionar_Click(sender As Object, e As EventArgs) Handles ButtonFusionar.Click
        If idPaciente1 = 0 Or idPaciente2 = 0 Then
            Mensajin1.MostrarMensajin("FALTA AL MENOS UN PACIENTE", "R", 3000)
            Exit Sub
        End If
        ' Picking the same record in both slots is caught here, before the user is asked to
        ' confirm.
        If idPaciente1 = idPaciente2 Then
            Mensajin1.MostrarMensajin("MISMO PACIENTE", "R", 3000)
            Exit Sub
        End If
        If Me.ComboBoxPrevalece.SelectedIndex < 0 Then
            Mensajin1.MostrarMensajin("SELECCIONE EL PACIENTE QUE PREVALECE", "R", 3000)
            Exit Sub
        End If
        If MessageBox.Show("Este proceso eliminará la ficha del paciente que no prevalece y su historial de gestión, administrativo y sanitario, será asociado a la ficha que prevalece." & Chr(13) & Chr(10) _
                             & Chr(13) & Chr(10) & "¿Desea continuar?", "Confirmar",
                             MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub

        Dim idPacienteConservar As Integer = 0
        Dim idPacienteFusionar As Integer = 0

        Dim idCuentaConservar As Integer = 0
        Dim idCuentaFusionar As Integer = 0

        ' Index 0 keeps patient 1 and merges patient 2 into it, and any other index swaps the
        ' roles. For example, with patient 1 = 10, patient 2 = 25 and index 1, record 25 is kept
        ' and 10 is merged.
        If Me.ComboBoxPrevalece.SelectedIndex = 0 Then
            idPacienteConservar = idPaciente1
            idPacienteFusionar = idPaciente2
            idCuentaConservar = idCuenta1
            idCuentaFusionar = idCuenta2
        Else
            idPacienteConservar = idPaciente2
            idPacienteFusionar = idPaciente1
            idCuentaConservar = idCuenta2
            idCuentaFusionar = idCuenta1
        End If

        Dim vp As New ClasePaciente
        ' Arguments go merged-then-kept for both patients and accounts.
        If vp.Fusionar(idPacienteFusionar, idPacienteConservar, idCuentaFusionar, idCuentaConservar) Then
            Mensajin1.MostrarMensajin("FUSIONADO SATISFACTORIO", "V", 3000)
            idPaciente1 = 0
            idPaciente2 = 0
            Me.TextBoxPaciente1.Text = ""
            Me.TextBoxPaciente2.Text = ""
            Me.ComboBoxPrevalece.SelectedIndex = -1
        Else
            ' On failure the selections are kept, so the user can retry without choosing again.
            Mensajin1.MostrarMensajin("NO HA SIDO POSBIBLE LA FUSIÓN DE FICHAS", "R", 3000)
        End If
    End Sub

End Class
