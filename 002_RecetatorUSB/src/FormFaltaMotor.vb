''' <summary>
''' Tells the user the program cannot continue without a required database engine and gives the
''' download address. On load it centres itself on the primary screen and fills the label and text
''' box. Button1 tries to open the address, reporting any failure in a message box. Both buttons
''' then close the form through Salir.
''' </summary>
Public Class FormFaltaMotor
    Dim localNombreApp As String = "RecetatorUSB"

    'Require tener instslado motor de bases Microsoft utilizado por Access

    Private Sub FormFaltaMotor_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        ''CENTRAR EL FORMULARIO
        Dim r As Rectangle = My.Computer.Screen.Bounds
        ' Integer division halves the leftover space: a 1920-pixel screen and an 800-pixel form
        ' give xPos 560.
        Dim xPos = (r.Width - Me.Width) \ 2
        Dim yPos = (r.Height - Me.Height) \ 2
        Location = New Point(xPos, yPos)


        Label1.Text = localNombreApp & " " & "no puede continuar su ejecución." & vbCrLf & "Su sistema necesita el motor de bases de datos Access de Microsoft." & vbCrLf & "Debe descargar e instalar este componente." & vbCrLf & vbCrLf & "IMPORTANTE: En la página de descarga se le ofrece versiones para 32 y 64 Bits como puede ver en la siguiente imagen." & vbCrLf & "DEBE SELECCIONAR LA VERSIÓN ACORDE CON LA VERSIÓN DE SU SISTEMA OPERATIVO WINDOWS." & vbCrLf & "Una vez instalado este componente ejecute de nuevo " & localNombreApp


        TextBox1.Text = "https://www.microsoft.com/es-ES/download/details.aspx?id=13255"

    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Try
            Diagnostics.Process.Start("https://www.microsoft.com/es-ES/download/details.aspx?id=13255")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try

        ' Runs even after a failure, so the form closes whether or not the page opened.
        Salir()


    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Salir()
    End Sub

    Private Sub Salir()
        Me.Close()
    End Sub
End Class
