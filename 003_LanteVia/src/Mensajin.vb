''' <summary>
''' Shows a temporary message in LabelMensajin. MostrarMensajin sets the text and uses tomato colour
''' for "R" or green-yellow for any other value. It sets the timer interval, 3000 milliseconds by
''' default, then restarts TimerMensajin so an earlier message cannot cut the new one short. The
''' first tick or a click on the label stops the timer and hides and clears the label.
''' </summary>
Public Class Mensajin
    Private Sub Mensajin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LabelMensajin.Text = ""
        LabelMensajin.Visible = False
    End Sub

    Public Sub MostrarMensajin(Mensaje As String, Optional queColor As String = "R", Optional intervalo As Integer = 3000)
        TimerMensajin.Enabled = False
        LabelMensajin.Text = Mensaje
        If queColor = "R" Then
            LabelMensajin.ForeColor = Color.Tomato
        Else
            LabelMensajin.ForeColor = Color.GreenYellow
        End If
        TimerMensajin.Interval = intervalo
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
End Class
