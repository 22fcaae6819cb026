' Edits one nursing visit for a patient: an id of zero starts a new visit stamped with today's
' date and the current user, while a nonzero id loads the stored visit through CargarDatos. Text
' edits and picking or unlinking a reason set the shared cambios flag. Salvar requires the reason
' text, saves through ClassEnfermeria.SaveVisita and keeps the returned id, so later saves from
' the same form go to that record. On closing, pending changes prompt a save that can cancel the
' close, and a successful save triggers a reload of that patient's open history window.
Imports System.ComponentModel

Public Class FormEnfermeriaVisita
    ''' <summary>
    ''' Zero means a new visit; Salvar overwrites it with the id returned by a successful save.
    ''' </summary>
    Public id As Integer = 0
    ''' <summary>
    ''' Assigned to new visits and used to find this patient's history window by name on closing.
    ''' </summary>
    Public idPaciente As Integer = 0
    Public paciente As String = ""

    ''' <summary>
    ''' Dirty flag checked on FormClosing; cleared after loading and after a successful save.
    ''' </summary>
    Private cambios As Boolean = False
    ''' <summary>
    ''' Zero means no reason from the catalogue is linked; the free reason text may still be filled.
    ''' </summary>
    Private idMotivo As Integer = 0
    ''' <summary>
    ''' Set by any successful save and never reset, so the history reload on closing runs even if
    ''' later edits were discarded.
    ''' </summary>
    Private seGrabo As Boolean = False

    Private Sub FormEnfermeriaVisita_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.BackColor = My.Settings.ColorFormPrincipal

        'color de los Label, menos los que vayan en foreColor distontos
        For Each ths As Control In Me.Controls
            If TypeOf ths Is Label Then
                Select Case ths.Name
                    Case "LabelIdMotivo", "LabelProfesional"
                        'nada
                    Case Else
                        ths.ForeColor = My.Settings.ColorLabelPrincipal
                End Select
            End If
        Next

        ' Labels inside PanelUp are not in Me.Controls, so they need their own loop.
        For Each ths As Control In Me.PanelUp.Controls
            If TypeOf ths Is Label Then
                ths.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        Me.Location = New Point(0, 0)

        LabelPaciente.Text = paciente
        ' Captions for the six extra fields come from shared enfermeria_extra_ values rather than
        ' the designer.
        LabelExtra1.Text = enfermeria_extra_1
        LabelExtra2.Text = enfermeria_extra_2
        LabelExtra3.Text = enfermeria_extra_3
        LabelExtra4.Text = enfermeria_extra_4
        LabelExtra5.Text = enfermeria_extra_5
        LabelExtra6.Text = enfermeria_extra_6

        ' Hidden until a reason id is linked, either by ButtonMotivo or by a loaded visit.
        LabelIdMotivo.Text = ""
        LabelIdMotivo.Visible = False

        If id = 0 Then
            LabelTitulo.Text = String.Format("Visita {0}", Now.ToShortDateString)
            LabelProfesional.Text = UsuarioApp.NombreCorto
        Else
            ' CargarDatos fills text boxes that raise HayCambios, and it clears cambios afterwards
            ' so loading is not counted as an edit.
            CargarDatos()
        End If
    End Sub

    Private Sub FormEnfermeriaVisita_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If cambios Then
            Dim dr As DialogResult
            ' Answering No closes and discards the edits; answering Yes with a failed save, such
            ' as an empty reason, cancels the close so the user can correct it.
            dr = MessageBox.Show("Hay cambios sin grabar. ¿Desea grabar antes de cerrer el formulario?", "Confirmar", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            If dr = Windows.Forms.DialogResult.Yes Then
                If Salvar() = False Then
                    e.Cancel = True
                End If
            End If
        End If
    End Sub

    Private Function Salvar() As Boolean
        Me.Cursor = Cursors.WaitCursor

        Dim ClaseVisita As New ClassEntidadVisitaEnfermeria
        ' Only a new visit sets patient and date; parsing the short date string back gives today
        ' at midnight.
        If id = 0 Then
            ClaseVisita.IdPaciente = idPaciente
            With ClaseVisita
                .Fecha = CDate(Now.ToShortDateString)
                .IdMotivo = idMotivo
                .Motivo = TextBoxMotivo.Text
                .Nota = TextBoxDetalle.Text
                .Extra1 = TextBoxExtra1.Text
                .Extra2 = TextBoxExtra2.Text
                .Extra3 = TextBoxExtra3.Text
                .Extra4 = TextBoxExtra4.Text
                .Extra5 = TextBoxExtra5.Text
                .Extra6 = TextBoxExtra6.Text
                .IdOperario = UsuarioApp.Id
            End With
        Else
            ' An edit sends no patient or date, only the editable fields and the current operator.
            With ClaseVisita
                .IdMotivo = idMotivo
                .Motivo = TextBoxMotivo.Text
                .Nota = TextBoxDetalle.Text
                .Extra1 = TextBoxExtra1.Text
                .Extra2 = TextBoxExtra2.Text
                .Extra3 = TextBoxExtra3.Text
                .Extra4 = TextBoxExtra4.Text
                .Extra5 = TextBoxExtra5.Text
                .Extra6 = TextBoxExtra6.Text
                .IdOperario = UsuarioApp.Id
            End With
        End If

        ' Checked after the entity is filled; only the reason text is mandatory, and idMotivo may
        ' be zero.
        If String.IsNullOrEmpty(ClaseVisita.Motivo) Then
            Mensajin.MostrarMensajin("EL MOTIVO ES OBLIGATORIO", "R", 3000)
            TextBoxMotivo.Focus()
            Me.Cursor = Cursors.Default
            Salvar = False
            Exit Function
        End If

        Dim retorno As Integer

        Dim ClaseEnfermeria As New ClassEnfermeria
        retorno = ClaseEnfermeria.SaveVisita(id, ClaseVisita)

        ' A positive result is the record id: a new visit saved as 57 sets id to 57, so the next
        ' Grabar updates it. Zero or less leaves id and cambios unchanged.
        If retorno > 0 Then
            Mensajin.MostrarMensajin("GRABADO SATISFACTORIAMENTE", "V", 3000)
            id = retorno
            cambios = False
            seGrabo = True
            Me.Cursor = Cursors.Default
            Salvar = True
        Else
            Mensajin.MostrarMensajin("NO SE HA PODIDO GRABAR", "R", 3000)
            Me.Cursor = Cursors.Default
            Salvar = False
        End If

    End Function

    ''' <summary>
    ''' Any edit in the eight text boxes marks the form dirty.
    ''' </summary>
    Private Sub HayCambios(sender As Object, e As EventArgs) Handles TextBoxMotivo.TextChanged, TextBoxDetalle.TextChanged, TextBoxExtra1.TextChanged, TextBoxExtra2.TextChanged, TextBoxExtra3.TextChanged, TextBoxExtra4.TextChanged, TextBoxExtra5.TextChanged, TextBoxExtra6.TextChanged
        cambios = True
    End Sub

    Private Sub ButtonMotivo_Click(sender As Object, e As EventArgs) Handles ButtonMotivo.Click
        Me.Cursor = Cursors.WaitCursor

        Dim f As New FormEnfermeriaMotivos
        f.ventanaModal = True
        f.StartPosition = FormStartPosition.CenterScreen

        f.ShowDialog()

        ' A positive idMotivo means a reason was chosen; closing the dialog without choosing
        ' changes nothing.
        If f.idMotivo > 0 Then
            idMotivo = f.idMotivo
            TextBoxMotivo.Text = f.motivo
            LabelIdMotivo.Text = String.Format("ID motivo: {0}", idMotivo)
            LabelIdMotivo.Visible = True

            TextBoxDetalle.Focus()

            cambios = True
        End If

        ' ShowDialog does not dispose the form, so it is disposed here after its values are read.
        f.Dispose()

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub LabelIdMotivo_Click(sender As Object, e As EventArgs) Handles LabelIdMotivo.Click
        Dim dr As DialogResult
        dr = MessageBox.Show("¿Desea desasociar el ID de motivo de enfermería de esta visita?", "Confirmar", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If dr = Windows.Forms.DialogResult.Yes Then
            ' Only the catalogue link is removed; the reason text stays and still satisfies
            ' validation.
            idMotivo = 0
            LabelIdMotivo.Text = ""
            LabelIdMotivo.Visible = False

            cambios = True
        End If
    End Sub

    Private Sub CargarDatos()
        Me.Cursor = Cursors.WaitCursor

        Dim ClaseEnfermeria As New ClassEnfermeria
        Dim Visita As ClassEntidadVisitaEnfermeria

        Visita = ClaseEnfermeria.GetVisita(id)

        ' If no visit is found, the fields stay empty and the title keeps its designer text.
        If Visita IsNot Nothing Then
            TextBoxMotivo.Text = Visita.Motivo
            LabelProfesional.Text = Visita.Operario

            TextBoxDetalle.Text = Visita.Nota

            TextBoxExtra1.Text = Visita.Extra1
            TextBoxExtra2.Text = Visita.Extra2
            TextBoxExtra3.Text = Visita.Extra3
            TextBoxExtra4.Text = Visita.Extra4
            TextBoxExtra5.Text = Visita.Extra5
            TextBoxExtra6.Text = Visita.Extra6

            If Visita.IdMotivo > 0 Then
                idMotivo = Visita.IdMotivo
                LabelIdMotivo.Text = String.Format("ID motivo: {0}", Visita.IdMotivo.ToString)
                LabelIdMotivo.Visible = True
            End If

            ' The title shows the stored visit date, not today's date.
            LabelTitulo.Text = String.Format("Visita {0}", Visita.Fecha.ToShortDateString)

            cambios = False
        Else
            Mensajin.MostrarMensajin("NO SE ENCONTRÓ ESTA VISITA", "R", 3000)
        End If

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ButtonCancelar_Click(sender As Object, e As EventArgs) Handles ButtonCancelar.Click
        Me.Close()
    End Sub

    Private Sub ButtonGrabar_Click(sender As Object, e As EventArgs) Handles ButtonGrabar.Click
        ' The result is ignored; Salvar already shows its own success or error message.
        Salvar()
    End Sub

    Private Sub FormEnfermeriaVisita_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        'En caso de haberse grabado ahora, o modificado una visita, entonces recargamos los datos del formulario FormEnfermeriaHistorico (si está abierto) de ese paciente
        If seGrabo Then
            Try
                ' The new instance serves only to obtain the type; the match also requires the
                ' name suffix, e.g. patient 12 needs the name FormEnfermeriaHistorico12.
                Dim formHistorico As New FormEnfermeriaHistorico
                Dim formBuscado = FormMain.MdiChildren.FirstOrDefault(Function(x) x.GetType() = formHistorico.GetType())

                If formBuscado IsNot Nothing Then
                    'Si el formulario existe
                    If formBuscado.Name = String.Format("FormEnfermeriaHistorico{0}", idPaciente.ToString) Then
                        DirectCast(formBuscado, FormEnfermeriaHistorico).RecargarDatos()
                    End If
                End If
            Catch ex As Exception
                ' Errors are logged and the form still closes.
                SalvarError("FormEnfermeriaVisita_Closing :: Al actualizar el histórico de enfermería" & vbCrLf & ex.Message)
            End Try
        End If
    End Sub
End Class
