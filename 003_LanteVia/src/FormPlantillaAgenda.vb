''' <summary>
''' Edits one agenda template: an operator, a set of weekdays, a time range, a slot interval and a
''' number of extra unassigned slots, stored in Agenda_Plantillas, plus its list of hour slots in
''' Agenda_Plantilla_Horas. On Load the form creates claseBD and the day maps, and Shown then fills
''' the controls and binds the grid to the PLANTILLA_HORAS table in claseBD.dsBD.
''' ButtonGenerarPlantilla rebuilds that table from the parameters, and the grid, its context menu
''' and double-click change each slot's state. ButtonGrabar checks for day clashes and then inserts
''' or updates the header and writes the slots. Any edit to a parameter sets hayCambios, and a save
''' is refused until the slots are generated again.
''' </summary>
Public Class FormPlantillaAgenda
    ''' <summary>
    ''' Zero means a new template. Shown loads the stored record only when this is above zero, and
    ''' InsertarPlantilla replaces it with the new Id, so a second save in the same session goes
    ''' down the update path.
    ''' </summary>
    Public plantillaId As Integer = 0
    ''' <summary>
    ''' Becomes True after any successful save and is never reset, so FormClosed reloads the shared
    ''' template data if anything was saved while the form was open.
    ''' </summary>
    Public seGrabo As Boolean = False
    Private gridFormateada As Boolean = False
    ''' <summary>
    ''' Maps the weekday names shown in ClbDias to the one-letter codes stored in the Dias column.
    ''' RetornaCadenaDias looks up the checklist item text here.
    ''' </summary>
    Private htDias1 As Hashtable = Nothing
    Private htDias2 As Hashtable = Nothing
    ''' <summary>
    ''' Points at claseBD.dsBD.Tables("PLANTILLA_HORAS"), the same table the grid is bound to, so
    ''' rows added here appear in DgvPlantilla and cell edits in the grid land here.
    ''' </summary>
    Private tPlantilla As DataTable = Nothing
    Private claseBD As ClassBD = Nothing
    ''' <summary>
    ''' True once the slots have been regenerated since the last load or save. On update this
    ''' chooses delete-then-insert of every slot instead of saving edits to the existing rows.
    ''' </summary>
    Private generoPlantilla As Boolean = False
    ''' <summary>
    ''' Set by the parameter controls' change events and cleared by generate, save and Shown. It
    ''' blocks saving so that the stored header never disagrees with the slot list.
    ''' </summary>
    Private hayCambios As Boolean = False
    Private Sub ButtonGenerarPlantilla_Click(sender As Object, e As EventArgs) Handles ButtonGenerarPlantilla.Click
        Dim objeto As Object = Nothing
        Dim dSolicitada As DateTime = Nothing
        Dim dPropuesta As DateTime = Nothing
        Dim dFin As DateTime = Nothing
        Dim mIntervalo As Integer = 0
        Dim tRangos As DataTable = Nothing
        Dim estaCalculandoSolicitada As Boolean = False
        Dim sSql As String = ""
        Dim dRowNew As DataRow = Nothing
        'Validamos los datos de la ultima asignación
        If Not IsDate(TextBoxDesde.Text) Then
            MsgBox("La hora desde no es válida.", vbCritical)
            Exit Sub
        End If

        If Not IsDate(TextBoxHasta.Text) Then
            MsgBox("La hora hasta no es válida.", vbCritical)
            Exit Sub
        End If
        dSolicitada = CDate(TextBoxDesde.Text)
        dFin = CDate(TextBoxHasta.Text)

        ' Equal times are rejected as well, because the loop below needs a start strictly before
        ' the end.
        If dSolicitada >= dFin Then
            MsgBox("La hora desde es igual o posterior a la hora hasta.", vbCritical)
            Exit Sub
        End If

        ' The current rows are discarded below, so the user confirms only when there is something
        ' to lose.
        If DgvPlantilla.Rows.Count > 0 Then
            If MessageBox.Show("Al generar la plantilla se procederá a eliminar la estructura actual de la plantilla" + vbCrLf + "¿Desea continuar?", "Generar plantilla", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.No Then
                Exit Sub
            End If
        End If


        ' The table is cleared in place rather than replaced, which keeps the grid's DataSource
        ' binding to the same DataTable object.
        claseBD.dsBD.Tables("PLANTILLA_HORAS").Clear()
        tPlantilla = claseBD.dsBD.Tables("PLANTILLA_HORAS")

        ' Segundo cargamos los rangos en la tabla temporal
        '**************************************************
        dPropuesta = dSolicitada
        dRowNew = Nothing

        ' The end time is inclusive. For example, 09:00 to 10:00 with an interval of 15 gives
        ' 09:00, 09:15, 09:30, 09:45 and 10:00, five rows. Each new row starts as Disponible, and
        ' Plantilla_Id holds the current id, which is still 0 for a new template until
        ' InsertarPlantilla rewrites it.
        Do While dPropuesta <= dFin
            ' cargamos el hueco
            dRowNew = tPlantilla.NewRow
            dRowNew("Plantilla_Id") = plantillaId
            dRowNew("Hora") = FormatDateTime(dPropuesta, vbShortTime)
            dRowNew("Estado") = "Disponible"
            tPlantilla.Rows.Add(dRowNew)
            ' Sumamos el intervalo de minutos a partir de la fecha de ultima asignacion
            dPropuesta = DateAdd(DateInterval.Minute, CInt(ComboBoxIntervalo.SelectedItem), dPropuesta)
        Loop

        ' Cargamos los huecos no asignados
        Dim ultimoCount As Integer = ComboBoxHuecos.SelectedIndex
        If ultimoCount > 0 Then
            For n = 1 To ultimoCount
                dRowNew = tPlantilla.NewRow
                dRowNew("Plantilla_Id") = plantillaId
                dRowNew("Hora") = String.Format("U{0}", n)
                dRowNew("Estado") = "U"
                tPlantilla.Rows.Add(dRowNew)
            Next
        End If


        ' Una vez puesta la tabla con los huecos del intervalo trabajado lo formteamos
        FormatearGrid()
        ' The fresh slot list replaces the stored one on update, and the parameter changes that
        ' led here are now reflected, so saving is allowed again.
        generoPlantilla = True
        hayCambios = False

    End Sub

    ''' <summary>
    ''' Hides the key columns and makes only Estado editable. It then tags and colours each Estado
    ''' cell from its text with codes 1 to 5, the same numbering CambiarEstado and the double-click
    ''' use. Text that matches no case keeps the column's default green and gets no tag. It must run
    ''' after every reload or save, because rebinding resets the cell styles.
    ''' </summary>
    Private Sub FormatearGrid()
        DgvPlantilla.Columns("Id").Visible = False
        DgvPlantilla.Columns("Plantilla_Id").Visible = False
        DgvPlantilla.Columns("Hora").SortMode = DataGridViewColumnSortMode.NotSortable
        DgvPlantilla.Columns("Hora").ReadOnly = True
        DgvPlantilla.Columns("Hora").DefaultCellStyle.BackColor = Color.LightBlue
        DgvPlantilla.Columns("Hora").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DgvPlantilla.Columns("Estado").SortMode = DataGridViewColumnSortMode.NotSortable
        DgvPlantilla.Columns("Estado").ReadOnly = False
        DgvPlantilla.Columns("Estado").DefaultCellStyle.BackColor = Color.LightGreen
        DgvPlantilla.Columns("Estado").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        Dim stado As String = ""
        For Each dgvF As DataGridViewRow In DgvPlantilla.Rows
            stado = CStr(dgvF.Cells("Estado").Value)
            Select Case stado
                Case "Disponible"
                    dgvF.Cells("Estado").Tag = 1
                    dgvF.Cells("Estado").Style.BackColor = Color.LightGreen
                Case "Semidisponible"
                    dgvF.Cells("Estado").Tag = 2
                    dgvF.Cells("Estado").Style.BackColor = Color.IndianRed
                Case "No disponible"
                    dgvF.Cells("Estado").Tag = 3
                    dgvF.Cells("Estado").Style.BackColor = Color.Red
                Case "Aseguradora"
                    dgvF.Cells("Estado").Tag = 4
                    dgvF.Cells("Estado").Style.BackColor = Color.BlueViolet
                Case "U"
                    dgvF.Cells("Estado").Tag = 5
                    dgvF.Cells("Estado").Style.BackColor = Color.Orange
            End Select

        Next
        gridFormateada = True
    End Sub

    Private Sub DgvPlantilla_MouseDown(sender As Object, e As MouseEventArgs) Handles DgvPlantilla.MouseDown
        Dim dgv As DataGridView = CType(sender, DataGridView)
        ' The menu is chosen from the grid's current row, not the row under the pointer. Removing
        ' it for "U" rows keeps their state fixed.
        If e.Button = MouseButtons.Right Then
            'Si hueco o sin fila actual
            If dgv.CurrentRow Is Nothing OrElse Mid(CStr(dgv.CurrentRow.Cells("Hora").Value), 1, 1) = "U" Then
                dgv.ContextMenuStrip = Nothing
            Else
                dgv.ContextMenuStrip = CmsMain
            End If

        End If
    End Sub

    ''' <summary>
    ''' Writes the state matching code 1 to 4 into every selected row except "U" rows, and stores
    ''' the code in the cell's Tag. Setting the cell Value updates the bound PLANTILLA_HORAS row,
    ''' which is what the save writes.
    ''' </summary>
    Private Sub CambiarEstado(ByVal nuevoEstado As Byte)
        With DgvPlantilla
            For Each Rw As DataGridViewRow In .SelectedRows
                If Not Mid(CStr(Rw.Cells("Hora").Value), 1, 1) = "U" Then
                    Select Case nuevoEstado
                        Case 1
                            Rw.Cells("Estado").Value = "Disponible"
                            Rw.Cells("Estado").Style.BackColor = Color.LightGreen
                        Case 2
                            Rw.Cells("Estado").Value = "Semidisponible"
                            Rw.Cells("Estado").Style.BackColor = Color.IndianRed
                        Case 3
                            Rw.Cells("Estado").Value = "No disponible"
                            Rw.Cells("Estado").Style.BackColor = Color.Red
                        Case 4
                            Rw.Cells("Estado").Value = "Aseguradora"
                            Rw.Cells("Estado").Style.BackColor = Color.BlueViolet
                    End Select
                    Rw.Cells("Estado").Tag = nuevoEstado
                End If
            Next
        End With
    End Sub
    ''' <summary>
    ''' claseBD is created here, and the Shown handler and every save depend on it, so Load must
    ''' complete first. Index 2 of ComboBoxIntervalo is the default interval for a new template.
    ''' </summary>
    Private Sub FormPlantillaAgenda_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BackColor = My.Settings.ColorFormPrincipal
        For Each Ctrl As Control In Controls
            If TypeOf Ctrl Is Label Then
                Ctrl.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        ComboBoxHuecos.SelectedIndex = 0
        ComboBoxIntervalo.SelectedIndex = 2

        ' A partir del diccionario ya cargado en memoria lo pasamos al combo
        ComboBoxOperarios.DataSource = New BindingSource(dicUsuariosAgenda, Nothing)
        ComboBoxOperarios.DisplayMember = "Value"
        ComboBoxOperarios.ValueMember = "Key"

        htDias1 = New Hashtable
        htDias1.Add("Lunes", "L")
        htDias1.Add("Martes", "M")
        htDias1.Add("Miércoles", "X")
        htDias1.Add("Jueves", "J")
        htDias1.Add("Viernes", "V")
        htDias1.Add("Sábado", "S")
        htDias1.Add("Domingo", "D")

        htDias2 = New Hashtable
        htDias2.Add("L", "Lunes")
        htDias2.Add("M", "Martes")
        htDias2.Add("X", "Miércoles")
        htDias2.Add("J", "Jueves")
        htDias2.Add("V", "Viernes")
        htDias2.Add("S", "Sábado")
        htDias2.Add("D", "Domingo")
        claseBD = New ClassBD
    End Sub

    Private Sub ButtonGrabar_Click(sender As Object, e As EventArgs) Handles ButtonGrabar.Click

        ' Any parameter edit since the last generate blocks the save, so the header cannot be
        ' stored with a slot list built from other values.
        If hayCambios Then
            MsgBox("Hay cambios en los parámetros. Genere la plantilla antes de grabarla.", vbInformation)
            Exit Sub
        End If

        If plantillaId = 0 Then
            InsertarPlantilla()
        Else
            ActualizarPlantilla()
        End If

    End Sub

    ''' <summary>
    ''' Runs the clash check with this template's own Id excluded, then updates the header. Only if
    ''' the update affects at least one row are the slots saved. After a regenerate the old hour
    ''' rows are deleted and all current rows are inserted; otherwise the grid's state edits are
    ''' saved back to the existing rows. Any failure leaves the flags unchanged and shows no success
    ''' message.
    ''' </summary>
    Private Sub ActualizarPlantilla()
        Dim sSql As String = ""
        'Cadena Concatenada
        Dim dia As String = ""
        'Elemento Seleccionado
        Dim operario As KeyValuePair(Of Integer, String) = Nothing
        Dim advR As Boolean = False

        Dim cadToken As String = ""
        Dim cadTokenE As String = ""
        Dim xToken As String = ""
        Dim paramText As String = ""
        Dim xToken2 As String = ""
        Dim param As Dictionary(Of String, Object) = Nothing

        If Not Comprobaciones(plantillaId) Then
            Exit Sub
        End If

        dia = RetornaCadenaDias()
        operario = CType(ComboBoxOperarios.SelectedItem, KeyValuePair(Of Integer, String))

        sSql = "UPDATE Agenda_Plantillas SET Intervalo=@Intervalo,Desde=@Desde,Hasta=@Hasta,Operario=@Operario,Dias=@Dias,Huecos=@Huecos WHERE ((Id=@Id))"
        param = New Dictionary(Of String, Object)
        param.Add("@Intervalo", CByte(ComboBoxIntervalo.SelectedItem))
        param.Add("@Desde", TextBoxDesde.Text)
        param.Add("@Hasta", TextBoxHasta.Text)
        param.Add("@Operario", operario.Key)
        param.Add("@Dias", dia)
        param.Add("@Huecos", CByte(ComboBoxHuecos.SelectedItem))
        param.Add("@Id", plantillaId)

        ' The value returned is taken as the affected row count. Zero or less ends the save
        ' without touching the hour rows.
        If claseBD.EjecutarComandoConTrasaccion(sSql, False, param, True, False, True, False, False) > 0 Then
            ' Si se ha actualizado la plantilla, se actualiza en la grid
            Dim lEspePlantillaHoras = New List(Of ClassBD.EntidadParametro)
            Dim par = New ClassBD.EntidadParametro
            par.ParametroNombre = "@Plantilla_ID"
            par.ParametroValor = plantillaId
            par.ParametroTipo = DbType.Int32
            lEspePlantillaHoras.Add(par)

            If generoPlantilla Then
                'Hay conjunto de tablas de horas
                sSql = "DELETE FROM Agenda_Plantilla_Horas WHERE ((Plantilla_ID=@Plantilla_ID))"
                param = New Dictionary(Of String, Object)
                param.Add("@Plantilla_ID", plantillaId)
                ' The result is compared against the text "ERROR", which is how a failed delete is
                ' recognised before the insert goes ahead.
                claseBD.respEscalar = claseBD.EjecutarEscalarConConexion(sSql, param)
                If CStr(claseBD.respEscalar) <> "ERROR" Then
                    sSql = "SELECT * FROM Agenda_Plantilla_Horas WHERE ((Plantilla_ID=@Plantilla_ID))"
                    If claseBD.GrabaConjuntoRegistros("PLANTILLA_HORAS", sSql, lEspePlantillaHoras, "INSERTAR", False, True, True, True, False, claseBD.dsBD) Then
                        FormatearGrid()
                        MsgBox("Plantilla actualizada satisfactoriamente", vbInformation)
                        seGrabo = True
                        generoPlantilla = False
                        hayCambios = False
                    Else
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            Else
                sSql = "SELECT * FROM Agenda_Plantilla_Horas WHERE ((Plantilla_Id=@Plantilla_Id))"
                If claseBD.GrabaConjuntoRegistros("PLANTILLA_HORAS", sSql, lEspePlantillaHoras, "ACTUALIZAR", False, True, True, True, False, claseBD.dsBD) Then
                    FormatearGrid()
                    MsgBox("Plantilla actualizada satisfactoriamente", vbInformation)
                    seGrabo = True
                    generoPlantilla = False
                    hayCambios = False
                Else
                    Exit Sub
                End If
            End If

        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' The header is inserted first because its new Id is needed for the hour rows. With True as
    ''' the second argument, the returned value is used as that Id.
    ''' </summary>
    Private Sub InsertarPlantilla()
        Dim sSql As String = ""
        Dim mensaje As String = ""
        'Cadena Concatenada
        Dim dia As String = ""
        'Elemento Seleccionado
        Dim operario As KeyValuePair(Of Integer, String) = Nothing
        Dim advR As Boolean = False

        Dim cadToken As String = ""
        Dim cadTokenE As String = ""
        Dim xToken As String = ""
        Dim paramText As String = ""
        Dim xToken2 As String = ""
        Dim param As Dictionary(Of String, Object) = Nothing

        If Not Comprobaciones(0) Then
            Exit Sub
        End If
        dia = RetornaCadenaDias()

        mensaje = ""
        param = Nothing
        operario = Nothing
        operario = CType(ComboBoxOperarios.SelectedItem, KeyValuePair(Of Integer, String))
        sSql = "INSERT INTO Agenda_Plantillas (Intervalo,Desde,Hasta,Operario,Dias,Huecos) VALUES (@Intervalo,@Desde,@Hasta,@Operario,@Dias,@Huecos)"
        param = New Dictionary(Of String, Object)
        param.Add("@Intervalo", CByte(ComboBoxIntervalo.SelectedItem))
        param.Add("@Desde", TextBoxDesde.Text)
        param.Add("@Hasta", TextBoxHasta.Text)
        param.Add("@Operario", operario.Key)
        param.Add("@Dias", dia)
        param.Add("@Huecos", CByte(ComboBoxHuecos.SelectedItem))
        Dim lastID As Integer = 0

        lastID = claseBD.EjecutarComandoConTrasaccion(sSql, True, param, True, False, True, False, False)
        If lastID > 0 Then
            ' The generated rows still carry Plantilla_Id 0 from generation time, so each one is
            ' stamped with the new Id before the batch insert.
            plantillaId = lastID

            For Each drPt As DataRow In tPlantilla.Rows
                drPt.Item("Plantilla_Id") = plantillaId
            Next

            sSql = "SELECT * FROM Agenda_Plantilla_Horas WHERE Plantilla_Id=@Plantilla_Id"
            'Primera tabla a Obtener
            Dim listaCrit = New List(Of ClassBD.EntidadParametro)
            Dim p = New ClassBD.EntidadParametro
            p.ParametroNombre = "@Plantilla_Id"
            p.ParametroValor = plantillaId.ToString
            p.ParametroTipo = DbType.Int32
            listaCrit.Add(p)
            If claseBD.GrabaConjuntoRegistros("PLANTILLA_HORAS", sSql, listaCrit, "INSERTAR", False, True, True, True, False, claseBD.dsBD) Then
                FormatearGrid()
                MsgBox("Plantilla grabada satisfactoriamente", vbInformation)
                seGrabo = True
                generoPlantilla = False
                hayCambios = False
            End If

        End If
    End Sub
    ''' <summary>
    ''' Returns False after showing a message when no day is checked, no slots exist, or another
    ''' template of the same operator already covers any checked day. plantillaIdEvitar excludes the
    ''' template being updated from that count.
    ''' </summary>
    Private Function Comprobaciones(ByVal plantillaIdEvitar As Integer) As Boolean
        Comprobaciones = False
        'Si no hay días seleccionamos
        If ClbDias.CheckedItems.Count = 0 Then
            MsgBox("No ha seleccionado día o días de la plantilla.", vbInformation)
            Exit Function
        End If
        'Si no ha liberado tabla
        If DgvPlantilla.RowCount = 0 Then
            MsgBox("No ha generado la plantilla.", vbInformation)
            Exit Function
        End If
        ' Si se está actualizando la plantilla y no ha generado la plantilla se informa

        If plantillaId > 0 AndAlso hayCambios And Not generoPlantilla Then
            MsgBox("Antes de grabar debe generar la plantilla por cambios en sus parámetros.", vbInformation)
            Exit Function
        End If

        'Cogemos los días seleccionados
        'Seteamos los días cogido para comprobar
        Dim dias As String = RetornaCadenaDias()
        Dim operarioId As Integer = CInt(ComboBoxOperarios.SelectedValue)
        Dim vDias() As String = dias.Split(",")
        Dim sSql As String = ""
        Dim sSql2 As String = ""
        ' Montmaos la ssql que comprueba
        Dim param As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        ' For Dias "L,X" the finished text is: WHERE ((Operario=@Operario) AND ((Dias LIKE @Dia0)
        ' OR (Dias LIKE @Dia1)) AND (Id<>@Id)), where @Dia0 is "%L%" and @Dia1 is "%X%". The two
        ' closing parentheses are added at separate points so that the Id filter stays inside the
        ' outer group.
        sSql = "SELECT COUNT(Id) FROM Agenda_Plantillas " &
                    "WHERE ((Operario=@Operario)"
        param.Add("@Operario", operarioId)

        For n = 0 To vDias.Length - 1

            If n = 0 Then
                sSql2 = String.Format(" AND ((Dias LIKE @Dia{0})", n)
            Else
                sSql2 = String.Format("{0} OR (Dias LIKE @Dia{1})", sSql2, n)
            End If
            param.Add(String.Format("@Dia{0}", n), String.Format("%{0}%", vDias(n)))
        Next
        sSql = String.Format("{0}{1}", sSql, sSql2)
        sSql = String.Format("{0})", sSql)

        If plantillaIdEvitar > 0 Then
            sSql = String.Format("{0} AND (Id<>@Id)", sSql)
            param.Add("@Id", plantillaIdEvitar)
        End If
        sSql = String.Format("{0})", sSql)
        claseBD.respEscalar = claseBD.EjecutarEscalar(ccLanteVia, sSql, param)


        ' A Nothing result or the text "ERROR" counts as a failure and blocks the save, the same
        ' as finding a clash.
        If Not claseBD.respEscalar Is Nothing Then
            If CStr(claseBD.respEscalar) = "ERROR" Then
                Exit Function
            ElseIf CInt(claseBD.respEscalar) > 0 Then
                Dim operario = CType(ComboBoxOperarios.SelectedItem, KeyValuePair(Of Integer, String))
                MsgBox(String.Format("Se ha encontrado una plantilla asociada al operario {0} y al menos a uno de los días seleccionados.", operario.Value), vbCritical)
                Exit Function
            End If
        Else
            Exit Function
        End If
        Comprobaciones = True
    End Function
    ''' <summary>
    ''' Builds the Dias value from the checked items in checklist order. For example, Lunes and
    ''' Miércoles checked gives "L,X". An item text missing from htDias1 yields an empty code and is
    ''' skipped, so no empty entries appear. The result is empty when nothing is checked.
    ''' </summary>
    Private Function RetornaCadenaDias() As String
        'Cadena Concatenada
        RetornaCadenaDias = ""
        Dim fDia As String = ""

        For x As Byte = 0 To ClbDias.Items.Count - 1
            'Si no ha sido ya seleccionado
            If ClbDias.GetItemChecked(x) Then
                '1 meto valor inicial
                fDia = CStr(htDias1(ClbDias.Items(x).ToString))
                If Not String.IsNullOrEmpty(fDia) Then
                    If String.IsNullOrEmpty(RetornaCadenaDias) Then
                        RetornaCadenaDias = fDia
                    Else
                        RetornaCadenaDias = String.Format("{0},{1}", RetornaCadenaDias, fDia)
                    End If
                End If
            End If
        Next
    End Function
    Private Sub FormPlantillaAgenda_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Dim sSql As String = ""
        Dim param As Dictionary(Of String, Object) = Nothing

        Me.Cursor = Cursors.WaitCursor

        If plantillaId > 0 Then
            sSql = "SELECT * FROM Agenda_Plantillas WHERE Id=@Id"
            param = New Dictionary(Of String, Object)
            param.Add("@Id", plantillaId)
            Dim drPl As DataRow = claseBD.ObtenerRegistro(ccLanteVia, sSql, param)
            If Not drPl Is Nothing Then
                ' The stored Huecos value is used directly as the combo index, matching how
                ' generation reads the count from SelectedIndex.
                ComboBoxIntervalo.SelectedItem = CStr(drPl.Item("Intervalo"))
                TextBoxDesde.Text = CStr(drPl.Item("Desde"))
                TextBoxHasta.Text = CStr(drPl.Item("Hasta"))
                ComboBoxOperarios.SelectedValue = CInt(drPl.Item("Operario"))
                ComboBoxHuecos.SelectedIndex = CInt(CStr(drPl.Item("Huecos")))

                'Para Cada Item los recorremos  
                Dim vDias() As String = drPl.Item("Dias").ToString.Split(",")
                For x As Integer = 0 To vDias.Count - 1
                    Select Case vDias(x).ToString
                        Case "L"
                            ClbDias.SetItemChecked(0, True)
                        Case "M"
                            ClbDias.SetItemChecked(1, True)
                        Case "X"
                            ClbDias.SetItemChecked(2, True)
                        Case "J"
                            ClbDias.SetItemChecked(3, True)
                        Case "V"
                            ClbDias.SetItemChecked(4, True)
                        Case "S"
                            ClbDias.SetItemChecked(5, True)
                        Case "D"
                            ClbDias.SetItemChecked(6, True)
                    End Select
                Next


            End If
        End If
        'Primera tabla a Obtener

        sSql = "SELECT * FROM Agenda_Plantilla_Horas WHERE Plantilla_ID=@Plantilla_ID"
        'Primera tabla a Obtener
        param = New Dictionary(Of String, Object)
        param.Add("@Plantilla_ID", plantillaId)
        tPlantilla = claseBD.EjecutarConsulta(claseBD.dsBD, sSql, "PLANTILLA_HORAS", param, False, False)
        DgvPlantilla.DataSource = claseBD.dsBD.Tables("PLANTILLA_HORAS")
        FormatearGrid()
        ' Filling the text boxes above fires TextChanged, which sets hayCambios. It is cleared
        ' here so that a freshly loaded template can be saved without regenerating.
        hayCambios = False
        generoPlantilla = False

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Saved templates reach the agendas, the calendar and the agenda buttons through DScomun, as the
    ''' users screen does after a change (FormUsuarios.RecargarRegistros).
    ''' </summary>
    Private Sub FormPlantillaAgenda_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' These reloads run only if at least one save succeeded during this form's life.
        If seGrabo Then
            CargarPlantillas()
            CreaDiccionarioAgendaPlantilla()
            FormMain.RecargarBotonesAgenda()
        End If
    End Sub

    Private Sub ComboBoxIntervalo_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboBoxIntervalo.SelectionChangeCommitted
        hayCambios = True
    End Sub

    Private Sub TextBoxDesde_TextChanged(sender As Object, e As EventArgs) Handles TextBoxDesde.TextChanged
        hayCambios = True
    End Sub

    Private Sub TextBoxHasta_TextChanged(sender As Object, e As EventArgs) Handles TextBoxHasta.TextChanged
        hayCambios = True
    End Sub

    Private Sub ComboBoxOperarios_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboBoxOperarios.SelectionChangeCommitted

    End Sub


    Private Sub ClbDias_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ClbDias.SelectedIndexChanged

    End Sub


    Private Sub ComboBoxHuecos_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboBoxHuecos.SelectionChangeCommitted
        hayCambios = True
    End Sub

    Private Sub DgvPlantilla_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DgvPlantilla.CellDoubleClick

        ' Only double-clicks on column index 3 cycle the state. "U" rows are skipped, as in the
        ' context menu.
        If e.ColumnIndex = 3 Then
            Dim dgv As DataGridView = CType(sender, DataGridView)
            'Si no es hueco
            If Not Mid(CStr(dgv.CurrentRow.Cells("Hora").Value), 1, 1) = "U" Then
                Dim estado As String = CStr(dgv.CurrentRow.Cells("Estado").Value)
                Dim tagActual As Byte = 0
                Dim tagNuevo As Byte = 0
                Select Case estado
                    Case "Disponible"
                        tagActual = 1
                    Case "Semidisponible"
                        tagActual = 2
                    Case "No disponible"
                        tagActual = 3
                    Case "Aseguradora"
                        tagActual = 4
                End Select
                ' The states cycle Disponible, Semidisponible, No disponible, Aseguradora and back
                ' to Disponible. Unknown text gives 0, so the next state is 1, Disponible.
                tagNuevo = tagActual + 1
                If tagNuevo > 4 Then
                    tagNuevo = 1
                End If
                Select Case tagNuevo
                    Case 1
                        dgv.CurrentRow.Cells("Estado").Value = "Disponible"
                        dgv.CurrentRow.Cells("Estado").Style.BackColor = Color.LightGreen
                    Case 2
                        dgv.CurrentRow.Cells("Estado").Value = "Semidisponible"
                        dgv.CurrentRow.Cells("Estado").Style.BackColor = Color.IndianRed
                    Case 3
                        dgv.CurrentRow.Cells("Estado").Value = "No disponible"
                        dgv.CurrentRow.Cells("Estado").Style.BackColor = Color.Red
                    Case 4
                        dgv.CurrentRow.Cells("Estado").Value = "Aseguradora"
                        dgv.CurrentRow.Cells("Estado").Style.BackColor = Color.BlueViolet
                End Select
                dgv.CurrentRow.Cells("Estado").Tag = tagNuevo
            End If
        End If
    End Sub



    Private Sub CmsMain_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles CmsMain.ItemClicked
        Dim item As String = ""

        ' The clicked item's text picks the state, so the menu item captions must match these
        ' strings exactly.
        item = e.ClickedItem.ToString

        Select Case item
            Case "Disponible"
                CambiarEstado(1)
            Case "Semidisponible"
                CambiarEstado(2)
            Case "No disponible"
                CambiarEstado(3)
            Case "Aseguradora"
                CambiarEstado(4)
        End Select
    End Sub

    Private Sub TextBoxDesde_Click(sender As Object, e As EventArgs) Handles TextBoxDesde.Click
        PresentarHora(TextBoxDesde)
    End Sub

    ''' <summary>
    ''' Opens the time picker over the given box. An empty box starts the picker at 09:00, and the
    ''' picker steps by the current interval. It is placed at the centre of the box.
    ''' </summary>
    Private Sub PresentarHora(ByRef instanciaText As TextBox)
        UcSeleccionarHora.ObjetoDestino = instanciaText
        If instanciaText.Text.Length = 0 Then
            UcSeleccionarHora.HoraInicial = "09:00"
        Else
            UcSeleccionarHora.HoraInicial = instanciaText.Text
        End If
        UcSeleccionarHora.Intervalo = CInt(ComboBoxIntervalo.SelectedItem)
        UcSeleccionarHora.SumarMinuto = False
        UcSeleccionarHora.Carga()
        UcSeleccionarHora.Top = instanciaText.Top + instanciaText.Height / 2
        UcSeleccionarHora.Left = instanciaText.Left + instanciaText.Width / 2
        UcSeleccionarHora.Visible = True
    End Sub
    Private Sub TextBoxHasta_Click(sender As Object, e As EventArgs) Handles TextBoxHasta.Click
        PresentarHora(TextBoxHasta)
    End Sub

    ''' <summary>
    ''' Shows a hand over both time boxes, since a click opens the picker instead of normal typing;
    ''' MouseLeave restores the default cursor.
    ''' </summary>
    Private Sub TextBoxDesde_MouseHover(sender As Object, e As EventArgs) Handles TextBoxDesde.MouseHover
        Cursor = Cursors.Hand
    End Sub
    Private Sub TextBoxHasta_MouseHover(sender As Object, e As EventArgs) Handles TextBoxHasta.MouseHover
        Cursor = Cursors.Hand
    End Sub

    Private Sub TextBoxHasta_MouseLeave(sender As Object, e As EventArgs) Handles TextBoxHasta.MouseLeave
        Cursor = Cursors.Default

    End Sub
    Private Sub TextBoxDesde_MouseLeave(sender As Object, e As EventArgs) Handles TextBoxDesde.MouseLeave
        Cursor = Cursors.Default

    End Sub
End Class
