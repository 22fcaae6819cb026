Imports System.Data.Common

Public Class FrmBuscarPacientes

    ''' <summary>
    ''' Set by the caller before showing the form, to open with a filtered search.
    ''' </summary>
    Public CadenaBusquedaPrevia As String = ""
    ''' <summary>
    ''' Read by the caller after closing: the chosen or saved row, or Nothing if the form was
    ''' cancelled.
    ''' </summary>
    Public filaRetornada As DataRow = Nothing

    Dim cnLocal As DbConnection 'conexion para trabajar al conectarse y desconectarse
    Dim cadenaConexionLocal As String 'Cadena de conexión
    Dim dsLocal As DataSet 'dataset, leemos toda la BBDD
    Dim cmdLocal As DbCommand 'Comando, orden SQL, de inserción, lectura, escritura, consulta,etc
    Dim dalocal As DbDataAdapter 'adaptador para la conexión con la BBDD
    ''' <summary>
    ''' Returns the 500 patients with the highest Id, newest first.
    ''' </summary>
    Dim SqlInicial As String = "SELECT TOP 500 * FROM Pacientes ORDER BY Id DESC"
    Dim NombreCampopaciente As String
    Dim NombreCampoDNI As String
    Dim NombreCampoNaciemiento As String
    ''' <summary>
    ''' Makes sure FormtatearGrid runs only once for the life of the form.
    ''' </summary>
    Dim gridFormateada As Boolean = False
    ''' <summary>
    ''' True after a successful save, so that RecargarGrid queries again.
    ''' </summary>
    Dim seGrabo As Boolean = False

    'Rutina del mensajin, recibe el mensaje y el color que recibe
    'el color, True es rojo y False verde amarillo
    Sub Mensajin(ByVal Mensaje As String, Optional ByVal Color As Boolean = True)

        'Resetear el timer, así en el caso de pulsar el programador varias
        'veces el cálculo, el sistema detiene el cálculo del timer, y espera
        'otros 8 segundos, desde ahora, desde esta última llamada. Importante
        'resetearel mensajin, sino se queda avisando durante todo el proceso
        TimerMensajin.Enabled = False

        'Introducimos el mensajin
        LabelMensajin.Text = Mensaje

        'Si queremos rojo o verde
        If Color Then
            ' Color = True, the default, shows red for errors. False shows green-yellow for
            ' success.
            LabelMensajin.ForeColor = System.Drawing.Color.Red
        Else
            LabelMensajin.ForeColor = System.Drawing.Color.GreenYellow
        End If

        'Hacer visible el mensajin
        LabelMensajin.Visible = True

        'Iniciar el timer para determinar cuento estará visible el texto
        TimerMensajin.Enabled = True
    End Sub

    'Parar el mensajin
    Private Sub PararMensajin()
        ' TimerMensajin fires after 8000 ms and hides the message through this routine.
        TimerMensajin.Enabled = False
        LabelMensajin.Text = ""
        LabelMensajin.Visible = False
    End Sub

    'Cuando detenemos el Timerdetenemos el Mensajin
    Private Sub TimerMensajin_Tick(sender As Object, e As EventArgs) Handles TimerMensajin.Tick
        PararMensajin()
    End Sub

    'Detener el mensajin con un click
    Private Sub LabelMensajin_Click(sender As Object, e As EventArgs) Handles LabelMensajin.Click
        PararMensajin()
    End Sub

    Private Sub FrmBuscarPacientes_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'Situarlo en el centro de la pantalla principal
        Me.Left = (Screen.PrimaryScreen.WorkingArea.Width - Me.Width) / 2
        Me.Top = (Screen.PrimaryScreen.WorkingArea.Height - Me.Height) / 2

        ' A search text passed in by the caller is shown and run straight away. Otherwise the
        ' latest 500 patients are listed.
        If String.IsNullOrEmpty(CadenaBusquedaPrevia) Then
            Buscar(String.Empty)
        Else
            TexBuscar.Text = CadenaBusquedaPrevia
            Buscar(CadenaBusquedaPrevia)
        End If

    End Sub

    Private Sub Buscar(ByVal texto As String)

        Dim consultaEspecifica As String = ""

        Me.Cursor = Cursors.WaitCursor

        ' A new command is built on every search, so a parameter from an earlier search is never
        ' carried into this one.
        cmdLocal = pFabrica.CreateCommand
        cmdLocal.Connection = pConexion

        'Si está vacío, mostrar las n últimas referencias
        If String.IsNullOrEmpty(texto) Then
            consultaEspecifica = SqlInicial
        Else
            'Crear la consulta dinámica
            Dim buscarpor As String = texto
            ' Removing "%" keeps the pattern to the one the checkbox picks. For example, "Gar"
            ' becomes "Gar%" when matching the start, or "%Gar%" when matching anywhere.
            buscarpor = buscarpor.Replace("%", "")

            'Si el user ha elegido que contenga
            If CheckBox1.Checked Then
                buscarpor = String.Format("%{0}%", buscarpor)
            Else
                buscarpor = String.Format("{0}%", buscarpor)
            End If

            consultaEspecifica = ("SELECT * FROM Pacientes WHERE Nombre LIKE @p1")

            'Crear la parametrización de la consulta
            Dim p1 As DbParameter = cmdLocal.CreateParameter()
            ' The name matches the @p1 placeholder in the LIKE query above.
            p1.ParameterName = "@p1"
            p1.Value = buscarpor

            cmdLocal.Parameters.Add(p1)
        End If

        'Textoda el grid
        cmdLocal.CommandText = consultaEspecifica
        dalocal = pFabrica.CreateDataAdapter
        dalocal.SelectCommand = cmdLocal
        dsLocal = New DataSet
        Try
            ' If the fill fails, the error and the SQL are shown and the form closes, with
            ' filaRetornada unchanged.
            dalocal.Fill(dsLocal, "Pacientes")

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
            MsgBox("PARA EL PROGRAMADOR: " + consultaEspecifica)
            Me.Close()
            Exit Sub
        End Try

        'Mostrar el número de registros del resultado de la consulta
        If String.IsNullOrEmpty(texto) Then
            LabelNumRegistros.Text = "Mostrando los últimos 500 registros"
        Else
            ' The count is shown only for filtered searches. The unfiltered query is capped at 500
            ' rows.
            LabelNumRegistros.Text = String.Format("Nº registros: {0}", dsLocal.Tables("Pacientes").Rows.Count.ToString)
        End If

        'Asignar el resultado al grid
        DGV.DataSource = dsLocal.Tables("Pacientes")

        'Formatear el grid para mejorar la visualización
        If gridFormateada = False Then FormtatearGrid()
        Me.Cursor = Cursors.Default
    End Sub

    'Limitar en longitud de caracteres los campos
    Private Sub FormtatearGrid()

        Try
            ' DirectCast throws if a column is missing or is not a text box column. That is caught
            ' here, but the lines after the Try still index the columns by name.
            DirectCast(DGV.Columns("Nombre"), DataGridViewTextBoxColumn).MaxInputLength = 50
            DirectCast(DGV.Columns("NIF"), DataGridViewTextBoxColumn).MaxInputLength = 10
            DirectCast(DGV.Columns("Nacimiento"), DataGridViewTextBoxColumn).MaxInputLength = 10
            DirectCast(DGV.Columns("Telefonos"), DataGridViewTextBoxColumn).MaxInputLength = 40
            DirectCast(DGV.Columns("Direccion"), DataGridViewTextBoxColumn).MaxInputLength = 50

        Catch ex As Exception
            MsgBox("Error al limitar en longitud de caracteres los campos.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
        End Try

        ' Id stays in the grid, hidden, because accepting and editing read it from Cells("Id").
        DGV.Columns("Id").Visible = False
        DGV.Columns("Nombre").Width = 270
        DGV.Columns("Telefonos").Width = 150
        DGV.Columns("Direccion").Width = 240

        DGV.BackgroundColor = Me.BackColor
        DGV.AllowUserToDeleteRows = False
        DGV.AllowUserToResizeRows = False
        ' Formatting runs only on the first Buscar call. Later searches only replace the
        ' DataSource.
        gridFormateada = True
    End Sub

    Private Sub BtnBuscar_Click(sender As Object, e As EventArgs) Handles BtnBuscar.Click
        Buscar(TexBuscar.Text)
    End Sub

    Private Sub TexBuscar_KeyDown(sender As Object, e As KeyEventArgs) Handles TexBuscar.KeyDown

        'Si se pulsa retur en la caja de texto buscador, efectuar la búsqueda
        If e.KeyCode = Keys.Enter Then BtnBuscar.PerformClick()
    End Sub

    Private Sub BtnCerrar_Click(sender As Object, e As EventArgs) Handles BtnCerrar.Click

        Me.Close()
    End Sub

    ''' <summary>
    ''' The form has no border, so dragging is done by hand. Tag keeps the point inside the form
    ''' where the left button went down.
    ''' </summary>
    Private Sub Formulario_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _
            MyBase.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim f As Form = CType(sender, Form)
            Dim pInicio As Point = New Point(e.X, e.Y)
            f.Tag = pInicio
        End If
    End Sub

    Private Sub Formulario_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _
            MyBase.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim f As Form = CType(sender, Form)
            Dim pInicio As Point = CType(f.Tag, Point)
            If e.X <> pInicio.X Then
                ' Moving the form by the offset from the grab point keeps the cursor over the same
                ' spot of the form.
                f.Left += (e.X - pInicio.X)
            End If
            If e.Y <> pInicio.Y Then
                f.Top += (e.Y - pInicio.Y)
            End If
        End If
    End Sub

    Private Sub Formulario_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _
            MyBase.MouseUp

        ' If the form was dropped past the left or top edge, it is snapped to the corner and
        ' stretched to the working area height.
        If Me.Left < 0 Or Me.Top < 0 Then
            Me.Top = 0
            Me.Left = 0
            Me.Height = Screen.PrimaryScreen.WorkingArea.Height
        End If

    End Sub

    Private Sub DGV_DoubleClick(sender As Object, e As EventArgs) Handles DGV.DoubleClick
        BtnAceptarPaciente.PerformClick()
    End Sub

    'Cuando se pinte el formulario
    Private Sub FrmBuscarPacientes_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint

        Dim lapiz As Pen = New Pen(System.Drawing.Brushes.Black, 3)

        'dibujamos las lineas de los bordes
        ' Top line
        e.Graphics.DrawLine(lapiz, 0, 0, ClientRectangle.Width, 0)

        ' Left line
        e.Graphics.DrawLine(lapiz, 0, 0, 0, ClientRectangle.Height)

        ' Right line
        e.Graphics.DrawLine(lapiz, ClientRectangle.Width - 1, 0, ClientRectangle.Width - 1,
                            ClientRectangle.Height - 1)

        ' Bottom line
        e.Graphics.DrawLine(lapiz, 0, ClientRectangle.Height - 1, ClientRectangle.Width - 1,
                            ClientRectangle.Height - 1)
    End Sub

    Private Sub FrmBuscarPacientes_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        TexBuscar.Focus()
        ' This is done in Shown so the panel covers the whole form at its final size.
        PanelPaciente.Location = New Point(0, 0)
        PanelPaciente.Size = New Size(Me.Width, Me.Height)

    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked Then
            Labtitulo.Text = "Pacientes que contengan..."
        Else
            Labtitulo.Text = "Pacientes que comiencen por..."
        End If
        TexBuscar.Focus()

    End Sub

    Private Sub BtnCancelar_Click(sender As Object, e As EventArgs)

        filaRetornada = Nothing
        Me.Close()
    End Sub

    Private Sub DGV_Sorted(sender As Object, e As EventArgs) Handles DGV.Sorted
        ' After sorting, the first row becomes current so that accepting or editing acts on a
        ' visible row.
        If DGV.Rows.Count > 0 Then DGV.CurrentCell = DGV.Rows(0).Cells("Nombre")
    End Sub

    Private Sub BtnCancelarPaciente_Click(sender As Object, e As EventArgs) Handles BtnCancelarPaciente.Click
        filaRetornada = Nothing
        Me.Close()
    End Sub

    Private Sub BtnAceptarPaciente_Click(sender As Object, e As EventArgs) Handles BtnAceptarPaciente.Click

        Try
            ' If there is no current row, or no row in dsLocal has that Id, the exception is
            ' caught and Nothing is returned.
            If DGV.CurrentRow.Cells("Id").Value IsNot Nothing Then
                Dim pIdEjercicio As Long = DGV.CurrentRow.Cells("Id").Value

                Dim filasEnc As DataRow() = dsLocal.Tables("Pacientes").Select("ID=" + pIdEjercicio.ToString)

                filaRetornada = filasEnc(0)
            End If

        Catch ex As Exception
            filaRetornada = Nothing
        End Try

        Me.Close()

        ' The form is closed first, then FrmDatosReceta is brought forward.
        FrmDatosReceta.BringToFront()
    End Sub

    Private Sub TexBuscar_GotFocus(sender As Object, e As EventArgs) Handles TexBuscar.GotFocus
        TexBuscar.BackColor = Color.Yellow
    End Sub

    Private Sub TexBuscar_LostFocus(sender As Object, e As EventArgs) Handles TexBuscar.LostFocus
        TexBuscar.BackColor = Color.White
    End Sub

    'Nuevo paciente
    Private Sub ButtonNuevo_Click(sender As Object, e As EventArgs) Handles ButtonNuevo.Click

        'Limpiar controles
        InicializarInterfazPaciente()

        'La carátula
        LabelTituloPaciente.Text = "Nuevo paciente"

        ' Sacar el menú al frente
        PanelPaciente.BringToFront()

        'Mostramos la barra
        PanelPaciente.Visible = True

        'Situar el foco en la primera caja de texto
        TextBoxNombre.Focus()
    End Sub

    ''' <summary>
    ''' Clears every field, including LabelId, so the panel starts in insert mode unless Editar
    ''' fills the Id.
    ''' </summary>
    Private Sub InicializarInterfazPaciente()
        ' LabelId is the insert/update switch for ButtonAceptaPaciente_Click: empty means INSERT,
        ' otherwise it holds the Id of the row being edited.
        LabelId.Text = ""
        LabelMensajin.Text = ""
        LabelMensajin.Visible = False
        TextBoxNombre.Text = ""
        TextBoxAnyo.Text = ""
        TextBoxDNI.Text = ""
        TextBoxTelefonos.Text = ""
        TextBoxDireccion.Text = ""
    End Sub

    Private Sub CajaPacienteObtieneFoco(sender As Object, e As EventArgs) Handles TextBoxAnyo.GotFocus, TextBoxDireccion.GotFocus, _
TextBoxDNI.GotFocus, TextBoxNombre.GotFocus, TextBoxTelefonos.GotFocus

        CType(sender, TextBox).BackColor = Color.Yellow
    End Sub

    Private Sub CajaPacientePierdeFoco(sender As Object, e As EventArgs) Handles TextBoxAnyo.LostFocus, TextBoxDireccion.LostFocus, _
TextBoxDNI.LostFocus, TextBoxNombre.LostFocus, TextBoxTelefonos.LostFocus

        CType(sender, TextBox).BackColor = Color.White
    End Sub

    Private Sub ButtonCancelPaciente_Click(sender As Object, e As EventArgs) Handles ButtonCancelPaciente.Click
        RecargarGrid()
        PanelPaciente.Visible = False
    End Sub

    Private Sub ButtonAceptaPaciente_Click(sender As Object, e As EventArgs) Handles ButtonAceptaPaciente.Click
        Dim pc_sNombre As String = ""
        Dim pc_sAnyo As String = ""
        Dim pc_sDNI As String = ""
        Dim pc_sTelefonos As String = ""
        Dim pc_sDireccion As String = ""

        pc_sNombre = TextBoxNombre.Text
        pc_sAnyo = TextBoxAnyo.Text
        pc_sDNI = TextBoxDNI.Text
        pc_sTelefonos = TextBoxTelefonos.Text
        pc_sDireccion = TextBoxDireccion.Text

        'Si No se ha introducido ningún nombre
        If String.IsNullOrEmpty(pc_sNombre.Trim) Then
            Mensajin("NOMBRE PACIENTE OBLIGATORIO", True)
            TextBoxNombre.Focus()
            Exit Sub
        End If

        'Si No se ha introducido año de nacimiento
        If String.IsNullOrEmpty(pc_sAnyo.Trim) Then
            Mensajin("AÑO NACIMIENTO OBLIGATORIO", True)
            TextBoxAnyo.Focus()
            Exit Sub
        End If

        'Si No se ha introducido ningún dni
        If String.IsNullOrEmpty(pc_sDNI.Trim) Then
            Mensajin("DNI OBLIGATORIO", True)
            TextBoxDNI.Focus()
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor

        Dim bd As New ClassBD
        bd.listaParametros = New Dictionary(Of String, Object)

        'Comprobamos que no haya introducido otro paciente el mismo NIF
        If String.IsNullOrEmpty(LabelId.Text) Then
            'Nuevo paciente
            bd.comandoSql = ("SELECT COUNT(Id) FROM Pacientes WHERE NIF=@p1")
            bd.listaParametros.Add("@p1", pc_sDNI)
        Else
            'EDITANDO, buscamos cualquier NIF que sea el del usuario EDITADO
            bd.comandoSql = ("SELECT COUNT(Id) FROM Pacientes WHERE (NIF=@p1) AND (Id<>@p2)")
            bd.listaParametros.Add("@p1", pc_sDNI)
            ' LabelId holds the Id taken from the grid, so CInt turns it back into the number.
            bd.listaParametros.Add("@p2", CInt(LabelId.Text))
        End If

        'Ejecutamos la comprobación
        bd.respEscalar = bd.EjecutarEscalar(pCadenaConexion, bd.comandoSql, bd.listaParametros)

        ' When the count comes back as Nothing or as the text "ERROR", this check is skipped and
        ' the save goes ahead without the duplicate-NIF rule.
        If (bd.respEscalar IsNot Nothing) AndAlso (CStr(bd.respEscalar) <> "ERROR") Then
            ' A count above 0 means some other patient already has this NIF.
            If CInt(bd.respEscalar) > 0 Then 'Si es mayor que 0 es que a contado alguna coincidencia
                Me.Cursor = Cursors.Default
                Mensajin("PACIENTE EXISTENTE SEGÚN SU DNI", True)
                Exit Sub
            End If
        End If

        'Si llegamos a este punto, significa que o el DNI no existe en la BBDD o, el usuario
        '    estaba editando un usuario y no ha cambiado su DNI en la edición.

        'Inicializamos el contador de grabaciones 

        Dim idSiNuevo_oActualiza As Integer = 0

        'Paramtrizamos la sentencia
        bd.listaParametros = New Dictionary(Of String, Object)

        bd.listaParametros.Add("@p1", pc_sNombre) 'nombre
        bd.listaParametros.Add("@p2", pc_sAnyo) 'año nacimiento
        bd.listaParametros.Add("@p3", pc_sDNI) 'DNI
        bd.listaParametros.Add("@p4", pc_sTelefonos) 'teléfono
        bd.listaParametros.Add("@p5", pc_sDireccion) 'dirección

        'Componemos la sentencia

        'SI estamos insertando, no viene con id, desde BD tiene el campo "AutoNúmero"
        If String.IsNullOrEmpty(LabelId.Text) Then
            bd.comandoSql = ("INSERT INTO Pacientes (Nombre,Nacimiento,NIF,Telefonos,Direccion) VALUES (@p1,@p2,@p3,@p4,@p5)")

            ' The last argument is True only for the insert. A result above 0 is taken as the new
            ' patient's Id and used to read the record back.
            bd.respComando = bd.EjecutarComando(pCadenaConexion, bd.comandoSql, bd.listaParametros, True)
            If bd.respComando > 0 Then idSiNuevo_oActualiza = bd.respComando

        Else
            'Si existe un ID, es porque estamos actualizando, introducimos el valor en los parámetros
            bd.comandoSql = ("UPDATE Pacientes SET Nombre=@p1,Nacimiento=@p2,NIF=@p3,Telefonos=@p4,Direccion=@p5 WHERE Id=@p6")

            ' @p6 is added after @p1..@p5, matching the order of the placeholders in the SQL. This
            ' matters for providers that bind parameters by position.
            bd.listaParametros.Add("@p6", CInt(LabelId.Text)) 'Id edtada
            'Ejecutamos la actualización
            bd.respComando = bd.EjecutarComando(pCadenaConexion, bd.comandoSql, bd.listaParametros, False)
            If bd.respComando > 0 Then idSiNuevo_oActualiza = CInt(LabelId.Text)
        End If

        '...Si la grabacion o el update fueron ok,....

        If idSiNuevo_oActualiza > 0 Then
            Me.Cursor = Cursors.WaitCursor
            Mensajin("GRABACIÓN OK. ACTUALIZANDO FICHERO...", False)
            ' DoEvents lets the message paint before Sleep blocks the UI thread for 3 seconds.
            Application.DoEvents()
            ' The 3-second pause keeps the message on screen before the form closes.
            Threading.Thread.Sleep(3000)

            'Marcamos que se ha realizado alguna grabación
            seGrabo = True

            'Ahora quiero obtenerlo para el comprobante
            bd.comandoSql = "SELECT * FROM Pacientes WHERE ID=@p1"
            bd.listaParametros = New Dictionary(Of String, Object)
            bd.listaParametros.Add("@p1", idSiNuevo_oActualiza)
            ' The returned row comes from a new read by Id, not from dsLocal, so it holds the
            ' values just saved.
            filaRetornada = bd.ObtenerRegistro(pCadenaConexion, bd.comandoSql, bd.listaParametros)

            Me.Cursor = Cursors.Default
            Me.Close()
        Else
            Mensajin("PACIENTE NO INSERTADO O ACTUALIZADO", True)
        End If

        ' This restores the cursor on the failure path. It also runs after a successful Close.
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub RecargarGrid()
        'SI se ha grabado o actualizado algún registro, hacemos el select de nuevo en el grid
        If seGrabo Then
            Me.Cursor = Cursors.WaitCursor
            Mensajin("ACTUALIZANDO FICHERO...", False)
            Application.DoEvents()
            Threading.Thread.Sleep(3000)

            'Comprobamos si hay que recargar el query inicial o un query con filtro
            If String.IsNullOrEmpty(TexBuscar.Text) Then
                Buscar(String.Empty)
            Else
                Buscar(TexBuscar.Text)
            End If

            'Ponemos de nuevo a false lo de grabación
            seGrabo = False
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub ButtonEditar_Click(sender As Object, e As EventArgs) Handles ButtonEditar.Click

        ' Without a current row, the cell reads below would throw.
        If DGV.CurrentRow Is Nothing Then
            MsgBox("SELECCIONE UN REGISTRO A EDITAR", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        'Limpiar controles
        InicializarInterfazPaciente()

        'La carátula
        LabelTituloPaciente.Text = "Editar paciente"

        ' Sacar el menú al frente
        PanelPaciente.BringToFront()

        'Cargamos el contenido del objeto a modificar
        LabelId.Text = DGV.CurrentRow.Cells("Id").Value.ToString
        TextBoxNombre.Text = DGV.CurrentRow.Cells("Nombre").Value.ToString
        TextBoxAnyo.Text = DGV.CurrentRow.Cells("Nacimiento").Value.ToString
        TextBoxDNI.Text = DGV.CurrentRow.Cells("NIF").Value.ToString
        ' Telefonos and Direccion keep the empty text set by InicializarInterfazPaciente when
        ' their cell value is Nothing.
        If DGV.CurrentRow.Cells("Telefonos").Value IsNot Nothing Then TextBoxTelefonos.Text = DGV.CurrentRow.Cells("Telefonos").Value.ToString
        If DGV.CurrentRow.Cells("Direccion").Value IsNot Nothing Then TextBoxDireccion.Text = DGV.CurrentRow.Cells("Direccion").Value.ToString

        'Mostramos la barra
        PanelPaciente.Visible = True
    End Sub
End Class
