''' <summary>
''' Edits the four alerts of a patient (Paciente.Alerta1..4). The caller passes the alerts in
''' htAlertas (keys 1 to 4); a save writes them to the patient and into the same table, and sets
''' seGrabo so the caller refreshes its alert label.
''' </summary>
Public Class FormPacienteAlertas

    Public pacienteCp As Integer = 0
    Public pacienteNombre As String = ""
    Public htAlertas As Hashtable = Nothing
    ''' <summary>
    ''' False from a new visit or a list of processes, True from an existing visit or history.
    ''' </summary>
    Public modo As Boolean = False
    Public seGrabo As Boolean = False

    Dim claseBD As New ClassBD

    Public Sub Mensajin(Mensaje As String, Optional Color As Boolean = True)
        TimerMensajin.Enabled = False
        LabelMensajin.Text = Mensaje
        If Color Then
            LabelMensajin.ForeColor = System.Drawing.Color.Red
        Else
            LabelMensajin.ForeColor = System.Drawing.Color.GreenYellow
        End If
        LabelMensajin.Visible = True
        TimerMensajin.Enabled = True
    End Sub

    Private Sub TimerMensajin_Tick(sender As Object, e As EventArgs) Handles TimerMensajin.Tick
        TimerMensajin.Enabled = False
        LabelMensajin.Text = ""
        LabelMensajin.Visible = False
    End Sub

    Private Sub FormPacienteAlertas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = My.Settings.ColorFormPrincipal
        For Each ctl As Control In Me.Controls
            If TypeOf ctl Is Label Then ctl.ForeColor = My.Settings.ColorLabelPrincipal
        Next

        LabelPaciente.Text = pacienteNombre
        Me.Text = "Alertas de " & pacienteNombre

        If htAlertas Is Nothing Then htAlertas = New Hashtable
        TextBoxAlerta1.Text = LeerAlerta(1)
        TextBoxAlerta2.Text = LeerAlerta(2)
        TextBoxAlerta3.Text = LeerAlerta(3)
        TextBoxAlerta4.Text = LeerAlerta(4)
    End Sub

    Private Function LeerAlerta(numero As Integer) As String
        If htAlertas.ContainsKey(numero) AndAlso Not IsDBNull(htAlertas(numero)) AndAlso htAlertas(numero) IsNot Nothing Then
            Return CStr(htAlertas(numero))
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Writes the four boxes to the patient. True when the row was updated.
    ''' </summary>
    Public Function Grabar() As Boolean
        claseBD.comandoSql = "UPDATE Paciente SET Alerta1=@p1, Alerta2=@p2, Alerta3=@p3, Alerta4=@p4 WHERE cp=@p5"
        claseBD.listaParametros = New Dictionary(Of String, Object)
        claseBD.listaParametros.Add("@p1", TextBoxAlerta1.Text)
        claseBD.listaParametros.Add("@p2", TextBoxAlerta2.Text)
        claseBD.listaParametros.Add("@p3", TextBoxAlerta3.Text)
        claseBD.listaParametros.Add("@p4", TextBoxAlerta4.Text)
        claseBD.listaParametros.Add("@p5", pacienteCp)
        claseBD.respComando = claseBD.EjecutarComando(ccLanteVia, claseBD.comandoSql, claseBD.listaParametros, False)

        If claseBD.respComando > 0 Then
            htAlertas(1) = TextBoxAlerta1.Text
            htAlertas(2) = TextBoxAlerta2.Text
            htAlertas(3) = TextBoxAlerta3.Text
            htAlertas(4) = TextBoxAlerta4.Text
            seGrabo = True
            Return True
        End If
        Mensajin("ERROR AL GRABAR LAS ALERTAS")
        Return False
    End Function

    Private Sub ButtonGrabar_Click(sender As Object, e As EventArgs) Handles ButtonGrabar.Click
        If Grabar() Then Me.Close()
    End Sub

    Private Sub ButtonCancelar_Click(sender As Object, e As EventArgs) Handles ButtonCancelar.Click
        Me.Close()
    End Sub

End Class
