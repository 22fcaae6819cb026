' Loads, shows and saves one patient's background record (medication, personal, family and
' biological notes) in the Antecedentes table through ClassBD. On load it colours the form from
' settings, reads the row for pacienteId, fills the four text boxes and clears the change flag.
' Any edit sets hayCambios, and Grabar inserts a row when no Id is known or updates it otherwise,
' reporting through the timed message label. Closing with pending changes offers to save, and the
' caller must set pacienteId, pacienteNombre and pacienteEdad before the form loads.
Imports System.ComponentModel

Public Class FormAntecedentes

    ''' <summary>
    ''' Set by the caller before showing the form; CargaDatos filters by pacienteId, and the name
    ''' and age are only displayed.
    ''' </summary>
    Public pacienteId As Integer = 0
    Public pacienteNombre As String = ""
    Public pacienteEdad As String = ""
    Dim claseBD As New ClassBD
    ''' <summary>
    ''' Set by every TextChanged of the four boxes, including changes made by PresentaDatos itself,
    ''' which is why Load clears it afterwards.
    ''' </summary>
    Dim hayCambios As Boolean = False
    Dim registro As DataRow = Nothing
    ''' <summary>
    ''' Stays 0 while no row exists for the patient; Grabar uses this to choose INSERT over UPDATE.
    ''' </summary>
    Dim antecedentesId As Integer = 0

    ''' <summary>
    ''' Red by default, green-yellow when Color is False; the timer is switched off and on again so
    ''' each new message gets a full interval before PararMensajin hides it.
    ''' </summary>
    Public Sub Mensajin(Mensaje As String, Optional Color As Boolean = True)
        TimerMensajin.Enabled = False
        LabelMensajin.Text = Mensaje
        If Color Then
            LabelMensajin.ForeColor = System.Drawing.Color.Red
        Else
            LabelMensajin.ForeColor = System.Drawing.Color.GreenYellow
        End If
        LabelMensajin.BringToFront()
        LabelMensajin.Visible = True
        TimerMensajin.Enabled = True
    End Sub

    Private Sub PararMensajin()
        TimerMensajin.Enabled = False
        LabelMensajin.Text = ""
        LabelMensajin.Visible = False
    End Sub

    Private Sub TimerMensajin_Tick(sender As Object, e As EventArgs) Handles TimerMensajin.Tick
        PararMensajin()
    End Sub

    Private Sub LabelMensajin_Click(sender As Object, e As EventArgs) Handles LabelMensajin.Click
        PararMensajin()
    End Sub

    Private Sub FormAntecedentes_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.Left = 0
        Me.Top = 0

        Me.BackColor = My.Settings.ColorFormPrincipal
        '--coloreando las etiquetas--
        For Each ctl As Control In Me.Controls
            If TypeOf ctl Is Label Then
                ctl.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        For Each ctl As Control In PanelUp.Controls
            If TypeOf ctl Is Label Then
                ctl.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        CargaDatos()
        PresentaDatos()
        ' Needed because filling the boxes fired AsignaCambios; without it, closing an untouched
        ' form would ask to save.
        hayCambios = False

    End Sub

    Private Function CargaDatos() As Boolean
        claseBD.comandoSql = "SELECT * FROM Antecedentes WHERE PacienteId=@p1"
        claseBD.listaParametros = New Dictionary(Of String, Object)
        claseBD.listaParametros.Add("@p1", pacienteId)
        registro = claseBD.ObtenerRegistro(ccLanteVia, claseBD.comandoSql, claseBD.listaParametros)
        If registro IsNot Nothing Then
            ' A found row makes later saves update this Id instead of inserting a second row for
            ' the patient.
            antecedentesId = CInt(registro.Item("Id"))
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub PresentaDatos()
        '--presentando datos--
        LabelPaciente.Text = pacienteNombre
        LabelEdad.Text = pacienteEdad
        ' The boxes are filled only when CargaDatos found a row; a new patient starts with empty
        ' boxes.
        If antecedentesId > 0 Then
            TextBoxMedicacion.Text = CStr(registro.Item("Medicacion"))
            TextBoxPersonales.Text = CStr(registro.Item("Personales"))
            TextBoxFamiliares.Text = CStr(registro.Item("Familiares"))
            TextBoxBiologicos.Text = CStr(registro.Item("Biologicos"))
        End If

        Me.Text = "Antecedentes de " & pacienteNombre
    End Sub

    Private Sub MostrarVentanaPredefinidos(sender As Object, e As EventArgs) Handles ButtonPredefinidosMedicacion.Click, ButtonPredefinidosPersonales.Click, ButtonPredefinidosFamiliares.Click, ButtonPredefinidosBiologicos.Click
        'llamar a la ventana
        Dim paramTextBox As TextBox = Nothing
        Dim paramTitulo As String = ""
        Dim paramCampo As String = ""
        ' The four buttons share this handler, so the button name picks the dialog title, the
        ' field name passed to FormOpciones and the box that receives the result.
        Select Case CType(sender, Button).Name
            Case "ButtonPredefinidosMedicacion"
                paramTitulo = "Antecedentes de medicación"
                paramCampo = "AntecedentesMedicacion"
                paramTextBox = TextBoxMedicacion
            Case "ButtonPredefinidosPersonales"
                paramTitulo = "Antecedentes personales"
                paramCampo = "AntecedentesPersonales"
                paramTextBox = TextBoxPersonales
            Case "ButtonPredefinidosFamiliares"
                paramTitulo = "Antecedentes familiares"
                paramCampo = "AntecedentesFamiliares"
                paramTextBox = TextBoxFamiliares
            Case "ButtonPredefinidosBiologicos"
                paramTitulo = "Antecedentes biológicos"
                paramCampo = "AntecedentesBiologicos"
                paramTextBox = TextBoxBiologicos
        End Select
        Dim vPredefinidos As New FormOpciones With {.Ventana = "FormAntecedentes", .Titulo = paramTitulo, .Campo = paramCampo, .LimiteTexto = -1}
        vPredefinidos.ShowDialog()
        ' An empty or Nothing result leaves the box untouched. Otherwise a blank box is replaced,
        ' and a box with text gets a new line added: "Aspirina" plus "Ibuprofeno" gives "Aspirina"
        ' and "Ibuprofeno" on two lines.
        If Not String.IsNullOrEmpty(vPredefinidos.ValorRetornado) Then
            If paramTextBox.Text.Trim.Length = 0 Then
                paramTextBox.Text = vPredefinidos.ValorRetornado
            Else
                paramTextBox.AppendText(vbNewLine & vPredefinidos.ValorRetornado)
            End If
            ' Puts the caret after the inserted text so typing continues at the end.
            paramTextBox.SelectionStart = paramTextBox.Text.Length + 1
        End If
        vPredefinidos.Dispose()
        paramTextBox.Focus()

    End Sub

    Private Sub FormAntecedentes_Closing(sender As Object, e As CancelEventArgs) Handles MyBase.Closing
        ' Answering No closes without saving, and the close is never cancelled here, so the form
        ' closes whatever Grabar returns.
        If hayCambios Then
            If MessageBox.Show("Hay cambios sin confirmar." & vbNewLine & "¿Desea grabar estos cambios al salir?", "Comprobaciones", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Grabar()
            End If
        End If
    End Sub

    Private Sub AsignaCambios(sender As Object, e As EventArgs) Handles TextBoxMedicacion.TextChanged, TextBoxPersonales.TextChanged, TextBoxFamiliares.TextChanged, TextBoxBiologicos.TextChanged
        hayCambios = True
    End Sub

    Private Function Grabar() As Boolean

        If hayCambios Then

            If antecedentesId = 0 Then

                claseBD.comandoSql = "INSERT INTO Antecedentes (PacienteId,Medicacion,Personales,Familiares,Biologicos) VALUES (@p1,@p2,@p3,@p4,@p5)"
                claseBD.listaParametros = New Dictionary(Of String, Object)
                claseBD.listaParametros.Add("@p1", pacienteId)
                claseBD.listaParametros.Add("@p2", TextBoxMedicacion.Text)
                claseBD.listaParametros.Add("@p3", TextBoxPersonales.Text)
                claseBD.listaParametros.Add("@p4", TextBoxFamiliares.Text)
                claseBD.listaParametros.Add("@p5", TextBoxBiologicos.Text)
                ' A positive result is stored as the new row Id, so a second save in the same
                ' session runs the UPDATE branch rather than inserting again.
                claseBD.respComando = claseBD.EjecutarComando(ccLanteVia, claseBD.comandoSql, claseBD.listaParametros, True)
                If claseBD.respComando > 0 Then
                    antecedentesId = claseBD.respComando
                End If

            Else

                claseBD.comandoSql = "UPDATE Antecedentes SET Medicacion=@p1,Personales=@p2,Familiares=@p3,Biologicos=@p4 WHERE Id=@p5"
                claseBD.listaParametros = New Dictionary(Of String, Object)
                claseBD.listaParametros.Add("@p1", TextBoxMedicacion.Text)
                claseBD.listaParametros.Add("@p2", TextBoxPersonales.Text)
                claseBD.listaParametros.Add("@p3", TextBoxFamiliares.Text)
                claseBD.listaParametros.Add("@p4", TextBoxBiologicos.Text)
                claseBD.listaParametros.Add("@p5", antecedentesId)
                claseBD.respComando = claseBD.EjecutarComando(ccLanteVia, claseBD.comandoSql, claseBD.listaParametros, False)

            End If

            ' Both branches treat a positive respComando as success; clearing hayCambios then
            ' stops the close prompt from asking again.
            If claseBD.respComando > 0 Then
                Mensajin("GRABACIÓN SATISFACTORIA", False)
                hayCambios = False
                Return True
            Else
                Mensajin("ERROR AL GRABAR")
            End If

        Else
            ' Calling Grabar without edits only shows this message and returns False, with no
            ' database access.
            Mensajin("NO HAY CAMBIOS")
        End If

        Return False

    End Function

    Private Sub FormAntecedentes_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Done in Shown rather than Load because the form must be visible before a control can
        ' take focus.
        TextBoxMedicacion.Focus()
    End Sub

    Private Sub ButtonGrabar_Click(sender As Object, e As EventArgs) Handles ButtonGrabar.Click
        Grabar()
    End Sub

End Class
