' Main MDI window of the application. At load it sets the status-bar text and menu visibility from
' the licence flags, configuration values and the current user's roles. It then builds one agenda
' entry per user in both the dropdown and the left panel, and runs the first news checks. Most
' child windows are opened single-instance: they are found by Name among MdiChildren and restored,
' which only works when the Name is set before Show. HayNovedadesBiopsias and HayNovedadesNotas
' are written by the check routines on load, on the timer and on forced calls, and read by the
' toolbar Paint handlers. Closing goes through CerrarAplicacion, which can cancel the close.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Management

Public Class FormMain

    Private respVertical As String = ""
    ''' <summary>
    ''' Receives the result of Boolean.TryParse in FormMain_Load. TryParse writes False when parsing
    ''' fails, so an unparsable WEBSERVICE value ends up here as False.
    ''' </summary>
    Private respVerticalBoolean As Boolean = False

    ''' <summary>
    ''' Written only by ComprobarNovedadesBiopsias and read by TsbControlLaboratorios_Paint to
    ''' choose the dot colour. For non-doctors it is never set and stays False.
    ''' </summary>
    Private Property HayNovedadesBiopsias As Boolean = False
    ''' <summary>
    ''' Written only by ComprobarNovedadesNotas and read by TsbNotas_Paint. The previous value is
    ''' kept in that method's Static variable to detect changes.
    ''' </summary>
    Private Property HayNovedadesNotas As Boolean = False

    ''' <summary>
    ''' Public entry point so other forms can run both checks outside the timer. Passing True makes
    ''' an open Notes window reload even when the news state has not changed.
    ''' </summary>
    Public Sub ForzarComprobarNovedades(Optional forzarRefrescoFormNotas As Boolean = False)
        ComprobarNovedadesBiopsias()
        ComprobarNovedadesNotas(forzarRefrescoFormNotas)
    End Sub

    ''' <summary>
    ''' Rebuilds both the dropdown items and the panel buttons from dicUsuariosAgenda. Call it after
    ''' that dictionary changes so the two stay in step.
    ''' </summary>
    Public Sub RecargarBotonesAgenda()
        Me.CreaBotonesAgendas
    End Sub

    Private Sub PlantillasAgendasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PlantillasAgendasToolStripMenuItem.Click
        Me.AbrirPlantillasAgenda
    End Sub

    ''' <summary>
    ''' Uses the default FormPlantillaAgenda instance, so at most one exists. The name check matches that
    ''' form's own designer name.
    ''' </summary>
    Private Sub AbrirPlantillasAgenda()

        ' ComprobarUsuariosConAgenda already shows its own message when no user has an agenda, so
        ' this path just leaves quietly.
        If Not Me.ComprobarUsuariosConAgenda Then
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        For Each frm As Form In Me.MdiChildren
            If frm.Name = "FormPlantillaAgenda" Then
                frm.WindowState = FormWindowState.Normal
                frm.BringToFront()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Next

        FormPlantillaAgenda.MdiParent = Me
        FormPlantillaAgenda.Show()
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' The order matters. Licence state decides MenuBBDDvacia first, configuration can then hide it
    ''' again, and CambioUsuario runs last because it depends on FormMensajeriaUDP having been shown
    ''' when the station uses messaging.
    ''' </summary>
    Private Sub FormMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim infoAplicacion As String = "Aplicación: "

        ' Rental mode takes precedence over registration. For example, AlquilerEnModo False,
        ' RegistradoOK False and DemoFinalizada True give "Aplicación: Fin modo DEMO." with the
        ' empty-database menu visible. The menu is hidden only when a rental is current or the
        ' copy is activated.
        If AlquilerEnModo Then
            If AlquilerAlCorriente Then
                infoAplicacion &= "Modo alquiler."
                Me.MenuBBDDvacia.Visible = False
            Else
                infoAplicacion &= " Pendiente renovar."
                Me.MenuBBDDvacia.Visible = True
            End If
        Else
            If RegistradoOK Then
                infoAplicacion &= "Activada."
                Me.MenuBBDDvacia.Visible = False
            Else
                If DemoFinalizada Then
                    infoAplicacion &= "Fin modo DEMO."
                Else
                    infoAplicacion &= "Modo DEMO."
                End If
                Me.MenuBBDDvacia.Visible = True
            End If
        End If

        Dim resp As String
        ' Only a registered copy reads this switch. A value of "1" hides the menu even if the
        ' licence branch above showed it; any other value leaves the earlier decision in place.
        If RegistradoOK Then
            resp = pConfiguracion.VerticalExiste(ccLanteVia, "OCULTAR MENU VACIAR BASE DATOS", "0", "BOOLEAN", "APLICACION")
            If resp = "1" Then Me.MenuBBDDvacia.Visible = False
        End If


        Me.TsslActivacion.Text = infoAplicacion
        Me.TsslPuesto.Text = puestoNombre

        ' Both activity menus start hidden. They appear only when WEBSERVICE parses as Boolean
        ' True. An empty value, "False", or a value TryParse rejects (such as "1") keeps them
        ' hidden.
        Me.ActividadesToolStripMenuItem.Visible = False
        Me.ActividadesGruposToolStripMenuItem.Visible = False

        resp = pConfiguracion.Vertical("WEBSERVICE", False)
        If Not String.IsNullOrEmpty(resp) Then
            If Boolean.TryParse(resp, respVerticalBoolean) Then
                If respVerticalBoolean Then
                    Me.ActividadesToolStripMenuItem.Visible = True
                    Me.ActividadesGruposToolStripMenuItem.Visible = True
                End If
            End If
        End If

        Dim archLogoCargar As String
        ' An empty path from QueLogoCargar clears the picture instead of trying to open a file.
        archLogoCargar = QueLogoCargar()
        If String.IsNullOrEmpty(archLogoCargar) Then
            Me.PictureBoxLogo.Image = Nothing
        Else
            ' The image is copied into a new Bitmap so both the stream and the decoded image can
            ' be disposed. GDI+ needs the source stream open for as long as an image built by
            ' FromStream lives. The copy also leaves the logo file unlocked, so the logo menus can
            ' overwrite it while the program runs.
            Dim fsImg As New IO.FileStream(archLogoCargar, IO.FileMode.Open, IO.FileAccess.Read)
            Using fsImg
                Using imgLogo As Image = Image.FromStream(fsImg)
                    Me.PictureBoxLogo.Image = New Bitmap(imgLogo)
                End Using
            End Using
        End If

        ' The sync menu names the billing application from nombreAppFacturacion. It is shown only
        ' when creaGestionPresente is set, matching the module close done in CerrarAplicacion.
        Me.MenuSincronizarUsuarios.Text = String.Format("Sincronizar usuarios con {0}", nombreAppFacturacion)

        If creaGestionPresente Then
            Me.MenuSincronizarUsuarios.Visible = True
        Else
            Me.MenuSincronizarUsuarios.Visible = False
        End If


        Me.TsslVersion.Text = "Versión: " & Me.ProductVersion

        ' Runs both checks once at load so the toolbar dots are correct before the first timer
        ' tick.
        ComprobarNovedadesBiopsias()
        ComprobarNovedadesNotas(False)
        ' The two text boxes are sized to the client height minus 50. They receive the diagnostic
        ' output of a Shift-click on the users menu.
        Me.RichTextBox1.Height = Me.ClientSize.Height - 50
        Me.RichTextBox2.Height = Me.ClientSize.Height - 50

        Me.CreaBotonesAgendas()

        ' The messaging form is the default instance. It is shown here before CambioUsuario, which
        ' selects the current user in its combo only when the form is visible.
        If puestoMensajeria Then
            FormMensajeriaUDP.Show()
        End If

        Me.CambioUsuario()

    End Sub

    ''' <summary>
    ''' Rebuilds from scratch each time. It clears the dropdown, removes the panel buttons left by
    ''' the previous run, then adds one dropdown item and one button per dicUsuariosAgenda entry, in
    ''' the dictionary's enumeration order.
    ''' </summary>
    Private Sub CreaBotonesAgendas()

        If Me.TSDDBAgenda.DropDownItems.Count > 0 Then
            Me.TSDDBAgenda.DropDownItems.Clear()
        End If

        ' Previous buttons are recognised only by the "ButtonAgenda" name prefix. ToList takes a
        ' snapshot because Controls cannot be modified while it is being enumerated. Dispose frees
        ' each removed button's window handle.
        For Each btnAnterior As Button In PanelLeft.Controls.OfType(Of Button)().Where(Function(b) b.Name.StartsWith("ButtonAgenda")).ToList()
            PanelLeft.Controls.Remove(btnAnterior)
            btnAnterior.Dispose()
        Next

        ' Layout constants: the first button sits at top 10, each is 40 high with a 10 gap. Tops
        ' are therefore 10, 60, 110 and so on.
        Dim contadorBotones As Integer = 0
        Dim topRef As Integer = 10
        Dim alturaBoton As Integer = 40

        For Each agenda As KeyValuePair(Of Integer, String) In dicUsuariosAgenda

            ' Dropdown items go to Click_Agenda. That handler looks up the item's text in
            ' dicTitularesAgenda, a different dictionary from the one being iterated here.
            Me.TSDDBAgenda.DropDownItems.Add(agenda.Value, My.Resources.agenda16x16, New EventHandler(AddressOf Click_Agenda))

            ' Ahora creamos un botón en el panel izquierdo de la forma principal
            Dim btnAgenda As New Button
            ' Names run ButtonAgenda1, ButtonAgenda2, … in creation order. The cleanup loop above
            ' depends on this prefix.
            btnAgenda.Name = String.Format("ButtonAgenda{0}", (contadorBotones + 1).ToString)
            btnAgenda.Anchor = PanelLeft.Anchor
            btnAgenda.Image = My.Resources.agenda16x16
            btnAgenda.ImageAlign = ContentAlignment.TopCenter
            btnAgenda.TextAlign = ContentAlignment.BottomCenter
            ' Width is the panel width minus 20 and Left is 10, leaving a 10-pixel margin on each
            ' side.
            btnAgenda.Width = PanelLeft.Width - 20
            btnAgenda.Height = alturaBoton
            btnAgenda.Left = 10
            btnAgenda.Text = agenda.Value
            ' The Tag keeps the dictionary key, but Click_Agenda_Panel matches on the button Text,
            ' not on this Tag.
            btnAgenda.Tag = agenda.Key
            btnAgenda.Top = topRef

            AddHandler btnAgenda.Click, AddressOf Me.Click_Agenda_Panel

            ' Colocamos el botón recién creado
            PanelLeft.Controls.Add(btnAgenda)

            ' Moves the next button down by its height plus a 10-pixel gap.
            topRef += (btnAgenda.Height + 10)

            contadorBotones += 1

        Next


    End Sub

    ''' <summary>
    ''' Applies every user-dependent visibility rule. It runs at load and again after a successful
    ''' unlock in BloquearPrograma, so each branch must set both True and False.
    ''' </summary>
    Private Sub CambioUsuario()

        If UsuarioApp.EsAdministrador Then
            Me.AdministradorToolStripMenuItem.Visible = True
        Else
            Me.AdministradorToolStripMenuItem.Visible = False
        End If

        Me.TsslUsuario.Text = String.Format("Usuario: {0}", UsuarioApp.NombreCorto)

        ' TsbMiAgenda needs both an agenda and a template found by ComprobarPlantillasUsuario for
        ' the user's Id. Users without an agenda lose both agenda buttons.
        If UsuarioApp.TieneAgenda Then

            If ComprobarPlantillasUsuario(UsuarioApp.Id) Then
                Me.TsbMiAgenda.Visible = True
            Else
                Me.TsbMiAgenda.Visible = False
            End If

            ' Sólo los médicos pueden llamar a pacientes
            If unPacienteConsulta Then
                If UsuarioApp.EsMedico Then
                    Me.TsbConsulta.Visible = True
                Else
                    Me.TsbConsulta.Visible = False
                End If
            Else
                Me.TsbConsulta.Visible = False
            End If

        Else
            Me.TsbMiAgenda.Visible = False
            Me.TsbConsulta.Visible = False
        End If

        ' Sólo los médicos pueden prescribir medicamentos
        If UsuarioApp.EsMedico Then
            Me.MedicamentosToolStripMenuItem.Visible = True
            Me.TsbMedicamentos.Visible = True
            Me.MenPacientesPatologia.Visible = True

        Else
            Me.MedicamentosToolStripMenuItem.Visible = False
            Me.TsbMedicamentos.Visible = False
            Me.MenPacientesPatologia.Visible = False
        End If

        ' The photos-by-pathology view follows the user's AccesoFotos flag, independently of the
        ' doctor role.
        If UsuarioApp.AccesoFotos Then
            MenFotosPatologia.Visible = True
        Else
            MenFotosPatologia.Visible = False
        End If

        ' Keeps the messaging form's user selection in step with the newly logged-in user. This is
        ' only done when that form is visible.
        If FormMensajeriaUDP.Visible Then
            FormMensajeriaUDP.ComboBoxUsuarios.SelectedValue = UsuarioApp.Id
        End If

    End Sub

    Private Sub TsslActivacion_Click(sender As Object, e As EventArgs) Handles TsslActivacion.Click
        ' Forms shown with ShowDialog are not disposed when closed, so the dialog is disposed
        ' explicitly.
        Dim frmAcercaDe As New FormAcercaDe
        frmAcercaDe.ShowDialog()
        frmAcercaDe.Dispose()
    End Sub

    ''' <summary>
    ''' Clicking the user name in the status bar locks the program, the same as TsbBloquear.
    ''' </summary>
    Private Sub TsslUsuario_Click(sender As Object, e As EventArgs) Handles TsslUsuario.Click
        BloquearPrograma()
    End Sub

    ''' <summary>
    ''' Every MDI child is closed before the password dialog is shown. The user-dependent rules are
    ''' reapplied only when ClaveOK is set. The notes check runs in either case.
    ''' </summary>
    Private Sub BloquearPrograma()
        
        Me.Cursor = Cursors.WaitCursor
        
        ' MdiChildren returns an array, so closing forms inside this loop does not disturb the
        ' enumeration.
        For Each ventana As Form In Me.MdiChildren
            ventana.Close()
        Next

        Dim frmCLave As New FormClave
        frmCLave.cargando = False
        frmCLave.ShowDialog()

        If frmCLave.ClaveOK Then
            Me.CambioUsuario()
        End If

        Me.ComprobarNovedadesNotas(False)

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' With Shift held, this menu shows disk serial numbers in the two text boxes and returns
    ''' without opening the users form.
    ''' </summary>
    Private Sub UsuariosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UsuariosToolStripMenuItem.Click
        ' Usuarios

        ' Debug
        If My.Computer.Keyboard.ShiftKeyDown Then
            ' Mid(...,1,1) takes the drive letter of the system folder; for example
            ' "C:\Windows\system32" gives "C".
            Dim unit As String = Mid(Environment.SystemDirectory, 1, 1)
            Dim serialObject As New ClassSerial
            Try
            ' Muestra en el cuadro de texto el serial de la partición con sistema
            RichTextBox1.Text = serialObject.GetHDSerialNo(unit)
            ' Muestra en el cuadro de texto el serial del primer HD
            RichTextBox2.Text = serialObject.GetHDSerialNo1
            Catch ex As Exception
                ' Without WMI (Mono does not implement it) the error goes to the box instead of ending the program.
                RichTextBox1.Text = ex.Message
            End Try
            Exit Sub
        End If


        Me.Cursor = Cursors.WaitCursor
        ' Opens a new users form on every click, with no lookup, so repeated clicks give separate
        ' windows.
        Dim frmUsuarios As New FormUsuarios
        frmUsuarios.MdiParent = Me
        frmUsuarios.Show()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Returns True when dicUsuariosAgenda has any entry. Otherwise it shows an information message
    ''' and returns False.
    ''' </summary>
    Private Function ComprobarUsuariosConAgenda() As Boolean

        If dicUsuariosAgenda.Count = 0 Then
            MessageBox.Show("No tiene usuario alguno con la agenda activada." & vbNewLine & "Edite al menos un usuario y active su agenda.", "Comprobaciones", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        Else
            Return True
        End If
        
    End Function

    ''' <summary>
    ''' Returns True to let the main window close and False to keep it open. After the user
    ''' confirms, it records the date, marks this station's session as ended, and on the server
    ''' station may back up and launch compaction. It then closes messaging and the billing module.
    ''' Exceptions inside are shown and logged, and the method still returns True.
    ''' </summary>
    Private Function CerrarAplicacion() As Boolean

        If MessageBox.Show("¿Desea finalizar y cerrar la aplicación?", _
                           "Cerrar aplicación", _
                           MessageBoxButtons.YesNo, _
                           MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

            Me.Cursor = Cursors.WaitCursor

            Try

                ' Stores today as a short-date string under the "FECHA ULTIMA EJECUCION" key.
                pConfiguracion("FECHA ULTIMA EJECUCION", "APLICACION", "TEXT") = Now.ToShortDateString

                Dim bd As New ClassBD

                ' Clears SesionIniciada for this station's row. The server's count below excludes
                ' this station by Estacion.
                bd.comandoSql = "UPDATE CONFI_HORIZONTAL SET SesionIniciada=@p1 WHERE Estacion=@p2"
                bd.listaParametros = New Dictionary(Of String, Object)
                bd.listaParametros.Add("@p1", False)
                bd.listaParametros.Add("@p2", puestoId)
                bd.respComando = bd.EjecutarComando(ccLanteVia, bd.comandoSql, bd.listaParametros, False)

                ' Zero affected rows only produces a warning; the rest of the shutdown continues.
                If bd.respComando < 1 Then
                    MsgBox("No se ha podido desvincular este equipo del inicio de sesión en la aplicación.", MsgBoxStyle.Critical)
                End If

                Dim numOtrosPuestos As Integer = 0
                ' Backup and compaction are attempted only on the station flagged as server.
                If puestoSoyElServidor Then
                    bd.comandoSql = "SELECT COUNT(Estacion) FROM CONFI_HORIZONTAL WHERE (Estacion<>@p1) AND (SesionIniciada=@p2)"
                    bd.listaParametros = New Dictionary(Of String, Object)
                    bd.listaParametros.Add("@p1", puestoId)
                    bd.listaParametros.Add("@p2", True)
                    ' A missing or non-numeric scalar leaves numOtrosPuestos at 0, which is
                    ' treated the same as no other open stations.
                    bd.respEscalar = bd.EjecutarEscalar(ccLanteVia, bd.comandoSql, bd.listaParametros)
                    If Not bd.respEscalar Is Nothing Then
                        If IsNumeric(bd.respEscalar) Then numOtrosPuestos = CInt(bd.respEscalar)
                    End If
                    ' With other stations still in session, answering No returns False and keeps
                    ' the program open. Answering Yes sets the count to 0, so the code continues
                    ' into the block below.
                    If numOtrosPuestos > 0 Then
                        If MessageBox.Show("Este ordenador tiene asignado el rol de servidor. Hay otros equipos con " & nombreApp & " en ejecución. Cierre antes la aplicación en dichos ordenadores para poder compactar la base de datos." & vbNewLine & "¿Desea finalizar sin compactar la base de datos?", "Compactar base de datos", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then
                            Me.Cursor = Cursors.Default
                            Return False
                        Else
                            numOtrosPuestos = 0
                        End If
                    End If

                    If numOtrosPuestos = 0 Then

                        Dim baseDatosBackup As String
                        ' Weekday with Monday as first day returns 1 for Monday through 7 for
                        ' Sunday. The same setting in WeekdayName turns that number back into
                        ' today's local weekday name. The copy is named "<weekday>_<database
                        ' file>" and overwritten a week later, giving one rotating copy per
                        ' weekday.
                        baseDatosBackup = String.Concat(WeekdayName(Weekday(Now, FirstDayOfWeek.Monday), False, FirstDayOfWeek.Monday), "_", nombreBBDD)
                        My.Computer.FileSystem.CopyFile(IO.Path.Combine(carpetaDatosLanteVia, nombreBBDD), IO.Path.Combine(carpetaBase, "BBDD", baseDatosBackup), True)

                        Dim utilCargar As String = ""
                        Dim argumentosCargarupdate As String = ""

                        ' The compaction utility is started with the data folder, database name
                        ' and a key argument. Process.Start does not wait, so the utility runs
                        ' while this program finishes closing.
                        utilCargar = IO.Path.Combine(carpetaLanletec, "Utilidades\Compactador2012.exe")
                        argumentosCargarupdate = String.Concat("/ruta=", carpetaDatosLanteVia)
                        argumentosCargarupdate = String.Concat(argumentosCargarupdate, " /basedatos=", nombreBBDD)
                        argumentosCargarupdate = String.Concat(argumentosCargarupdate, " /clave=DEFECTO")

                        Process.Start(utilCargar, argumentosCargarupdate)

                    End If

                End If

                ' Messaging is closed only when it is open. A per-machine configuration value of
                ' "1", or an empty value, closes it; any other value leaves it open.
                ' OrdenCierreMDI is set before Close in both cases.
                If mensajeriaAbierta Then

                    Dim respVertical As String = CStr(pConfiguracion.VerticalClave(String.Concat("CARGAR MENSAJERIA EN ", My.Computer.Name), "?", False))
                    If Not String.IsNullOrEmpty(respVertical) Then
                        If respVertical = "1" Then
                            FormMensajeriaUDP.OrdenCierreMDI = True
                            FormMensajeriaUDP.Close()
                        End If
                    Else
                        FormMensajeriaUDP.OrdenCierreMDI = True
                        FormMensajeriaUDP.Close()
                    End If

                End If

                ' The external billing module is closed only when it was detected as present, the
                ' same flag that shows the sync menu.
                If creaGestionPresente Then
                    GesFacProMini.ModuleMain.CerrarCreagestion()
                End If

            Catch ex As Exception
                ' The error is shown and logged, and the method still returns True, so a failure
                ' here does not stop the program closing.
                MsgBox(ex.Message)
                SalvarError("FormMain :: CerrarAplicacion :: " & vbNewLine & ex.Message)
            End Try

            Me.Cursor = Cursors.Default
            Return True

        Else
            Return False
        End If

    End Function

    Private Sub NuevoPacienteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NuevoPacienteToolStripMenuItem.Click
        ' Pacientes. Nuevo.
        Me.Cursor = Cursors.WaitCursor
        ' A new patient form is opened on every click; there is no single-instance lookup.
        Dim frmFichaPaciente As New FormPaciente
        frmFichaPaciente.MdiParent = Me
        frmFichaPaciente.Show()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub VerPacientesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerPacientesToolStripMenuItem.Click
        ' Pacientes. Consulta.
        Me.AccesoPacientes()
    End Sub

    ''' <summary>
    ''' Both checks only produce messages. The dropdown items carry their own handlers, and the
    ''' result of ComprobarUsuariosConAgenda is not used here.
    ''' </summary>
    Private Sub TSDDBAgenda_Click(sender As Object, e As EventArgs) Handles TSDDBAgenda.Click

        If Not HayPlantillasAgenda() Then
            MessageBox.Show("No se han creado las plantillas para las agendas." & vbNewLine & "Debe crearlas desde el menú de ficheros.", "Comprobaciones", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Me.ComprobarUsuariosConAgenda()

    End Sub

    ''' <summary>
    ''' Single-instance pattern. An existing child named "Pacientes" is restored and brought
    ''' forward; otherwise a new one is created. Its Name is set before Show so that later searches
    ''' find it. The literal must match in both places.
    ''' </summary>
    Private Sub AccesoPacientes()

        Me.Cursor = Cursors.WaitCursor
        For Each frm As Form In Me.MdiChildren
            If frm.Name = "Pacientes" Then
                frm.WindowState = FormWindowState.Normal
                frm.BringToFront()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Next

        Dim frmFichaPaciente As New FormPacientes
        frmFichaPaciente.MdiParent = Me
        frmFichaPaciente.Name = "Pacientes"
        frmFichaPaciente.Show()
        Me.Cursor = Cursors.Default

    End Sub


    Private Sub TsbPacientes_Click(sender As Object, e As EventArgs) Handles TsbPacientes.Click
        Me.AccesoPacientes()
    End Sub

    Private Sub ConfiguraciónVerticalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConfiguraciónVerticalToolStripMenuItem.Click
        Dim frm As New FormConfiVertical
        Me.Cursor = Cursors.WaitCursor
        ' Holding Shift sets mostrarOcultos before Show, so the configuration form opens with its
        ' hidden entries shown.
        If My.Computer.Keyboard.ShiftKeyDown Then
            frm.mostrarOcultos = True
        End If
        frm.MdiParent = Me
        frm.Show()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ConfiguraciónHorizontalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConfiguraciónHorizontalToolStripMenuItem.Click
        Dim frm As New FormConfiHorizontal
        Me.Cursor = Cursors.WaitCursor
        frm.MdiParent = Me
        frm.Show()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Finds the titular by the item's display text in dicTitularesAgenda, so if two titulars share
    ''' a name the first one enumerated wins. If no titular matches, the user is offered the
    ''' templates form. The day search then tries up to 60 consecutive days and opens the first
    ''' accepted one.
    ''' </summary>
    Private Sub Click_Agenda(sender As Object, e As EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Dim menuAgenda As ToolStripItem = DirectCast(sender, ToolStripItem)
        Dim agendaEncontrada As Boolean = False
        For Each agenda In dicTitularesAgenda
            If agenda.Value = menuAgenda.Text Then

                ' Converting the short-date string back to Date drops the time, so the search
                ' starts at today's midnight.
                Dim fechaAbrir As Date = Now.ToShortDateString
                Dim abrirDia As Boolean = False

                Dim contador As Integer = 1

                ' Check number k tests today plus k−1 days and leaves contador at k+1. The loop
                ' forces an exit when contador passes 60, which happens after the 60th check.
                Do While Not abrirDia

                    abrirDia = Me.CompruebaAbrirAgenda(fechaAbrir, agenda.Key, agenda.Value)

                    If Not abrirDia Then
                        fechaAbrir = DateAdd(DateInterval.Day, 1, fechaAbrir)
                    End If

                    contador += 1

                    If contador > 60 Then
                        abrirDia = True
                    End If

                Loop

                ' A day is opened only if contador is still 60 or less. A day accepted on check k
                ' leaves contador at k+1, so only today through today plus 58 can open. When
                ' nothing qualifies, no window opens and no message is shown.
                If abrirDia And contador <= 60 Then
                    AbrirFormularioAgenda(fechaAbrir, agenda.Key, False)
                End If

                agendaEncontrada = True
                Exit For
            End If
        Next
        If Not agendaEncontrada Then
            If MessageBox.Show("El usuario tiene la agenda activada pero no tiene ninguna plantilla de horas." & vbNewLine & "¿Desea crear una plantilla ahora?", "Usuario con agenda sin plantillas de horas", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Me.AbrirPlantillasAgenda()
            End If

        End If
        Me.Cursor = Cursors.Default
    End Sub
    
    ''' <summary>
    ''' Works like Click_Agenda, with one difference: it first restores an existing child named
    ''' "Agenda" followed by the titular key (for example "Agenda7") and skips the day search. The
    ''' match against dicTitularesAgenda uses the button Text.
    ''' </summary>
    Private Sub Click_Agenda_Panel(sender As Object, e As EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Dim btnAgendaPanel As Button = DirectCast(sender, Button)
        Dim agendaEncontrada As Boolean = False

        For Each agenda In dicTitularesAgenda
            If agenda.Value = btnAgendaPanel.Text Then
                For Each frm As Form In Me.MdiChildren
                    If frm.Name = String.Format("Agenda{0}", agenda.Key.ToString) Then
                        frm.WindowState = FormWindowState.Normal
                        frm.BringToFront()
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                Next

                Dim fechaAbrir As Date = Now.ToShortDateString
                Dim abrirDia As Boolean = False

                Dim contador As Integer = 1

                Do While Not abrirDia

                    abrirDia = Me.CompruebaAbrirAgenda(fechaAbrir, agenda.Key, agenda.Value)

                    If Not abrirDia Then
                        fechaAbrir = DateAdd(DateInterval.Day, 1, fechaAbrir)
                    End If

                    contador += 1

                    If contador > 60 Then
                        abrirDia = True
                    End If

                Loop

                ' Same 60-check limit as in Click_Agenda; the third argument is True here and
                ' False in the dropdown handler.
                If abrirDia And contador <= 60 Then
                    AbrirFormularioAgenda(fechaAbrir, agenda.Key, True)
                End If

                agendaEncontrada = True
                Exit For
            End If
        Next
        If Not agendaEncontrada Then
            If MessageBox.Show("El usuario tiene la agenda activada pero no tiene ninguna plantilla de horas." & vbNewLine & "¿Desea crear una plantilla ahora?", "Usuario con agenda sin plantillas de horas", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Me.AbrirPlantillasAgenda()
            End If

        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Decides whether a day should open for a titular. A holiday gives False. A non-zero template
    ''' id gives True. With no template id, exactly one specific-day template row gives True;
    ''' otherwise the day opens only if it already has appointments. For example, no template and
    ''' two appointments gives True, while none of either gives False.
    ''' </summary>
    Private Function CompruebaAbrirAgenda(ByVal fecha As Date, ByVal titularId As Integer, ByVal titular As String) As Boolean

        Dim resp As Boolean = True

        Dim tablaPlantilla2017 As DataTable = Nothing
        Dim tablaCitas As DataTable = Nothing

        Dim agenda As New ClassAgenda2017

        ' The holiday test comes first, so a holiday is skipped even when it has a template or
        ' appointments.
        If agenda.ComprobarDiaFestivo(fecha, titularId) Then
            Return False
        End If

        If agenda.ObtenerPlantillaId(titularId, Nothing, fecha) = 0 Then

            tablaPlantilla2017 = New DataTable
            tablaPlantilla2017 = agenda.ComprobarPlantillaDiaEspecifico(fecha, titularId)
            If Not tablaPlantilla2017 Is Nothing Then
                ' Exactly one row counts as a template for that day. Zero rows, several rows, or
                ' Nothing fall through to the appointments check.
                If tablaPlantilla2017.Rows.Count = 1 Then Return resp
            End If

            tablaCitas = New DataTable
            tablaCitas = agenda.obtenerCitas(fecha, titularId)

            ' Nothing and an empty table are treated alike: the day is not opened.
            If tablaCitas Is Nothing Then
                resp = False
            Else
                If tablaCitas.Rows.Count = 0 Then
                    resp = False
                End If
            End If

        End If

        Return resp

    End Function

    Private Sub AseguradorasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AseguradorasToolStripMenuItem.Click
        ' Aseguradoras
        Dim frm As New FormAseguradoras
        Me.Cursor = Cursors.WaitCursor
        frm.MdiParent = Me
        frm.Show()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub LeyedasModoCitaciónToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LeyedasModoCitaciónToolStripMenuItem.Click
        Dim frmLeyendas As New FormLeyendasModoCitacion
        Me.Cursor = Cursors.WaitCursor
        frmLeyendas.MdiParent = Me
        frmLeyendas.Show()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub FormMain_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' True ends the process at once with End, which skips the remaining form events. False
        ' sets Cancel, so the window stays open.
        If CerrarAplicacion() Then
            End
        Else
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Single-instance pattern keyed by the Name "Medicamentos", which is set before Show.
    ''' </summary>
    Private Sub AccesoMedicamentos()

        Me.Cursor = Cursors.WaitCursor
        For Each frm As Form In Me.MdiChildren
            If frm.Name = "Medicamentos" Then
                frm.WindowState = FormWindowState.Normal
                frm.BringToFront()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Next

        Dim frmMedicamentos As New FormMedicamentos
        frmMedicamentos.MdiParent = Me
        frmMedicamentos.Name = "Medicamentos"
        frmMedicamentos.Show()
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub MedicamentosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MedicamentosToolStripMenuItem.Click
        Me.AccesoMedicamentos()
    End Sub

    ''' <summary>
    ''' Runs the same 60-check day search as the agenda handlers, for the logged-in user's Id. It
    ''' skips any lookup of an already open agenda window.
    ''' </summary>
    Private Sub TsbMiAgenda_Click(sender As Object, e As EventArgs) Handles TsbMiAgenda.Click

        Dim fechaAbrir As Date = Now.ToShortDateString
        Dim abrirDia As Boolean = False

        Dim contador As Integer = 1

        Do While Not abrirDia

            abrirDia = Me.CompruebaAbrirAgenda(fechaAbrir, UsuarioApp.Id, UsuarioApp.NombreCorto)

            If Not abrirDia Then
                fechaAbrir = DateAdd(DateInterval.Day, 1, fechaAbrir)
            End If

            contador += 1

            If contador > 60 Then
                abrirDia = True
            End If

        Loop

        If abrirDia And contador <= 60 Then
            Me.Cursor = Cursors.WaitCursor
            AbrirFormularioAgenda(fechaAbrir, UsuarioApp.Id, False)
            Me.Cursor = Cursors.Default
        End If

    End Sub

    ''' <summary>
    ''' Opens the clinical processes form for the patient the current doctor has in consult. First
    ''' it finds the doctor's specialty, then the next patient id, then it either restores that
    ''' patient's form or loads the patient row and builds a new one. Public so other forms can call
    ''' it.
    ''' </summary>
    Public Sub LevantarPP()

        Dim targetEspecialidadId As Integer = 0
        Dim targetEspecialidad As String = ""

        Me.Cursor = Cursors.WaitCursor

        Try
            targetEspecialidadId = UsuarioApp.EspecialidadId
            ' Rows.Find needs a primary key on the Especialidades table and throws otherwise. The
            ' catch below handles that case. If the id was already assigned when the exception
            ' occurred, the method carries on with an empty specialty description.
            Dim f As DataRow = DScomun.Tables("Especialidades").Rows.Find(targetEspecialidadId)
            If f Is Nothing Then
                Me.Cursor = Cursors.Default
                MsgBox("No se ha podido obtener la especialidad del médico", MsgBoxStyle.Critical)
                Exit Sub
            End If
            targetEspecialidad = CStr(f("Descripcion"))
        Catch ex As Exception
            MsgBox("Error al obtener la especialidad del médico", MsgBoxStyle.Critical)
            SalvarError("FormMain->TsbConsulta_Click" & vbNewLine & ex.Message)
        End Try

        ' An id of 0, from the user's record or from an early failure, skips everything without a
        ' further message.
        If targetEspecialidadId > 0 Then
            Dim targetPacienteId As Integer = 0
            Dim objetoAg As New ClaseAgenda
            ' Zero means no patient is marked as in consult for this doctor, which leads to the
            ' message in the Else branch.
            targetPacienteId = objetoAg.ObtenerIdSiguientePaciente(UsuarioApp.Id)

            If targetPacienteId > 0 Then
                ' Comprobar si ya existe un formulario con el que trabajar sobre el paciente
                ' si ya existe restaurarlo y mostrarlo
                If Not Me.MdiChildren Is Nothing Then
                    For Each frm As Form In Me.MdiChildren
                        ' The name is "<specialty id>FormProcesos<patient id>"; for example,
                        ' specialty 3 with patient 120 gives "3FormProcesos120". It must be built
                        ' the same way as the Name assigned to new forms below.
                        If frm.Name = String.Concat(targetEspecialidadId.ToString, "FormProcesos", targetPacienteId.ToString) Then
                            frm.WindowState = FormWindowState.Normal
                            frm.BringToFront()
                            Me.Cursor = Cursors.Default
                            Exit Sub
                        End If
                    Next
                End If
                ' Si no está cargado obtenemos los datos del paciente y lanzamos el formulario
                ' para trabajar con él
                Dim objetoPaciente As New ClasePaciente
                Dim Paciente As DataRow = Nothing
                ' The patient key is set on the entity before ObtenerDatosPaciente is called.
                objetoPaciente.EntidadPaciente.PacienteCp = targetPacienteId
                Paciente = objetoPaciente.ObtenerDatosPaciente
                If Not Paciente Is Nothing Then
                    ' Pasar los datos del paciente al objeto...
                    Try
                        ' CStr and CDate throw on DBNull. A null in any of these columns sends
                        ' control to the catch below and no form opens.
                        objetoPaciente.EntidadPaciente.PacienteCp = CInt(Paciente("cp"))
                        objetoPaciente.EntidadPaciente.PacienteNif = CStr(Paciente("NIF"))
                        objetoPaciente.EntidadPaciente.PacienteNombre = CStr(Paciente("Nombre"))
                        objetoPaciente.EntidadPaciente.PacienteApellidos = CStr(Paciente("Apellidos"))
                        objetoPaciente.EntidadPaciente.PacienteFechaN = CDate(Paciente("FechaN"))
                        objetoPaciente.EntidadPaciente.PacienteAleta1 = CStr(Paciente("Alerta1"))
                        objetoPaciente.EntidadPaciente.PacienteAleta2 = CStr(Paciente("Alerta2"))
                        objetoPaciente.EntidadPaciente.PacienteAleta3 = CStr(Paciente("Alerta3"))
                        objetoPaciente.EntidadPaciente.PacienteAleta4 = CStr(Paciente("Alerta4"))

                        Dim frmProcesos As New FormProcesos
                        frmProcesos.especialidadId = targetEspecialidadId
                        frmProcesos.especialidad = targetEspecialidad
                        frmProcesos.pacienteId = objetoPaciente.EntidadPaciente.PacienteCp
                        frmProcesos.pacienteNombre = objetoPaciente.EntidadPaciente.PacienteApellidos & " " & objetoPaciente.EntidadPaciente.PacienteNombre
                        ' The age is computed from the birth date passed as a string, while the
                        ' birth year is read directly from the Date.
                        frmProcesos.pacienteEdad = CalculaEdad(CStr(objetoPaciente.EntidadPaciente.PacienteFechaN))
                        frmProcesos.pacienteDNI = objetoPaciente.EntidadPaciente.PacienteNif
                        frmProcesos.pacienteAnyoNacimiento = CStr(objetoPaciente.EntidadPaciente.PacienteFechaN.Year)
                        ' The four alerts are passed to the form as a Hashtable keyed 1 to 4.
                        Dim alertas = New Hashtable
                        Try
                            alertas.Add(1, objetoPaciente.EntidadPaciente.PacienteAleta1)
                            alertas.Add(2, objetoPaciente.EntidadPaciente.PacienteAleta2)
                            alertas.Add(3, objetoPaciente.EntidadPaciente.PacienteAleta3)
                            alertas.Add(4, objetoPaciente.EntidadPaciente.PacienteAleta4)
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try

                        frmProcesos.pacienteAlertas = alertas
                        ' This name must match the lookup format above, or each call would open a
                        ' duplicate form.
                        frmProcesos.Name = String.Format("{0}FormProcesos{1}", targetEspecialidadId.ToString, objetoPaciente.EntidadPaciente.PacienteCp.ToString)
                        frmProcesos.MdiParent = Me
                        frmProcesos.Show()
                    Catch ex As Exception
                        MsgBox("Error al asignar los datos del paciente", MsgBoxStyle.Critical)
                        SalvarError("FormMain->TsbConsulta_Click" & vbNewLine & ex.Message)

                    End Try

                Else

                    MsgBox("Error al recuperar los datos del paciente.", MsgBoxStyle.Critical)
                End If
            Else
                Dim mensaje As String = ""
                ' Genero chooses the grammatical gender of the message: True gives "el médico",
                ' False gives "la médico".
                If UsuarioApp.Genero Then
                    mensaje = String.Format("No hay paciente con el estado 'en consulta' para el médico {0}", UsuarioApp.NombreCorto)
                Else
                    mensaje = String.Format("No hay paciente con el estado 'en consulta' para la médico {0}", UsuarioApp.NombreCorto)
                End If

                MessageBox.Show(mensaje, "Recuperar el paciente en consulta", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            
        End If

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub TsbConsulta_Click(sender As Object, e As EventArgs) Handles TsbConsulta.Click
        Me.LevantarPP()
    End Sub

    Private Sub TsbMedicamentos_Click(sender As Object, e As EventArgs) Handles TsbMedicamentos.Click
        Me.AccesoMedicamentos()
    End Sub

    Private Sub TsbCalendario_Click(sender As Object, e As EventArgs) Handles TsbCalendario.Click
        Me.AccesoCalendario()
    End Sub

    ''' <summary>
    ''' Needs at least one entry in dicTitularesAgenda. Then applies the single-instance pattern
    ''' with the Name "Calendario".
    ''' </summary>
    Private Sub AccesoCalendario()

        Me.Cursor = Cursors.WaitCursor

        If dicTitularesAgenda.Count = 0 Then
            Me.Cursor = Cursors.Default
            MessageBox.Show("No se ha encontrado usuario alguno con la agenda y/o plantilla activa.", "Comprobaciones", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        For Each frm As Form In Me.MdiChildren
            If frm.Name = "Calendario" Then
                frm.WindowState = FormWindowState.Normal
                frm.BringToFront()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Next

        Dim frmCalendario As New FormCalendario
        frmCalendario.MdiParent = Me
        frmCalendario.Name = "Calendario"
        frmCalendario.Show()

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub FinalizarToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles FinalizarToolStripMenuItem1.Click
        Me.Close()
    End Sub

    Private Sub AcercaDeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AcercaDeToolStripMenuItem.Click
        Dim frmAcercaDe As New FormAcercaDe
        frmAcercaDe.ShowDialog()
        frmAcercaDe.Dispose()
    End Sub

    Private Sub TsbBloquear_Click(sender As Object, e As EventArgs) Handles TsbBloquear.Click
        BloquearPrograma()
    End Sub

    Private Sub CitasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CitasToolStripMenuItem.Click
        ' Citas
        Me.PanelVerCitasH.Left = Me.PanelLeft.Width + 4
        Me.PanelVerCitasH.Top = Me.MenuStrip1.Height + Me.ToolStrip1.Height + 4
        Me.DtpFechaAgendaH.Value = Now.ToShortDateString
        Me.PanelVerCitasH.Visible = True
    End Sub

    Private Sub BtnCerrarMsg_Click(sender As Object, e As EventArgs) Handles BtnCerrarMsg.Click
        Me.PanelVerCitasH.Visible = False
    End Sub

    Private Sub ButtonVerCitasH_Click(sender As Object, e As EventArgs) Handles ButtonVerCitasH.Click
        ' Ver citas de hoy. Click botón, desde panel
        AbrirListadoCitas()
    End Sub

    ''' <summary>
    ''' Opens a read-only grid over V_CITAS for the date chosen in the panel, then hides the panel.
    ''' </summary>
    Private Sub AbrirListadoCitas()
        Me.Cursor = Cursors.WaitCursor
        Dim fechaDesde As Date = CDate(Me.DtpFechaAgendaH.Value.ToShortDateString)
        ' Desde and hasta are the same midnight value. The initial BETWEEN filter therefore only
        ' matches rows whose FECHA equals that date with no time part.
        Dim fechaHasta As Date = fechaDesde
        Dim frm As New FormVistaH
        frm.SqlString = "SELECT * FROM V_CITAS"
        frm.SqlStringInicial = "SELECT * FROM V_CITAS WHERE (FECHA BETWEEN @p1 AND @p2)"
        frm.listaParametros = New Dictionary(Of String, Object)
        frm.listaParametros.Add("@p1", fechaDesde)
        frm.listaParametros.Add("@p2", fechaHasta)
        frm.Titulo = "CONSULTA DE CITAS"
        frm.NombreTabla = "V_CITAS"
        ' Column widths are keyed by column name.
        Dim anchos = New Hashtable
        anchos.Add("paciente", 300)
        anchos.Add("motivo", 250)
        anchos.Add("hora", 50)
        frm.AnchosColumnas = anchos
        frm.PermitirAñadir = False
        frm.PermitirModificar = False
        frm.PermitirBorrar = False
        frm.CamposEnLosQueBuscar = New Dictionary(Of String, String)
        frm.CamposEnLosQueBuscar.Add("PACIENTE", "CADENA")
        frm.CamposEnLosQueBuscar.Add("TITULAR", "CADENA")
        frm.CamposEnLosQueBuscar.Add("TELEFONO", "CADENA")
        frm.CamposEnLosQueBuscar.Add("MOVIL", "CADENA")
        frm.PanelFechasVisibles = True
        frm.FechaDesde = fechaDesde
        frm.FechaHasta = fechaHasta
        frm.CampoFecha = "FECHA"
        frm.OcultarBotonVista = False
        frm.OcultarBotonImprimir = False
        ' c_medico is hidden from the grid.
        frm.CamposOcultos = New List(Of String)
        frm.CamposOcultos.Add("c_medico")
        frm.verRegistroSeleccionado = "CITA"
        frm.MdiParent = Me
        frm.Show()
        Me.PanelVerCitasH.Visible = False
        Me.Cursor = Cursors.Default
    End Sub

    ' Busca desde un paciente a partir de hoy
    Private Sub BuscarCitas()
        Me.Cursor = Cursors.WaitCursor
        Dim fechaDesde As Date
        Dim paciente As String = Me.TstbBuscaCitasPaciente.Text.Trim
        If paciente.Length > 0 Then
            fechaDesde = CDate(Now.ToShortDateString)

            Dim frm As New FormVistaH
            frm.SqlString = "SELECT * FROM V_CITAS"
            frm.SqlStringInicial = "SELECT * FROM V_CITAS WHERE (FECHA>=@p1) AND (PACIENTE LIKE @p2)"
            frm.listaParametros = New Dictionary(Of String, Object)
            frm.listaParametros.Add("@p1", fechaDesde)
            frm.listaParametros.Add("@p2", String.Format("{0}%", paciente))
            frm.Titulo = "CONSULTA DE CITAS"
            frm.NombreTabla = "V_CITAS"
            Dim anchos = New Hashtable
            anchos.Add("paciente", 300)
            anchos.Add("motivo", 250)
            anchos.Add("hora", 50)
            frm.AnchosColumnas = anchos
            frm.PermitirAñadir = False
            frm.PermitirModificar = False
            frm.PermitirBorrar = False
            frm.CamposEnLosQueBuscar = New Dictionary(Of String, String)
            frm.CamposEnLosQueBuscar.Add("PACIENTE", "CADENA")
            frm.CamposEnLosQueBuscar.Add("TITULAR", "CADENA")
            frm.CamposEnLosQueBuscar.Add("TELEFONO", "CADENA")
            frm.CamposEnLosQueBuscar.Add("MOVIL", "CADENA")
            frm.PanelFechasVisibles = True
            frm.FechaDesde = fechaDesde
            ' Only a start date is given: FechaHasta is set to Nothing and the end-date control is
            ' hidden, so the initial filter is only the FECHA>=@p1 condition.
            frm.FechaHasta = Nothing
            frm.CampoFecha = "FECHA"
            frm.OcultarBotonVista = False
            frm.OcultarBotonImprimir = False
            frm.CamposOcultos = New List(Of String)
            frm.CamposOcultos.Add("c_medico")
            frm.verRegistroSeleccionado = "CITA"
            frm.cadenaBuscar = paciente
            frm.OcultarFechaHasta = True
            frm.MdiParent = Me
            frm.Show()
            Me.PanelVerCitasH.Visible = False
            Me.TstbBuscaCitasPaciente.Text = ""
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Read-only list from V_PACIENTES_CORREO with no initial filter and an empty parameter list.
    ''' The cp and correoe columns get display titles.
    ''' </summary>
    Private Sub PacientesConsentimientoCorreoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PacientesConsentimientoCorreoToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        Dim frm As New FormVistaH
        frm.SqlString = "SELECT * FROM V_PACIENTES_CORREO"
        frm.listaParametros = New Dictionary(Of String, Object)
        frm.Titulo = "PACIENTES CON CONSENTIMIENTO CORREO"
        frm.NombreTabla = "V_PACIENTES_CORREO"
        Dim anchos = New Hashtable
        anchos.Add("nombre", 150)
        anchos.Add("apellidos", 200)
        anchos.Add("correoe", 300)
        frm.AnchosColumnas = anchos
        frm.PermitirAñadir = False
        frm.PermitirModificar = False
        frm.PermitirBorrar = False
        frm.CamposEnLosQueBuscar = New Dictionary(Of String, String)
        frm.CamposEnLosQueBuscar.Add("Apellidos", "CADENA")
        frm.CamposEnLosQueBuscar.Add("CorreoE", "CADENA")
        frm.CamposEnLosQueBuscar.Add("Sexo", "CADENA")
        frm.TitulosColumnas = New Hashtable
        frm.TitulosColumnas.Add("cp", "Código")
        frm.TitulosColumnas.Add("correoe", "Correo electrónico")
        frm.PanelFechasVisibles = False
        frm.OcultarBotonVista = False
        frm.OcultarBotonImprimir = False
        frm.verRegistroSeleccionado = "PACIENTE"
        frm.MdiParent = Me
        frm.Show()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub CambiarContrseñaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CambiarContrseñaToolStripMenuItem.Click
        ' Modal dialog, disposed explicitly after it closes.
        Dim frm As New FormCambiaClave
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub FestivosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FestivosToolStripMenuItem.Click

        ' Single-instance pattern keyed by the Name "FormFestivos".
        For Each frm As Form In Me.MdiChildren
            If frm.Name = "FormFestivos" Then
                frm.WindowState = FormWindowState.Normal
                frm.BringToFront()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Next

        Dim frmFestivos As New FormFestivos
        frmFestivos.Name = "FormFestivos"
        frmFestivos.MdiParent = Me
        frmFestivos.Show()
    End Sub

    ''' <summary>
    ''' Yellow background while the search box has focus, white again when it loses it.
    ''' </summary>
    Private Sub TstbBuscaCitasPaciente_GotFocus(sender As Object, e As EventArgs) Handles TstbBuscaCitasPaciente.GotFocus
        TstbBuscaCitasPaciente.BackColor = Color.Yellow
    End Sub

    Private Sub TstbBuscaCitasPaciente_LostFocus(sender As Object, e As EventArgs) Handles TstbBuscaCitasPaciente.LostFocus
        TstbBuscaCitasPaciente.BackColor = Color.White
    End Sub

    Private Sub TstbBuscaCitasPaciente_KeyUp(sender As Object, e As KeyEventArgs) Handles TstbBuscaCitasPaciente.KeyUp
        ' Enter in the search box runs the same search as the magnifier button.
        If e.KeyCode = Keys.Enter Then
            BuscarCitas()
        End If
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        BuscarCitas()
    End Sub

    ''' <summary>
    ''' Single-instance pattern keyed by "ListaEspera".
    ''' </summary>
    Private Sub TsbListaEspera_Click(sender As Object, e As EventArgs) Handles TsbListaEspera.Click

        Me.Cursor = Cursors.WaitCursor

        For Each frm As Form In Me.MdiChildren
            If frm.Name = "ListaEspera" Then
                frm.WindowState = FormWindowState.Normal
                frm.BringToFront()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Next

        Dim frmEspera As New FormEspera
        frmEspera.Name = "ListaEspera"
        frmEspera.MdiParent = Me
        frmEspera.Show()

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Single-instance pattern keyed by "TiposDocumentos".
    ''' </summary>
    Private Sub MenuTiposDocumentos_Click(sender As Object, e As EventArgs) Handles MenuTiposDocumentos.Click
        ' Gestión documental, tipos de documentos

        Me.Cursor = Cursors.WaitCursor

        For Each frm As Form In Me.MdiChildren
            If frm.Name = "TiposDocumentos" Then
                frm.WindowState = FormWindowState.Normal
                frm.BringToFront()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Next

        Dim frmTipos As New FormGesDocTipos
        frmTipos.MdiParent = Me
        frmTipos.Name = "TiposDocumentos"
        frmTipos.Show()
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Shown only to users with AccesoFotos. SqlStringInicial restricts to Id_Imagen=0, while
    ''' SqlString holds the unfiltered view. Key and type columns are hidden, and printing is
    ''' disabled.
    ''' </summary>
    Private Sub MenFotosPatologia_Click(sender As Object, e As EventArgs) Handles MenFotosPatologia.Click
        Me.Cursor = Cursors.WaitCursor
        Dim frm As New FormVistaH
        frm.SqlString = "SELECT * FROM V_FOTOS_POR_PATOLOGIA"
        frm.SqlStringInicial = "SELECT * FROM V_FOTOS_POR_PATOLOGIA WHERE Id_Imagen=0"
        frm.Titulo = "FOTOS POR PATOLOGÍA"
        frm.NombreTabla = "V_FOTOS_POR_PATOLOGIA"
        Dim anchos = New Hashtable
        anchos.Add("paciente", 300)
        anchos.Add("observaciones", 300)
        frm.AnchosColumnas = anchos
        frm.PermitirAñadir = False
        frm.PermitirModificar = False
        frm.PermitirBorrar = False
        frm.CamposEnLosQueBuscar = New Dictionary(Of String, String)
        frm.CamposEnLosQueBuscar.Add("Observaciones", "CADENA")
        frm.CamposOcultos = New List(Of String)
        frm.CamposOcultos.Add("cp")
        frm.CamposOcultos.Add("id_imagen")
        frm.CamposOcultos.Add("tabla")
        frm.CamposOcultos.Add("especialidadid")
        frm.CamposOcultos.Add("descripcion")
        frm.PanelFechasVisibles = False
        frm.OcultarBotonVista = False
        frm.OcultarBotonImprimir = True
        frm.verRegistroSeleccionado = "FOTO"
        frm.MdiParent = Me
        frm.Show()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The menu is visible only to doctors, as set in CambioUsuario. The initial query restricts to
    ''' Id=0, while SqlString holds the full view. Patient identification and alert columns are
    ''' hidden.
    ''' </summary>
    Private Sub MenPacientesPatologia_Click(sender As Object, e As EventArgs) Handles MenPacientesPatologia.Click
        ' Procesos
        ' Pacientes que pasan por consulta 
        Me.Cursor = Cursors.WaitCursor


        Dim frm As New FormVistaH
        frm.SqlString = "SELECT * FROM V_PACIENTES_POR_PATOLOGIAS"
        frm.SqlStringInicial = "SELECT * FROM V_PACIENTES_POR_PATOLOGIAS WHERE Id=0"

        frm.Titulo = "PACIENTES POR PATOLOGÍA"
        frm.NombreTabla = "V_PACIENTES_POR_PATOLOGIAS"
        Dim anchos = New Hashtable
        anchos.Add("diagnostico", 200)
        anchos.Add("tratamiento", 200)
        anchos.Add("paciente", 200)
        frm.AnchosColumnas = anchos
        frm.PermitirAñadir = False
        frm.PermitirModificar = False
        frm.PermitirBorrar = False
        frm.CamposEnLosQueBuscar = New Dictionary(Of String, String)
        frm.CamposEnLosQueBuscar.Add("Diagnostico", "CADENA")
        frm.CamposEnLosQueBuscar.Add("tratamiento", "CADENA")
        frm.filtroId = 1
        frm.CamposOcultos = New List(Of String)
        frm.CamposOcultos.Add("id")
        frm.CamposOcultos.Add("pacienteid")
        frm.CamposOcultos.Add("especialidadid")
        frm.CamposOcultos.Add("descripcion")
        frm.CamposOcultos.Add("fechan")
        frm.CamposOcultos.Add("alerta1")
        frm.CamposOcultos.Add("alerta2")
        frm.CamposOcultos.Add("alerta3")
        frm.CamposOcultos.Add("alerta4")
        frm.CamposOcultos.Add("nif")
        frm.TitulosColumnas = New Hashtable
        frm.PanelFechasVisibles = False
        frm.OcultarBotonVista = False
        frm.OcultarBotonImprimir = True
        frm.verRegistroSeleccionado = "PROCESO"
        frm.BotonesAltoFilaVisibles = True
        frm.MdiParent = Me
        frm.Show()

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Stores the practice logo under carpetaDatosLanteVia as Logo.jpg or Logo.png, scaled to the
    ''' configured maximum. It also copies the original, unscaled, file as LogoColegiado into a
    ''' subfolder. The opposite extension is deleted in both places, so only one of the two names
    ''' remains.
    ''' </summary>
    Private Sub MenuCargarLogo_Click(sender As Object, e As EventArgs) Handles MenuCargarLogo.Click

        ' Crear una instancia de OpenFileDialog
        Dim openfile As New OpenFileDialog

        Dim archEntrada As String = ""
        ' Propiedades del cuadro de diálogo abrir archivo
        openfile.Filter = "Fichero de imágenes|*.jpg;*.png"
        openfile.FileName = ""
        openfile.Multiselect = False
        openfile.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)

        If openfile.ShowDialog = Windows.Forms.DialogResult.OK Then

            Me.Cursor = Cursors.WaitCursor

            Try

                Dim extension As String = ""
                ' The defaults are 200 by 150. Configuration replaces each value only when it is
                ' non-empty and numeric.
                Dim anchoMaximoLogo As Integer = 200
                Dim altoMaximoLogo As Integer = 150

                Dim resp As String = Nothing


                resp = CStr(pConfiguracion.VerticalClave("MAX ANCHO LOGO", "200", False))
                If Not String.IsNullOrEmpty(resp) Then
                    If IsNumeric(resp) Then
                        anchoMaximoLogo = CInt(resp)
                    End If
                End If

                resp = CStr(pConfiguracion.VerticalClave("MAX ALTO LOGO", "150", False))
                If Not String.IsNullOrEmpty(resp) Then
                    If IsNumeric(resp) Then
                        altoMaximoLogo = CInt(resp)
                    End If
                End If

                archEntrada = openfile.FileName
                Dim directorio As String = IO.Path.GetDirectoryName(archEntrada)
                Dim nombreArchivo As String = IO.Path.GetFileNameWithoutExtension(archEntrada)
                ' Lowercasing lets ".JPG" and ".Png" reach the same branches as their lowercase
                ' forms.
                extension = LCase(IO.Path.GetExtension(archEntrada).ToLower)

                Dim carpetaTarget As String = String.Concat(carpetaLocal, "RecetatorUSB\")
                carpetaTarget = String.Concat(carpetaDatosLanteVia, "RecetatorUSB\")

                If extension = ".jpg" Then
                    Dim imagenJPG As Bitmap = Bitmap.FromFile(archEntrada)
                    Dim nuevaImagenJPG As System.Drawing.Bitmap = Nothing
                    ' Square and landscape images are limited by width, portrait images by height.
                    ' Only that one side is compared with its maximum.
                    If imagenJPG.Width >= imagenJPG.Height Then
                        If imagenJPG.Width > anchoMaximoLogo Then
                            Dim factorReduccion As Single = 0.0
                            Dim AltoCalculado As Integer = 0
                            ' The scale is a percentage. An 800×600 image with a maximum width of
                            ' 200 gives 200×100/800 = 25, so the height becomes 600×25/100 = 150
                            ' and the result is 200×150.
                            factorReduccion = anchoMaximoLogo * 100 / imagenJPG.Width
                            AltoCalculado = CInt(imagenJPG.Height * factorReduccion / 100)
                            ' A new Bitmap defaults to 32-bit ARGB. DrawImage stretches the whole
                            ' source into this smaller rectangle using the high-quality settings
                            ' above.
                            nuevaImagenJPG = New Bitmap(anchoMaximoLogo, AltoCalculado)
                            Dim Proceso_Nue_imagen As Graphics = Graphics.FromImage(nuevaImagenJPG)
                            Proceso_Nue_imagen.SmoothingMode = SmoothingMode.AntiAlias
                            Proceso_Nue_imagen.InterpolationMode = InterpolationMode.HighQualityBicubic
                            Proceso_Nue_imagen.PixelOffsetMode = PixelOffsetMode.HighQuality
                            Proceso_Nue_imagen.DrawImage(imagenJPG, New Rectangle(0, 0, nuevaImagenJPG.Width, nuevaImagenJPG.Height), 0, 0, imagenJPG.Width, imagenJPG.Height, GraphicsUnit.Pixel)
                            ' The path is built by concatenation, so carpetaDatosLanteVia must end
                            ' with a path separator.
                            GuardarImagen(nuevaImagenJPG, String.Concat(carpetaDatosLanteVia, "Logo.jpg"), ImageFormat.Jpeg)
                        Else
                            ' Images already within the limit are copied byte for byte,
                            ' overwriting any previous logo, with no re-encoding.
                            My.Computer.FileSystem.CopyFile(archEntrada, String.Concat(carpetaDatosLanteVia, "Logo.jpg"), True)
                        End If
                    Else
                        If imagenJPG.Height > altoMaximoLogo Then
                            Dim factorReduccion As Single = 0.0
                            Dim anchoCalculado As Integer = 0
                            ' Portrait case: a 300×600 image with a maximum height of 150 gives a
                            ' factor of 25, so the width becomes 75 and the result is 75×150.
                            factorReduccion = altoMaximoLogo * 100 / imagenJPG.Height
                            anchoCalculado = CInt(imagenJPG.Width * factorReduccion / 100)
                            nuevaImagenJPG = New Bitmap(anchoCalculado, altoMaximoLogo)
                            Dim Proceso_Nue_imagen As Graphics = Graphics.FromImage(nuevaImagenJPG)
                            Proceso_Nue_imagen.SmoothingMode = SmoothingMode.AntiAlias
                            Proceso_Nue_imagen.InterpolationMode = InterpolationMode.HighQualityBicubic
                            Proceso_Nue_imagen.PixelOffsetMode = PixelOffsetMode.HighQuality
                            Proceso_Nue_imagen.DrawImage(imagenJPG, New Rectangle(0, 0, nuevaImagenJPG.Width, nuevaImagenJPG.Height), 0, 0, imagenJPG.Width, imagenJPG.Height, GraphicsUnit.Pixel)
                            GuardarImagen(nuevaImagenJPG, String.Concat(carpetaDatosLanteVia, "Logo.jpg"), ImageFormat.Jpeg)
                        Else
                            My.Computer.FileSystem.CopyFile(archEntrada, String.Concat(carpetaDatosLanteVia, "Logo.jpg"), True)

                        End If

                    End If

                    If My.Computer.FileSystem.FileExists(String.Concat(carpetaDatosLanteVia, "Logo.png")) Then
                        My.Computer.FileSystem.DeleteFile(String.Concat(carpetaDatosLanteVia, "Logo.png"))
                    End If

                    ' The subfolder always gets the original file, unscaled, whatever happened to
                    ' the main logo.
                    My.Computer.FileSystem.CopyFile(archEntrada, String.Concat(carpetaDatosLanteVia, "RecetatorUSB\LogoColegiado.jpg"), True)

                    If My.Computer.FileSystem.FileExists(String.Concat(carpetaDatosLanteVia, "RecetatorUSB\LogoColegiado.png")) Then
                        My.Computer.FileSystem.DeleteFile(String.Concat(carpetaDatosLanteVia, "RecetatorUSB\LogoColegiado.png"))
                    End If

                    MsgBox("Logo sustituido satisfactoriamente.", MsgBoxStyle.Information)

                ElseIf extension = ".png" Then
                    ' The same scaling as the JPEG branch, but saved as PNG. The 32-bit ARGB
                    ' bitmap keeps transparency.
                    Dim imagenJPG As Bitmap = Bitmap.FromFile(archEntrada)
                    Dim nuevaImagenJPG As Bitmap = Nothing
                    If imagenJPG.Width >= imagenJPG.Height Then
                        If imagenJPG.Width > anchoMaximoLogo Then
                            Dim factorReduccion As Single = 0.0
                            Dim AltoCalculado As Integer = 0
                            factorReduccion = anchoMaximoLogo * 100 / imagenJPG.Width
                            AltoCalculado = CInt(imagenJPG.Height * factorReduccion / 100)
                            nuevaImagenJPG = New Bitmap(anchoMaximoLogo, AltoCalculado)
                            Dim Proceso_Nue_imagen As Graphics = Graphics.FromImage(nuevaImagenJPG)
                            Proceso_Nue_imagen.SmoothingMode = SmoothingMode.AntiAlias
                            Proceso_Nue_imagen.InterpolationMode = InterpolationMode.HighQualityBicubic
                            Proceso_Nue_imagen.PixelOffsetMode = PixelOffsetMode.HighQuality
                            Proceso_Nue_imagen.DrawImage(imagenJPG, New Rectangle(0, 0, nuevaImagenJPG.Width, nuevaImagenJPG.Height), 0, 0, imagenJPG.Width, imagenJPG.Height, GraphicsUnit.Pixel)
                            GuardarImagen(nuevaImagenJPG, String.Concat(carpetaDatosLanteVia, "Logo.png"), ImageFormat.Png)
                        Else
                            My.Computer.FileSystem.CopyFile(archEntrada, String.Concat(carpetaDatosLanteVia, "Logo.png"), True)
                        End If
                    Else
                        If imagenJPG.Height > altoMaximoLogo Then
                            Dim factorReduccion As Single = 0.0
                            Dim anchoCalculado As Integer = 0
                            factorReduccion = altoMaximoLogo * 100 / imagenJPG.Height
                            anchoCalculado = CInt(imagenJPG.Width * factorReduccion / 100)
                            nuevaImagenJPG = New Bitmap(anchoCalculado, altoMaximoLogo)
                            Dim Proceso_Nue_imagen As Graphics = Graphics.FromImage(nuevaImagenJPG)
                            Proceso_Nue_imagen.SmoothingMode = SmoothingMode.AntiAlias
                            Proceso_Nue_imagen.InterpolationMode = InterpolationMode.HighQualityBicubic
                            Proceso_Nue_imagen.PixelOffsetMode = PixelOffsetMode.HighQuality
                            Proceso_Nue_imagen.DrawImage(imagenJPG, New Rectangle(0, 0, nuevaImagenJPG.Width, nuevaImagenJPG.Height), 0, 0, imagenJPG.Width, imagenJPG.Height, GraphicsUnit.Pixel)
                            GuardarImagen(nuevaImagenJPG, String.Concat(carpetaDatosLanteVia, "Logo.png"), ImageFormat.Png)
                        Else
                            My.Computer.FileSystem.CopyFile(archEntrada, String.Concat(carpetaDatosLanteVia, "Logo.png"), True)

                        End If

                    End If

                    If My.Computer.FileSystem.FileExists(String.Concat(carpetaDatosLanteVia, "Logo.jpg")) Then
                        My.Computer.FileSystem.DeleteFile(String.Concat(carpetaDatosLanteVia, "Logo.jpg"))
                    End If

                    My.Computer.FileSystem.CopyFile(archEntrada, String.Concat(carpetaDatosLanteVia, "RecetatorUSB\LogoColegiado.png"), True)

                    If My.Computer.FileSystem.FileExists(String.Concat(carpetaDatosLanteVia, "RecetatorUSB\LogoColegiado.jpg")) Then
                        My.Computer.FileSystem.DeleteFile(String.Concat(carpetaDatosLanteVia, "RecetatorUSB\LogoColegiado.jpg"))
                    End If

                    MsgBox("Logo sustituido satisfactoriamente.", MsgBoxStyle.Information)

                Else
                    ' The dialog filter lists only .jpg and .png, but a typed name can still reach
                    ' this branch.
                    MsgBox("Extensión del archivo logo desconocida.", MsgBoxStyle.Critical)
                End If

            Catch ex As Exception
                MsgBox("Se ha producido un error al sustituir el logo demo por el de su consulta.", MsgBoxStyle.Critical)
                SalvarError("FormMain :: ManuCargarLogo" & vbNewLine & ex.Message)
            End Try

            Me.Cursor = Cursors.Default

        End If

    End Sub

    Private Sub MenuModificarRutaDatos_Click(sender As Object, e As EventArgs) Handles MenuModificarRutaDatos.Click
        ' Opens the default instance of the local configuration form as a modal dialog.
        FormConfiLocal.ShowDialog()
    End Sub

    ''' <summary>
    ''' Asks twice, backs up the current database if it exists, copies the empty template over it,
    ''' and ends the process with End so the next start loads the empty database.
    ''' </summary>
    Private Sub MenuBBDDvacia_Click(sender As Object, e As EventArgs) Handles MenuBBDDvacia.Click

        If MessageBox.Show("Se va a sustituir la base de datos actual por una vacía." & vbNewLine & "¿Está seguro de esta operación?", "Operación crítica", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            If MessageBox.Show("Perdone que insista. ¿Está seguro de sustituir la base de datos actual por una vacía?", "Confirmar operación crítica", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then

                Try
                    If My.Computer.FileSystem.FileExists(String.Concat(carpetaDatosLanteVia, nombreBBDD)) Then
                        ' The backup name is the short date followed by the long time, with "/"
                        ' and ":" removed. Any other separator the culture uses stays in the name.
                        Dim strCopia As String = (Now.ToShortDateString & Now.ToLongTimeString).Replace("/", "")
                        strCopia = strCopia.Replace(":", "")
                        ' CopyFile without overwrite throws if a backup with that name already
                        ' exists. The catch below then reports the error and the template is not
                        ' copied.
                        My.Computer.FileSystem.CopyFile(String.Concat(carpetaDatosLanteVia, nombreBBDD), String.Concat(carpetaBase, "BBDD\", strCopia, ".bak"))
                    End If
                    ' carpetaBase and carpetaDatosLanteVia are joined by plain concatenation here,
                    ' so both must end with a path separator.
                    My.Computer.FileSystem.CopyFile(String.Concat(carpetaBase, "BBDD\LanteViaInicial.accdb"), String.Concat(carpetaDatosLanteVia, nombreBBDD), True)
                    MsgBox("Operación realizada con éxito. A continuación la aplicación finalizará. Al ejecutarla de nuevo se cargará con una base de datos vacía.", MsgBoxStyle.Information)
                    End

                Catch ex As Exception
                    MsgBox("Se ha producido un error en la operación.", MsgBoxStyle.Critical)
                    SalvarError("FormMain :: MenuBBDDvacia_Click" & vbNewLine & ex.Message)
                End Try

            End If
        End If

    End Sub

    Private Sub ManualToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ManualToolStripMenuItem.Click
        ' Process.Start with this address hands it to the system's default handler.
        Process.Start(miEmpresaUrlLanteViaManual)
    End Sub

    ''' <summary>
    ''' Single-instance pattern keyed by "ConsentimientosTxt".
    ''' </summary>
    Private Sub MenuConsentimientosTxt_Click(sender As Object, e As EventArgs) Handles MenuConsentimientosTxt.Click

        Me.Cursor = Cursors.WaitCursor
        For Each frm As Form In Me.MdiChildren
            If frm.Name = "ConsentimientosTxt" Then
                frm.WindowState = FormWindowState.Normal
                frm.BringToFront()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Next

        ' Consentimientos personalizados

        Dim frmConsentimientos As New FormConsentimientosTxt
        frmConsentimientos.MdiParent = Me
        frmConsentimientos.Name = "ConsentimientosTxt"
        frmConsentimientos.Show()
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub MenuEspecialidades_Click(sender As Object, e As EventArgs) Handles MenuEspecialidades.Click
        Dim frm As New FormEspecialidades
        Me.Cursor = Cursors.WaitCursor
        frm.MdiParent = Me
        frm.Show()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same scaling rules and configuration keys as MenuCargarLogo. This one writes only
    ''' LogoColegio.jpg or LogoColegio.png into the subfolder, deletes the other extension, and does
    ''' not keep an unscaled copy.
    ''' </summary>
    Private Sub MenuCargarLogoColegio_Click(sender As Object, e As EventArgs) Handles MenuCargarLogoColegio.Click
        ' Crear una instancia de OpenFileDialog
        Dim openfile As New OpenFileDialog

        Dim archEntrada As String = ""
        ' Propiedades del cuadro de diálogo abrir archivo
        openfile.Filter = "Fichero de imágenes|*.jpg;*.png"
        openfile.FileName = ""
        openfile.Multiselect = False
        openfile.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)

        If openfile.ShowDialog = Windows.Forms.DialogResult.OK Then

            Me.Cursor = Cursors.WaitCursor

            Try

                Dim extension As String = ""
                Dim anchoMaximoLogo As Integer = 200
                Dim altoMaximoLogo As Integer = 150

                Dim resp As String = Nothing


                resp = CStr(pConfiguracion.VerticalClave("MAX ANCHO LOGO", "200", False))
                If Not String.IsNullOrEmpty(resp) Then
                    If IsNumeric(resp) Then
                        anchoMaximoLogo = CInt(resp)
                    End If
                End If

                resp = CStr(pConfiguracion.VerticalClave("MAX ALTO LOGO", "150", False))
                If Not String.IsNullOrEmpty(resp) Then
                    If IsNumeric(resp) Then
                        altoMaximoLogo = CInt(resp)
                    End If
                End If

                archEntrada = openfile.FileName
                Dim directorio As String = IO.Path.GetDirectoryName(archEntrada)
                Dim nombreArchivo As String = IO.Path.GetFileNameWithoutExtension(archEntrada)
                extension = LCase(IO.Path.GetExtension(archEntrada).ToLower)

                ' The trailing backslash lets the file names be appended by plain concatenation.
                Dim carpetaTarget As String = String.Concat(carpetaDatosLanteVia, "RecetatorUSB\")

                If extension = ".jpg" Then
                    Dim imagenJPG As Bitmap = Bitmap.FromFile(archEntrada)
                    Dim nuevaImagenJPG As System.Drawing.Bitmap = Nothing
                    If imagenJPG.Width >= imagenJPG.Height Then
                        If imagenJPG.Width > anchoMaximoLogo Then
                            Dim factorReduccion As Single = 0.0
                            Dim AltoCalculado As Integer = 0
                            factorReduccion = anchoMaximoLogo * 100 / imagenJPG.Width
                            AltoCalculado = CInt(imagenJPG.Height * factorReduccion / 100)
                            nuevaImagenJPG = New Bitmap(anchoMaximoLogo, AltoCalculado)
                            Dim Proceso_Nue_imagen As Graphics = Graphics.FromImage(nuevaImagenJPG)
                            Proceso_Nue_imagen.SmoothingMode = SmoothingMode.AntiAlias
                            Proceso_Nue_imagen.InterpolationMode = InterpolationMode.HighQualityBicubic
                            Proceso_Nue_imagen.PixelOffsetMode = PixelOffsetMode.HighQuality
                            Proceso_Nue_imagen.DrawImage(imagenJPG, New Rectangle(0, 0, nuevaImagenJPG.Width, nuevaImagenJPG.Height), 0, 0, imagenJPG.Width, imagenJPG.Height, GraphicsUnit.Pixel)
                            GuardarImagen(nuevaImagenJPG, String.Concat(carpetaTarget, "LogoColegio.jpg"), ImageFormat.Jpeg)
                        Else
                            My.Computer.FileSystem.CopyFile(archEntrada, String.Concat(carpetaTarget, "LogoColegio.jpg"), True)

                        End If
                    Else
                        If imagenJPG.Height > altoMaximoLogo Then
                            Dim factorReduccion As Single = 0.0
                            Dim anchoCalculado As Integer = 0
                            factorReduccion = altoMaximoLogo * 100 / imagenJPG.Height
                            anchoCalculado = CInt(imagenJPG.Width * factorReduccion / 100)
                            nuevaImagenJPG = New Bitmap(anchoCalculado, altoMaximoLogo)
                            Dim Proceso_Nue_imagen As Graphics = Graphics.FromImage(nuevaImagenJPG)
                            Proceso_Nue_imagen.SmoothingMode = SmoothingMode.AntiAlias
                            Proceso_Nue_imagen.InterpolationMode = InterpolationMode.HighQualityBicubic
                            Proceso_Nue_imagen.PixelOffsetMode = PixelOffsetMode.HighQuality
                            Proceso_Nue_imagen.DrawImage(imagenJPG, New Rectangle(0, 0, nuevaImagenJPG.Width, nuevaImagenJPG.Height), 0, 0, imagenJPG.Width, imagenJPG.Height, GraphicsUnit.Pixel)
                            GuardarImagen(nuevaImagenJPG, String.Concat(carpetaTarget, "LogoColegio.jpg"), ImageFormat.Jpeg)
                        Else
                            My.Computer.FileSystem.CopyFile(archEntrada, String.Concat(carpetaTarget, "LogoColegio.jpg"), True)

                        End If

                    End If

                    If My.Computer.FileSystem.FileExists(String.Concat(carpetaTarget, "LogoColegio.png")) Then
                        My.Computer.FileSystem.DeleteFile(String.Concat(carpetaTarget, "LogoColegio.png"))
                    End If

                    MsgBox("Logo sustituido satisfactoriamente.", MsgBoxStyle.Information)

                ElseIf extension = ".png" Then
                    Dim imagenJPG As Bitmap = Bitmap.FromFile(archEntrada)
                    Dim nuevaImagenJPG As Bitmap = Nothing
                    If imagenJPG.Width >= imagenJPG.Height Then
                        If imagenJPG.Width > anchoMaximoLogo Then
                            Dim factorReduccion As Single = 0.0
                            Dim AltoCalculado As Integer = 0
                            factorReduccion = anchoMaximoLogo * 100 / imagenJPG.Width
                            AltoCalculado = CInt(imagenJPG.Height * factorReduccion / 100)
                            nuevaImagenJPG = New Bitmap(anchoMaximoLogo, AltoCalculado)
                            Dim Proceso_Nue_imagen As Graphics = Graphics.FromImage(nuevaImagenJPG)
                            Proceso_Nue_imagen.SmoothingMode = SmoothingMode.AntiAlias
                            Proceso_Nue_imagen.InterpolationMode = InterpolationMode.HighQualityBicubic
                            Proceso_Nue_imagen.PixelOffsetMode = PixelOffsetMode.HighQuality
                            Proceso_Nue_imagen.DrawImage(imagenJPG, New Rectangle(0, 0, nuevaImagenJPG.Width, nuevaImagenJPG.Height), 0, 0, imagenJPG.Width, imagenJPG.Height, GraphicsUnit.Pixel)
                            GuardarImagen(nuevaImagenJPG, String.Concat(carpetaTarget, "LogoColegio.png"), ImageFormat.Png)
                        Else
                            My.Computer.FileSystem.CopyFile(archEntrada, String.Concat(carpetaTarget, "LogoColegio.png"), True)
                        End If
                    Else
                        If imagenJPG.Height > altoMaximoLogo Then
                            Dim factorReduccion As Single = 0.0
                            Dim anchoCalculado As Integer = 0
                            factorReduccion = altoMaximoLogo * 100 / imagenJPG.Height
                            anchoCalculado = CInt(imagenJPG.Width * factorReduccion / 100)
                            nuevaImagenJPG = New Bitmap(anchoCalculado, altoMaximoLogo)
                            Dim Proceso_Nue_imagen As Graphics = Graphics.FromImage(nuevaImagenJPG)
                            Proceso_Nue_imagen.SmoothingMode = SmoothingMode.AntiAlias
                            Proceso_Nue_imagen.InterpolationMode = InterpolationMode.HighQualityBicubic
                            Proceso_Nue_imagen.PixelOffsetMode = PixelOffsetMode.HighQuality
                            Proceso_Nue_imagen.DrawImage(imagenJPG, New Rectangle(0, 0, nuevaImagenJPG.Width, nuevaImagenJPG.Height), 0, 0, imagenJPG.Width, imagenJPG.Height, GraphicsUnit.Pixel)
                            GuardarImagen(nuevaImagenJPG, String.Concat(carpetaTarget, "LogoColegio.png"), ImageFormat.Png)
                        Else
                            My.Computer.FileSystem.CopyFile(archEntrada, String.Concat(carpetaTarget, "LogoColegio.png"), True)

                        End If

                    End If

                    If My.Computer.FileSystem.FileExists(String.Concat(carpetaTarget, "LogoColegio.jpg")) Then
                        My.Computer.FileSystem.DeleteFile(String.Concat(carpetaTarget, "LogoColegio.jpg"))
                    End If

                    MsgBox("Logo sustituido satisfactoriamente.", MsgBoxStyle.Information)

                Else
                    MsgBox("Extensión del archivo logo desconocida.", MsgBoxStyle.Critical)
                End If

            Catch ex As Exception
                MsgBox("Se ha producido un error al sustituir el logo del colegio de médicos.", MsgBoxStyle.Critical)
                SalvarError("FormMain :: ManuCargarLogoColegio" & vbNewLine & ex.Message)
            End Try

            Me.Cursor = Cursors.Default

        End If
    End Sub

    Private Sub MenuSMS_Click(sender As Object, e As EventArgs) Handles MenuSMS.Click

        ' An empty user name or the "NO ASIGNADO" placeholder means the SMS provider settings are
        ' missing, so the settings form opens instead of the reminders form. VB string comparison
        ' treats Nothing as empty, so a Nothing value also lands here.
        If MensatekDatos.Usuario = "NO ASIGNADO" Or String.IsNullOrEmpty(MensatekDatos.Usuario) Then
            MessageBox.Show("Los parámetros de Mensatek no se han configurado", "Comprobaciones", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Cursor = Cursors.WaitCursor
            Dim frmConfiSms As New FormConfiSms
            frmConfiSms.MdiParent = Me
            frmConfiSms.Show()
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        AbrirSMS()

    End Sub

    Private Sub AbrirSMS()
        Me.Cursor = Cursors.WaitCursor
        Dim frmSms As New FormSmsRecordatorio
        frmSms.MdiParent = Me
        frmSms.Show()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub MenConfiSms_Click(sender As Object, e As EventArgs) Handles MenConfiSms.Click
        Me.Cursor = Cursors.WaitCursor
        Dim frmConfiSms As New FormConfiSms
        frmConfiSms.MdiParent = Me
        frmConfiSms.Show()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' After confirmation, copies each local user onto the billing module's OPERARIOS row with the
    ''' same Id: name, level, password, access and active flags, plus the link back to the local Id.
    ''' It only updates; a user with no matching row stops the process.
    ''' </summary>
    Private Sub MenuSincronizarUsuarios_Click(sender As Object, e As EventArgs) Handles MenuSincronizarUsuarios.Click

        If MessageBox.Show(String.Format("Este proceso reemplaza los usuarios de {0} por los usuarios de {1} para que haya coincidencia entre ambas aplicaciones.", nombreAppFacturacion, nombreApp) & vbNewLine & "¿Desea ejecutar el proceso de sincronización?", "Confirmar", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

            Me.Cursor = Cursors.WaitCursor

            Dim nombre As String = ""
            Dim nivel As Byte = 0
            Dim clave As String = ""
            Dim Ejecutar As Boolean = False
            Dim Activo As Boolean = False
            Dim id As Integer = 0

            Dim bdLanteVia As New ClassBD()
            Dim usuarios As New DataTable
            Dim errorSync As Boolean = False

            Using usuarios
                usuarios = bdLanteVia.ObtenerTabla(ccLanteVia, "USUARIOS", True, False)
                If Not usuarios Is Nothing Then
                    For Each usuario As DataRow In usuarios.Rows

                        ' A null or empty short name becomes "LIBRE", and a null or empty password
                        ' becomes a fixed default, so the billing rows never get blanks.
                        If IsDBNull(usuario("NombreCorto")) Then
                            nombre = "LIBRE"
                        Else
                            nombre = CStr(usuario("NombreCorto"))
                            If String.IsNullOrEmpty(nombre) Then nombre = "LIBRE"
                        End If

                        ' Administrators map to level 0 and everyone else to level 1.
                        If CBool(usuario("EsAdministrador")) Then
                            nivel = 0
                        Else
                            nivel = 1
                        End If

                        If IsDBNull(usuario("Clave")) Then
                            clave = "1234"
                        Else
                            clave = CStr(usuario("Clave"))
                            If String.IsNullOrEmpty(clave) Then clave = "1234"
                        End If

                        Ejecutar = CBool(usuario("EjecutarPrograma"))
                        Activo = CBool(usuario("Activo"))
                        id = CInt(usuario("Id"))

                        bdLanteVia.comandoSql = "UPDATE OPERARIOS SET Nombre=@pNombre,Nivel=@pNivel,Clave=@pClave,Acceso=@pAcceso,Activo=@pActivo,IdUsuarioAppVinculada=@pIdUsuarioApp WHERE Id=@pId"
                        bdLanteVia.listaParametros = New Dictionary(Of String, Object)
                        bdLanteVia.listaParametros.Add("@pNombre", nombre)
                        bdLanteVia.listaParametros.Add("@pNivel", nivel)
                        bdLanteVia.listaParametros.Add("@pClave", clave)
                        bdLanteVia.listaParametros.Add("@pAcceso", Ejecutar)
                        bdLanteVia.listaParametros.Add("@pActivo", Activo)
                        bdLanteVia.listaParametros.Add("@pIdUsuarioApp", id)
                        bdLanteVia.listaParametros.Add("@pId", id)
                        ' Zero affected rows, for example when no OPERARIOS row has this Id, shows
                        ' the user's name and stops the loop. Rows updated before it stay updated,
                        ' and the success message is suppressed.
                        If bdLanteVia.EjecutarComando(GesFacProMini.ModuleMain.ccMain, bdLanteVia.comandoSql, bdLanteVia.listaParametros, False) = 0 Then
                            MsgBox(String.Format("Se ha producido un error en la sincronización de usuarios con el usuario: {0}", nombre), MsgBoxStyle.Critical)
                            errorSync = True
                            Exit For
                        End If
                    Next
                End If

            End Using

            Me.Cursor = Cursors.Default
            If Not errorSync Then MsgBox("Proceso finalizado satisfactoriamente" & vbNewLine & "Reinicie para aplicar los cambios.", MsgBoxStyle.Information)
        End If

    End Sub

    Private Sub MenuScripts_Click(sender As Object, e As EventArgs) Handles MenuScripts.Click

        Me.Cursor = Cursors.WaitCursor
        Dim frmScripts As New FormScriptBd
        frmScripts.MdiParent = Me
        frmScripts.Show()
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub LaboratoriosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LaboratoriosToolStripMenuItem.Click

        Me.Cursor = Cursors.WaitCursor

        Dim frmEspe As New FormLaboratorios
        frmEspe.MdiParent = Me
        frmEspe.Show()

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ControlDePruebasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ControlDePruebasToolStripMenuItem.Click
       
        Me.AbrirPruebas()

    End Sub

    ''' <summary>
    ''' Single-instance pattern keyed by "Control de pruebas", shared by the menu item and the
    ''' toolbar button.
    ''' </summary>
    Private Sub AbrirPruebas()

        Me.Cursor = Cursors.WaitCursor

        For Each frm As Form In Me.MdiChildren
            If frm.Name = "Control de pruebas" Then
                frm.WindowState = FormWindowState.Normal
                frm.BringToFront()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Next

        Dim frmBiopsias As New FormBiopsias
        frmBiopsias.MdiParent = Me
        frmBiopsias.Name = "Control de pruebas"
        frmBiopsias.Show()

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Runs only for doctors. It asks ClaseLaboratorio whether the user has news, and the Static
    ''' variable keeps the previous answer between calls. The button is invalidated only when the
    ''' answer changes, so Paint redraws the dot without repainting on every tick.
    ''' </summary>
    Private Sub ComprobarNovedadesBiopsias()
        Static dNovedadesPruebas As Boolean
        If UsuarioApp.EsMedico Then
            Dim objLaboratorio As New ClaseLaboratorio

            If objLaboratorio.ComprobarNovedadesMedico(UsuarioApp.Id) Then
                Me.HayNovedadesBiopsias = True
            Else
                Me.HayNovedadesBiopsias = False
            End If

            ' The Static starts as False, so a first result of True repaints the button straight
            ' away.
            If dNovedadesPruebas <> Me.HayNovedadesBiopsias Then Me.TsbControlLaboratorios.Invalidate()
            dNovedadesPruebas = Me.HayNovedadesBiopsias
        End If

    End Sub

    Private Sub TsbControlLaboratorios_Click(sender As Object, e As EventArgs) Handles TsbControlLaboratorios.Click
        AbrirPruebas()
    End Sub

    ''' <summary>
    ''' Draws an 8×8 dot in the button's top-left corner after its normal painting: red when there
    ''' is news, gray otherwise.
    ''' </summary>
    Private Sub TsbControlLaboratorios_Paint(sender As Object, e As PaintEventArgs) Handles TsbControlLaboratorios.Paint
        If Me.HayNovedadesBiopsias Then
            e.Graphics.FillEllipse(Brushes.Red, 0, 0, 8, 8)
            e.Graphics.DrawEllipse(Pens.Red, 0, 0, 8, 8)
        Else
            e.Graphics.FillEllipse(Brushes.Gray, 0, 0, 8, 8)
            e.Graphics.DrawEllipse(Pens.Gray, 0, 0, 8, 8)
        End If
    End Sub

    ''' <summary>
    ''' Each tick repeats the load-time checks; the interval comes from the timer's own settings.
    ''' </summary>
    Private Sub TimerNovedades_Tick(sender As Object, e As EventArgs) Handles TimerNovedades.Tick
        ComprobarNovedadesBiopsias()
        ComprobarNovedadesNotas(False)
    End Sub

    Private Sub PruebasTiposToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PruebasTiposToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor

        Dim frmTipos As New FormPruebas
        frmTipos.MdiParent = Me
        frmTipos.Show()

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Runs only when ModuloNotas is set. A change in the news state repaints the button and forces
    ''' a reload of the open Notes window, just as a forced refresh from the caller does.
    ''' </summary>
    Private Sub ComprobarNovedadesNotas(forzarRefrescoFormNotas As Boolean)
        Static dNovedadesNotas As Boolean
        If ModuloNotas Then
            Me.Cursor = Cursors.WaitCursor
            Dim ObjNota As New ClassNotas

            If ObjNota.HayNovedades Then
                Me.HayNovedadesNotas = True
            Else
                Me.HayNovedadesNotas = False
            End If

            If dNovedadesNotas <> Me.HayNovedadesNotas Then
                Me.TsbNotas.Invalidate()
                forzarRefrescoFormNotas = True
            End If

            If forzarRefrescoFormNotas Then
                For Each frm As Form In Me.MdiChildren
                    If frm.Name = "Notas" Then
                        Dim f As New FormNotas
                        ' The window named "Notas" is cast to FormNotas. TsbNotas_Click only gives
                        ' that Name to FormNotas instances.
                        Dim y As Form = frm
                        CType(y, FormNotas).RecargarDatos()
                    End If
                Next
            End If

            ' The state is remembered after any reload, so the next call compares against the
            ' current value.
            dNovedadesNotas = Me.HayNovedadesNotas

            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Refuses when the notes module is inactive. Otherwise applies the single-instance pattern
    ''' with the Name "Notas", which ComprobarNovedadesNotas also uses to find the window.
    ''' </summary>
    Private Sub TsbNotas_Click(sender As Object, e As EventArgs) Handles TsbNotas.Click

        If ModuloNotas = False Then
            MsgBox("El módulo de notas no está activo.")
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        For Each frm As Form In Me.MdiChildren
            If frm.Name = "Notas" Then
                frm.WindowState = FormWindowState.Normal
                frm.BringToFront()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Next

        Dim frmNotas As New FormNotas
        frmNotas.MdiParent = Me
        frmNotas.Name = "Notas"
        frmNotas.Show()

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub TsbNotas_Paint(sender As Object, e As PaintEventArgs) Handles TsbNotas.Paint
        If Me.HayNovedadesNotas Then
            e.Graphics.FillEllipse(Brushes.Red, 0, 0, 8, 8)
            e.Graphics.DrawEllipse(Pens.Red, 0, 0, 8, 8)
        Else
            e.Graphics.FillEllipse(Brushes.Gray, 0, 0, 8, 8)
            e.Graphics.DrawEllipse(Pens.Gray, 0, 0, 8, 8)
        End If
    End Sub

    Private Sub AdministradorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AdministradorToolStripMenuItem.Click

        ' Shift-clicking the administrator menu reveals the empty-database item whatever the
        ' licence state. It stays visible until the next load recomputes it.
        If My.Computer.Keyboard.ShiftKeyDown Then
            Me.MenuBBDDvacia.Visible = True
        End If

    End Sub

    Private Sub EnfermeriaMotivosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EnfermeriaMotivosToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        ' A new window is opened on each click, with no single-instance lookup.
        Dim frmEnfermeriaMotivos As New FormEnfermeriaMotivos
        frmEnfermeriaMotivos.MdiParent = Me
        frmEnfermeriaMotivos.Show()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub FusionarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FusionarToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        ' A new merge window is opened on each click, with no lookup.
        Dim frmPacientesFusionar As New FormPacientesFusionar
        frmPacientesFusionar.MdiParent = Me
        frmPacientesFusionar.Show()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub TsmBackup_Click(sender As Object, e As EventArgs) Handles TsmBackup.Click
        Me.Cursor = Cursors.WaitCursor
        ' A new backup window is opened as an MDI child on each click.
        Dim frmbackupMDI As New FormBackup
        frmbackupMDI.MdiParent = Me
        frmbackupMDI.Show()
        Me.Cursor = Cursors.Default
    End Sub
End Class
