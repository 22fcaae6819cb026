' Shows and edits the evolution text of one patient. Load reads the Paciente row whose cp equals
' pacienteId, and Grabar writes the text back to that row. hayCambios tracks unsaved edits: Load
' clears it after filling the box, TextChanged sets it, a successful save clears it, and Closing
' offers to save while it is still set.
Imports System.ComponentModel

''' <summary>
''' The patient's evolution text (Paciente.Evolucion). One window per patient, named
''' Evolucion plus the cp by its callers.
''' </summary>
Public Class FormEvolucion

    ''' <summary>
    ''' This must be set before the form loads. It is the cp used both to read and to update the
    ''' Paciente row.
    ''' </summary>
    Public pacienteId As Integer = 0
    Dim claseBD As New ClassBD
    Dim hayCambios As Boolean = False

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

    Private Sub TimerMensajin_Tick(sender As Object, e As EventArgs) Handles TimerMensajin.Tick
        TimerMensajin.Enabled = False
        LabelMensajin.Text = ""
        LabelMensajin.Visible = False
    End Sub

    Private Sub FormEvolucion_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Left = 0
        Me.Top = 0
        Me.BackColor = My.Settings.ColorFormPrincipal
        ' Only the labels inside PanelUp take the configured label colour.
        For Each ctl As Control In PanelUp.Controls
            If TypeOf ctl Is Label Then ctl.ForeColor = My.Settings.ColorLabelPrincipal
        Next

        claseBD.comandoSql = "SELECT Nombre, Apellidos, Evolucion FROM Paciente WHERE cp=@p1"
        claseBD.listaParametros = New Dictionary(Of String, Object)
        claseBD.listaParametros.Add("@p1", pacienteId)
        Dim registro As DataRow = claseBD.ObtenerRegistro(ccLanteVia, claseBD.comandoSql, claseBD.listaParametros)

        ' With no matching row the box stays empty, and a later Grabar updates no row and so
        ' reports ERROR AL GRABAR.
        If registro IsNot Nothing Then
            LabelPaciente.Text = registro.Item("Apellidos").ToString & " " & registro.Item("Nombre").ToString
            TextBoxEvolucion.Text = registro.Item("Evolucion").ToString
        End If
        Me.Text = "Evolución de " & LabelPaciente.Text
        ' Filling the box raised TextChanged.
        hayCambios = False
    End Sub

    Private Sub TextBoxEvolucion_TextChanged(sender As Object, e As EventArgs) Handles TextBoxEvolucion.TextChanged
        hayCambios = True
    End Sub

    ''' <summary>
    ''' Writes the text to the patient. True only when something was saved.
    ''' </summary>
    Public Function Grabar() As Boolean
        ' Callers get False both when there is nothing to save and when saving fails.
        If Not hayCambios Then
            Mensajin("NO HAY CAMBIOS")
            Return False
        End If

        claseBD.comandoSql = "UPDATE Paciente SET Evolucion=@p1 WHERE cp=@p2"
        claseBD.listaParametros = New Dictionary(Of String, Object)
        claseBD.listaParametros.Add("@p1", TextBoxEvolucion.Text)
        claseBD.listaParametros.Add("@p2", pacienteId)
        claseBD.respComando = claseBD.EjecutarComando(ccLanteVia, claseBD.comandoSql, claseBD.listaParametros, False)

        If claseBD.respComando > 0 Then
            Mensajin("GRABACIÓN SATISFACTORIA", False)
            ' Clearing the flag here keeps Closing from asking again about text that is already
            ' saved.
            hayCambios = False
            Return True
        End If
        Mensajin("ERROR AL GRABAR")
        Return False
    End Function

    Private Sub ButtonGrabar_Click(sender As Object, e As EventArgs) Handles ButtonGrabar.Click
        Grabar()
    End Sub

    ''' <summary>
    ''' Answering No closes the form and discards the edits. If the save fails, the form still
    ''' closes, because e.Cancel is never set.
    ''' </summary>
    Private Sub FormEvolucion_Closing(sender As Object, e As CancelEventArgs) Handles MyBase.Closing
        If hayCambios Then
            If MessageBox.Show("Hay cambios sin confirmar." & vbNewLine & "¿Desea grabar estos cambios al salir?", "Comprobaciones", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Grabar()
            End If
        End If
    End Sub

End Class
