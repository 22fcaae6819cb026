''' <summary>
''' Licencia en modo alquiler: la fecha de fin del alquiler se guarda cifrada en la clave FFA de la
''' configuración vertical. AlquilerLicenciaOK es True sólo si esa fecha no ha pasado.
''' </summary>
Public Class FormModoAlquiler
    ''' <summary>
    ''' ComprobarAlquiler sets this and resets it to False at the start of each check.
    ''' </summary>
    Public AlquilerLicenciaOK As Boolean = False

    Private Sub FormModoAlquiler_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = My.Settings.ColorFormPrincipal
        For Each ctl As Control In Me.Controls
            ' LabelEstado is skipped because its colour is set below from the result of the check.
            If TypeOf ctl Is Label AndAlso ctl.Name <> "LabelEstado" Then ctl.ForeColor = My.Settings.ColorLabelPrincipal
        Next
        LinkLabelRenovar.Text = miEmpresaUrlAlquiler

        If ComprobarAlquiler() Then
            LabelEstado.ForeColor = Color.Green
            LabelEstado.Text = String.Format("Alquiler al corriente. Fin: {0}. Días restantes: {1}", AlquilerFin, AlquilerDiasRestantes)
        Else
            LabelEstado.ForeColor = Color.Red
            ' AlquilerFin is empty when FFA did not give a usable number. A number that converts
            ' to text but fails to parse leaves AlquilerFin filled, so the "finalizó" message is
            ' shown with that text.
            If String.IsNullOrEmpty(AlquilerFin) Then
                LabelEstado.Text = "No consta la fecha de fin del alquiler."
            Else
                LabelEstado.Text = String.Format("El alquiler finalizó el {0}. Debe renovarlo.", AlquilerFin)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lee la fecha de fin del alquiler (FFA) y actualiza AlquilerFin, AlquilerDiasRestantes,
    ''' AlquilerAlCorriente y AlquilerLicenciaOK.
    ''' </summary>
    Public Function ComprobarAlquiler() As Boolean
        Dim claseProteccion As New claseRegistro
        Dim fechaFin As Date
        ' All outputs are reset first, so a value that can't be read leaves them in the not-valid
        ' state.
        AlquilerLicenciaOK = False
        AlquilerFin = ""
        AlquilerDiasRestantes = 0

        Dim numeroFecha As String = claseProteccion.Desencriptar(pConfiguracion.VerticalClave("FFA", "?", False))
        ' Only a numeric value of at least 7 characters is passed to ConvertirNumeroFecha.
        If numeroFecha.Length >= 7 AndAlso IsNumeric(numeroFecha) Then
            AlquilerFin = ConvertirNumeroFecha(numeroFecha)
            ' Only day/month/year text is accepted, with a one- or two-digit day and a two-digit
            ' month.
            If Date.TryParseExact(AlquilerFin, {"dd/MM/yyyy", "d/MM/yyyy"}, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, fechaFin) Then
                AlquilerDiasRestantes = CInt(DateDiff(DateInterval.Day, Now.Date, fechaFin))
                ' The last day itself still counts: it gives 0 days, which is valid, and the day
                ' after gives -1, which is not.
                AlquilerLicenciaOK = AlquilerDiasRestantes >= 0
            End If
        End If

        ' The shared flag AlquilerAlCorriente is set to the same result.
        AlquilerAlCorriente = AlquilerLicenciaOK
        Return AlquilerLicenciaOK
    End Function

    Private Sub ButtonCerrar_Click(sender As Object, e As EventArgs) Handles ButtonCerrar.Click
        Me.Close()
    End Sub

    Private Sub LinkLabelRenovar_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabelRenovar.LinkClicked
        Try
            System.Diagnostics.Process.Start(miEmpresaUrlAlquiler)
        Catch ex As Exception
            SalvarError("FormModoAlquiler :: LinkLabelRenovar" & vbNewLine & ex.Message)
        End Try
    End Sub
End Class
