Public Class FormBiopsiaFechas
    ''' <summary>
    ''' Tipo sets the caption and is passed unchanged to ActualizarFecha; only "ENVIO", "RESULTADO"
    ''' and "INFORMADO" change the label, and any other value leaves its designer text.
    ''' </summary>
    Public Property Tipo As String = ""
    Public Property Id As Integer = 0
    Public Property Paciente As String = ""
    ''' <summary>
    ''' SeGrabo becomes True only after an update returns more than zero, so the caller can read it
    ''' once the form has closed.
    ''' </summary>
    Public Property SeGrabo As Boolean = False
    Private Sub FormBiopsiaFechas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Select Case Tipo
            Case "ENVIO"
            LabelLeyendaFecha.Text = "FECHA DE ENVÍO"
            Case "RESULTADO"
            LabelLeyendaFecha.Text = "FECHA RESULTADO"
            Case "INFORMADO"
            LabelLeyendaFecha.Text = "FECHA PACIENTE INFORMADO"
        End Select
        LabelId.Text = $"ID: {Id.ToString}"
        LabelPaciente.Text = Paciente
    End Sub

    Private Sub ButtonCancelar_Click(sender As Object, e As EventArgs) Handles ButtonCancelar.Click
        Me.Close()
    End Sub

    Private Sub ButtonActualizar_Click(sender As Object, e As EventArgs) Handles ButtonActualizar.Click
        Me.Cursor = Cursors.WaitCursor
        Dim mConsulta As New ClaseLaboratorio
        ' ToShortDateString drops the time part, and the string is converted back to Date, leaving
        ' midnight of the chosen day.
        Dim mFecha As Date = DtpFecha.Value.ToShortDateString
        ' If the result is zero or less, the form stays open and shows a message so the user can
        ' retry.
        If mConsulta.ActualizarFecha(Tipo, mFecha, Id) > 0 Then
            SeGrabo = True
            Me.Close()
        Else
            MsgBox("Error al actualizar la fecha")
        End If
        Me.Cursor = Cursors.Default
    End Sub
End Class
