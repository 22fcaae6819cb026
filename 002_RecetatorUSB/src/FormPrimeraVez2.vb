''' <summary>
''' Shown when there is no prescription XML file yet, this form offers either a demo file or the
''' user's own file. The demo path marks the user as fictitious and opens a test file from one of
''' two folders. The own-file path copies the chosen file to rutaDatos as recetas.xml and validates
''' it with AbrirXMLrecetasYcomprobarColegiado. It then rejects a lot already recorded by
''' ComprobarLoteUsado, and otherwise stores the lot, a counter reset to 1 and the colegiado fields
''' from the _XML globals as settings. Cancelling or failing validation closes pConexion and ends
''' the whole process through SalirCerrar.
''' </summary>
Public Class FormPrimeraVez2

    Private Sub FormPrimeraVez_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim textoInicio As String = "No existe el fichero de recetas en formato XML que una vez descargado de su Colegio de Médicos"
        textoInicio &= " debe incorporar a RecetatorUSB. En este punto puede cargar el suyo propio o bien puede"
        textoInicio &= " cargar un fichero DEMO para que pueda probar la aplicación. Por favor, seleccione su opción."
        Label1.Text = textoInicio
    End Sub

    Private Sub ButtonCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancelar.Click
        SalirCerrar()
    End Sub

    Private Sub ButtonDemo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDemo.Click
        '--------------------------------------------------
        SaveSettingMV("confi_vertical", "USUARIO FICTICIO", "1")
        conRecetasDePrueba = True
        ' The demo file name is the same in both branches; only its folder changes, to
        ' rutaLogotipos when rutaDatosPorComando is set and to rutaApp otherwise.
        If String.IsNullOrEmpty(rutaDatosPorComando) Then
            AbrirXMLrecetasYcomprobarColegiado(rutaApp & "Recetas_De_Pruebas.xml")
        Else
            AbrirXMLrecetasYcomprobarColegiado(rutaLogotipos & "Recetas_De_Pruebas.xml")
        End If
        '--------------------------------------------------
        'IMPORTANTE========================================
        Me.Close() 'porque si no puede entrar en bucle infinito
        '--------------------------------------------------
    End Sub

    Private Sub ButtonMedico_Click(sender As Object, e As System.EventArgs) Handles ButtonMedico.Click
        ' The current directory is saved because a file dialog can move it, and it is put back
        ' before the form closes.
        Dim rutaAppSalvada As String = My.Computer.FileSystem.CurrentDirectory
        Dim ofd As New OpenFileDialog
        ' The mode setting defaults to "1", and an empty value is also treated as "1"; every
        ' branch below sets the same XML filter.
        Dim result As String = GetSettingMV("confi_vertical", "MODO MEDICO ODONTOLOGO PODOLOGO", True, "1")
        'cambio para poder seleccionar "Dentistas, Médicos, Fármacos"
        If result = "" Then
            result = "1"
        End If
        Select Case result
            Case ""
                SaveSettingMV("confi_vertical", "MODO MEDICO ODONTOLOGO PODOLOGO", "1")
                ofd.Filter = "XML recetas|*.xml"
            Case 1 'Médico
                ofd.Filter = "XML recetas|*.xml"
            Case 2 'Dentista
                ofd.Filter = "XML recetas|*.xml"
            Case 3 'Podólogo
                ofd.Filter = "XML recetas|*.xml"
        End Select
        ofd.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        ofd.FilterIndex = 2
        ofd.RestoreDirectory = True
        ofd.FileName = ""
        ' FileName was cleared above, so a cancelled dialog leaves it empty and takes the exit
        ' branch below.
        ofd.ShowDialog()
        '-------------------------------------------------------------------------------------------------------
        If Not String.IsNullOrEmpty(ofd.FileName) Then
            ' The copy overwrites any earlier recetas.xml, and all later checks read this copy
            ' rather than the user's original file.
            My.Computer.FileSystem.CopyFile(ofd.FileName, rutaDatos & "recetas.xml", True)
            '-----------------------------------------
            If AbrirXMLrecetasYcomprobarColegiado(rutaDatos & "recetas.xml") = True Then
                ' For an already used lot the copy is deleted and SalirCerrar ends the process, so
                ' none of the settings below are written.
                If ComprobarLoteUsado() Then
                    My.Computer.FileSystem.DeleteFile(rutaDatos & "recetas.xml")
                    MsgBox("Ahora el programa se va a cerrar.", MsgBoxStyle.Information)
                    SalirCerrar()
                End If
                '-------------------------
                SaveSettingMV("confi_vertical", "NUMERO DE LOTE", NumLote_XML)
                AnotarLoteUsado()
                '-------------------------
                SaveSettingMV("confi_vertical", "CONTADOR DE RECETAS", 1)
                SaveSettingMV("confi_vertical", "ESPECIALIDAD COLEGIADO", Especialidad_XML)
                '-------------------------
                SaveSettingMV("confi_vertical", "NUMERO DE COLEGIADO", NumColegiado_XML)
                SaveSettingMV("confi_vertical", "NOMBRE COMPLETO COLEGIADO", NombreCompletoColegiado_XML)
                SaveSettingMV("confi_vertical", "NIF COLEGIADO", NIFcolegiado_XML)
                SaveSettingMV("confi_vertical", "ESPECIALIDAD COLEGIADO", Especialidad_XML)
                SaveSettingMV("confi_vertical", "DIRECCION COLEGIADO", DireccionColegiado_XML)
                SaveSettingMV("confi_vertical", "MUNICIPIO COLEGIADO", MunicipioColegiado_XML)
                SaveSettingMV("confi_vertical", "TIPO VIA COLEGIADO", TipoViacolegiado_XML)
                SaveSettingMV("confi_vertical", "CODIGO POSTAL COLEGIADO", CPcolegiado_XML)
                ' This clears the fictitious-user flag that ButtonDemo_Click sets to "1".
                SaveSettingMV("confi_vertical", "USUARIO FICTICIO", "0")

                '-----VARIABLES-DE-CONTROL-------
                ContadorRecetas_Setup = 1
            Else
                ' Removing the invalid copy means a later start finds no recetas.xml and shows
                ' this form again.
                My.Computer.FileSystem.DeleteFile(rutaDatos & "recetas.xml")
                SalirCerrar()
            End If
            '--------------------------------------------------------------------
        Else 'quiere salir sin elegir ningún fichero xml y a veces sin el inicio es necesario que sea una opción
            MsgBox("No se ha proporcionado en fichero XML de recetas." & vbNewLine & "El programa finalizará.", MsgBoxStyle.Information)
            SalirCerrar()
        End If
        '---------------------------------------------
        My.Computer.FileSystem.CurrentDirectory = rutaAppSalvada
        '---------------------------------------------
        Me.Close() 'porque si no puede entrar en bucle infinito
    End Sub

    '--------------------SUBROUTINES PRIVATE-------------------------
    Private Sub SalirCerrar()
        ' The End statement terminates the application at once, so Me.Close and any code after a
        ' call to SalirCerrar never run.
        pConexion.Close()
        End
    End Sub

End Class
