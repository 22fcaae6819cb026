' Colours the agenda grid row by row according to each slot's state and counts occupied and
' arrived slots. It also loads a chosen day through template generation, turning numeric result
' codes into status strings, and moves the day forward or back from the buttons. While a cell is
' being edited it stores the old value and highlights the cell. The colouring pass resets
' HuecosOcupados and HanLLegado before it counts. CellEnter saves colorOld1, and CellLeave reads
' it back later.
Imports System.Data.SqlClient
Imports GesFacProMini
Imports itextsharp.text.pdf
Imports itextsharp.text

Partial Public Class FormAgenda
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' With an empty queFilas every row is recoloured. Otherwise only the rows between the selected
    ''' ones are recoloured, and then the method calls itself with no argument to count the whole
    ''' day again.
    ''' </summary>
    Private Sub CalculaOcupacionYcoloreaCeldas(Optional queFilas As String = "")
        Dim filaOpacar As Integer = 0
        Dim Opaco As Boolean = False
        Dim paciente As String = ""
        Dim estado As String = ""
        Dim id_cita As Integer = 0
        Dim desde As Integer
        Dim hasta As Integer


        With DGV
            If String.IsNullOrEmpty(queFilas) Then
                'recorrer todas las filas
                desde = 0
                hasta = .Rows.Count - 1
            Else
                Dim objFilaFin As DataGridViewRow = Nothing
                desde = 0
                ' desde keeps taking indexes while it is still 0, so it ends as the first non-zero
                ' index met. objFilaFin keeps the last selected row after the loop. With rows 7
                ' and 5 selected, desde=7 and hasta=5.
                For Each objFilaFin In .SelectedRows
                    If desde = 0 Then desde = objFilaFin.Index
                Next

                ' No selected rows leaves objFilaFin as Nothing, so the range becomes the single
                ' row desde (0).
                If objFilaFin Is Nothing Then
                    hasta = desde
                Else
                    hasta = objFilaFin.Index
                End If

                ' filaOpacar serves only as a swap temporary here; the For loop below overwrites
                ' it. Continuing the example, 7..5 becomes 5..7.
                If desde > hasta Then
                    'si buscamos para atras (intercambiar valores)
                    filaOpacar = desde
                    desde = hasta
                    hasta = filaOpacar
                End If

            End If

            Me.HuecosOcupados = 0
            Me.HanLLegado = 0
            For filaOpacar = desde To hasta
                Opaco = True
                paciente = ""
                estado = ""
                id_cita = 0

                ' An INACTIVA row keeps Opaco False, so it is neither coloured nor counted below.
                If Not IsNothing(.Rows(filaOpacar).Cells("estadoFinal").Value) Then
                    estado = .Rows(filaOpacar).Cells("estadoFinal").Value.ToString
                    If estado = "INACTIVA" Then Opaco = False

                End If


                If Not IsNothing(.Rows(filaOpacar).Cells("paciente").Value) Then
                    paciente = .Rows(filaOpacar).Cells("paciente").Value.ToString
                End If

                ' A non-empty note shows an icon, and its tooltip is cut to 100 characters. A
                ' 150-character note shows its first 100 characters plus "...".
                If crearColumnaNotas Then
                    If Not IsNothing(.Rows(filaOpacar).Cells("notas").Value) Then
                        If String.IsNullOrEmpty(.Rows(filaOpacar).Cells("notas").Value) Then
                            .Rows(filaOpacar).Cells("NotasCita").Value = My.Resources.transparente16x16
                            .Rows(filaOpacar).Cells("NotasCita").ToolTipText = ""
                        Else
                            .Rows(filaOpacar).Cells("NotasCita").Value = My.Resources.notes1
                            .Rows(filaOpacar).Cells("NotasCita").ToolTipText = IIf(.Rows(filaOpacar).Cells("notas").Value.ToString.Length > 100, Mid(.Rows(filaOpacar).Cells("notas").Value.ToString, 1, 100) & "...", .Rows(filaOpacar).Cells("notas").Value.ToString)
                        End If
                    Else
                        .Rows(filaOpacar).Cells("NotasCita").Value = My.Resources.transparente16x16
                        .Rows(filaOpacar).Cells("NotasCita").ToolTipText = ""
                    End If
                End If

                ' Rows whose hora text does not start with "U" use the LightBlue/green/pink/gray
                ' scheme. Rows that do start with "U" use NavajoWhite or Orange.
                If Mid(.Rows(filaOpacar).Cells("hora").Value.ToString, 1, 1) <> "U" Then


                    If Opaco Then
                        .Rows(filaOpacar).Cells("hora").Style.BackColor = Color.LightBlue
                        ' An empty slot turns green only when the row is editable. Column 0 is
                        ' skipped by every loop starting at j = 1.
                        If paciente = "" Then
                            'Color verde fila entera
                            If Not .Rows(filaOpacar).ReadOnly Then
                                For j As Integer = 1 To .Columns.Count - 1
                                    .Rows(filaOpacar).Cells(j).Style.BackColor = Color.LightGreen
                                Next
                            End If
                        ElseIf paciente = "''" Then
                            'Huecos ocupados por arrastres
                            Me.HuecosOcupados += 1
                            For j As Integer = 1 To .Columns.Count - 1
                                .Rows(filaOpacar).Cells(j).Style.BackColor = Color.LightPink
                            Next

                        Else
                            ' A real patient always counts as occupied. A NOTA row is painted gray
                            ' and gets no arrival colour.
                            Me.HuecosOcupados += 1

                            If estado <> "NOTA" Then
                                For j As Integer = 1 To .Columns.Count - 1
                                    .Rows(filaOpacar).Cells(j).Style.BackColor = Color.LightPink
                                Next


                                ' A numeric id_documento above 0 marks the llego cell
                                ' DarkSeaGreen. A missing or non-numeric id leaves id_cita at 0,
                                ' which gives the light red colour.
                                If Not IsNothing(.Rows(filaOpacar).Cells("id_documento").Value) AndAlso IsNumeric(.Rows(filaOpacar).Cells("id_documento").Value) Then
                                    id_cita = .Rows(filaOpacar).Cells("id_documento").Value
                                End If


                                If id_cita > 0 Then
                                    .Rows(filaOpacar).Cells("llego").Style.BackColor = Color.DarkSeaGreen

                                Else
                                    .Rows(filaOpacar).Cells("llego").Style.BackColor = Color.FromArgb(255, 128, 128)

                                End If
                            Else
                                For j As Integer = 1 To .Columns.Count - 1
                                    .Rows(filaOpacar).Cells(j).Style.BackColor = Color.LightGray
                                Next

                            End If

                            ' A llego Tag of "1" counts as arrived, and NOTA rows are counted too.
                            If .Rows(filaOpacar).Cells("llego").Tag IsNot Nothing AndAlso .Rows(filaOpacar).Cells("llego").Tag.ToString = "1" Then
                                Me.HanLLegado += 1
                            End If

                        End If
                    End If

                Else
                    'Colorear fila opacada
                    If Opaco Then

                        ' In "U" rows, a slot with any paciente text counts as occupied. An empty
                        ' slot is painted Orange and is not counted.
                        If paciente <> "" Then
                            Dim j As Integer = 0
                            'Color Huecos Libres dentro de horario no libre
                            For j = 1 To .Columns.Count - 1
                                .Rows(filaOpacar).Cells(j).Style.BackColor = Color.NavajoWhite
                            Next
                            Me.HuecosOcupados += 1
                        Else
                            Dim j As Integer = 0
                            'Color Huecos Libres dentro de horario libre
                            For j = 1 To .Columns.Count - 1
                                .Rows(filaOpacar).Cells(j).Style.BackColor = Color.Orange
                            Next
                        End If
                    End If

                End If

            Next
            ' Counters cover the whole day: after recolouring only the selected rows, count again over all rows.
            If Not String.IsNullOrEmpty(queFilas) Then CalculaOcupacionYcoloreaCeldas() : Exit Sub
            'Contadores
            LabHuecosOcupados.Text = Me.HuecosOcupados.ToString
            ' Free slots are the total minus the occupied ones. With HuecosTotales=20 and 7
            ' occupied, the label shows 13.
            LabHuecosLibres.Text = Me.HuecosTotales - Me.HuecosOcupados
            ' The arrived label is only refreshed while the llego column is visible.
            If .Columns("llego").Visible Then LabHanLLegado.Text = Me.HanLLegado.ToString

        End With
    End Sub

    ''' <summary>
    ''' Returns a status string for the newly selected day. A holiday stops the process before
    ''' generation. Codes 0 to 5 from GenerarAgenda map to fixed strings, and any other code returns
    ''' "". Only "OK" goes on to PresentarCitas.
    ''' </summary>
    Private Function CambioDia() As String
        Dim tRes As String = ""
        Dim codRetorno As Integer = 0
        Dim esFestivoMedico As Boolean = False

        ' Both flags are cleared before generation so values from the previous day cannot carry
        ' over. AgendaDiaEspecifico is read after generation to choose which button to show.
        AgendaDiaEspecifico = False
        Me.AgendaIntervaloExtra = False

        ' When EvitarFestivo is set, the holiday check is skipped and generation always runs.
        If Not Me.EvitarFestivo Then
            esFestivoMedico = claseAgenda2017.ComprobarDiaFestivo(Me._vFechaSel, Me.C_Medico)
        End If

        If esFestivoMedico Then
            tRes = "FESTIVO"
        Else
            Try
                codRetorno = GenerarAgenda()
                Select Case codRetorno
                    Case 0
                        tRes = "OK"
                        PresentarCitas()
                    Case 1
                        tRes = "NO_PLANTILLAS"
                    Case 2
                        tRes = "ERROR_OBTENER_CITAS"
                    Case 3
                        tRes = "PLANTILLA_SIN_HORAS_NI_CITAS"
                    Case 4
                        tRes = "NO_PLANTILLA_DIA"
                    Case 5
                        tRes = "ERROR_PLANTILLA_BASE"
                End Select
            Catch ex As Exception
                tRes = "ERROR"
                MsgBox("Se ha producido un error al cambiar de día en el calendario.", MsgBoxStyle.Critical)
                SalvarError("FormAgenda :: CambioDia" & vbNewLine & ex.Message)
            End Try
        End If

        Me.ButtonDiaEspecifico.Visible = False
        Me.ButtonSubPlantilla.Visible = True
        ' ButtonSubPlantilla takes ButtonDiaEspecifico's position, so only one of the two shows in
        ' that spot.
        Me.ButtonSubPlantilla.Top = Me.ButtonDiaEspecifico.Top

        If AgendaDiaEspecifico Then
            Me.ButtonDiaEspecifico.Visible = True
            Me.ButtonSubPlantilla.Visible = False
        End If

        Return tRes
    End Function
    ''' <summary>
    ''' The three day buttons share this handler. The Name of the button selects the step: +1, -1 or
    ''' 0 for today.
    ''' </summary>
    Private Sub BtnDia_Click(sender As Object, e As EventArgs) Handles BtnDiaMenos.Click, BtnDiaMas.Click, BtnDiaHoy.Click
        Dim Btn As Button = sender
        Dim cuanto As Integer = 0
        Dim resultado As Boolean = False
        Dim cont As Integer = 1
        Me.Cursor = Cursors.WaitCursor
        ' The template selection is cleared before the day changes, and the button is disabled so
        ' repeat clicks cannot start a second loop.
        plantillaActual = 0
        Btn.Enabled = False

        Select Case Btn.Name
            Case "BtnDiaMas"
                cuanto = 1
            Case "BtnDiaMenos"
                cuanto = -1
            Case "BtnDiaHoy"
                cuanto = 0
        End Select

        ' CambiarDeDia is retried until it succeeds. If today fails, the step changes to +1 for
        ' the following attempts. cont starts at 1 and is tested after each increment, so there
        ' are at most 60 calls. Reaching the cap also ends the loop and clears the observations
        ' checkbox.
        Do Until resultado = True
            resultado = CambiarDeDia(cuanto)
            If resultado = False AndAlso cuanto = 0 Then cuanto = 1
            cont += 1
            If cont > 60 Then resultado = True
            If resultado Then CheckBoxMostrarObservaciones.Checked = False
        Loop
        Btn.Enabled = True
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub DGV_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DGV.CellEnter
        Dim columna As String = ""
        Dim DGV As DataGridView = sender

        ' Entering a read-only row only beeps, so no old value is stored and no highlight is
        ' applied.
        If DGV.CurrentRow.ReadOnly Then
            Beep()
            Return
        End If


        ' The value before editing is stored per column. For telefono and movil, DBNull becomes
        ' "".
        columna = DGV.Columns.Item(e.ColumnIndex).Name.ToString
        Select Case columna
            Case "paciente"
                oldPaciente = DGV.CurrentCell.Value
            Case "motivoC"
                oldMotivo = DGV.CurrentCell.Value
            Case "telefono"
                If IsDBNull(DGV.CurrentCell.Value) Then
                    oldTelefono = ""
                Else
                    oldTelefono = DGV.CurrentCell.Value
                End If

            Case "movil"
                If IsDBNull(DGV.CurrentCell.Value) Then
                    oldMovil = ""
                Else
                    oldMovil = DGV.CurrentCell.Value
                End If
            Case "notaCorta"
                oldNotaCorta = DGV.CurrentCell.Value
        End Select

        ' A cp above 0 locks only the paciente cell. Otherwise a fila above 0 locks the whole row.
        ' This runs after the read-only check above, so the lock takes effect from the next time a
        ' cell is entered.
        If IsNumeric(Me.DGV.CurrentRow.Cells("cp").Value) Then
            If CInt(Me.DGV.CurrentRow.Cells("cp").Value) > 0 Then
                Me.DGV.CurrentRow.Cells("paciente").ReadOnly = True
            Else
                If IsNumeric(Me.DGV.CurrentRow.Cells("fila").Value) AndAlso CInt(Me.DGV.CurrentRow.Cells("fila").Value) > 0 Then
                    Me.DGV.CurrentRow.ReadOnly = True
                End If
            End If
        End If
        Select Case columna
            Case "paciente",
            "motivoC",
            "telefono",
            "movil",
            "estadoModoCitacion",
            "notaCorta",
            "ColorLedBtn",
            "llego"
                ' The previous back colour is saved before the yellow highlight; CellLeave puts it
                ' back. Selection colours are also forced to yellow and black so the highlight
                ' stays visible while the cell is selected.
                colorOld1 = DGV.CurrentCell.Style.BackColor
                DGV.CurrentCell.Style.BackColor = Color.Yellow
                DGV.CurrentCell.Style.SelectionBackColor = Color.Yellow
                DGV.CurrentCell.Style.SelectionForeColor = Color.Black

        End Select
    End Sub
    Private Sub DGV_CellLeave(sender As Object, e As DataGridViewCellEventArgs) Handles DGV.CellLeave
        Dim columna As String
        Dim DGV As DataGridView = sender

        ' Read-only rows return at once, matching CellEnter, which applies no highlight to them.
        If DGV.CurrentRow.ReadOnly Then Exit Sub


        columna = DGV.Columns.Item(e.ColumnIndex).Name
        Select Case columna
            Case "paciente",
            "motivoC",
            "telefono",
            "movil",
            "estadoModoCitacion",
            "notaCorta",
            "ColorLedBtn",
            "llego"
                ' The saved colour is restored only if the cell is still Yellow, so a colour set
                ' by a recolouring pass in the meantime is kept. Selection colours go back to the
                ' row defaults.
                If DGV.CurrentCell.Style.BackColor.Name = "Yellow" Then DGV.CurrentCell.Style.BackColor = colorOld1
                DGV.CurrentCell.Style.SelectionBackColor = DGV.CurrentRow.DefaultCellStyle.SelectionBackColor
                DGV.CurrentCell.Style.SelectionForeColor = DGV.CurrentRow.DefaultCellStyle.SelectionForeColor
        End Select
    End Sub

End Class
