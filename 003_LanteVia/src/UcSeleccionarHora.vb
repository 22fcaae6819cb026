''' <summary>
''' A time picker control: two labels hold a two-digit hour and minute, and step buttons move them
''' up or down by the whole number in the clicked button's Tag, wrapping at 24 hours and 60 minutes.
''' Carga should run after Intervalo and HoraInicial are set. It labels and tags the interval
''' buttons and seeds the labels from HoraInicial. OK joins the labels as "HH:mm" into
''' HoraSeleccionada, copies that text to ObjetoDestino and hides the control, while Cancel only
''' hides it.
''' </summary>
Public Class UcSeleccionarHora
    Private _HoraSeleccionada As String = ""
    Private _HoraInicial As String = ""
    Private _ObjetoDestino As Object = Nothing ' TextBox o Label  , ambos tienen propiedad Text
    ''' <summary>
    ''' When true, Carga moves the starting time five minutes ahead before showing it.
    ''' </summary>
    Private _SumarMinuto As Boolean = True
    ''' <summary>
    ''' Minute step for the two interval buttons, which takes effect only when Carga runs.
    ''' </summary>
    Private _Intervalo As Integer = 1
    Private ReadOnly padChar As Char = "0"c

    Public Property HoraSeleccionada As String
        Get
            Return _HoraSeleccionada
        End Get
        Set(ByVal Value As String)
            _HoraSeleccionada = Value
        End Set
    End Property

    Public Property HoraInicial As String
        Get
            Return _HoraInicial
        End Get
        Set(ByVal Value As String)
            _HoraInicial = Value
        End Set
    End Property

    Public Property ObjetoDestino As Object
        Get
            Return _ObjetoDestino
        End Get
        Set(value As Object)
            _ObjetoDestino = value
        End Set
    End Property

    Public Property SumarMinuto As Boolean
        Get
            Return _SumarMinuto
        End Get
        Set(value As Boolean)
            _SumarMinuto = value
        End Set
    End Property

    Public Property Intervalo As Integer
        Get
            Return _Intervalo
        End Get
        Set(value As Integer)
            _Intervalo = value
        End Set
    End Property

    Private Sub HorasMas(sender As Object, e As EventArgs) Handles ButtonHoraMas.Click, ButtonHoraMasTres.Click
        ' The step comes from the clicked button's Tag. From 22 with a Tag of 3, the sum 25
        ' reaches 24, so the hour becomes 01.
        Dim n As Integer = CType(CType(sender, Button).Tag, Integer)
        Dim h As Integer = CType(LabelHora.Text, Integer)

        If h + n >= 24 Then
            h = h + n - 24
        Else
            h = h + n
        End If
        ' Padding turns 1 into "01", keeping the two-digit form that ButtonOk joins into the
        ' result.
        LabelHora.Text = CStr(h).PadLeft(2, padChar)
    End Sub

    Private Sub HoraMenos(sender As Object, e As EventArgs) Handles ButtonHoraMenos.Click, ButtonHoraMenosTres.Click
        Dim n As Integer = CType(CType(sender, Button).Tag, Integer)
        Dim h As Integer = CType(LabelHora.Text, Integer)

        ' Wraps round midnight: from 01, "- 3" gives 22.
        If h - n < 0 Then
            h = h - n + 24
        Else
            h = h - n
        End If
        LabelHora.Text = CStr(h).PadLeft(2, padChar)
    End Sub

    Private Sub MinutosMas(sender As Object, e As EventArgs) Handles ButtonMinutosMas.Click, ButtonMinutosMasUno.Click, ButtonMinutosMasCinco.Click
        Dim n As Integer = CType(CType(sender, Button).Tag, Integer)
        Dim m As Integer = CType(LabelMinutos.Text, Integer)

        ' Wraps round the hour without carrying: 57 plus 5 gives 02, and the hour is not changed.
        If m + n >= 60 Then
            m = m + n - 60
        Else
            m = m + n
        End If
        LabelMinutos.Text = CStr(m).PadLeft(2, padChar)
    End Sub

    Private Sub MinutosMenos(sender As Object, e As EventArgs) Handles ButtonMinutosMenos.Click, ButtonMinutosMenosUno.Click, ButtonMinutosMenosCinco.Click
        Dim n As Integer = CType(CType(sender, Button).Tag, Integer)
        Dim m As Integer = CType(LabelMinutos.Text, Integer)
        ' Wraps round the hour: from 02, "- 5" gives 57.
        If m - n < 0 Then
            m = m - n + 60
        Else
            m = m - n
        End If
        LabelMinutos.Text = CStr(m).PadLeft(2, padChar)
    End Sub

    Private Sub ButtonOk_Click(sender As Object, e As EventArgs) Handles ButtonOk.Click
        ' HoraSeleccionada is set even when no destination is given.
        HoraSeleccionada = LabelHora.Text + ":" + LabelMinutos.Text
        If Not ObjetoDestino Is Nothing Then
            ' Text is written only when the runtime type name is exactly Label or TextBox. Any
            ' other object, including a subclass with a different name, receives nothing.
            Select Case ObjetoDestino.GetType().Name
                Case "Label"
                    CType(ObjetoDestino, Label).Text = HoraSeleccionada
                Case "TextBox"
                    CType(ObjetoDestino, TextBox).Text = HoraSeleccionada
            End Select
        End If
        ' The control hides itself rather than being disposed, so the same instance can be shown
        ' again.
        Me.Visible = False
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles ButtonCancela.Click
        Me.Visible = False
    End Sub

    Public Sub Carga()
        ' Both interval buttons take their step from Intervalo through Tag, which MinutosMas and
        ' MinutosMenos read. With the default of 1, they show "- 1" and "+ 1".
        ButtonMinutosMenos.Text = $"- {Intervalo.ToString()}"
        ButtonMinutosMenos.Tag = Intervalo
        ButtonMinutosMas.Text = $"+ {Intervalo.ToString()}"
        ButtonMinutosMas.Tag = Intervalo
        If Not String.IsNullOrEmpty(HoraInicial) Then
            Dim arr() As String = Split(HoraInicial, ":")
            ' A value without a colon leaves the labels as they were.
            If arr.Length > 1 Then
                Dim h As Integer = CType(arr(0), Integer)
                Dim m As Integer = CType(arr(1), Integer)
                ' With 10:20, the start becomes 10:25. With 10:57, it rounds up to 11:00 instead
                ' of 11:02. With 23:58, the hour also wraps, giving 00:00.
                If SumarMinuto Then
                    If m + 5 > 59 Then
                        m = 0
                        h = h + 1
                        If h > 23 Then
                            h = 0
                        End If
                    Else
                        m = m + 5
                    End If
                End If
                LabelHora.Text = CStr(h).PadLeft(2, padChar)
                LabelMinutos.Text = CStr(m).PadLeft(2, padChar)
            End If
        End If
    End Sub
End Class
