' Fills an about dialog with the product version, a company link, a manual link and a licence
' status label. The label's text and colour come from the global flags AlquilerEnModo,
' RegistradoOK and DemoDiasRestantes. Clicking the label opens FormModoAlquiler or FormRegistro,
' depending on the mode. Double-clicking the developer label swaps this dialog for FormScriptBd.
Imports System.IO
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.ApplicationServices

Public Class FormAcercaDe

    Private Sub FrmAcercaDe_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LinkLabel1.Text = miEmpresaWeb
        'Version del Programa LanteVia
        Dim f As New FileInfo(Application.ExecutablePath)
        LabVer.Text = "Versión: " & Me.ProductVersion
        ' Rental mode is checked first, so it takes precedence over RegistradoOK. The end date is
        ' the configuration value passed through Desencriptar and then ConvertirNumeroFecha.
        If AlquilerEnModo Then
            Dim c As New claseRegistro
            Dim mDato As String = ""
            Try
                mDato = "Fin: " & ConvertirNumeroFecha(c.Desencriptar(pConfiguracion.VerticalClave("FFA", "?", False)))
            Catch ex As Exception
                ' Any failure while reading or converting leaves just "Modo alquiler." with no end
                ' date, so the dialog still loads.
                mDato = ""
            End Try
            LabRegistro.Text = "Modo alquiler." & mDato
            LabRegistro.ForeColor = Color.Green
        Else
            If RegistradoOK Then
                LabRegistro.Text = "Aplicación activada"
                LabRegistro.ForeColor = Color.Green
            Else
                Dim mDiasRestantes As String = ""
                ' A negative count is shown as 0; for example, -3 displays "0".
                If DemoDiasRestantes < 0 Then
                    mDiasRestantes = "0"
                Else
                    mDiasRestantes = DemoDiasRestantes.ToString
                End If
                LabRegistro.Text = "Modo DEMO. Nº días restantes: " & mDiasRestantes
                LabRegistro.ForeColor = Color.Red
            End If
        End If
    End Sub

    Private Sub BtnAceptar_Click(sender As Object, e As EventArgs) Handles BtnAceptar.Click
        Me.Close()
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        System.Diagnostics.Process.Start(miEmpresaWeb)
        LinkLabel1.LinkVisited = True
    End Sub

    Private Sub LabRegistro_Click(sender As Object, e As EventArgs) Handles LabRegistro.Click
        If AlquilerEnModo Then
            Dim aFrm As New FormModoAlquiler
            aFrm.ShowDialog()
            ' The label is refreshed only when the rental dialog reports a valid licence;
            ' otherwise the previous text stays.
            If aFrm.AlquilerLicenciaOK Then
                Dim c As New claseRegistro
                Dim mDato As String = ""
                Try
                    mDato = "Fin: " & ConvertirNumeroFecha(c.Desencriptar(pConfiguracion.VerticalClave("FFA", "?", False)))
                Catch ex As Exception
                    mDato = ""
                End Try
                LabRegistro.Text = "Modo alquiler." & mDato
                LabRegistro.ForeColor = Color.Green
            End If
            aFrm.Dispose()
        Else
            If RegistradoOK = True Then
                MsgBox("¡Aplicación registrada!", vbInformation)
                Exit Sub
            End If
            Dim aFrm As New FormRegistro
            ' The value must be set before ShowDialog, which blocks until FormRegistro closes.
            aFrm.valorAcodificar = pConfiguracion.VerticalClave("CIF", "?", False)
            aFrm.ShowDialog()
            aFrm.Dispose()
        End If
    End Sub

    Private Sub LinManual_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinManual.LinkClicked
        System.Diagnostics.Process.Start(miEmpresaUrlLanteViaManual)
        LinManual.LinkVisited = True
    End Sub

    Private Sub LabelDesarrolloDe_DoubleClick(sender As Object, e As EventArgs) Handles LabelDesarrolloDe.DoubleClick
        Dim aFrm As New FormScriptBd
        ' Opened modeless as an MDI child of FormMain, after which this dialog closes itself.
        aFrm.MdiParent = FormMain
        aFrm.Show()
        Me.Close()
    End Sub
End Class
