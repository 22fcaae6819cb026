' Edits one note in an MDI child window. It either loads an existing note with its receivers from
' the Notas and Notas_Receptores tables or starts a blank note when Id is 0, and lets the user
' pick receivers, link a patient and append timestamped messages. NotaOld keeps the values as
' loaded, while Nota collects the edited values that ClassNotas writes. hayCambios is raised by
' the text, receiver and group handlers and decides whether closing asks to save; leido decides
' whether closing marks the note read for the current role. Load must fill the receiver list
' before CargarDatos so that stored receivers can be checked, and after every save, read update or
' activation change the open Notas window is reloaded.
Imports LanteVia.ModuleLanteVia

Public Class FormNota
    ''' <summary>
    ''' 0 means a new, unsaved note; GrabarNota replaces 0 with the key returned by the insert, and
    ''' many buttons refuse to act while it is still 0.
    ''' </summary>
    Public Property Id As Integer = 0

    ''' <summary>
    ''' Every save, read update, activation change and group lookup of this form goes through this
    ''' instance.
    ''' </summary>
    Private ReadOnly cNota As New ClassNotas
    ''' <summary>
    ''' Values as they were loaded (or as first inserted); used to detect receiver changes, to find
    ''' the emitter in Asignaciones and to get the patient key for the patient buttons.
    ''' </summary>
    Private NotaOld As New Nota
    ''' <summary>
    ''' Values to be written: CargarDatos copies in only the id, emitter, patient and LeidoEmisor,
    ''' and Asignaciones fills the text fields and receivers right before each save.
    ''' </summary>
    Private ReadOnly Nota As New Nota

    'Los receptores sí entran en el formulario como objeto

    Private hayCambios As Boolean = False
    ''' <summary>
    ''' True when the current user still has an unread mark on this note; closing with no pending
    ''' edits then calls ActualizarLeido to clear it.
    ''' </summary>
    Private leido As Boolean = False
    ''' <summary>
    ''' EMISOR or RECEPTOR, decided in CargarDatos or set to EMISOR after an insert, and passed to
    ''' every ClassNotas call that changes read or active state.
    ''' </summary>
    Private rolNota As String = ""
    ''' <summary>
    ''' Set when the emitter also appears among the receivers; passed to ActivarNota and
    ''' DesactivarNota.
    ''' </summary>
    Private usuarioEmisorReceptor As Boolean = False

    'Se usa para controlar el cierre del formulario y no lanzar la consulta de cambios
    Private salirSinPreguntar As Boolean = False
    Private Sub TimerMensajin_Tick(sender As Object, e As EventArgs) Handles TimerMensajin.Tick
        MensajinParar()
    End Sub
    ''' <summary>
    ''' Hides the message label and stops its timer; runs when the timer fires or when the label is
    ''' clicked.
    ''' </summary>
    Private Sub MensajinParar()
        TimerMensajin.Enabled = False
        LabelMensajin.Text = ""
        LabelMensajin.Visible = False
    End Sub
    Private Sub LabelMensajin_Click(sender As Object, e As EventArgs) Handles LabelMensajin.Click
        MensajinParar()
    End Sub


    ''' <summary>
    ''' Shows a transient message, red for errors by default and green for confirmations. Disabling
    ''' the timer before enabling it again restarts the countdown, so a new message gets the full
    ''' interval even if an earlier one was still visible.
    ''' </summary>
    Private Sub Mensajin(mensaje As String, Optional esError As Boolean = True)

        TimerMensajin.Enabled = False

        LabelMensajin.Text = mensaje

        If esError Then
            LabelMensajin.ForeColor = Color.Tomato
        Else
            LabelMensajin.ForeColor = Color.GreenYellow
        End If

        LabelMensajin.BringToFront()
        LabelMensajin.Visible = True

        TimerMensajin.Enabled = True

    End Sub

    Private Sub FormNota_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' The configuration button is only for administrators, and the id label only for
        ' administrators once the note exists.
        ButtonConfi.Visible = False
        LabelID.Visible = False
        If UsuarioApp.EsAdministrador Then
            ButtonConfi.Visible = True
            If Id > 0 Then
                LabelID.Visible = True
            End If
        End If

        ' The clinical history button is offered only to users with a NumColegiado.
        If String.IsNullOrEmpty(UsuarioApp.NumColegiado) Then
            ButtonAbrirHC.Visible = False
        Else
            ButtonAbrirHC.Visible = True
        End If

        ' Must run before CargarDatos, which checks the stored receivers among these items.
        CargarUsuariosNotas()

        ' For a new note both dates are today and the current user is shown as the emitter.
        If Id = 0 Then
            'ES UNA NOTA NUEVA
            LabelAlta.Text = Now.ToShortDateString
            LabelActualizacion.Text = Now.ToShortDateString
            LabelEncargada.Text = UsuarioApp.Nombre
        Else
            CargarDatos()
        End If

        'FORMATEOS
        Me.Location = New Point(50, 0)

        ' Fills the main window vertically: its client height minus the menu, tool and status
        ' strips and two 3D border widths.
        Me.Height = FormMain.ClientSize.Height - FormMain.MenuStrip1.Height - FormMain.ToolStrip1.Height - FormMain.StatusStrip1.Height - (SystemInformation.Border3DSize.Width * 2)

        ' The fixed entries use negative keys so they cannot clash with group ids: -1 unchecks
        ' every receiver and -2 checks them all.
        Dim oItemGrupo As KeyValuePair(Of Integer, String) = New KeyValuePair(Of Integer, String)(-1, "NINGUNO")
        Me.ComboBoxGrupo.Items.Add(oItemGrupo)

        oItemGrupo = New KeyValuePair(Of Integer, String)(-2, "TODOS")
        Me.ComboBoxGrupo.Items.Add(oItemGrupo)

        Dim cUsuario As New ClassUsuario
        Dim oGrupos As KeyValuePair(Of Boolean, DataTable) = cUsuario.CargarGrupos()

        ' The Key of the returned pair says whether the groups loaded; if not, only the two fixed
        ' entries are offered.
        If oGrupos.Key Then

            For Each drGrupos As DataRow In oGrupos.Value.Rows
                oItemGrupo = New KeyValuePair(Of Integer, String)(drGrupos.Item("Id"), drGrupos.Item("Grupo"))
                Me.ComboBoxGrupo.Items.Add(oItemGrupo)
            Next
            Me.ComboBoxGrupo.DisplayMember = "Value"
            Me.ComboBoxGrupo.ValueMember = "Key"
        End If


    End Sub
    ''' <summary>
    ''' Rebuilds the receiver check list from dicUsuariosEjecucion; clearing the items also clears
    ''' any checks made so far.
    ''' </summary>
    Private Sub CargarUsuariosNotas()

        Me.Cursor = Cursors.WaitCursor

        If ClbReceptores.Items.Count > 0 Then
            ClbReceptores.Items.Clear()
        End If

        ' A comma separated list of user ids from configuration. When it is empty every user is
        ' offered; otherwise only listed ids are. For example "3,7" keeps users 3 and 7, and
        ' because the match is on exact text an entry written as " 7" matches nobody.
        Dim variosUsuariosNotas As String = pConfiguracion.VerticalExiste(ccLanteVia, "USUARIOS MODULO NOTAS", "", "TEXT", "_OCULTO")

        If String.IsNullOrEmpty(variosUsuariosNotas) Then
            For Each parejaU As KeyValuePair(Of Integer, String) In dicUsuariosEjecucion
                ClbReceptores.Items.Add(parejaU)
            Next
        Else
            Dim usuariosOcultos() As String = variosUsuariosNotas.Split(",")

            For Each parejaU As KeyValuePair(Of Integer, String) In dicUsuariosEjecucion
                If Array.IndexOf(usuariosOcultos, parejaU.Key.ToString) > -1 Then

                    'Existe el elemento
                    ClbReceptores.Items.Add(parejaU)
                End If
            Next
        End If

        ClbReceptores.DisplayMember = "Value"
        ClbReceptores.ValueMember = "Key"
        Me.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Loads note Id into NotaOld and the controls, checks its receivers, decides whether the user
    ''' acts as emitter or receiver and whether an unread mark exists, then copies the key fields
    ''' into Nota. If the note row is missing it returns with the controls empty and Id unchanged.
    ''' </summary>
    Private Sub CargarDatos()

        Me.Cursor = Cursors.WaitCursor

        Dim cBD As New ClassBD

        Dim sql As String = "SELECT * FROM Notas WHERE ((Id=@pId))"
        Dim TbParams As New Dictionary(Of String, Object)
        TbParams.Add("@pId", Id)
        Dim drNota As DataRow = cBD.ObtenerRegistro(ccLanteVia, sql, TbParams)

        If drNota Is Nothing Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        With NotaOld
            .Id = drNota.Item("Id")
            .Alta = drNota.Item("Alta")
            .Actualizacion = drNota.Item("Actualizacion")
            .IdEmisor = drNota.Item("IdEmisor")
            .IdPaciente = drNota.Item("IdPaciente")
            .Paciente = drNota.Item("Paciente")
            .Asunto = drNota.Item("Asunto")
            .LeidoEmisor = drNota.Item("LeidoEmisor")
            .Nota = drNota.Item("Nota")
            .Activa = drNota.Item("Activa")

            ' The emitter name is found by primary key in the shared Usuarios table; if the user
            ' is not there, Emisor keeps its prior value.
            Dim drEmisor As DataRow = DScomun.Tables("Usuarios").Rows.Find(NotaOld.IdEmisor)
            If drEmisor IsNot Nothing Then
                .Emisor = drEmisor.Item("Nombre")
            End If

        End With

        sql = "SELECT * FROM Notas_Receptores WHERE ((IdNota=@pIdNota))"
        TbParams = New Dictionary(Of String, Object) From {
            {"@pIdNota", Id}
        }
        Dim dtReceptores As DataTable = cBD.EjecutarConsulta(Nothing, sql, Nothing, TbParams, False, False)

        ' One receiver per Notas_Receptores row; with no rows the emitter counts as the only
        ' receiver, and if the query returns Nothing the list stays empty.
        NotaOld.ListaReceptores = New List(Of Integer)

        If dtReceptores IsNot Nothing Then
            If dtReceptores.Rows.Count > 0 Then
                'La opción del if es la normal y la del elseif puede que no exista
                For Each drR As DataRow In dtReceptores.Rows
                    NotaOld.ListaReceptores.Add(drR.Item("IdReceptor"))
                Next
            ElseIf NotaOld.IdEmisor > 0 Then
                'Si el emisor ha grabado sin elegir ningún receptor
                NotaOld.ListaReceptores.Add(NotaOld.IdEmisor)
            End If
        End If

        'PONER CHECKED EN LOS ITEMS
        For i As Integer = 0 To ClbReceptores.Items.Count - 1
            ' Checks each list item whose user id is a stored receiver. Receivers not offered in
            ' the list stay unchecked, so they are absent from the receiver list that Asignaciones
            ' builds at the next save.
            Dim parejaU As KeyValuePair(Of Integer, String) = ClbReceptores.Items.Item(i)

            For Each idR As Integer In NotaOld.ListaReceptores
                If parejaU.Key = idR Then
                    ClbReceptores.SetItemChecked(i, True)
                End If
            Next
        Next

        LabelID.Text = $"ID nota: {NotaOld.Id}"
        LabelEncargada.Text = NotaOld.Emisor
        LabelAlta.Text = NotaOld.Alta.ToShortDateString
        LabelActualizacion.Text = NotaOld.Actualizacion.ToShortDateString
        TextBoxPaciente.Text = NotaOld.Paciente
        TextBoxAsunto.Text = NotaOld.Asunto
        TextBoxNota.Text = NotaOld.Nota

        ' Anyone other than the emitter gets a receiver view with subject, patient and group
        ' locked, and leido is raised only when their own receiver row exists and is still unread.
        If UsuarioApp.Id <> NotaOld.IdEmisor Then

            rolNota = "RECEPTOR"

            'BOTONES + CONTROLES + COLORES
            ComboBoxGrupo.Enabled = False

            TextBoxAsunto.ReadOnly = True
            TextBoxAsunto.BackColor = Color.FromArgb(255, 255, 192)
            TextBoxPaciente.ReadOnly = True
            TextBoxPaciente.BackColor = Color.FromArgb(255, 255, 192)

            ButtonPaciente.Enabled = False

            sql = "SELECT * FROM Notas_Receptores WHERE ((IdNota=@pIdNota) AND (IdReceptor=@pIdReceptor))"
            TbParams = New Dictionary(Of String, Object) From {
                {"@pIdNota", NotaOld.Id},
                {"@pIdReceptor", UsuarioApp.Id}
                }
            ' If the user has no receiver row for this note, leido stays False and closing will
            ' not try a read update.
            Dim drRreceptores As DataRow = cBD.ObtenerRegistro(ccLanteVia, sql, TbParams)

            If drRreceptores IsNot Nothing Then
                If Not CBool(drRreceptores.Item("Leido")) Then
                    leido = True
                End If
            End If

        Else

            'El emisor es él mismo y se debe revisar si también receptor
            sql = "SELECT * FROM Notas_Receptores WHERE ((IdNota=@pIdNota) AND (IdReceptor=@pIdReceptor))"
            TbParams = New Dictionary(Of String, Object) From {
                {"@pIdNota", NotaOld.Id},
                {"@pIdReceptor", UsuarioApp.Id}
                }
            Dim drRreceptores As DataRow = cBD.ObtenerRegistro(ccLanteVia, sql, TbParams)

            If drRreceptores Is Nothing Then
                'El emisor no está entre los receptores
                'Entonces la nota debe haber sido emitida por él
                'Luego mostraremos si ya se ha leído el mensaje
                If Not NotaOld.LeidoEmisor Then
                    leido = True
                End If

            Else
                'Esta situación sólo se da cuando se usa esta ventana como si fuera
                'la del receptor desde el flag ASI_NOTAS
                'La nota también puede ser a un mismo.

                usuarioEmisorReceptor = True

                ' Either unread flag is enough to raise leido; for example Leido True with
                ' LeidoEmisor False still raises it.
                If Not CBool(drRreceptores.Item("Leido")) Then
                    'No ha leído la nota para él
                    leido = True
                Else
                    'Ha leído la nota anteriormente
                    If Not NotaOld.LeidoEmisor Then
                        'El emisor no ha leído la nota para él
                        leido = True
                    End If
                End If

            End If

            rolNota = "EMISOR"

        End If

        ' The Tag, not the caption, drives ButtonDesactivar_Click, so both are kept in step with
        ' Activa.
        If NotaOld.Activa Then
            ButtonDesactivar.Tag = "DESACTIVAR"
            ButtonDesactivar.Text = "Desactivar"
            ButtonDesactivar.Image = My.Resources.Resources.eliminar32
        Else
            ButtonDesactivar.Tag = "ACTIVAR"
            ButtonDesactivar.Text = "Activar"
            ButtonDesactivar.Image = My.Resources.Resources.activar32
        End If

        With Nota
            .Id = NotaOld.Id
            .IdEmisor = NotaOld.IdEmisor
            .IdPaciente = NotaOld.IdPaciente
            .LeidoEmisor = NotaOld.LeidoEmisor
        End With

        ' Filling the text boxes above fired their TextChanged handlers, so the flag is cleared
        ' last to avoid a false unsaved-changes prompt.
        hayCambios = False
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Opens the patient picker modally and, when a patient is chosen, shows "Apellidos, Nombre"
    ''' and stores the patient key in Nota.
    ''' </summary>
    Private Sub ButtonPaciente_Click(sender As Object, e As EventArgs) Handles ButtonPaciente.Click

        Me.Cursor = Cursors.WaitCursor
        Dim fPac As FormPacientes = New FormPacientes

        fPac.modoCaptura = True
        fPac.StartPosition = FormStartPosition.CenterScreen
        fPac.MinimizeBox = False
        fPac.ShowDialog()

        ' Only a picked patient sets IdPaciente; typing a name by hand changes the text but not
        ' the stored key.
        If Not fPac.ePacienteSeleccionado Is Nothing Then

            Dim nombrePacDest As String = fPac.ePacienteSeleccionado.PacienteApellidos & ", " & fPac.ePacienteSeleccionado.PacienteNombre
            TextBoxPaciente.Text = nombrePacDest
            Nota.IdPaciente = fPac.ePacienteSeleccionado.PacienteCp
        End If

        fPac.Dispose()
        Me.Cursor = Cursors.Default


    End Sub

    ''' <summary>
    ''' With unsaved edits the user is asked to save, and a failed save cancels the close; answering
    ''' No closes without saving. Without edits, a pending unread mark on a saved note is cleared,
    ''' and failing to clear it cancels the close.
    ''' </summary>
    Private Sub FormNota_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If Not salirSinPreguntar Then
            If hayCambios Then
                If MessageBox.Show("Hay cambios en la nota sin grabar." & vbNewLine & "¿Desea guardar los cambios?", "Confirmar", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    If Not GrabarNota(String.Empty) Then
                        e.Cancel = True
                    End If
                End If
            ElseIf leido And Nota.Id > 0 Then
                If Not ActualizarLeido() Then
                    Mensajin("NO SE HA PODIDO ACTUALIZAR EL ESTADO LEÍDO")
                    e.Cancel = True
                End If
            End If
        End If


        ' Runs on every close attempt, including one cancelled above.
        FormMain.ForzarComprobarNovedades(False)

    End Sub

    ''' <summary>
    ''' Marks the note read for rolNota; success means at least one row changed, after which the
    ''' list window is refreshed and leido is cleared so a later close does not repeat the update.
    ''' </summary>
    Private Function ActualizarLeido() As Boolean
        Me.Cursor = Cursors.WaitCursor
        Dim resultado As Boolean = False
        If cNota.ActualizaSoloLeido(Nota.Id, rolNota) > 0 Then
            ActualizarVentanaNotas()
            leido = False
            resultado = True
        End If
        Me.Cursor = Cursors.Default
        Return resultado
    End Function
    ''' <summary>
    ''' Validates, copies the controls into Nota, then inserts a new note or updates the current
    ''' one; agregar is a message to append with a timestamp, or empty. Returns True only when the
    ''' database call succeeded.
    ''' </summary>
    Private Function GrabarNota(agregar As String) As Boolean
        Me.Cursor = Cursors.WaitCursor
        Dim resultado As Boolean = False

        'agregar se usa para insertar fecha u operario

        If Not Comprobaciones(agregar) Then
            Me.Cursor = Cursors.Default
            Return False
        End If

        ' Asignaciones rebuilds ListaReceptores, so the empty-receiver check has to come after it.
        Asignaciones(agregar)

        If Nota.ListaReceptores.Count = 0 Then
            Mensajin("NO HA SELECCIONADO RECEPTORES")
            Me.Cursor = Cursors.Default
            Return False
        End If

        If Id = 0 Then

            ' A positive id means the insert worked; the form then becomes an edit of that note
            ' with the user as EMISOR, and NotaOld is set to Nota so later saves compare receivers
            ' against what was just stored.
            Dim idCreado As Integer = cNota.InsertarNuevaNota(Nota)

            If idCreado > 0 Then
                Mensajin("GRABACIÓN SATISFACTORIA", False)
                hayCambios = False
                'Actualizamos  los valores del formulario
                Id = idCreado
                Nota.Id = idCreado
                rolNota = "EMISOR"

                NotaOld = New Nota
                NotaOld = Nota

                LabelID.Text = $"ID nota: {Id.ToString}"

                ActualizarVentanaNotas()

                resultado = True
            Else
                Mensajin("NO SE HA PODIDO GRABAR LA NOTA")
            End If

        Else
            'SI HA CAMBIADO LA LISTA DE RECEPTORES
            Dim cambiosEnReceptores As Boolean = False

            ' Receivers changed when the counts differ or a new id is missing from the old list.
            ' For example old {3,4} against new {4,3} is no change, {3,5} is a change, and {3}
            ' against {3,4} is a change by count alone.
            If Nota.ListaReceptores.Count = NotaOld.ListaReceptores.Count Then
                For Each idNuevo As Integer In Nota.ListaReceptores
                    If Not NotaOld.ListaReceptores.Contains(idNuevo) Then
                        cambiosEnReceptores = True
                        Exit For
                    End If
                Next
            Else
                cambiosEnReceptores = True
            End If

            If cNota.ActualizarNota(Nota, rolNota, cambiosEnReceptores) Then

                Mensajin("ACTUALIZACIÓN SATISFACTORIA", False)
                hayCambios = False

                'Actualizamos  los valores del formulario

                ActualizarVentanaNotas()

                resultado = True
            Else
                Mensajin("NO SE HA PODIDO ACTUALIZAR LA NOTA")
            End If

        End If

        Me.Cursor = Cursors.Default

        Return resultado

    End Function
    ''' <summary>
    ''' Copies the editable text into Nota and appends agregar under a header of date, time and user
    ''' name, separated from earlier text by a blank line. With text "A" and agregar "B" the result
    ''' is "A", an empty line, "date time - Name", then "B".
    ''' </summary>
    Private Sub Asignaciones(agregar As String)
        'ASIGNACIONES
        Nota.Asunto = TextBoxAsunto.Text
        Nota.Paciente = TextBoxPaciente.Text
        Nota.Nota = TextBoxNota.Text

        If Not String.IsNullOrEmpty(agregar) Then
            If String.IsNullOrEmpty(Nota.Nota) Then
                Nota.Nota = $"{Now.ToShortDateString} {Now.ToShortTimeString} - {UsuarioApp.Nombre}{vbNewLine}{agregar}"
            Else
                Nota.Nota &= $"{vbNewLine}{vbNewLine}{Now.ToShortDateString} {Now.ToShortTimeString} - {UsuarioApp.Nombre}{vbNewLine}{agregar}"
            End If

        End If

        'LISTA DE RECEPTORES
        Dim indexEmisor As Integer = -1

        ' The emitter is kept as a receiver only when checked alone and dropped when others are
        ' checked too. With emitter 5 and users 5, 7 and 9 checked the list is {7,9}; with only 5
        ' checked it is {5}. The emitter is the current user when they wrote the note, otherwise
        ' NotaOld.IdEmisor.
        Nota.ListaReceptores = New List(Of Integer)
        For Each oItem As KeyValuePair(Of Integer, String) In ClbReceptores.CheckedItems
            'Recorro los receptores

            If NotaOld.IdEmisor = UsuarioApp.Id Then
                'Es el emisor el que va a enviar la nota, y consigo mismo no cuenta como receptor
                If oItem.Key = UsuarioApp.Id Then
                    'Es el emisor consigo mismo
                    'Las notas las gestiona el propio emisor o el administrador
                    If ClbReceptores.CheckedItems.Count = 1 Then
                        Nota.ListaReceptores.Add(oItem.Key)
                    Else
                        'El emisor es receptor y también va con otros receptores
                        indexEmisor = ClbReceptores.Items.IndexOf(oItem)
                    End If

                Else
                    Nota.ListaReceptores.Add(oItem.Key)
                End If

            Else
                'La gestiona el administrador u otro usuario (que ha heredado la gestión previamente)
                If oItem.Key = NotaOld.IdEmisor Then
                    'Es el emisor consigo mismo
                    'Las notas las gestiona el propio emisor o el administrador
                    If ClbReceptores.CheckedItems.Count = 1 Then
                        Nota.ListaReceptores.Add(oItem.Key)
                    Else
                        'El emisor es receptor y también va con otros receptores
                        indexEmisor = ClbReceptores.Items.IndexOf(oItem)
                    End If
                Else
                    Nota.ListaReceptores.Add(oItem.Key)
                End If

            End If

        Next

        'ESTO VALE PARA EL CASO DE NOTAS A USUARIOS SIN LICENCIA
        If indexEmisor > -1 Then
            ' The emitter's item is unchecked only after the loop, so CheckedItems is not changed
            ' while it is being enumerated; the list then shows what was saved.
            ClbReceptores.SetItemChecked(indexEmisor, False)
        End If

    End Sub
    ''' <summary>
    ''' A subject is always required, and a new note also needs a message in agregar, so a new note
    ''' can only be saved through AceptarNuevoMensaje; the Grabar button and the closing prompt pass
    ''' an empty string and are refused until then.
    ''' </summary>
    Private Function Comprobaciones(agregar As String) As Boolean
        If String.IsNullOrEmpty(Trim(TextBoxAsunto.Text)) Then
            Mensajin("EL ASUNTO ES OBLIGATORIO")
            TextBoxAsunto.Focus()
            Return False
        End If

        If Id = 0 And String.IsNullOrEmpty(agregar) Then
            Mensajin("NADA ESCRITO EN LA NOTA")
            TextBoxMensaje.Focus()
            Return False
        End If

        Return True

    End Function
    ''' <summary>
    ''' Saves only when some handler has flagged an edit since the last load or save.
    ''' </summary>
    Private Sub ButtonGrabar_Click(sender As Object, e As EventArgs) Handles ButtonGrabar.Click
        If hayCambios Then
            GrabarNota(String.Empty)
        Else
            Mensajin("SIN CAMBIOS QUE GRABAR", False)
        End If
    End Sub

    Private Sub TextBoxPaciente_TextChanged(sender As Object, e As EventArgs) Handles TextBoxPaciente.TextChanged
        hayCambios = True
    End Sub
    Private Sub TextBoxAsunto_TextChanged(sender As Object, e As EventArgs) Handles TextBoxAsunto.TextChanged
        hayCambios = True
    End Sub
    Private Sub TextBoxNota_TextChanged(sender As Object, e As EventArgs) Handles TextBoxNota.TextChanged
        hayCambios = True
    End Sub
    ''' <summary>
    ''' Any selection change in the receiver list is treated as an edit.
    ''' </summary>
    Private Sub ClbReceptores_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ClbReceptores.SelectedIndexChanged
        hayCambios = True
    End Sub
    ''' <summary>
    ''' Needs a saved note. The Tag chooses between deactivating, which asks first, affects every
    ''' user of the note and closes the form, and activating, which switches the button back and
    ''' appends a timestamped notice to the note text.
    ''' </summary>
    Private Sub ButtonDesactivar_Click(sender As Object, e As EventArgs) Handles ButtonDesactivar.Click

        If Id = 0 Then
            Mensajin("LA NOTA DEBE ESTAR GRABADA ANTES")
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        If CStr(ButtonDesactivar.Tag) = "DESACTIVAR" Then

            If MessageBox.Show($"Se informa de que si desactiva la nota la desactivará para todos los usuarios implicados.{vbNewLine}Considere desmarcar receptores en su caso.{vbNewLine}¿Desea continuar de todas formas?", "Confirmar", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                If cNota.DesactivarNota(Id, rolNota, usuarioEmisorReceptor) > 0 Then
                    ActualizarVentanaNotas()
                    ' Makes FormNota_Closing skip both the save prompt and the read update.
                    salirSinPreguntar = True
                    Me.Close()
                End If
            End If

        Else

            If cNota.ActivarNota(Id, rolNota, usuarioEmisorReceptor) > 0 Then
                ActualizarVentanaNotas()
                ButtonDesactivar.Tag = "DESACTIVAR"
                ButtonDesactivar.Text = "Desactivar"
                ButtonDesactivar.Image = My.Resources.Resources.eliminar32
                NotaOld.Activa = True    'Para que no aparezca sólo leído
                Dim mensajillo As String
                If String.IsNullOrEmpty(TextBoxNota.Text) Then
                    mensajillo = $"{Now.ToShortDateString} {Now.ToShortTimeString} - {UsuarioApp.Nombre}{vbNewLine}{"HA ACTIVADO ESTA NOTA"}"
                Else
                    mensajillo = $"{vbNewLine}{vbNewLine}{Now.ToShortDateString} {Now.ToShortTimeString} - {UsuarioApp.Nombre}{vbNewLine}{"HA ACTIVADO ESTA NOTA"}"
                End If
                TextBoxNota.Text &= mensajillo
                ' Appending the notice fired TextChanged; clearing the flag keeps it from counting
                ' as an unsaved edit.
                hayCambios = False
            End If

        End If

        Me.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Reloads every open MDI child named Notas by casting it to FormNotas.
    ''' </summary>
    Private Sub ActualizarVentanaNotas()
        For Each vVentana As Form In FormMain.MdiChildren
            If vVentana.Name = "Notas" Then
                Dim vV As New FormNotas
                Dim vVV As FormNotas = vVentana
                vVV.RecargarDatos()
            End If
        Next
    End Sub
    ''' <summary>
    ''' Opens the patient record as an MDI child, provided the note is saved and its patient was
    ''' picked from the list, so that IdPaciente is not 0.
    ''' </summary>
    Private Sub ButtonAbrirFichaPaciente_Click(sender As Object, e As EventArgs) Handles ButtonAbrirFichaPaciente.Click

        If Id = 0 Then
            Mensajin("LA NOTA DEBE ESTAR GRABADA ANTES")
            Exit Sub
        End If

        If NotaOld.IdPaciente = 0 Then
            Mensajin("PACIENTE INTRODUCIDO MANUALMENTE O NO CUMPLIMENTADO")
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        ActualizarVentanaNotas()

        Dim fPac As New FormPaciente

        fPac.ClasePaciente.EntidadPaciente.PacienteCp = NotaOld.IdPaciente
        fPac.MdiParent = FormMain
        fPac.Show()

        Me.Cursor = Cursors.Default


    End Sub

    ''' <summary>
    ''' Loads the note's patient and opens either the single clinical history window or the
    ''' processes window for the user's specialty, bringing an already open window for the same
    ''' patient to the front instead of opening another.
    ''' </summary>
    Private Sub ButtonAbrirHC_Click(sender As Object, e As EventArgs) Handles ButtonAbrirHC.Click
        If Id = 0 Then
            Mensajin("LA NOTA DEBE ESTAR GRABADA ANTES")
            Exit Sub
        End If

        If NotaOld.IdPaciente = 0 Then
            Mensajin("PACIENTE INTRODUCIDO MANUALMENTE O NO CUMPLIMENTADO")
            Exit Sub
        End If

        Dim cPaciente As New ClasePaciente
        cPaciente.EntidadPaciente.PacienteCp = NotaOld.IdPaciente
        Dim drPaciente As DataRow = cPaciente.ObtenerDatosPaciente()
        If drPaciente Is Nothing Then
            Mensajin("NO SE HA PODIDO OBTENER EL PACIENTE")
            Exit Sub
        End If
        With cPaciente.EntidadPaciente
            .PacienteNombre = drPaciente.Item("Nombre").ToString
            .PacienteApellidos = drPaciente.Item("Apellidos").ToString
            .PacienteNif = drPaciente.Item("NIF").ToString
            ' FechaN may be null; PacienteFechaN then keeps its prior value, and the age and birth
            ' year below are taken from it.
            If Not IsDBNull(drPaciente.Item("FechaN")) Then .PacienteFechaN = CDate(drPaciente.Item("FechaN"))
            .PacienteAleta1 = drPaciente.Item("Alerta1").ToString
            .PacienteAleta2 = drPaciente.Item("Alerta2").ToString
            .PacienteAleta3 = drPaciente.Item("Alerta3").ToString
            .PacienteAleta4 = drPaciente.Item("Alerta4").ToString
        End With

        Dim edad As String = CInt(CalculaEdad(cPaciente.EntidadPaciente.PacienteFechaN))

        If historiaClinicaUnica Then

            Me.Cursor = Cursors.WaitCursor

            For Each vVentana As Form In FormMain.MdiChildren
                ' Window names embed the patient key, and for processes the specialty id too,
                ' which is how this loop recognises an open window for the same patient.
                If vVentana.Name = "FormHC" & cPaciente.EntidadPaciente.PacienteCp.ToString Then
                    vVentana.WindowState = FormWindowState.Normal
                    vVentana.BringToFront()
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
            Next
            Dim hc As New FormHCU
            ' The name set here is the one the search above looks for next time.
            hc.Name = "FormHC" & cPaciente.EntidadPaciente.PacienteCp.ToString
            hc.pacienteCp = cPaciente.EntidadPaciente.PacienteCp
            hc.pacienteNombre = cPaciente.EntidadPaciente.PacienteApellidos & " " & cPaciente.EntidadPaciente.PacienteNombre
            hc.pacienteEdad = edad.ToString
            hc.pacienteDni = cPaciente.EntidadPaciente.PacienteNif
            hc.pacienteAnyoNacimiento = cPaciente.EntidadPaciente.PacienteFechaN.Year
            Dim dicAlertas As New Hashtable
            dicAlertas.Add(1, cPaciente.EntidadPaciente.PacienteAleta1)
            dicAlertas.Add(2, cPaciente.EntidadPaciente.PacienteAleta2)
            dicAlertas.Add(3, cPaciente.EntidadPaciente.PacienteAleta3)
            dicAlertas.Add(4, cPaciente.EntidadPaciente.PacienteAleta4)
            hc.pacienteAlertas = dicAlertas

            hc.MdiParent = FormMain
            hc.Show()
            Me.Cursor = Cursors.Default
            Exit Sub
        End If


        Dim idEspecialidadAbrir As Integer = 0
        Dim especialidadAbrir As String = ""

        Me.Cursor = Cursors.WaitCursor

        ' If the specialty is not in the shared Especialidades table the method stops; an
        ' exception is reported and logged, and the processes window opens only if a positive
        ' specialty id was already read.
        Try
            idEspecialidadAbrir = UsuarioApp.EspecialidadId
            Dim drEspecialidad As DataRow = DScomun.Tables("Especialidades").Rows.Find(idEspecialidadAbrir)
            If drEspecialidad Is Nothing Then
                Me.Cursor = Cursors.Default
                MsgBox("No se ha podido obtener la especialidad del médico", MsgBoxStyle.Critical)
                Exit Sub
            End If
            especialidadAbrir = drEspecialidad.Item("Descripcion")
        Catch ex As Exception
            MsgBox("Error al obtener la especialidad del médico", MsgBoxStyle.Critical)
            SalvarError("FormPaciente->TsbProcesos_Click" & vbNewLine & ex.Message)
        End Try

        If idEspecialidadAbrir > 0 Then

            'Por si está abierta
            For Each vVentana As Form In FormMain.MdiChildren
                If vVentana.Name = idEspecialidadAbrir.ToString & "FormProcesos" & cPaciente.EntidadPaciente.PacienteCp.ToString Then
                    vVentana.WindowState = FormWindowState.Normal
                    vVentana.BringToFront()
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
            Next

            Dim vProcesos As New FormProcesos
            vProcesos.especialidadId = idEspecialidadAbrir
            vProcesos.especialidad = especialidadAbrir
            vProcesos.pacienteId = cPaciente.EntidadPaciente.PacienteCp
            vProcesos.pacienteNombre = cPaciente.EntidadPaciente.PacienteApellidos & " " & cPaciente.EntidadPaciente.PacienteNombre

            vProcesos.pacienteEdad = edad.ToString
            vProcesos.pacienteDNI = cPaciente.EntidadPaciente.PacienteNif
            vProcesos.pacienteAnyoNacimiento = cPaciente.EntidadPaciente.PacienteFechaN.Year
            Dim dicAlertas As New Hashtable
            Try
                dicAlertas.Add(1, cPaciente.EntidadPaciente.PacienteAleta1)
                dicAlertas.Add(2, cPaciente.EntidadPaciente.PacienteAleta2)
                dicAlertas.Add(3, cPaciente.EntidadPaciente.PacienteAleta3)
                dicAlertas.Add(4, cPaciente.EntidadPaciente.PacienteAleta4)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            vProcesos.pacienteAlertas = dicAlertas
            vProcesos.Name = $"{idEspecialidadAbrir.ToString}FormProcesos{cPaciente.EntidadPaciente.PacienteCp.ToString}"
            vProcesos.MdiParent = FormMain
            vProcesos.Show()
        End If

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Admin-only configuration; if it saved, the receiver list is rebuilt, which drops any checks
    ''' made on this form.
    ''' </summary>
    Private Sub ButtonConfi_Click(sender As Object, e As EventArgs) Handles ButtonConfi.Click
        Me.Cursor = Cursors.WaitCursor
        Dim fNC As New FormNotasConfig
        fNC.ShowDialog()
        If fNC.SeGrabo Then
            CargarUsuariosNotas()
        End If
        fNC.Dispose()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Applies a group choice to the receiver checks: -2 checks every item, -1 unchecks all, and
    ''' any other key checks exactly the group's members and unchecks the rest, leaving all
    ''' unchecked when the group is empty or the lookup returns Nothing.
    ''' </summary>
    Private Sub ComboBoxGrupo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxGrupo.SelectedIndexChanged
        Dim parejaGrupo As KeyValuePair(Of Integer, String) = CType(ComboBoxGrupo.SelectedItem, Global.System.Collections.Generic.KeyValuePair(Of Integer, String))

        Select Case parejaGrupo.Key

            Case -2
                'Todos
                For i As Integer = 0 To ClbReceptores.Items.Count - 1
                    ClbReceptores.SetItemChecked(i, True)
                Next

            Case -1
                'Ninguno
                For i As Integer = 0 To ClbReceptores.Items.Count - 1
                    ClbReceptores.SetItemChecked(i, False)
                Next

            Case Else

                'Primero obtengo los usuarios del grupo
                'Si no hay ninguno pues lo dejo todo desmarcado
                'Si existe algún usuario lo pongo marcado y el resto desmarcado

                Dim listaUsuGrupo As List(Of Integer) = cNota.ObtenerListaUsuariosGrupo(parejaGrupo.Key)

                If Not listaUsuGrupo Is Nothing Then

                    If listaUsuGrupo.Count = 0 Then
                        For i As Integer = 0 To ClbReceptores.Items.Count - 1
                            ClbReceptores.SetItemChecked(i, False)
                        Next
                    Else
                        For i As Integer = 0 To ClbReceptores.Items.Count - 1
                            Dim parejaU As KeyValuePair(Of Integer, String) = ClbReceptores.Items.Item(i)
                            If listaUsuGrupo.Contains(parejaU.Key) Then
                                ClbReceptores.SetItemChecked(i, True)
                            Else
                                ClbReceptores.SetItemChecked(i, False)
                            End If
                        Next
                    End If

                Else
                    For i As Integer = 0 To ClbReceptores.Items.Count - 1
                        ClbReceptores.SetItemChecked(i, False)
                    Next
                End If

        End Select

        hayCambios = True   'De este modo se puede grabar luego

    End Sub

    Private Sub TextBoxMensaje_GotFocus(sender As Object, e As EventArgs) Handles TextBoxMensaje.GotFocus
        TextBoxMensaje.BackColor = Color.Yellow
    End Sub

    Private Sub TextBoxMensaje_LostFocus(sender As Object, e As EventArgs) Handles TextBoxMensaje.LostFocus
        TextBoxMensaje.BackColor = Color.White
    End Sub
    ''' <summary>
    ''' Saves the typed message through GrabarNota and, on success, adds the same timestamped block
    ''' to the history box and clears the input. The history box changes only after a successful
    ''' save, and hayCambios is cleared last because that append fires TextChanged.
    ''' </summary>
    Private Sub AceptarNuevoMensaje()
        Dim mensaje As String = TextBoxMensaje.Text
        If String.IsNullOrEmpty(mensaje) Then
            Mensajin("NO HA INTRODUCIDO MENSAJE ALGUNO")
            TextBoxMensaje.Focus()
        Else
            If GrabarNota(mensaje) Then
                Dim mensaje2Historia As String
                If String.IsNullOrEmpty(TextBoxNota.Text) Then
                    mensaje2Historia = $"{Now.ToShortDateString} {Now.ToShortTimeString} - {UsuarioApp.Nombre}{vbNewLine}{mensaje}"
                Else
                    mensaje2Historia = $"{vbNewLine}{vbNewLine}{Now.ToShortDateString} {Now.ToShortTimeString} - {UsuarioApp.Nombre}{vbNewLine}{mensaje}"
                End If
                TextBoxNota.Text &= mensaje2Historia
                TextBoxMensaje.Text = ""
                TextBoxMensaje.Focus()
                ' After a message is saved on a note loaded as inactive, the button is shown in
                ' its Desactivar state.
                If Not NotaOld.Activa Then
                    ButtonDesactivar.Tag = "DESACTIVAR"
                    ButtonDesactivar.Text = "Desactivar"
                    ButtonDesactivar.Image = My.Resources.Resources.eliminar32
                End If
                hayCambios = False  'ya está grabado
            End If
        End If
    End Sub

    Private Sub ButtonAceptar_Click(sender As Object, e As EventArgs) Handles ButtonAceptar.Click
        AceptarNuevoMensaje()
    End Sub

    ''' <summary>
    ''' F2 in the message box sends the message, like the Aceptar button.
    ''' </summary>
    Private Sub TextBoxMensaje_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBoxMensaje.KeyDown
        If e.KeyCode = Keys.F2 Then
            AceptarNuevoMensaje()
        End If
    End Sub

    Private Sub TextBoxPaciente_GotFocus(sender As Object, e As EventArgs) Handles TextBoxPaciente.GotFocus
        TextBoxPaciente.BackColor = Color.Yellow
    End Sub

    Private Sub TextBoxPaciente_LostFocus(sender As Object, e As EventArgs) Handles TextBoxPaciente.LostFocus
        TextBoxPaciente.BackColor = Color.White
    End Sub

    Private Sub TextBoxAsunto_GotFocus(sender As Object, e As EventArgs) Handles TextBoxAsunto.GotFocus
        TextBoxAsunto.BackColor = Color.Yellow
    End Sub

    Private Sub TextBoxAsunto_LostFocus(sender As Object, e As EventArgs) Handles TextBoxAsunto.LostFocus
        TextBoxAsunto.BackColor = Color.White
    End Sub

End Class
