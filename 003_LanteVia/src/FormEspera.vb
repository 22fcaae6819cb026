' Runs a waiting-list screen: rows are read from the V_LISTA_ESPERA view into a grid, and one
' entry at a time is added, edited or deleted in Agenda_ListaEspera through a pop-up panel. The
' entry being worked on is held in espera, and ButtonAceptar uses its Id to choose between INSERT
' and UPDATE. After every successful write the grid is reloaded with CargarDatos and then
' PresentarDatos, in that order. Copy, cut and paste move an entry through the shared ppAgenda
' clipboard. Status feedback goes through Mensajin.
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ProgressBar
Imports LanteVia.ClassBD
Imports LanteVia.ClassCFP

Public Class FormEspera
    ''' <summary>
    ''' Shared by every data method: the SQL text, parameter dictionary and results are left on this
    ''' instance, so PresentarDatos reads whatever table the last CargarDatos stored in tResp.
    ''' </summary>
    Dim claseBD As New ClassBD
    ''' <summary>
    ''' PresentarDatos formats the grid only while this is False, and FormatearGrid leaves it False,
    ''' so formatting runs on every reload.
    ''' </summary>
    Dim gridFormateada As Boolean = False

    ''' <summary>
    ''' The entry currently open in the registro panel. ButtonNuevo, EditarRegistro and ButtonPegar
    ''' each replace it before the panel is shown, and SalirRegistro leaves it as is.
    ''' </summary>
    Dim espera As EntidadEspera

    ''' <summary>
    ''' The constructor sets every string to "" and every id to 0, so a fresh instance has Id 0,
    ''' which ButtonAceptar reads as a new row.
    ''' </summary>
    Private Class EntidadEspera
        ' Clase para gestionar los datos de la lista de espera

        Sub New()
            Id = 0
            PacienteId = 0
            Paciente = ""
            Telefono = ""
            Movil = ""
            Motivo = ""
            TitularId = 0
            Notas = ""
        End Sub

        Friend Property Id As Integer
        Friend Property PacienteId As Integer
        Friend Property Paciente As String
        Friend Property Telefono As String
        Friend Property Movil As String
        Friend Property Motivo As String
        Friend Property TitularId As Integer
        Friend Property Notas As String
    End Class

    ''' <summary>
    ''' Color True (the default) shows the text in red for errors, and False shows it in
    ''' green-yellow for success. The timer is switched off before being switched on again, so each
    ''' new message gets the full interval before PararMensajin hides it.
    ''' </summary>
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

    Private Sub PararMensajin()
        TimerMensajin.Enabled = False
        LabelMensajin.Text = ""
        LabelMensajin.Visible = False
    End Sub

    Private Sub TimerMensajin_Tick(sender As Object, e As EventArgs) Handles TimerMensajin.Tick
        PararMensajin()
    End Sub

    Private Sub LabelMensajin_Click(sender As Object, e As EventArgs) Handles LabelMensajin.Click
        PararMensajin()
    End Sub

    ''' <summary>
    ''' Labels get the settings colour only if they sit directly in the form's Controls collection,
    ''' because the loop does not descend into child containers. The combo is bound to the
    ''' dicUsuariosAgenda dictionary, so each item is a key/value pair with the id as Key and the
    ''' shown text as Value. SelectedIndex 0 requires the dictionary to have at least one entry.
    ''' </summary>
    Private Sub FormEspera_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Left = 0
        Top = 0
        BackColor = My.Settings.ColorFormPrincipal
        'Color de labels de los paneles
        For Each c As Control In Controls
            If TypeOf c Is Label Then
                c.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        ' Cargar combo de Titulares
        ComboBoxTitular.DataSource = New BindingSource(dicUsuariosAgenda, Nothing)
        ComboBoxTitular.DisplayMember = "Value"
        ComboBoxTitular.ValueMember = "Key"
        ComboBoxTitular.SelectedIndex = 0

        ' Presentar datos
        If CargarDatos() Then
            PresentarDatos()
        Else
            Mensajin("ERROR AL CARGAR LISTA")
        End If

    End Sub

    ''' <summary>
    ''' Returns True when EjecutarConsulta gives back a non-Nothing result, which is left in
    ''' claseBD.tResp for PresentarDatos. The list is shown only when this returns True, otherwise
    ''' an error message appears.
    ''' </summary>
    Private Function CargarDatos() As Boolean
        ' Cargar el grid
        claseBD.comandoSql = "SELECT * FROM V_LISTA_ESPERA" ' Construye la señal 
        claseBD.tResp = claseBD.EjecutarConsulta(Nothing, claseBD.comandoSql, Nothing, claseBD.listaParametros, False, False) ' Ejecuta la señal y obtiene los datos
        If claseBD.tResp IsNot Nothing Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Column names must match those returned by V_LISTA_ESPERA. The three id columns stay in the
    ''' bound table, because EditarRegistro and the clipboard buttons read them from the current
    ''' row, but they are hidden from view.
    ''' </summary>
    Private Sub FormatearGrid()
        Dgv.Columns("Id").Visible = False
        Dgv.Columns("PacienteId").Visible = False
        Dgv.Columns("TitularId").Visible = False
        Dgv.Columns("Paciente").Width = 300
        Dgv.Columns("Motivo").Width = 200
        Dgv.Columns("Notas").Width = 300
        Dgv.Columns("NombreCorto").HeaderText = "Agenda"
        gridFormateada = False
    End Sub

    Private Sub PresentarDatos()
        ' Presentar datos
        Dgv.DataSource = claseBD.tResp
        If Not gridFormateada Then
            FormatearGrid()
        End If
    End Sub

    Private Sub ButtonCancelar_Click(sender As Object, e As EventArgs) Handles ButtonCancelar.Click
        SalirRegistro()
    End Sub

    ''' <summary>
    ''' Returns the screen to browsing mode and clears the inputs, with the titular combo back on
    ''' its first item.
    ''' </summary>
    Private Sub SalirRegistro()
        PanelRegistro.Visible = False
        PanelUp.Enabled = True
        Dgv.Enabled = True
        TextBoxPaciente.Text = ""
        TextBoxTelefono.Text = ""
        TextBoxMovil.Text = ""
        TextBoxMotivo.Text = ""
        TextBoxNotas.Text = ""
        ComboBoxTitular.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Validation runs first, and nothing is written if the patient text fails. The form values go
    ''' into espera. An Id of 0 (from Nuevo or Pegar) inserts a row, and any other Id (from
    ''' EditarRegistro) updates that row. The panel closes and the grid reloads only when the write
    ''' succeeded, so on failure the user's input stays on screen.
    ''' </summary>
    Private Sub ButtonAceptar_Click(sender As Object, e As EventArgs) Handles ButtonAceptar.Click
        If Not Comprobaciones() Then
            Exit Sub
        End If

        ' Recuperar el titular seleccionado
        Dim titular = CType(ComboBoxTitular.SelectedItem, KeyValuePair(Of Integer, String))

        ' diafanizar
        espera.Paciente = TextBoxPaciente.Text
        espera.Telefono = TextBoxTelefono.Text
        espera.Movil = TextBoxMovil.Text
        espera.Motivo = TextBoxMotivo.Text
        espera.TitularId = titular.Key
        espera.Notas = TextBoxNotas.Text


        Me.Cursor = Cursors.WaitCursor
        If espera.Id = 0 Then
            If InsertarRegistro() Then
                If CargarDatos() Then
                    PresentarDatos()
                Else
                    Mensajin("ERROR AL CARGAR LISTA")
                End If
                SalirRegistro()
                Mensajin("GRABACIÓN SATISFACTORIA", False)

            Else
                Mensajin("EL REGISTRO NO SE GRABÓ")
            End If
        Else
            If ActualizarRegistro() Then
                If CargarDatos() Then
                    PresentarDatos()
                Else
                    Mensajin("ERROR AL CARGAR LISTA")
                End If
                SalirRegistro()
                Mensajin("ACTUALIZACIÓN SATISFACTORIA", False)

            Else
                Mensajin("EL REGISTRO NO SE ACTUALIZÓ")
            End If
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The patient text must be non-blank and split on commas into exactly two parts. For example,
    ''' "Pérez Gil, Ana" splits into 2 parts and passes, "Ana" gives 1 part and fails, and "Pérez,
    ''' Gil, Ana" gives 3 parts and fails.
    ''' </summary>
    Private Function Comprobaciones() As Boolean
        If TextBoxPaciente.Text.Trim.Length = 0 Then
            Mensajin("INTRODUZCA PACIENTE")
            Return False
        End If
        Dim nombre = TextBoxPaciente.Text.Split(",")
        If nombre.Length <> 2 Then
            MessageBox.Show("La cadena de texto que representa al paciente no tiene el formato adecuado (Recuerde: primero apellidos separado del nombre por una coma: Apellidos, Nombre).", "Comprobaciones", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' PacienteId stays 0 unless ButtonSeleccionarPaciente or ButtonPegar set it. Success means the
    ''' command reported more than zero affected rows.
    ''' </summary>
    Private Function InsertarRegistro() As Boolean

        claseBD.comandoSql = "INSERT INTO Agenda_ListaEspera (PacienteId,Paciente,Telefono,Movil,Motivo,TitularId,Notas) " &
                            "VALUES (@p1,@p2,@p3,@p4,@p5,@p6,@p7)"

        ' Parameters are added in the same order as the placeholders appear in the SQL, and that
        ' order should be kept if fields are added or removed.
        claseBD.listaParametros = New Dictionary(Of String, Object)
        claseBD.listaParametros.Add("@p1", espera.PacienteId)
        claseBD.listaParametros.Add("@p2", espera.Paciente)
        claseBD.listaParametros.Add("@p3", espera.Telefono)
        claseBD.listaParametros.Add("@p4", espera.Movil)
        claseBD.listaParametros.Add("@p5", espera.Motivo)
        claseBD.listaParametros.Add("@p6", espera.TitularId)
        claseBD.listaParametros.Add("@p7", espera.Notas)

        claseBD.respComando = claseBD.EjecutarComando(ccLanteVia, claseBD.comandoSql, claseBD.listaParametros, False)
        If claseBD.respComando > 0 Then
            Return True
        End If
        Return False

    End Function

    Private Function ActualizarRegistro() As Boolean

        claseBD.comandoSql = "UPDATE Agenda_ListaEspera SET PacienteId=@p1,Paciente=@p2,Telefono=@p3,Movil=@p4,Motivo=@p5,TitularId=@p6,Notas=@p7 WHERE Id=@p8"

        claseBD.listaParametros = New Dictionary(Of String, Object)
        claseBD.listaParametros.Add("@p1", espera.PacienteId)
        claseBD.listaParametros.Add("@p2", espera.Paciente)
        claseBD.listaParametros.Add("@p3", espera.Telefono)
        claseBD.listaParametros.Add("@p4", espera.Movil)
        claseBD.listaParametros.Add("@p5", espera.Motivo)
        claseBD.listaParametros.Add("@p6", espera.TitularId)
        claseBD.listaParametros.Add("@p7", espera.Notas)
        claseBD.listaParametros.Add("@p8", espera.Id)

        claseBD.respComando = claseBD.EjecutarComando(ccLanteVia, claseBD.comandoSql, claseBD.listaParametros, False)
        If claseBD.respComando > 0 Then
            Return True
        End If
        Return False

    End Function

    Private Sub ButtonNuevo_Click(sender As Object, e As EventArgs) Handles ButtonNuevo.Click
        espera = New EntidadEspera
        PanelUp.Enabled = False
        Dgv.Enabled = False
        PanelRegistro.Visible = True
        TextBoxPaciente.Focus()
    End Sub

    ''' <summary>
    ''' Opens the patient list modally in capture mode, then reads its selection after it closes.
    ''' The name is built as "Apellidos, Nombre" so it passes the comma check in Comprobaciones. The
    ''' patient id goes into espera, which ButtonNuevo, EditarRegistro or ButtonPegar must already
    ''' have created. If nothing is selected, the form fields are left unchanged.
    ''' </summary>
    Private Sub ButtonSeleccionarPaciente_Click(sender As Object, e As EventArgs) Handles ButtonSeleccionarPaciente.Click
        Me.Cursor = Cursors.WaitCursor
        Dim fp As New FormPacientes
        fp.modoCaptura = True
        fp.ShowDialog()
        ' Escucha la respuesta
        If fp.ePacienteSeleccionado IsNot Nothing Then
            espera.PacienteId = fp.ePacienteSeleccionado.PacienteCp
            TextBoxPaciente.Text = fp.ePacienteSeleccionado.PacienteApellidos & ", " & fp.ePacienteSeleccionado.PacienteNombre
            TextBoxTelefono.Text = fp.ePacienteSeleccionado.PacienteTelefono
            TextBoxMovil.Text = fp.ePacienteSeleccionado.PacienteMovil
            TextBoxMotivo.Focus()
        End If
        ' A form shown with ShowDialog is not disposed on close, so it is released here after its
        ' result has been read.
        fp.Dispose()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ButtonEditar_Click(sender As Object, e As EventArgs) Handles ButtonEditar.Click
        EditarRegistro()
    End Sub

    ''' <summary>
    ''' Loads the current grid row into a new espera, keeping its Id so ButtonAceptar runs an
    ''' UPDATE. It then fills the inputs and locks the rest of the screen. Shared by the Editar
    ''' button and a double-click on a cell.
    ''' </summary>
    Private Sub EditarRegistro()
        With Dgv
            If .CurrentRow Is Nothing Then
                Mensajin("SELECCIONE REGISTRO A EDITAR")
                Exit Sub
            End If
            espera = New EntidadEspera
            espera.Id = .CurrentRow.Cells("Id").Value
            espera.PacienteId = .CurrentRow.Cells("PacienteId").Value
            espera.Paciente = .CurrentRow.Cells("Paciente").Value
            espera.Telefono = .CurrentRow.Cells("Telefono").Value
            espera.Movil = .CurrentRow.Cells("Movil").Value
            espera.Motivo = .CurrentRow.Cells("Motivo").Value
            espera.TitularId = .CurrentRow.Cells("TitularId").Value
            espera.Notas = .CurrentRow.Cells("Notas").Value
            TextBoxPaciente.Text = espera.Paciente
            TextBoxTelefono.Text = espera.Telefono
            TextBoxMovil.Text = espera.Movil
            TextBoxMotivo.Text = espera.Motivo
            ' Setting SelectedValue picks the combo item whose Key equals the stored titular id.
            ComboBoxTitular.SelectedValue = espera.TitularId
            TextBoxNotas.Text = espera.Notas
            PanelUp.Enabled = False
            Dgv.Enabled = False
            PanelRegistro.Visible = True
            TextBoxPaciente.Focus()
        End With
    End Sub

    Private Sub Dgv_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles Dgv.CellDoubleClick
        EditarRegistro()
    End Sub

    Private Sub ButtonEliminar_Click(sender As Object, e As EventArgs) Handles ButtonEliminar.Click
        EliminarRegistro()
    End Sub

    ''' <summary>
    ''' Asks for confirmation and then deletes the current row by Id, reloading the grid when the
    ''' delete succeeds. It returns True only if a row was actually deleted, and ButtonCortar relies
    ''' on that result.
    ''' </summary>
    Private Function EliminarRegistro() As Boolean
        With Dgv
            If .CurrentRow Is Nothing Then
                Mensajin("SELECCIONE REGISTRO A ELIMINAR")
                Return False
            End If
            If MessageBox.Show("Se va a eliminar el registro seleccionado." & vbCrLf & "Paciente: " & .CurrentRow.Cells("Paciente").Value.ToString & vbCrLf & "¿Desea continuar)",
                       "Eliminar registro",
                       MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                Return False
            End If

            ' Si llega aquí procede a eliminar el registro 
            claseBD.comandoSql = "DELETE * FROM Agenda_ListaEspera WHERE Id=@p1"
            claseBD.listaParametros = New Dictionary(Of String, Object)
            claseBD.listaParametros.Add("@p1", CInt(.CurrentRow.Cells("Id").Value))
            claseBD.respComando = claseBD.EjecutarComando(ccLanteVia, claseBD.comandoSql, claseBD.listaParametros, False)

            If claseBD.respComando > 0 Then
                Mensajin("REGISTRO ELIMINADO SATISFACTORIAMENTE", False)
                If CargarDatos() Then
                    PresentarDatos()
                Else
                    Mensajin("ERROR AL CARGAR LISTA")
                End If
                Return True
            Else
                Mensajin("EL REGISTRO NO SE HA PODIDO ELIMINAR")
                Return False
            End If
        End With
    End Function

    ''' <summary>
    ''' Fills ppAgenda from the current row and leaves the row in the list. The warning is given
    ''' only when the clipboard holds a cut entry, because that entry's row has already been deleted
    ''' and overwriting it would lose its data. A previous copy is overwritten silently.
    ''' </summary>
    Private Sub ButtonCopiar_Click(sender As Object, e As EventArgs) Handles ButtonCopiar.Click
        If Dgv.CurrentRow Is Nothing Then
            Mensajin("SELECCIONE REGISTRO A COPIAR")
            Exit Sub
        End If

        ' Compruebo si existe en el portapapeles un paciente cortado pendiente de pegar
        If ppAgenda.Accion = "cortar" Then
            If MessageBox.Show("Tiene una cita cortada previamente en el portapapeles pendiente de pegar." & vbCrLf &
                               "¿Desea continuar y vaciar el portapapeles?",
                               "Comprobaciones",
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                Exit Sub
            End If
        End If

        ' Llevar los datos al portapapeles
        ppAgenda.cp = Dgv.CurrentRow.Cells("PacienteId").Value
        ppAgenda.Accion = "copiar"
        ppAgenda.Paciente = Dgv.CurrentRow.Cells("Paciente").Value
        ppAgenda.MotivoC = Dgv.CurrentRow.Cells("Motivo").Value
        ppAgenda.Notas = Dgv.CurrentRow.Cells("Notas").Value
        ppAgenda.Telefono = Dgv.CurrentRow.Cells("Telefono").Value
        ppAgenda.Movil = Dgv.CurrentRow.Cells("Movil").Value
        ppAgenda.MedicoPreferidoId = Dgv.CurrentRow.Cells("TitularId").Value

        Mensajin("CITA COPIADA AL PORTAPAPELES", False)

    End Sub

    ''' <summary>
    ''' The clipboard is filled before the delete, because EliminarRegistro reloads the grid on
    ''' success and the current row would then point elsewhere.
    ''' </summary>
    Private Sub ButtonCortar_Click(sender As Object, e As EventArgs) Handles ButtonCortar.Click
        If Dgv.CurrentRow Is Nothing Then
            Mensajin("SELECCIONE REGISTRO A CORTAR")
            Exit Sub
        End If

        ' Compruebo si existe en el portapapeles un paciente cortado pendiente de pegar
        If ppAgenda.Accion = "cortar" Then
            If MessageBox.Show("Tiene una cita cortada previamente en el portapapeles pendiente de pegar." & vbCrLf &
                               "¿Desea continuar y vaciar el portapapeles?",
                               "Comprobaciones",
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                Exit Sub
            End If
        End If

        ' Llevar los datos al portapapeles
        ppAgenda.cp = Dgv.CurrentRow.Cells("PacienteId").Value
        ppAgenda.Accion = "cortar"
        ppAgenda.Paciente = Dgv.CurrentRow.Cells("Paciente").Value
        ppAgenda.MotivoC = Dgv.CurrentRow.Cells("Motivo").Value
        ppAgenda.Notas = Dgv.CurrentRow.Cells("Notas").Value
        ppAgenda.Telefono = Dgv.CurrentRow.Cells("Telefono").Value
        ppAgenda.Movil = Dgv.CurrentRow.Cells("Movil").Value
        ppAgenda.MedicoPreferidoId = Dgv.CurrentRow.Cells("TitularId").Value

        ' Eliminar la cita
        If EliminarRegistro() Then
            Mensajin("CITA EN EL PORTAPAPELES", False)
        Else
            ' Restaurar el portapapeles
            ppAgenda.cp = 0
            ppAgenda.Accion = ""
            ppAgenda.Paciente = ""
            ppAgenda.MotivoC = ""
            ppAgenda.Notas = ""
            ppAgenda.Telefono = ""
            ppAgenda.Movil = ""
            ppAgenda.MedicoPreferidoId = 0
        End If


    End Sub

    ''' <summary>
    ''' Any non-empty Accion counts as pasteable. A new espera with Id 0 is filled from the
    ''' clipboard and the panel opens, so accepting inserts a new row. ppAgenda is not cleared here,
    ''' so the same entry can be pasted more than once.
    ''' </summary>
    Private Sub ButtonPegar_Click(sender As Object, e As EventArgs) Handles ButtonPegar.Click
        ' Presenta los datos del portapapeles, listos para poder capturar la cita.

        ' Compruebo si existe en el portapapeles un paciente copiado/cortado pendiente de pegar
        If String.IsNullOrEmpty(ppAgenda.Accion) Then
            Mensajin("PORTAPAPELES VACÍO. NADA QUE PEGAR")
            Exit Sub
        End If

        ' Diafanizar los datos
        espera = New EntidadEspera
        espera.PacienteId = ppAgenda.cp
        espera.Paciente = ppAgenda.Paciente
        espera.Telefono = ppAgenda.Telefono
        espera.Movil = ppAgenda.Movil
        espera.Motivo = ppAgenda.MotivoC
        espera.TitularId = ppAgenda.MedicoPreferidoId
        ' Mid keeps at most the first 250 characters of the notes. A 300-character note becomes
        ' its first 250 characters, and a shorter one is unchanged.
        espera.Notas = Mid(ppAgenda.Notas, 1, 250)
        TextBoxPaciente.Text = espera.Paciente
        TextBoxTelefono.Text = espera.Telefono
        TextBoxMovil.Text = espera.Movil
        TextBoxMotivo.Text = espera.Motivo
        ComboBoxTitular.SelectedValue = espera.TitularId
        TextBoxNotas.Text = espera.Notas
        PanelUp.Enabled = False
        Dgv.Enabled = False
        PanelRegistro.Visible = True
        TextBoxPaciente.Focus()

    End Sub

End Class
