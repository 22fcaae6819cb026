' Lets the user search the Recetas table by its medicamento column, pick a row to hand back
' through filaRetornada, or add and edit an entry in an overlay panel. Buscar builds either the
' fixed SqlInicial query or a parameterised LIKE query, fills a fresh dsLocal with a table named
' "Medicamentos" and binds it to DGV, with column formatting applied only after the first fill.
' Accepting a grid row looks up the matching DataRow in dsLocal by id. Saving from the panel runs
' a duplicate count, then an INSERT or UPDATE through ClassBD, and reads the saved record back
' into filaRetornada before closing. Dragging the form's own surface moves it, using Tag to hold
' the press point between mouse events.
Imports System.Data.Common

Public Class FrmMedicamentos

    'Público...
    Public filaRetornada As DataRow = Nothing

    'Variables a nivel de módulo.
    Dim dsLocal As DataSet
    ''' <summary>
    ''' cmdLocal, dalocal and dsLocal are replaced on every Buscar call, so CapturarMedicamento only
    ''' finds rows that came from the latest search.
    ''' </summary>
    Dim cmdLocal As DbCommand
    Dim dalocal As DbDataAdapter
    ''' <summary>
    ''' Lets Buscar call FormateaGrid only after the first fill. Later searches rebind the grid
    ''' without calling it again.
    ''' </summary>
    Dim gridFormateada As Boolean = False
    ''' <summary>
    ''' Set to True only after a save succeeds. RecargarGrid re-runs the search only while it is
    ''' True and then clears it. New and Edit reset it to False.
    ''' </summary>
    Dim seGrabo As Boolean = False
    ''' <summary>
    ''' Used when the search box is empty, newest Id first. The label text "últimos 500" in Buscar
    ''' repeats the TOP 500 figure, so both must change together.
    ''' </summary>
    Private SqlInicial As String = "SELECT TOP 500 * FROM Recetas ORDER BY Id DESC"

    ''' <summary>
    ''' Muestra un mensaje en el mensajin durante X tiempo...
    ''' </summary>
    ''' <param name="Mensaje">Mensaje a mostrar</param>
    ''' <param name="Color">False = Verde, True = Rojo</param>
    Public Overloads Sub Mensajin(ByVal Mensaje As String, Optional Color As Boolean = True)
        ' The timer is switched off before it is switched back on, which restarts its interval. A
        ' message shown while another is still visible therefore gets its full time instead of
        ' being cut short by the earlier tick.
        Me.TimerMensajin.Enabled = False
        Me.LabelMensajin.Text = Mensaje
        If Color = True Then
            Me.LabelMensajin.ForeColor = Drawing.Color.Red
        Else
            Me.LabelMensajin.ForeColor = Drawing.Color.GreenYellow
        End If

        Me.LabelMensajin.Visible = True
        Me.TimerMensajin.Enabled = True
    End Sub

    ''' <summary>
    ''' Shared by the timer tick and a click on the label, so the user can dismiss a message before
    ''' it expires.
    ''' </summary>
    Private Sub PararMensajin()
        Me.TimerMensajin.Enabled = False
        Me.LabelMensajin.Text = ""
        Me.LabelMensajin.Visible = False
    End Sub

    Private Sub TimerMensajin_Tick(sender As Object, e As EventArgs) Handles TimerMensajin.Tick
        PararMensajin()

    End Sub

    Private Sub LabelMensajin_Click(sender As Object, e As EventArgs) Handles LabelMensajin.Click
        PararMensajin()
    End Sub


    '
    'Esta rutina me permite mover el formulario por la pantalla...
    'Me la aprendí en una página.
    'Recuerdo que se definía una variable a nivel de modulo, pero no recuerdo el tipo de dato usado.
    '
    Private Sub Formulario_MouseDown(sender As Object, e As MouseEventArgs) Handles Me.MouseDown
        ' Stores the cursor position at the press, in client coordinates, in the form's Tag for
        ' MouseMove to read back. Only presses on the form's own surface arrive here, not presses
        ' on child controls.
        If e.Button = MouseButtons.Left Then
            Dim f As Form = sender
            f.Tag = New Point(e.X, e.Y)

        End If
    End Sub

    Private Sub Formulario_MouseMove(sender As Object, e As MouseEventArgs) Handles Me.MouseMove
        If e.Button = MouseButtons.Left Then
            Dim f As Form = sender
            ' Example: pressed at (100,20) and now at (130,15), so Left grows by 30 and Top
            ' shrinks by 5. The form moves under the cursor, so the client offset returns to the
            ' stored point and Tag never needs updating.
            Dim ptLastCursor As Point = f.Tag
            If Not (e.X = ptLastCursor.X) Then
                f.Left = f.Left + (e.X - ptLastCursor.X)
            End If

            If Not (e.Y = ptLastCursor.Y) Then
                f.Top = f.Top + (e.Y - ptLastCursor.Y)
            End If

        End If
    End Sub
    Private Sub Formulario_MouseUp(sender As Object, e As MouseEventArgs) Handles Me.MouseUp
        ' Or means that crossing either the left or the top edge snaps the form to the top-left
        ' corner. The height is then stretched to the full working area.
        If Me.Left < 0 Or Me.Top < 0 Then
            Me.Top = 0
            Me.Left = 0
            Me.Height = Screen.PrimaryScreen.WorkingArea.Height
        End If
    End Sub

    Private Sub FrmMedicamentos_Load(sender As Object, e As EventArgs) Handles Me.Load
        'Size y posicionamiento inicial del formulario...
        '
        '
        If Screen.PrimaryScreen.WorkingArea.Width > 1600 Then
            ' Working areas wider than 1600 get a fixed width of 1584. Narrower ones get their
            ' width minus 16, so 1366 gives 1350, which with Left = 8 leaves 8 pixels on each
            ' side.
            Me.Width = 1584
        Else
            Me.Width = Screen.PrimaryScreen.WorkingArea.Width - 16
        End If

        Me.Left = 8
        ' Centres the form vertically. For example, a working height of 1040 and a form height of
        ' 700 give Top = 170.
        Me.Top = (Screen.PrimaryScreen.WorkingArea.Height - Me.Height) / 2


        'Limpiamos la caja de búsqueda... por si acaso...  Y realizamos una búsqueda justo al entrar...
        '
        '
        TexBuscar.Text = ""
        ' The width must be set before this point. The empty search runs Buscar, which on this
        ' first fill calls FormateaGrid, and that sizes the columns from ClientRectangle.
        BtnBuscar.PerformClick()
        TexBuscar.Focus()

    End Sub

    Private Sub BtnCancelar_Click(sender As Object, e As EventArgs) Handles BtnCancelar.Click
        'Indicamos que no hay nada. Cerramos el formulario...
        '
        '
        '

        filaRetornada = Nothing
        ' Clearing filaRetornada before closing tells the caller that nothing was chosen.
        Me.Close()

    End Sub

    Private Sub BtnAceptar_Click(sender As Object, e As EventArgs) Handles BtnAceptar.Click
        'Capturar el Medicamento...
        '

        CapturarMedicamento()


    End Sub

    Private Sub CapturarMedicamento()
        Try
            ' Any exception lands in Catch and leaves filaRetornada Nothing: no current row, an id
            ' that cannot convert to Long, or a Select that matches nothing so index 0 is out of
            ' range. If the id cell holds Nothing, filaRetornada keeps its earlier value.
            If DGV.CurrentRow.Cells("id").Value IsNot Nothing Then
                Dim id As Long = DGV.CurrentRow.Cells("id").Value
                Dim rowsEncontradas() As DataRow
                ' For an id of 42 the filter string is "ID=42". The row returned belongs to
                ' dsLocal, not to the grid.
                rowsEncontradas = dsLocal.Tables("Medicamentos").Select("ID=" & id.ToString)
                filaRetornada = rowsEncontradas(0)
            End If

        Catch ex As Exception
            filaRetornada = Nothing
        End Try

        ' The form closes whether or not a row was captured. FrmDatosReceta is then brought to the
        ' front.
        Me.Close()
        FrmDatosReceta.BringToFront()
    End Sub

    Private Sub BtnBuscar_Click(sender As Object, e As EventArgs) Handles BtnBuscar.Click
        Buscar(TexBuscar.Text)


    End Sub

    '
    'Rutina de Búsqueda en la tabla de medicamentos...
    'Tengo que preparar la orden SQL, en función de las 3 posibilidades de búsqueda.
    'Sin filtro...
    'Por comienzo de cadena...
    'Por contenido...
    '
    Private Sub Buscar(ByVal texto As String)
        ' A new command is created on each call, so parameters from an earlier search never carry
        ' over into the next one.
        Dim consultaSql As String = ""

        'Espera todos a la jarra de cervezas del portal...
        '
        '
        Me.Cursor = Cursors.WaitCursor

        cmdLocal = pFabrica.CreateCommand
        cmdLocal.Connection = pConexion
        ' Only an empty string or Nothing counts as no filter. Text made only of spaces still runs
        ' the LIKE query.
        If String.IsNullOrEmpty(texto) Then
            consultaSql = SqlInicial
        Else
            'Si hay algo en el campo de texto, hay cierto sentido efectuar la búsqueda
            'Primero quitamos los caracteres de proceso
            '
            Dim cadenaTemporal As String = texto
            ' Removes any % the user typed, so the only wildcards in the pattern are the ones
            ' added below.
            cadenaTemporal = cadenaTemporal.Replace("%", "")
            ' Example: the text "amox" becomes "%amox%" when CheckBox1 is ticked and "amox%" when
            ' it is not.
            If CheckBox1.Checked Then
                'Buscar contenga
                'Formar la cadena de búsqueda para el Like
                cadenaTemporal = String.Format("%{0}%", cadenaTemporal)
            Else
                'Buscar comience por
                'Formar la cadena de búsqueda para el Like
                cadenaTemporal = String.Format("{0}%", cadenaTemporal)
            End If
            ' The user text reaches the database only as the value of @p1, and the parameter name
            ' must match the placeholder in the SQL.
            consultaSql = "SELECT * FROM Recetas WHERE medicamento LIKE @p1"
            Dim p1 As DbParameter = cmdLocal.CreateParameter()
            p1.ParameterName = "@p1"
            p1.Value = cadenaTemporal
            cmdLocal.Parameters.Add(p1)
        End If

        cmdLocal.CommandText = consultaSql

        dalocal = pFabrica.CreateDataAdapter
        dalocal.SelectCommand = cmdLocal

        ' A new DataSet for each search throws away the previous rows before the fill.
        dsLocal = New DataSet
        Try
            dalocal.Fill(dsLocal, "Medicamentos")

        Catch ex As Exception
            ' If the fill fails, the cursor is restored, the error is shown and the whole form
            ' closes, leaving filaRetornada as it was.
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Critical)

            Me.Close()
            Exit Sub
        End Try

        If String.IsNullOrEmpty(texto) Then
            ' With no filter the label shows the fixed text rather than the real count, even if
            ' the table holds fewer than 500 rows.
            Me.LabelNumRegistros.Text = "Mostrando los últimos 500 registros"
        Else
            Me.LabelNumRegistros.Text = String.Format("Nº registros: {0}", dsLocal.Tables("Medicamentos").Rows.Count.ToString)
        End If


        'Asignamos al origen de datos al grid
        DGV.DataSource = dsLocal.Tables("Medicamentos")


        ' FormateaGrid runs after DataSource is set because the columns it looks up by name exist
        ' only once the grid is bound.
        If gridFormateada = False Then
            FormateaGrid()
        End If

        Me.Cursor = Cursors.Default

    End Sub

    'Fomatear el grid...
    Private Sub FormateaGrid()
        'Grid invisible es universo no alcanzable a nuestro deseo...
        '
        '
        DGV.Columns("id").Visible = False
        DGV.Columns("fechaprescripcion").Visible = False
        DGV.Columns("fechaprevistadispensacion").Visible = False
        DGV.Columns("diagnostico").Visible = False

        'Aplicar limitaciones en inserción
        '

        CType(DGV.Columns("medicamento"), DataGridViewTextBoxColumn).MaxInputLength = 100
        ' These limits apply only to typing in grid cells. The panel's text boxes get no length
        ' limits here.
        CType(DGV.Columns("numEnvases"), DataGridViewTextBoxColumn).MaxInputLength = 2
        CType(DGV.Columns("duraciontratamiento"), DataGridViewTextBoxColumn).MaxInputLength = 12
        CType(DGV.Columns("psologia"), DataGridViewTextBoxColumn).MaxInputLength = 14
        CType(DGV.Columns("unidades"), DataGridViewTextBoxColumn).MaxInputLength = 2
        CType(DGV.Columns("pauta"), DataGridViewTextBoxColumn).MaxInputLength = 6
        CType(DGV.Columns("numerodeordendedispensacion"), DataGridViewTextBoxColumn).MaxInputLength = 2
        CType(DGV.Columns("informacionalfarmaceutico"), DataGridViewTextBoxColumn).MaxInputLength = 50
        CType(DGV.Columns("instruccionesPaciente"), DataGridViewTextBoxColumn).MaxInputLength = 100

        'diagnostico
        CType(DGV.Columns("diagnostico"), DataGridViewTextBoxColumn).MaxInputLength = 45

        'Poner Captions adecuados...
        '
        '
        DGV.Columns("medicamento").HeaderText = "Medicamento"
        ' The narrow count columns get one-letter headers, and the tooltip carries the full name.
        DGV.Columns("numEnvases").HeaderText = "E"
        DGV.Columns("numEnvases").ToolTipText = "Nº de Envases"
        DGV.Columns("duraciontratamiento").HeaderText = "Duración Tratamiento"
        DGV.Columns("psologia").HeaderText = "Psología"
        DGV.Columns("unidades").HeaderText = "U"
        DGV.Columns("unidades").ToolTipText = "Unidades"
        DGV.Columns("pauta").HeaderText = "Pauta"
        DGV.Columns("fechaprescripcion").HeaderText = "Fecha prescripción"
        DGV.Columns("numerodeordendedispensacion").HeaderText = "O"
        DGV.Columns("numerodeordendedispensacion").ToolTipText = "Nº de Orden de dispensación"
        DGV.Columns("fechaprevistadispensacion").HeaderText = "Fecha prevista dispensación"
        DGV.Columns("informacionalfarmaceutico").HeaderText = "Informacion al farmaceutico"
        DGV.Columns("instruccionesPaciente").HeaderText = "Instrucciones al paciente"
        DGV.Columns("diagnostico").HeaderText = "Diagnóstico"


        DGV.Columns("medicamento").DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DGV.Columns("instruccionesPaciente").DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DGV.Columns("informacionalfarmaceutico").DefaultCellStyle.WrapMode = DataGridViewTriState.True

        'Anchos de las columnas...
        '
        '
        DGV.Columns("numEnvases").Width = 40
        DGV.Columns("duraciontratamiento").Width = 80
        DGV.Columns("psologia").Width = 80
        DGV.Columns("unidades").Width = 40
        DGV.Columns("pauta").Width = 80
        DGV.Columns("numerodeordendedispensacion").Width = 40

        ' The fixed widths add up to 40+80+80+40+80+40 = 360.
        Dim total As Integer = DGV.Columns("numEnvases").Width + DGV.Columns("duraciontratamiento").Width + DGV.Columns("psologia").Width + DGV.Columns("unidades").Width + DGV.Columns("pauta").Width + DGV.Columns("numerodeordendedispensacion").Width

        ' Example: with a client width of 1584, DGV.Left of 8 and row headers of 41, the result is
        ' 1584-16-41-22-360 = 1145 pixels left for the text columns.
        total = ClientRectangle.Width - DGV.Left * 2 - DGV.RowHeadersWidth - 22 - total

        ' The leftover width is split 60/20/20. With 1145 that gives 687, 229 and 229, each
        ' rounded when assigned to the Integer Width.
        DGV.Columns("medicamento").Width = total * 0.6
        DGV.Columns("instruccionesPaciente").Width = total * 0.2
        DGV.Columns("informacionalfarmaceutico").Width = total * 0.2

        DGV.Columns("medicamento").DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DGV.Columns("instruccionesPaciente").DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DGV.Columns("informacionalfarmaceutico").DefaultCellStyle.WrapMode = DataGridViewTriState.True

        ' Set last, so it is only reached once every column above was found.
        gridFormateada = True

    End Sub

    Private Sub BtnCerrar_Click(sender As Object, e As EventArgs) Handles BtnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' DataGridView raises this when the user starts the new row at the bottom. It pre-fills the
    ''' three count columns with 1.
    ''' </summary>
    Private Sub DGV_DefaultValuesNeeded(sender As Object, e As DataGridViewRowEventArgs) Handles DGV.DefaultValuesNeeded
        '
        'Poblamos valores por defecto al crear una nueva línea...
        '
        '
        With e.Row
            .Cells("numEnvases").Value = 1
            .Cells("unidades").Value = 1
            .Cells("numerodeordendedispensacion").Value = 1
        End With
    End Sub

    ''' <summary>
    ''' Double-clicking goes through the same path as Aceptar, including closing the form.
    ''' </summary>
    Private Sub DGV_DoubleClick(sender As Object, e As EventArgs) Handles DGV.DoubleClick
        'Simular pulsación del botón aceptar
        '
        '
        BtnAceptar.PerformClick()
    End Sub

    Private Sub TexBuscar_KeyDown(sender As Object, e As KeyEventArgs) Handles TexBuscar.KeyDown
        ' KeyDown runs the search on Enter. The KeyPress handler below separately swallows the
        ' Enter character.
        If e.KeyCode = Keys.Enter Then
            BtnBuscar.PerformClick()

        End If
    End Sub

    Private Sub TexBuscar_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TexBuscar.KeyPress
        'En principio evento usando para que no se oiga el beep enter
        If Asc(e.KeyChar) = 13 Then
            ' Marking character 13 as handled stops the TextBox from beeping. The search itself
            ' already ran in KeyDown.
            e.Handled = True
        End If

    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        ' Keeps the title in step with the pattern Buscar will build from the same CheckBox1
        ' state.
        If CheckBox1.Checked Then
            Me.LabTitulo.Text = "Medicamentos que contengan..."
        Else
            Me.LabTitulo.Text = "Medicamentos que comiencen por..."
        End If

        Me.TexBuscar.Focus()

    End Sub

    Private Sub FrmMedicamentos_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Dim laPluma As Pen

        'Método 1
        laPluma = New Pen(Brushes.Black, 3)
        ' Draws a 3-pixel black frame around the client area. The right and bottom lines use
        ' Width-1 and Height-1 so they fall inside the visible area.
        e.Graphics.DrawLine(laPluma, 0, 0, ClientRectangle.Width, 0)
        e.Graphics.DrawLine(laPluma, 0, 0, 0, ClientRectangle.Height)
        e.Graphics.DrawLine(laPluma, ClientRectangle.Width - 1, 0, ClientRectangle.Width - 1, ClientRectangle.Height - 1)
        e.Graphics.DrawLine(laPluma, 0, ClientRectangle.Height - 1, ClientRectangle.Width - 1, ClientRectangle.Height - 1)

    End Sub

    Private Sub DGV_Sorted(sender As Object, e As EventArgs) Handles DGV.Sorted
        ' After a sort, the current cell moves to the first row's medicamento cell, so the
        ' selection starts at the top of the new order.
        DGV.CurrentCell = DGV.Rows(0).Cells("medicamento")

    End Sub

    Private Sub TexBuscar_GotFocus(sender As Object, e As EventArgs) Handles TexBuscar.GotFocus
        TexBuscar.BackColor = Drawing.Color.Yellow
    End Sub

    Private Sub TexBuscar_LostFocus(sender As Object, e As EventArgs) Handles TexBuscar.LostFocus
        TexBuscar.BackColor = Drawing.Color.White

    End Sub

    '
    '
    'Inserción...
    '
    '
    Private Sub ButtonNuevo_Click(sender As Object, e As EventArgs) Handles ButtonNuevo.Click
        ' InicializarInterfazMedicamento clears LabelId, and an empty LabelId is what makes
        ' ButtonAceptaMedicamento insert instead of update.
        seGrabo = False

        InicializarInterfazMedicamento()
        Me.LabelTituloMedicamento.Text = "Nuevo medicamento"
        Me.PanelMedicamento.BringToFront()
        Me.PanelMedicamento.Visible = True
        Me.TextBoxNombre.Focus()
    End Sub

    Private Sub ButtonCancelMedicamento_Click(sender As Object, e As EventArgs) Handles ButtonCancelMedicamento.Click
        CancelarMedicamento()

    End Sub

    Private Sub CancelarMedicamento()
        ' The grid is reloaded only if seGrabo is True. Otherwise the panel is just hidden.
        RecargarGrid()
        Me.PanelMedicamento.Visible = False
    End Sub

    Private Sub ButtonAceptaMedicamento_Click(sender As Object, e As EventArgs) Handles ButtonAceptaMedicamento.Click
        'Aceptar el medicamento a grabar...
        Dim nombreMedicamento As String = ""
        Dim numEnvases As String = ""
        Dim duraciontratamiento As String = ""
        Dim posologia As String = ""
        Dim unidades As String = ""
        Dim pauta As String = ""
        Dim numerodeordendedispensacion As String = ""
        Dim informacionalfarmaceutico As String = ""
        Dim instruccionesPaciente As String = ""

        Dim cBD As ClassBD

        ' The values are stored exactly as typed, including surrounding spaces. Only the emptiness
        ' check below uses Trim.
        nombreMedicamento = TextBoxNombre.Text
        numEnvases = TextBoxEnvases.Text
        duraciontratamiento = TextBoxDuracion.Text
        posologia = TextBoxPosologia.Text
        unidades = TextBoxUnidades.Text
        pauta = TextBoxPauta.Text
        numerodeordendedispensacion = TextBoxOrden.Text
        informacionalfarmaceutico = TextBoxFarmaceutico.Text
        instruccionesPaciente = TextBoxPaciente.Text

        ' A name made only of spaces is rejected, and the panel stays open with the focus on the
        ' name box.
        If String.IsNullOrEmpty(nombreMedicamento.Trim) Then
            Mensajin("NOMBRE MEDICAMENTO OBLIGATORIO", True)
            TextBoxNombre.Focus()
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        'Verificamos si no está duplicado y si no lo está lo grabamos en la base de datos...
        'Duplicados buscamos por Medicamento...(NO! No sé)
        cBD = New ClassBD

        cBD.ListaParametros = New Dictionary(Of String, Object)

        ' An empty LabelId means insert mode. When editing, the row's own Id is excluded, so
        ' saving Id 7 without renaming it does not count itself as a duplicate.
        If String.IsNullOrEmpty(LabelId.Text) Then
            cBD.ComandoSQL = "SELECT COUNT(Id) FROM Recetas WHERE medicamento=@p1"
            cBD.ListaParametros.Add("@p1", nombreMedicamento)
        Else
            cBD.ComandoSQL = "SELECT COUNT(Id) FROM Recetas WHERE (medicamento=@p1) AND (Id<>@p2)"
            cBD.ListaParametros.Add("@p1", nombreMedicamento)
            cBD.ListaParametros.Add("@p2", CInt(LabelId.Text))
        End If


        ' The count blocks the save only if it is not Nothing, not the text "ERROR" and above
        ' zero. In any other case execution continues to the write.
        cBD.RespEscalar = cBD.EjecutarEscalar(pCadenaConexion, cBD.ComandoSQL, cBD.ListaParametros)

        'Buscamos que no exista duplicado
        If cBD.RespEscalar IsNot Nothing _
        AndAlso CStr(cBD.RespEscalar) <> "ERROR" _
        AndAlso CInt(cBD.RespEscalar) > 0 Then
            ' A duplicate leaves the panel open with the data still in it.
            Me.Cursor = Cursors.Default
            Mensajin("MEDICAMENTO DUPLICADO", True)
            Exit Sub
        End If

        'Si llega aquí no esta duplicado el medicamento...
        'Lo grabamos...
        cBD.ListaParametros = New Dictionary(Of String, Object)

        cBD.ListaParametros.Add("@p1", nombreMedicamento)
        cBD.ListaParametros.Add("@p2", numEnvases)
        cBD.ListaParametros.Add("@p3", duraciontratamiento)
        cBD.ListaParametros.Add("@p4", posologia)
        cBD.ListaParametros.Add("@p5", unidades)
        cBD.ListaParametros.Add("@p6", pauta)
        cBD.ListaParametros.Add("@p7", numerodeordendedispensacion)
        cBD.ListaParametros.Add("@p8", informacionalfarmaceutico)
        cBD.ListaParametros.Add("@p9", instruccionesPaciente)

        Dim idMedicamentoGrabado As Integer = 0

        If String.IsNullOrEmpty(LabelId.Text) Then
            'Insert...
            'Cogemos el Id generado para seleccionar JUSTO esa fila en el grid.
            '
            '
            cBD.ComandoSQL = "INSERT INTO Recetas (medicamento,numEnvases,duraciontratamiento,psologia,unidades,pauta,numerodeordendedispensacion,informacionalfarmaceutico,instruccionesPaciente) VALUES (@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9)"

            ' On insert, True is passed as the last argument, and the code takes a positive return
            ' value as the Id of the new row.
            cBD.RespComando = cBD.EjecutarComando(pCadenaConexion, cBD.ComandoSQL, cBD.ListaParametros, True)
            If cBD.RespComando > 0 Then
                idMedicamentoGrabado = cBD.RespComando
            End If

        Else
            'Update...
            'Como sé el que he actualizado, no esperaré respuesta de la función ejecutarcomando...
            '
            '
            cBD.ComandoSQL = "UPDATE Recetas SET medicamento=@p1,numEnvases=@p2,duraciontratamiento=@p3,psologia=@p4,unidades=@p5,pauta=@p6,numerodeordendedispensacion=@p7,informacionalfarmaceutico=@p8,instruccionesPaciente=@p9 WHERE Id=@p10"

            cBD.ListaParametros.Add("@p10", CInt(LabelId.Text))

            ' On update, the code treats any positive return value as success and uses the Id
            ' already held in LabelId.
            cBD.RespComando = cBD.EjecutarComando(pCadenaConexion, cBD.ComandoSQL, cBD.ListaParametros, False)
            If cBD.RespComando > 0 Then
                idMedicamentoGrabado = CInt(LabelId.Text)
            End If
        End If

        If idMedicamentoGrabado > 0 Then
            'Mensaje al user
            'Cerrar del medicamento

            Me.Cursor = Cursors.WaitCursor
            Mensajin("GRABACIÓN OK. ACTUALIZANDO FICHERO...", False)
            ' DoEvents lets the green message paint before Sleep blocks the UI thread for three
            ' seconds.
            Application.DoEvents()
            Threading.Thread.Sleep(3000)


            seGrabo = True


            cBD.ComandoSQL = "SELECT * FROM Recetas WHERE ID=@p1"
            cBD.ListaParametros = New Dictionary(Of String, Object)
            cBD.ListaParametros.Add("@p1", idMedicamentoGrabado)

            ' The saved record is read back from the database by Id, so the caller receives the
            ' stored row rather than the local in-memory one.
            filaRetornada = cBD.ObtenerRegistro(pCadenaConexion, cBD.ComandoSQL, cBD.ListaParametros)

            Me.Cursor = Cursors.Default
            ' A successful save closes the whole form, so the panel is not hidden and the grid is
            ' not reloaded here.
            Me.Close()


        Else
            ' When nothing was saved, the panel stays open with a red message so the user can
            ' retry.
            Mensajin("MEDICAMENTO NO INSERTADO O ACTUALIZADO", True)
        End If

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub InicializarInterfazMedicamento()
        ' Clearing LabelId puts the panel back into insert mode.
        Me.LabelId.Text = ""
        Me.LabelMensajin.Text = ""
        Me.LabelMensajin.Visible = False
        Me.TextBoxNombre.Text = ""
        Me.TextBoxEnvases.Text = ""
        Me.TextBoxDuracion.Text = ""
        Me.TextBoxPosologia.Text = ""
        Me.TextBoxUnidades.Text = ""
        Me.TextBoxPauta.Text = ""
        Me.TextBoxOrden.Text = ""
        Me.TextBoxFarmaceutico.Text = ""
        Me.TextBoxPaciente.Text = ""

    End Sub

    Private Sub CajaMedicamentoObtieneFoco(sender As Object, e As EventArgs) Handles TextBoxPaciente.GotFocus, TextBoxNombre.GotFocus, TextBoxEnvases.GotFocus, TextBoxUnidades.GotFocus, TextBoxPosologia.GotFocus, TextBoxPauta.GotFocus, TextBoxOrden.GotFocus, TextBoxFarmaceutico.GotFocus, TextBoxDuracion.GotFocus
        CType(sender, TextBox).BackColor = Drawing.Color.Yellow
    End Sub

    Private Sub CajaMedicamentoPierdeFoco(sender As Object, e As EventArgs) Handles TextBoxPaciente.LostFocus, TextBoxNombre.LostFocus, TextBoxEnvases.LostFocus, TextBoxUnidades.LostFocus, TextBoxPosologia.LostFocus, TextBoxPauta.LostFocus, TextBoxOrden.LostFocus, TextBoxFarmaceutico.LostFocus, TextBoxDuracion.LostFocus
        CType(sender, TextBox).BackColor = Drawing.Color.White
    End Sub

    Private Sub RecargarGrid()
        ' Re-runs the search with the current box text. Both branches reach Buscar, and an empty
        ' box loads the SqlInicial rows.
        If seGrabo Then
            Me.Cursor = Cursors.WaitCursor
            Mensajin("ACTUALIZANDO FICHERO...", False)
            Application.DoEvents()
            Threading.Thread.Sleep(3000)
            If String.IsNullOrEmpty(TexBuscar.Text) Then
                Buscar(String.Empty)
            Else
                Buscar(TexBuscar.Text)
            End If

            seGrabo = False

            Me.Cursor = Cursors.Default
        End If

    End Sub

    Private Sub FrmMedicamentos_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        TexBuscar.Focus()

        ' Done in Shown, after Load has set the final size. The panel covers the whole form, and
        ' the inner panel is centred horizontally, so a width of 1584 with an inner width of 800
        ' gives Left = 392.
        Me.PanelMedicamento.Location = New Point(0, 0)
        Me.PanelMedicamento.Size = New Size(Me.Width, Me.Height)
        Me.PanelSubPanelMedicamento.Left = (PanelMedicamento.Width / 2) - (PanelSubPanelMedicamento.Width / 2)
    End Sub

    Private Sub ButtonEditar_Click(sender As Object, e As EventArgs) Handles ButtonEditar.Click
        ' With no current row the panel is not opened.
        If DGV.CurrentRow Is Nothing Then
            MsgBox("SELECCIONE UN REGISTRO A EDITAR", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        seGrabo = False
        InicializarInterfazMedicamento()

        Me.LabelTituloMedicamento.Text = "Editar medicamento"
        Me.PanelMedicamento.BringToFront()

        ' Setting LabelId switches the save to UPDATE for this Id. The id and medicamento cells
        ' are read without a Nothing check.
        Me.LabelId.Text = DGV.CurrentRow.Cells("id").Value.ToString
        Me.TextBoxNombre.Text = DGV.CurrentRow.Cells("medicamento").Value.ToString
        ' Each optional field is copied only when its cell is not Nothing. DBNull values turn into
        ' empty text through ToString.
        If DGV.CurrentRow.Cells("numEnvases").Value IsNot Nothing Then
            Me.TextBoxEnvases.Text = DGV.CurrentRow.Cells("numEnvases").Value.ToString
        End If
        If DGV.CurrentRow.Cells("duraciontratamiento").Value IsNot Nothing Then
            Me.TextBoxDuracion.Text = DGV.CurrentRow.Cells("duraciontratamiento").Value.ToString
        End If
        If DGV.CurrentRow.Cells("psologia").Value IsNot Nothing Then
            Me.TextBoxPosologia.Text = DGV.CurrentRow.Cells("psologia").Value.ToString
        End If
        If DGV.CurrentRow.Cells("unidades").Value IsNot Nothing Then
            Me.TextBoxUnidades.Text = DGV.CurrentRow.Cells("unidades").Value.ToString
        End If
        If DGV.CurrentRow.Cells("pauta").Value IsNot Nothing Then
            Me.TextBoxPauta.Text = DGV.CurrentRow.Cells("pauta").Value.ToString
        End If
        If DGV.CurrentRow.Cells("numerodeordendedispensacion").Value IsNot Nothing Then
            Me.TextBoxOrden.Text = DGV.CurrentRow.Cells("numerodeordendedispensacion").Value.ToString
        End If
        If DGV.CurrentRow.Cells("informacionalfarmaceutico").Value IsNot Nothing Then
            Me.TextBoxFarmaceutico.Text = DGV.CurrentRow.Cells("informacionalfarmaceutico").Value.ToString
        End If
        If DGV.CurrentRow.Cells("instruccionesPaciente").Value IsNot Nothing Then
            Me.TextBoxPaciente.Text = DGV.CurrentRow.Cells("instruccionesPaciente").Value.ToString
        End If

        Me.PanelMedicamento.Visible = True

    End Sub
End Class
