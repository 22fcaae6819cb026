' Handles the prescription form's submenu actions, patient lookup by NIF, keyboard navigation
' between boxes, and the work done at start-up and on closing. Loading a batch XML replaces
' recetas.xml under rutaDatos and keeps the previous file as recetasOLD.xml so it can be rolled
' back. On success it resets the prescription counter and refreshes the prescriber boxes and the
' counter labels. The methods share module-level state: rutaDatos and rutaApp for files, pConexion
' for the database, ContadorRecetas_Setup and dtRecetas for the counter display, and the *_XML
' fields read after the XML is parsed. Load must read the counter before MostrarContadorRecetas
' shows it, and both closing the form and moving the program end the process with End.
Option Explicit On

Imports System.Data.Common
Imports System.Data.Odbc
Imports System.Drawing.StringFormat
Imports System.Drawing.Printing
Imports System.IO
Imports System.Drawing
Imports Microsoft.VisualBasic

Partial Public Class FrmDatosReceta
    Inherits System.Windows.Forms.Form

    Private Sub LabelCargarRecetas_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LabelCargarRecetas.Click
        ' Each submenu click hides PanelSubMenu first, so the panel does not stay open behind the
        ' dialog or message that follows.
        PanelSubMenu.Visible = False
        Dim queRespM As DialogResult = MessageBox.Show("El fichero de recetas será sustituido por el que cargue." & vbCrLf & "¿Desea continuar?", "Cargar fichero de recetas", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If queRespM = Windows.Forms.DialogResult.No Then
            Exit Sub
        Else
            CargarFicheroRecetas()
        End If
    End Sub

    ''' <summary>
    ''' Hover highlight for the submenu labels; the mouse-leave handler below sets LightBlue back on
    ''' the labels it lists.
    ''' </summary>
    Private Sub LabelSubMenuMouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles LabelCargarRecetas.MouseHover, LabelCargarlogoColegio.MouseHover, LabelCargarLogoColegiado.MouseHover, LabelPresentarCambioNumeracion.MouseHover, LabelMoverPendrive.MouseHover, LabelOtrasOperaciones.MouseHover
        DirectCast(sender, Label).BackColor = Color.AliceBlue
    End Sub

    Private Sub LabelSubMenuMouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles LabelCargarRecetas.MouseLeave, LabelCargarlogoColegio.MouseLeave, LabelCargarLogoColegiado.MouseLeave, LabelPresentarCambioNumeracion.MouseLeave, LabelMoverPendrive.MouseLeave
        DirectCast(sender, Label).BackColor = Color.LightBlue
    End Sub


    ''' <summary>
    ''' Replaces the batch file with an XML the user picks. It rolls back to recetasOLD.xml when the
    ''' new file fails to parse or when ComprobarLoteUsado returns True. Otherwise it records the
    ''' new lot, restarts the counter at 1 and refreshes the form.
    ''' </summary>
    Private Sub CargarFicheroRecetas()
        ' Saved so the working directory can be put back at the end, because the open dialog can
        ' change it.
        Dim CarpetaAntigua As String = My.Computer.FileSystem.CurrentDirectory
        Dim DialogoOpenFile As New OpenFileDialog
        ' The mode setting only chooses the dialog filter, and every listed mode uses the same XML
        ' filter; an empty setting is treated as mode 1.
        Dim XMLmodo As String = CStr(GetSettingMV("confi_vertical", "MODO MEDICO ODONTOLOGO PODOLOGO", True, "1"))
        If XMLmodo = "" Then
            XMLmodo = "1"
        End If

        Select Case XMLmodo
            Case ""
                SaveSettingMV("confi_vertical", "MODO MEDICO ODONTOLOGO PODOLOGO", "1")
                DialogoOpenFile.Filter = "XML recetas|*.xml"
            Case 1
                DialogoOpenFile.Filter = "XML recetas|*.xml"
            Case 2
                DialogoOpenFile.Filter = "XML recetas|*.xml"
            Case 3
                DialogoOpenFile.Filter = "XML recetas|*.xml"
        End Select

        DialogoOpenFile.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        DialogoOpenFile.FilterIndex = 2
        DialogoOpenFile.RestoreDirectory = True
        ' FileName is cleared so that a cancelled dialog leaves it empty and the not-selected
        ' message at the end is shown.
        DialogoOpenFile.FileName = ""
        DialogoOpenFile.ShowDialog()

        If Not String.IsNullOrEmpty(DialogoOpenFile.FileName) Then
            ' The current batch is copied aside before it is overwritten, so each failure path
            ' below can restore it.
            If My.Computer.FileSystem.FileExists(rutaDatos & "recetas.xml") Then
                My.Computer.FileSystem.CopyFile(rutaDatos & "recetas.xml", rutaDatos & "recetasOLD.xml", True)
            End If
            My.Computer.FileSystem.CopyFile(DialogoOpenFile.FileName, rutaDatos & "recetas.xml", True)

            ' When this call returns True, the success branch reads NumLote_XML and the other
            ' *_XML fields.
            If AbrirXMLrecetasYcomprobarColegiado(rutaDatos & "recetas.xml") Then
                ' A True result means the batch is not accepted. The old file is copied back and
                ' parsed again so the in-memory data matches the restored recetas.xml, and no
                ' setting is changed.
                If ComprobarLoteUsado() Then
                    If My.Computer.FileSystem.FileExists(rutaDatos & "recetasOLD.xml") Then
                        My.Computer.FileSystem.CopyFile(rutaDatos & "recetasOLD.xml", rutaDatos & "recetas.xml", True)
                        AbrirXMLrecetasYcomprobarColegiado(rutaDatos & "recetas.xml")
                    End If
                    Exit Sub
                Else
                    Dim UsuarioFicticio As String

                    UsuarioFicticio = CStr(GetSettingMV("confi_vertical", "USUARIO FICTICIO", False, ""))
                    ' A newly accepted batch stores its lot number, marks it through
                    ' AnotarLoteUsado and restarts the stored counter at 1.
                    SaveSettingMV("confi_vertical", "NUMERO DE LOTE", NumLote_XML)
                    AnotarLoteUsado()
                    SaveSettingMV("confi_vertical", "CONTADOR DE RECETAS", CStr(1))
                    ' The prescriber settings are overwritten from the XML only while USUARIO
                    ' FICTICIO is "1". The flag is then set to "0", so later batches keep the
                    ' prescriber data already stored.
                    If UsuarioFicticio = "1" Then
                        SaveSettingMV("confi_vertical", "ESPECIALIDAD COLEGIADO", Especialidad_XML)
                        SaveSettingMV("confi_vertical", "NUMERO DE COLEGIADO", NumColegiado_XML)
                        SaveSettingMV("confi_vertical", "NOMBRE COMPLETO COLEGIADO", NombreCompletoColegiado_XML)
                        SaveSettingMV("confi_vertical", "NIF COLEGIADO", NIFcolegiado_XML)
                        SaveSettingMV("confi_vertical", "ESPECIALIDAD COLEGIADO", Especialidad_XML)
                        SaveSettingMV("confi_vertical", "DIRECCION COLEGIADO", DireccionColegiado_XML)
                        SaveSettingMV("confi_vertical", "MUNICIPIO COLEGIADO", MunicipioColegiado_XML)
                        SaveSettingMV("confi_vertical", "TIPO VIA COLEGIADO", TipoViacolegiado_XML)
                        SaveSettingMV("confi_vertical", "CODIGO POSTAL COLEGIADO", CPcolegiado_XML)
                        SaveSettingMV("confi_vertical", "USUARIO FICTICIO", "0")
                    End If
                    ' Refreshes the prescriber boxes and the counter labels; ContadorRecetas_Setup
                    ' must be set to 1 before MostrarContadorRecetas runs, or the old position
                    ' would be shown.
                    InicializarMedico()
                    ContadorRecetas_Setup = 1
                    MostrarContadorRecetas()
                    ' Printing is turned back on, with its normal caption, if it had been
                    ' disabled.
                    If Not BtnImprimir.Enabled Then
                        BtnImprimir.Text = "Imprimir"
                        BtnImprimir.Enabled = True
                    End If
                    MsgBox("Fichero de recetas cargado satisfactoriamente.", MsgBoxStyle.Information)
                End If
            Else
                ' Parse failure: the previous batch, if there is one, is restored and loaded again
                ' before the error is shown.
                If My.Computer.FileSystem.FileExists(rutaDatos & "recetasOLD.xml") Then
                    My.Computer.FileSystem.CopyFile(rutaDatos & "recetasOLD.xml", rutaDatos & "recetas.xml", True)
                    AbrirXMLrecetasYcomprobarColegiado(rutaDatos & "recetas.xml")
                End If
                MsgBox("Se ha producido un error al leer el archivo XML de recetas proporcionado por su Colegio.", MsgBoxStyle.Critical)
            End If
        Else
            MsgBox("No se ha seleccionado en fichero XML de recetas proporcionado por su Colegio.", MsgBoxStyle.Information)
        End If

        My.Computer.FileSystem.CurrentDirectory = CarpetaAntigua

    End Sub

    Private Sub LabelCargarLogoColegiado_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LabelCargarLogoColegiado.Click
        PanelSubMenu.Visible = False
        ' Logo changes depend on RegistradoOK, which ComprobarRegistro sets when the form loads.
        If RegistradoOK Then
            CargarLogo("colegiado")
        Else
            MsgBox("Es necesario que la aplicación esté activada para cambiar el logotipo.", MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' Copies the chosen image into rutaApp as LogoColegiado or LogoColegio plus its extension, and
    ''' deletes the copy with the other extension so only one of the .jpg and .png files remains. It
    ''' then reloads the matching picture box. queLogo must be "colegiado" or "colegio".
    ''' </summary>
    Private Sub CargarLogo(ByVal queLogo As String)
        Dim DialogoOpenFile As New OpenFileDialog
        Dim queLogoArchivo As String = ""
        Dim queLogoName As String = ""

        DialogoOpenFile.Filter = "Fichero de imágenes|*.jpg;*.png"
        DialogoOpenFile.FileName = ""
        DialogoOpenFile.Multiselect = False
        DialogoOpenFile.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)
        If DialogoOpenFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.Cursor = Cursors.WaitCursor
            Select Case queLogo
                Case "colegiado"
                    queLogoName = "LogoColegiado"
                Case "colegio"
                    queLogoName = "LogoColegio"
            End Select
            Try
                Dim Ext As String = ""
                queLogoArchivo = DialogoOpenFile.FileName
                Dim DirArchivo As String = Path.GetDirectoryName(queLogoArchivo)
                Dim NomArchivo As String = Path.GetFileNameWithoutExtension(queLogoArchivo)
                ' LCase lets ".JPG" or ".Png" match the checks below; any other extension copies
                ' nothing and shows an error.
                Ext = LCase(Path.GetExtension(queLogoArchivo))

                If Ext = ".jpg" Then
                    My.Computer.FileSystem.CopyFile(queLogoArchivo, rutaApp & queLogoName & Ext, True)
                    If My.Computer.FileSystem.FileExists(rutaApp & queLogoName & ".png") Then
                        My.Computer.FileSystem.DeleteFile(rutaApp & queLogoName & ".png")
                    End If
                    MsgBox("Logo sustituido satisfactoriamente.", MsgBoxStyle.Information)
                ElseIf Ext = ".png" Then
                    My.Computer.FileSystem.CopyFile(queLogoArchivo, rutaApp & queLogoName & Ext, True)
                    If My.Computer.FileSystem.FileExists(rutaApp & queLogoName & ".jpg") Then
                        My.Computer.FileSystem.DeleteFile(rutaApp & queLogoName & ".jpg")
                    End If
                    MsgBox("Logo sustituido satisfactoriamente.", MsgBoxStyle.Information)
                Else
                    MsgBox("Extensión del archivo logo desconocida.", MsgBoxStyle.Critical)
                End If
                ' The picture box is reloaded even after a rejected extension; the stored logo is
                ' then unchanged.
                If queLogo = "colegio" Then
                    CargarLogoColegioInterfaz()
                ElseIf queLogo = "colegiado" Then
                    CargarLogoColegiadoInterfaz()
                End If
            Catch ex As Exception
                ' A copy or delete failure is shown with the exception text, and the cursor is
                ' still reset afterwards.
                MsgBox("Se ha producido un error al sustituir el logo." & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            End Try
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub LabelCargarlogoColegio_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LabelCargarlogoColegio.Click
        PanelSubMenu.Visible = False
        If RegistradoOK Then
            CargarLogo("colegio")
        Else
            MsgBox("Es necesario que la aplicación esté activada para cambiar el logotipo.", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub ButtonBuscarPorDNI_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonBuscarPorDNI.Click
        BuscarPacientePorDNI()
    End Sub

    ''' <summary>
    ''' Fills the patient boxes from a Pacientes row whose NIF equals the box text, passing the
    ''' value as a command parameter. An empty or blank box opens AccesoPacientes instead.
    ''' </summary>
    Private Sub BuscarPacientePorDNI()
        'Añadido 08/02/2012.
        Dim CmdConsulta As String

        If Not String.IsNullOrEmpty(TexNIFpaciente.Text.Trim) Then
            Dim drDatos As DbDataReader = Nothing 'Para consulta

            CmdConsulta = "SELECT * FROM Pacientes WHERE NIF=@p1;"

            Using sqlCommand1 As DbCommand = pFabrica.CreateCommand 'Se inicializa con el comando
                sqlCommand1.Connection = pConexion
                sqlCommand1.CommandText = CmdConsulta 'Toma la select. El command no puede llevar control de texto

                Dim paramPaciente1 As DbParameter = sqlCommand1.CreateParameter 'Se añade el parámetro necesario.
                paramPaciente1.ParameterName = "@p1"
                paramPaciente1.Value = TexNIFpaciente.Text

                sqlCommand1.Parameters.Add(paramPaciente1)

                drDatos = sqlCommand1.ExecuteReader

                'Carga resultados
                Using queDR2 As DbDataReader = drDatos
                    If queDR2 IsNot Nothing Then
                        If queDR2.HasRows Then 'Si ha encontrado el paciente mete los valores su información
                            ' Only the first row is read, so if several patients share a NIF, the
                            ' first one returned fills the boxes.
                            queDR2.Read()
                            TexNombrePaciente.Text = queDR2("Nombre")
                            TexNacimiento.Text = queDR2("Nacimiento")
                            ' The NIF is written back from the row, so the box shows the stored
                            ' form of it.
                            TexNIFpaciente.Text = queDR2("NIF")
                        Else
                            MsgBox(String.Format("No existe paciente con el DNI {0}", TexNIFpaciente.Text), MsgBoxStyle.Information)
                        End If
                    Else
                        MsgBox(String.Format("No existe paciente con el DNI {0}", TexNIFpaciente.Text), MsgBoxStyle.Information)
                    End If
                End Using
            End Using
        Else
            AccesoPacientes()
        End If

    End Sub

    Private Sub ButtonLimpiarMedicamento_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonLimpiarMedicamento.Click
        ' Asks first, because clearing cannot be undone; only Yes clears the medication boxes.
        Dim queResp As MsgBoxResult = MsgBox("¿Limpiar las cajas de texto referentes al medicamento?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
        If queResp = vbYes Then
            LimpiarCajasTexto("MEDICAMENTO")
        End If
    End Sub

    ''' <summary>
    ''' Yellow marks the box that has focus; CajaPierdeFoco sets it back to white.
    ''' </summary>
    Private Sub CajaObtieneFoco(ByVal sender As Object, ByVal e As EventArgs) Handles TexNombrePaciente.GotFocus, TexNacimiento.GotFocus, TexNIFpaciente.GotFocus, TexNumEnvases.GotFocus, TexDuracion.GotFocus, TexPsologia.GotFocus, TexUnidades.GotFocus, TexNumOrden.GotFocus, TexFechaPrevista.GotFocus, TexDireccion.GotFocus, TexCPcolegiado.GotFocus, TexfechaPrescipcion.GotFocus, TexMedicamento.GotFocus, TexDiagnostico.GotFocus, TexInstruccionesPaciente.GotFocus, TexPauta.GotFocus
        DirectCast(sender, TextBox).BackColor = Color.Yellow
    End Sub

    Private Sub CajaPierdeFoco(ByVal sender As Object, ByVal e As EventArgs) Handles TexNombrePaciente.LostFocus, TexNacimiento.LostFocus, TexNIFpaciente.LostFocus, TexNumEnvases.LostFocus, TexDuracion.LostFocus, TexPsologia.LostFocus, TexUnidades.LostFocus, TexNumOrden.LostFocus, TexFechaPrevista.LostFocus, TexDireccion.LostFocus, TexCPcolegiado.LostFocus, TexfechaPrescipcion.LostFocus, TexMedicamento.LostFocus, TexDiagnostico.LostFocus, TexInstruccionesPaciente.LostFocus, TexPauta.LostFocus
        DirectCast(sender, TextBox).BackColor = Color.White
    End Sub

    Private Sub LabelMoverPendrive_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LabelMoverPendrive.Click
        PanelSubMenu.Visible = False
        Dim RutaDestino As String
        Dim queRespM As DialogResult = MessageBox.Show("Este proceso trasladará RecetatorUSB desde el origen al destino seleccionado y dejará de funcionar en el origen." & vbCrLf & "¿Desea continuar?", "Trasladar RecetatorUSB", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If queRespM = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        ' Copies the whole rutaDatos folder, overwriting files, into a RecetatorUSB folder under
        ' the chosen path. It then starts RecetatorUSB.exe from that folder and ends this process.
        Dim FolderBrowserDialog1 As New FolderBrowserDialog

        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
            Me.Cursor = Cursors.WaitCursor
            Try

                ' The connection is closed so the database file in rutaDatos can be copied, and it
                ' is reopened after the copy.
                pConexion.Close()

                'Trasladar RecetatorUSB a la ruta elegida
                My.Computer.FileSystem.CopyDirectory(rutaDatos, FolderBrowserDialog1.SelectedPath & "\RecetatorUSB", True)
                pConexion.Open()

                'Indicar que se use la base de datos en la ruta de app.
                SaveSettingMV("confi_vertical", "BBDD ACTIVA", "0")

                'Ejecutar desde la nueva ruta.
                Process.Start(FolderBrowserDialog1.SelectedPath & "\RecetatorUSB\RecetatorUSB.exe")

                'Cerrar la aplicacion en curso.
                pConexion.Close()
                End

            Catch ex As System.Exception
                ' A failure only shows the exception message and leaves this instance running.
                MsgBox(ex.Message)
            End Try
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub FrmDatosReceta_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Cursor = Cursors.WaitCursor
        Try
            ' Stores the closing date in the FUE setting after passing it through
            ' CodificaNumeroColegiado. The Mid calls keep characters 1-2, 4-6 and 7-10 of the
            ' short date string, so the result depends on a day/month/year layout.
            Dim FechaAhora As String = Now.ToShortDateString
            FechaAhora = Mid(FechaAhora, 1, 2) & Mid(FechaAhora, 4, 3) & Mid(FechaAhora, 7, 4)
            FechaAhora = CodificaNumeroColegiado(FechaAhora)
            SaveSettingMV("confi_vertical", "FUE", FechaAhora)

            'Compactar y reparar.
            If My.Computer.FileSystem.FileExists(carpetaBase & "Utilidades\Compactador2012.exe") Then
                'Copia de seguridad de la base de datos.
                Dim queResp As String = WeekdayName(Weekday(Now, FirstDayOfWeek.Monday), False, FirstDayOfWeek.System) & "_" & "Recetario.accdb"
                ' The backup is named after the weekday, so there are at most seven backup copies,
                ' and each one is overwritten when that weekday comes round again.
                My.Computer.FileSystem.CopyFile(rutaDatos & "Recetario.accdb", rutaDatos & queResp, True)

                Dim QuePasar As String = carpetaBase & "Utilidades\" & "Compactador2012.exe"
                Dim Parametros As String = ""
                Parametros = "/ruta=" & rutaDatos
                Parametros &= " /basedatos=" & "Recetario.accdb"
                Parametros &= " /clave=DEFECTO"
                ' The compactor is started without waiting for it, and the connection is closed
                ' right after.
                Process.Start(QuePasar, Parametros)
            End If
            pConexion.Close()
        Catch ex As Exception
            ' Errors are logged through SalvarError rather than shown, and the End after the Try
            ' still ends the application.
            SalvarError("frmDatosReceta->FormClosing" & vbCrLf & ex.Message)
        End Try
        Cursor = Cursors.Default
        End
    End Sub

    Private Sub PanelSubMenu_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles PanelSubMenu.DoubleClick
        ' Shift plus a double-click on the submenu panel opens FormRecetasXML.
        If My.Computer.Keyboard.ShiftKeyDown Then
            FormRecetasXML.Show()
        End If
    End Sub

    Private Sub TexNumRecetas_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TexNumRecetas.GotFocus
        TexNumRecetas.BackColor = Color.Yellow
    End Sub

    Private Sub TexNumRecetas_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TexNumRecetas.LostFocus
        TexNumRecetas.BackColor = Color.White
    End Sub

    Private Sub TexNumRecetas_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TexNumRecetas.KeyUp
        If e.KeyCode = Keys.Enter Then
            ' Enter on an empty box prints one prescription by default, through the click handler
            ' of BtnImprimirNumRecetas.
            If String.IsNullOrEmpty(TexNumRecetas.Text) Then
                TexNumRecetas.Text = 1
            End If
            BtnImprimirNumRecetas.PerformClick()
        End If
    End Sub

    Private Sub FrmDatosReceta_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Click
        ' Clicking the form background closes an open submenu.
        If PanelSubMenu.Visible = True Then
            PanelSubMenu.Visible = False
        End If
    End Sub

    Private Sub Label12_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles Label12.DoubleClick
        ' Double-clicking Label12 shows the data path values, so you can check where files are
        ' read from.
        MsgBox(String.Format("RutaDatosPorComando={0} - RutaDatos={1} - FicheroRecetas={2}", rutaDatosPorComando, rutaDatos, ficheroRecetas))
    End Sub

    Private Sub FrmDatosReceta_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Counter of the batch, trial and registration, prescriber and logos.
        ContadorRecetas_Setup = LeerContadorDerecetas()
        RegistradoOK = ComprobarRegistro()
        InicializarMedico()
        MostrarContadorRecetas()
        CargarLogoColegioInterfaz()
        CargarLogoColegiadoInterfaz()
    End Sub

    ''' <summary>
    ''' Shows the counter ("5 de 50 recetas") and the number of the current prescription of the batch.
    ''' </summary>
    Friend Sub MostrarContadorRecetas()
        LabNumRecetas.Text = ContadorRecetas_Setup.ToString & " de " & NumRectasLote.ToString & " recetas"
        ' The counter is 1-based: a counter of 5 reads NumReceta from row index 4. A counter of 0,
        ' or one above dtRecetas' row count, leaves the current number blank.
        If ContadorRecetas_Setup > 0 And ContadorRecetas_Setup <= dtRecetas.Rows.Count Then
            LabeRecetaActual.Text = CStr(dtRecetas.Rows(ContadorRecetas_Setup - 1)("NumReceta"))
        Else
            LabeRecetaActual.Text = ""
        End If
        ' The counter is also kept in PanNumReceta.Tag for code that reads that panel.
        PanNumReceta.Tag = ContadorRecetas_Setup
    End Sub

    ''' <summary>
    ''' Prescriber boxes: the stored settings, or the batch XML while a setting is empty.
    ''' </summary>
    Private Sub InicializarMedico()
        TexNombreCompletoColegiado.Text = DatoColegiado("NOMBRE COMPLETO COLEGIADO", NombreCompletoColegiado_XML)
        TexNumColegiado.Text = DatoColegiado("NUMERO DE COLEGIADO", NumColegiado_XML)
        TexNIFcolegiado.Text = DatoColegiado("NIF COLEGIADO", NIFcolegiado_XML)
        TexEspecialidad.Text = DatoColegiado("ESPECIALIDAD COLEGIADO", Especialidad_XML)
        ' Trim removes the joining space when either part is empty; for example, an empty street
        ' type gives just the address.
        TexDireccion.Text = (DatoColegiado("TIPO VIA COLEGIADO", TipoViacolegiado_XML) & " " & DatoColegiado("DIRECCION COLEGIADO", DireccionColegiado_XML)).Trim
        TexCPcolegiado.Text = (DatoColegiado("CODIGO POSTAL COLEGIADO", CPcolegiado_XML) & " " & DatoColegiado("MUNICIPIO COLEGIADO", MunicipioColegiado_XML)).Trim
    End Sub

    Private Sub CargarLogoColegioInterfaz()
        Dim logo As Image = LeerLogo("LogoColegio")
        ' A Nothing result keeps the picture already shown, while CargarLogoColegiadoInterfaz
        ' assigns the result as it is and so clears its picture.
        If logo IsNot Nothing Then PicLogo.Image = logo
    End Sub

    Private Sub CargarLogoColegiadoInterfaz()
        PicLogoColegiado.Image = LeerLogo("LogoColegiado")
    End Sub

    Private Sub LimpiarCajasTexto(ByVal queCajas As String)
        ' "MEDICAMENTO" clears these twelve prescription boxes and focuses TexMedicamento; any
        ' other value also clears the three patient boxes and focuses TexNombrePaciente.
        Dim cajas As New List(Of TextBox) From {TexMedicamento, TexNumEnvases, TexDuracion, TexPsologia, TexUnidades, TexPauta, TexNumOrden,
                                                TexfechaPrescipcion, TexFechaPrevista, TexDiagnostico, TexInstruccionesPaciente, TexInstruccionesFarmacia}
        If queCajas <> "MEDICAMENTO" Then
            cajas.AddRange({TexNombrePaciente, TexNacimiento, TexNIFpaciente})
        End If
        For Each caja As TextBox In cajas
            caja.Text = ""
        Next
        If queCajas = "MEDICAMENTO" Then
            TexMedicamento.Focus()
        Else
            TexNombrePaciente.Focus()
        End If
    End Sub

    Private Sub BtnLimpiar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnLimpiar.Click
        LimpiarCajasTexto("TODO")
    End Sub

    ''' <summary>
    ''' The message label shows for two seconds; Timer2Sgs hides it.
    ''' </summary>
    Private Sub MsgBoxLabel(ByVal texto As String, ByVal x As Integer, ByVal y As Integer)
        ' Disabling and then enabling the timer restarts its interval, so a new message gets its
        ' full display time even when one is already showing.
        Timer2Sgs.Enabled = False
        LabMsg.Text = texto
        LabMsg.Location = New Point(x, y)
        LabMsg.Visible = True
        LabMsg.BringToFront()
        Timer2Sgs.Enabled = True
    End Sub

    Private Sub Timer2Sgs_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer2Sgs.Tick
        ' The timer stops itself, so each message is hidden by a single tick.
        Timer2Sgs.Enabled = False
        LabMsg.Visible = False
    End Sub

    Private Sub BtnImprimir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnImprimir.Click
        If TexNombrePaciente.Text.Trim = "" Or TexMedicamento.Text.Trim = "" Then
            ' The label is placed to the left of the print button, 10 pixels from it and level
            ' with its top.
            MsgBoxLabel("Falta el paciente o el medicamento.", BtnImprimir.Left - LabMsg.Width - 10, BtnImprimir.Top)
            Exit Sub
        End If
        FrmVisorReceta = Nothing
        ' Sets up one filled-in copy, not a blank form, built from this form's boxes before the
        ' visor is shown.
        FrmVisorReceta.enBlanco = False
        FrmVisorReceta.NumeroDeCopias = 1
        FrmVisorReceta.TomarDatosDeFormulario(Me)
        FrmVisorReceta.Show()
    End Sub

    ''' <summary>
    ''' Blank prescriptions: asks how many in PanNumeroRecetas.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        ' Centres the panel on the form; for example, a form 800 wide and a panel 300 wide give a
        ' left edge of (800 - 300) / 2 = 250.
        PanNumeroRecetas.Location = New Point(CInt((Me.Width - PanNumeroRecetas.Width) / 2), CInt((Me.Height - PanNumeroRecetas.Height) / 2))
        TexNumRecetas.Text = ""
        PanNumeroRecetas.Show()
        PanNumeroRecetas.BringToFront()
        TexNumRecetas.Focus()
    End Sub

    ''' <summary>
    ''' Enter moves to the next box (multi-line boxes keep it for a new line); dates are checked
    ''' and a NIF of digits only gets its letter.
    ''' </summary>
    Private Sub CajaTeclaPulsada(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TexNombrePaciente.KeyDown, TexNacimiento.KeyDown, TexNIFpaciente.KeyDown, TexNumEnvases.KeyDown, TexDuracion.KeyDown, TexPsologia.KeyDown, TexUnidades.KeyDown, TexNumOrden.KeyDown, TexFechaPrevista.KeyDown, TexDireccion.KeyDown, TexCPcolegiado.KeyDown, TexfechaPrescipcion.KeyDown, TexMedicamento.KeyDown, TexDiagnostico.KeyDown, TexInstruccionesPaciente.KeyDown, TexPauta.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        Dim caja As TextBox = DirectCast(sender, TextBox)
        If caja.Multiline Then Exit Sub
        ' An invalid date returns before focus moves, so the cursor stays in the box for
        ' correction.
        If (caja Is TexfechaPrescipcion Or caja Is TexFechaPrevista) And caja.Text.Trim <> "" Then
            If Not compruebaFecha(caja, "/", True, #1/1/1900#, #12/31/2100#) Then Exit Sub
        ElseIf caja Is TexNIFpaciente And IsNumeric(caja.Text.Trim) Then
            caja.Text = CalculaNIF(caja.Text)
        End If
        ' SuppressKeyPress stops the Enter from reaching the box. SelectNextControl then moves
        ' forward through tab stops, into nested containers, and wraps round at the end.
        e.SuppressKeyPress = True
        Me.SelectNextControl(caja, True, True, True, True)
    End Sub

    Private Sub CajaTeclaCaracter(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TexNombrePaciente.KeyPress, TexNacimiento.KeyPress, TexNIFpaciente.KeyPress, TexNumEnvases.KeyPress, TexDuracion.KeyPress, TexPsologia.KeyPress, TexUnidades.KeyPress, TexNumOrden.KeyPress, TexFechaPrevista.KeyPress, TexDireccion.KeyPress, TexCPcolegiado.KeyPress, TexfechaPrescipcion.KeyPress, TexMedicamento.KeyPress, TexDiagnostico.KeyPress, TexInstruccionesPaciente.KeyPress, TexPauta.KeyPress
        ' A second guard for the same Enter: the KeyPress of a single-line box is marked handled,
        ' so no character is processed.
        If e.KeyChar = Chr(13) AndAlso Not DirectCast(sender, TextBox).Multiline Then
            e.Handled = True
        End If
    End Sub

End Class
