' Shows the CONFI_VERTICAL table from the shared DScomun dataset as an editable grid sorted by
' GRUPO, and hides rows of group _OCULTO unless mostrarOcultos is set. Edits to VALOR1 and VALOR2
' are checked cell by cell against the row's TIPO and against length limits, and changing the CIF
' row asks for confirmation first. On closing, pending changes in the dataset table are saved
' through ClassBD, and then the configuration and global variables are reloaded. Status messages
' appear in a label that the timer or a click clears.
Imports System.ComponentModel
Imports GesFacProMini

Public Class FormConfiVertical

    ''' <summary>
    ''' Read only by CargaDatos, which runs from Load, so it must be set before the form is shown.
    ''' </summary>
    Public mostrarOcultos As Boolean = False
    ''' <summary>
    ''' Keeps FormateaGrid to a single run, so column layout is applied only on the first binding.
    ''' </summary>
    Dim gridFormateada As Boolean = False
    Private claseBD As ClassBD = Nothing
    Dim comandoSQL As String = ""
    Dim listaParametros As Dictionary(Of String, Object) = Nothing
    Dim tRegistros As DataTable = Nothing
    Dim campos As String = "*"
    ''' <summary>
    ''' While True, Dgv_CellValidating returns at once; Load sets it around the initial binding.
    ''' </summary>
    Dim evitarEvento As Boolean = False

    ''' <summary>
    ''' The timer is stopped before being re-enabled so each new message gets a full interval. Color
    ''' True shows red for errors; False shows green for progress.
    ''' </summary>
    Sub Mensajin(Mensaje As String, Optional Color As Boolean = True)
        TimerMensajin.Enabled = False
        LabelMensajin.Text = Mensaje
        If Color = True Then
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

    Private Sub FormConfiVertical_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = My.Settings.ColorFormPrincipal

        For Each aControl As Control In Me.Controls
            If TypeOf aControl Is Label Then
                aControl.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        For Each aControl As Control In PanelUp.Controls
            If TypeOf aControl Is Label Then
                aControl.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        Me.Left = 0
        Me.Top = 0
        If FormMain.ClientRectangle.Width < 1200 Then
            Me.Width = FormMain.ClientRectangle.Width
        End If
        ' Fills the main form's client height minus the menu, tool and status strips, less 4
        ' pixels.
        Me.Height = FormMain.ClientRectangle.Height - FormMain.MenuStrip1.Height - FormMain.ToolStrip1.Height - FormMain.StatusStrip1.Height - 4

        LabelParametroActual.Text = ""

        claseBD = New ClassBD()

        evitarEvento = True
        CargaDatos()
        evitarEvento = False

    End Sub

    Private Function CargaDatos() As Boolean

        Dim dv As DataView = Nothing

        If mostrarOcultos = True Then
            dv = New DataView(DScomun.Tables("CONFI_VERTICAL"))
            dv.Sort = "GRUPO"
        Else
            dv = New DataView(DScomun.Tables("CONFI_VERTICAL"))
            ' Rows whose GRUPO is exactly _OCULTO are left out of the view but stay in the table.
            dv.RowFilter = "GRUPO<>'_OCULTO'"
            dv.Sort = "GRUPO"
        End If

        ' The view sits over the shared table, so grid edits change DScomun rows directly, and
        ' Closing later collects them with GetChanges.
        Dgv.DataSource = dv

        If gridFormateada = False Then
            FormateaGrid()
        End If

        Return True
    End Function

    Private Sub FormateaGrid()

        ' TIPO is hidden but still read by the validation handler from the current row.
        Dgv.Columns("ID").Visible = False
        Dgv.Columns("TIPO").Visible = False
        Dgv.Columns("POR_DEFECTO").Visible = False

        Dgv.Columns("GRUPO").Width = 150
        Dgv.Columns("CLAVE").Width = 250
        Dgv.Columns("VALOR1").Width = 250
        Dgv.Columns("COMENTARIO").Width = 300

        Dgv.Columns("GRUPO").ReadOnly = True
        Dgv.Columns("CLAVE").ReadOnly = True

        Dgv.Columns("GRUPO").DefaultCellStyle.BackColor = Color.LightSteelBlue
        Dgv.Columns("CLAVE").DefaultCellStyle.BackColor = Color.LightSteelBlue

        gridFormateada = True

    End Sub

    Private Sub Dgv_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles Dgv.CellValidating
        If evitarEvento Then Exit Sub
        Dim columna As String = ""
        Dim Tipo As String = ""
        Dim Valor As String = ""

        columna = Dgv.Columns(e.ColumnIndex).Name
        Tipo = CType(Dgv.CurrentRow.Cells("TIPO").Value, String)
        Valor = CType(e.FormattedValue, String)

        If CType(Dgv.CurrentRow.Cells("CLAVE").Value, String) = "CIF" Then
            ' The warning only appears when the new text differs from the stored value. Cancelling
            ' plus the sent ESC discards the edit and restores the old value.
            If CType(Dgv.CurrentRow.Cells(columna).Value, String) <> Valor Then
                If MessageBox.Show("Se informa de que un cambio en el valor del parámetro 'CIF' implica la anulación del código de activación de la aplicación." & Chr(13) + Chr(10) + "¿Desea continuar?", "Modificación de parámetro reservado", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then
                    e.Cancel = True
                    SendKeys.Send("{ESC}")
                    Exit Sub
                End If
            End If
        End If


        Select Case columna
            Case "VALOR1"
                If Tipo = "BOOLEAN" Then
                    ' Only the exact strings 0 or 1 pass; for example "true" or " 1" are rejected.
                    If Valor <> "0" And Valor <> "1" Then
                        Mensajin("SE ESPERA UN VALOR 0 (Desactivado) ó 1 (Activado)")
                        e.Cancel = True
                        Exit Sub
                    End If
                ElseIf Tipo = "NUMERO" Then
                    ' An empty value is allowed for NUMERO; non-empty text must satisfy IsNumeric.
                    If String.IsNullOrEmpty(Valor) = False Then
                        If IsNumeric(Valor) = False Then
                            Mensajin("SE ESPERA UN VALOR NUMÉRICO. PULSE ESC PARA RESTABLECER")
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If
                End If

                ' The length limit applies to every TIPO, after the type check.
                If Valor.Length > 250 Then
                    Mensajin("SUPERADA MÁXIMA CAPACIDAD VALOR1 (250 CARACTERES)")
                    e.Cancel = True
                    Exit Sub
                End If

            Case "VALOR2"
                If Valor.Length > 50 Then
                    Mensajin("SUPERADA MÁXIMA CAPACIDAD VALOR2 (50 CARACTERES)")
                    e.Cancel = True
                    Exit Sub
                End If

            ' Other columns are accepted without checks.
            Case Else
                Exit Sub
        End Select


    End Sub

    Private Sub FormConfiVertical_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing

        Dim tRegistrosCambios As DataTable = New DataTable
        ' GetChanges returns Nothing when there are no pending changes, hence the check below.
        tRegistrosCambios = DScomun.Tables("CONFI_VERTICAL").GetChanges

        If tRegistrosCambios IsNot Nothing Then
            If tRegistrosCambios.Rows.Count > 0 Then
                Me.Cursor = Cursors.WaitCursor
                Mensajin("ACTUALIZANDO DATOS...", False)
                comandoSQL = "SELECT * FROM CONFI_VERTICAL"
                If (claseBD.GrabaConjuntoRegistros("CONFI_VERTICAL", comandoSQL, Nothing, "ACTUALIZAR", True, True, False, False, False) = True) Then
                    ' If the configuration cannot be reloaded after saving, End terminates the
                    ' whole application.
                    If pConfiguracion.CargarVertical() = False Then
                        End
                    End If
                    InicializarVariablesGlobales()
                    ' Any result other than OK is shown to the user, and the flag is cleared.
                    If creaGestionPresente = True Then
                        Dim resultado1 As String = InicializarGesFacProMini()
                        If resultado1 <> "OK" Then
                            MsgBox(resultado1)
                            creaGestionPresente = False
                        End If
                    End If
                End If
                PararMensajin()
                Me.Cursor = Cursors.Default
            End If
        End If

    End Sub

    Private Sub Dgv_Click(sender As Object, e As EventArgs) Handles Dgv.Click
        ' Shows the CLAVE of the current row; this would fail if that cell held no value.
        LabelParametroActual.Text = Dgv.CurrentRow.Cells("CLAVE").Value.ToString
    End Sub

End Class
