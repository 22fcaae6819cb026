' Configuration screen that gates its tools behind typed keys, reads and saves the practitioner
' mode in the confi_vertical table, and offers reset actions that empty tables, restore default
' settings or delete recetas.xml. The form opens small and only grows to reveal the hidden areas
' when TexClave or a Shift-click key matches. Reset actions set CerrarPrograma, and FormClosing
' then ends the whole process so the new settings are picked up on the next start. The encode and
' decode buttons pass text through CodificaNumeroColegiado and DeCodificaNumeroColegiado.
Imports System.Data.OleDb
Public Class FrmConfiguracion
    ''' <summary>
    ''' Raised by the configuration reset and the XML delete; FormClosing reads it to decide whether
    ''' closing this form terminates the application.
    ''' </summary>
    Dim CerrarPrograma As Boolean = False
    Private Sub BtnCodifica_Click(sender As Object, e As EventArgs) Handles BtnCodifica.Click
        ' A wrong key does not just refuse, it ends the program at once through End.
        If InputBox("clave", "b%") = "CLAVE_CODIFICA" Then
            TexAdescodificar.Text = CodificaNumeroColegiado(TexAcodificar.Text)
        Else
            End
        End If
    End Sub

    Private Sub BtnDecodifica_Click(sender As Object, e As EventArgs) Handles BtnDecodifica.Click
        If DeCodificaNumeroColegiado(TexAdescodificar.Text, TexAcodificar.Text) Then
            LabCodificado.Text = ""
            ' Builds a dotted display of two-character groups; the loop runs up to Length
            ' inclusive, so "ABCDEF" visits i = 0, 2, 4, 6 and yields "AB.CD.EF..", the last Mid
            ' returning empty.
            For i = 0 To TexAdescodificar.Text.Length Step 2
                LabCodificado.Text = LabCodificado.Text & Mid(TexAdescodificar.Text, i + 1, 2) & "."
            Next
            LabDescodificado.Text = TexAcodificar.Text
        Else
            LabCodificado.Text = "ERROR"
            LabDescodificado.Text = TexAcodificar.Text
        End If

    End Sub

    Private Sub BtnRegistrar_Click(sender As Object, e As EventArgs) Handles BtnRegistrar.Click
        FrmRegistro.Show()
        ' Dots are stripped so FrmRegistro receives the bare code without the display separators.
        FrmRegistro.TexCodigo.Text = LabCodificado.Text.Replace(".", "")
        Me.Close()
    End Sub


    Private Sub FrmConfiguracion_Click(sender As Object, e As EventArgs) Handles Me.Click
        ' Only a Shift-click on the form surface reacts; the mode combo is cleared even when the
        ' key is wrong.
        If My.Computer.Keyboard.ShiftKeyDown Then
            If InputBox("Boniato?") = "CLAVE_OCULTA" Then
                Me.Width = 846
                PanOculta.Show()
            End If
            CmbModo.SelectedIndex = -1

        End If
    End Sub

    Private Sub FrmConfiguracion_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If CerrarPrograma Then
            MsgBox("Ahora se va a cerrar el programa para que los cambios surtan efecto.", MsgBoxStyle.Information)
            End
        End If
    End Sub

    Private Sub FrmConfiguracion_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Width = 396
        Me.Height = 275
        ' Stored values "2", "3" and "4" map to combo indexes 1 to 3; any other value, including a
        ' missing row, which CStr turns into an empty string, selects index 0. BtnSalvarModo
        ' applies the inverse mapping.
        Select Case CStr(New OleDbCommand("SELECT valor1 FROM confi_vertical WHERE clave ='MODO MEDICO ODONTOLOGO PODOLOGO'", pConexion).ExecuteScalar)
            Case "2"
                CmbModo.SelectedIndex = 1
            Case "3"
                CmbModo.SelectedIndex = 2
            Case "4"
                CmbModo.SelectedIndex = 3
            Case Else
                CmbModo.SelectedIndex = 0

        End Select


    End Sub

    Private Sub TexClave_KeyUp(sender As Object, e As KeyEventArgs) Handles TexClave.KeyUp
        If e.KeyCode = Keys.Enter Then
            BtnAceptar.PerformClick()
        End If
    End Sub

    Private Sub BtnAceptar_Click(sender As Object, e As EventArgs) Handles BtnAceptar.Click
        ' Compared in lower case, so any capitalisation of the word opens FrmGenerator; closing
        ' this form afterwards ends the program if CerrarPrograma was already set.
        If TexClave.Text.ToLower = "generator" Then
            FrmGenerator.Show()
            Me.Close()
            Return
        End If
        If TexClave.Text = "CLAVE_MAESTRA" Then
            Me.Height = 500
            Me.Width = 846
            PanOculta.Show()
            PanOculta.BringToFront()
            Return
        End If

        ' Daily key: with a dd/MM/yyyy short date the slashes are removed and the century digits
        ' dropped, giving ddMMyy, which is then encoded. The result depends on the machine's
        ' culture date format.
        Dim t = Now.ToShortDateString
        t = t.Replace("/", "")
        t = Mid(t, 1, 4) & Mid(t, 7)
        t = CodificaNumeroColegiado(t)
        ' Only the first six characters are compared, and the typed text is upper-cased first, so
        ' the typed key's case and any extra characters are ignored.
        If Mid(t, 1, 6) = Mid(TexClave.Text.ToUpper, 1, 6) Then
            Me.Width = 846
            Me.Height = 500
            Return
        Else
            Me.Width = 386
            ' Fallback check against the stored access key; this comparison is exact and
            ' case-sensitive.
            Dim clavee As String = CType(GetSettingMV("confi_vertical", "CLAVE ACCESO CONFIGURACION", True, "1234"), String)
            If TexClave.Text = clavee Then
                ' A match only raises the height to 500 and keeps the narrow width, unlike the
                ' daily and master keys, which also widen the form to 846.
                Me.Height = 500
            Else
                ' Any rejected key beeps and clears the box so the user starts again.
                Beep()
                TexClave.Text = ""
            End If


        End If

    End Sub

    Private Sub BtnHoy_Click(sender As Object, e As EventArgs) Handles BtnHoy.Click
        Dim Hoy As String = Now.ToShortDateString
        ' Takes day, month and two-digit year by fixed positions, which assumes a dd/MM/yyyy
        ' layout; it produces the same ddMMyy string that BtnAceptar encodes, so encoding it gives
        ' today's code.
        TexAcodificar.Text = Mid(Hoy, 1, 2) & Mid(Hoy, 4, 2) & Mid(Hoy, 9, 2)

    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles LabClave.Click

    End Sub

    Private Sub BtnBorrarRecetasImpresas_Click(sender As Object, e As EventArgs) Handles BtnBorrarRecetasImpresas.Click
        If MsgBox("Borrar las todas las recetas impresas?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            Cursor = Cursors.WaitCursor
            ' Removes every row with no filter; the Yes/No prompt is the only confirmation.
            Call New OleDbCommand("DELETE FROM recetas_impresas", pConexion).ExecuteNonQuery()
            Cursor = Cursors.Default
            MsgBox("Borrado correcto", MsgBoxStyle.Information)
        End If

    End Sub

    Private Sub BtnBorrarPacientes_Click(sender As Object, e As EventArgs) Handles BtnBorrarPacientes.Click
        If MsgBox("Borrar todos los pacientes?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            Cursor = Cursors.WaitCursor
            Call New OleDbCommand("DELETE FROM pacientes", pConexion).ExecuteNonQuery()
            Cursor = Cursors.Default
            MsgBox("Borrado correcto", MsgBoxStyle.Information)
        End If


    End Sub

    Private Sub BtnBorrarPlantillasRecetas_Click(sender As Object, e As EventArgs) Handles BtnBorrarPlantillasRecetas.Click
        If MsgBox("Borrar todas las plantillas de recetas?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            Cursor = Cursors.WaitCursor
            Call New OleDbCommand("DELETE FROM recetas", pConexion).ExecuteNonQuery()
            Cursor = Cursors.Default
            MsgBox("Borrado correcto", MsgBoxStyle.Information)
        End If

    End Sub

    Private Sub BtnBorrarCofiguracion_Click(sender As Object, e As EventArgs) Handles BtnBorrarCofiguracion.Click


        ' Resets the prescription counter to 1, blanks the practitioner identity fields and
        ' restores default table and column names for the patient database. The restart is then
        ' forced through CerrarPrograma.
        SaveSettingMV("confi_vertical", "CONTADOR DE RECETAS", "1")
        SaveSettingMV("confi_vertical", "NUMERO DE COLEGIADO", "")
        SaveSettingMV("confi_vertical", "NUMERO DE LOTE", "")
        SaveSettingMV("confi_vertical", "ESPECIALIDAD COLEGIADO", "")
        SaveSettingMV("confi_vertical", "NOMBRE COMPLETO COLEGIADO", "")
        SaveSettingMV("confi_vertical", "NIF COLEGIADO", "")
        SaveSettingMV("confi_vertical", "DIRECCION COLEGIADO", "")
        SaveSettingMV("confi_vertical", "MUNICIPIO COLEGIADO", "")
        SaveSettingMV("confi_vertical", "TIPO VIA COLEGIADO", "")
        SaveSettingMV("confi_vertical", "CODIGO POSTAL COLEGIADO", "")
        SaveSettingMV("confi_vertical", "PERMITIR IMPRIMIR RECETAS EN BLANCO", "")
        SaveSettingMV("confi_vertical", "NUMERO COLEGIADO NACIONAL", "")
        SaveSettingMV("confi_vertical", "MODO RECETATOR SOLO", "")
        SaveSettingMV("confi_vertical", "NOMBRE DEL CAMPO DNI", "nif")
        SaveSettingMV("confi_vertical", "RUTA BASE DE DATOS PACIENTE", "")
        SaveSettingMV("confi_vertical", "NOMBRE BASE DE DATOS PACIENTE", "Recetario.accdb")
        SaveSettingMV("confi_vertical", "NOMBRE DEL CAMPO PACIENTE", "nombre")
        SaveSettingMV("confi_vertical", "NOMBRE DEL CAMPO FECHA NACIMIENTO", "nacimiento")
        SaveSettingMV("confi_vertical", "NOMBRE DE LA TABLA PACIENTES", "pacientes")
        SaveSettingMV("confi_vertical", "NOMBRE DEL CAMPO TELEFONO", "telefonos")
        SaveSettingMV("confi_vertical", "NOMBRE DEL CAMPO ID", "id")
        SaveSettingMV("confi_vertical", "NOMBRE DEL CAMPO DIRECCION", "direccion")
        MsgBox("Reseteado correcto.", MsgBoxStyle.Information)
        CerrarPrograma = True

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            ' rutaDatos is joined directly to the file name, so it must already end with a path
            ' separator.
            Kill(rutaDatos & "recetas.xml")
            MsgBox("Borrado correcto.", MsgBoxStyle.Information)
            CerrarPrograma = True

        Catch ex As Exception
            ' Any failure to delete, not only a missing file, lands here, and the program is still
            ' flagged to close.
            MsgBox("No se ha encontrado el fichero. Ahora el programa se va a cerrar.", MsgBoxStyle.Information)
            CerrarPrograma = True
        End Try

    End Sub

    Private Sub BtnConfiguracion_Click(sender As Object, e As EventArgs) Handles BtnConfiguracion.Click
        FrmConfiVerticalListado.Show()
    End Sub

    Private Sub BtnSalvarModo_Click(sender As Object, e As EventArgs) Handles BtnSalvarModo.Click
        Dim sFerr As String
        ' Indexes 0 to 3 become "1" to "4"; no selection (-1) also falls to "1".
        Select Case CmbModo.SelectedIndex
            Case 3
                sFerr = "4"
            Case 2
                sFerr = "3"
            Case 1
                sFerr = "2"
            Case Else
                sFerr = "1"
        End Select
        ' The affected-row count is not checked; the program ends right after the update whether
        ' or not a row matched.
        Dim rpta = New OleDbCommand("UPDATE confi_vertical SET valor1='" & sFerr & "' WHERE clave ='MODO MEDICO ODONTOLOGO PODOLOGO'", pConexion).ExecuteNonQuery()
        MsgBox("Ahora el programa se va a cerrar para salvar los cambios", MsgBoxStyle.Information)
        End

    End Sub

    Private Sub BtnGeneradorXML_Click(sender As Object, e As EventArgs) Handles BtnGeneradorXML.Click
        ' Opens the generator the same way as typing "generator" in TexClave.
        FrmGenerator.Show()
        Me.Close()

    End Sub
End Class
