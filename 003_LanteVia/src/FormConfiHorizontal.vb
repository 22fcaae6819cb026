''' <summary>
''' Administrador › Configuración horizontal: los datos de cada puesto (CONFI_HORIZONTAL). Un puesto
''' cuyo NombrePC se pone a LIBRE deja su plaza libre para otro ordenador.
''' </summary>
Public Class FormConfiHorizontal
    Private claseBD As New ClassBD
    Private ReadOnly tabla As String = "CONFI_HORIZONTAL"
    ''' <summary>
    ''' Ensures FormateaGrid runs only once, even if CargaDatos is called again.
    ''' </summary>
    Dim gridFormateada As Boolean = False

    ''' <summary>
    ''' A True Color argument shows the message in red; False shows it in green. The message is
    ''' hidden when TimerMensajin ticks.
    ''' </summary>
    Sub Mensajin(Mensaje As String, Optional Color As Boolean = True)
        ' Disabling and then re-enabling the timer restarts its countdown, so each new message
        ' stays visible for a full interval.
        TimerMensajin.Enabled = False
        LabelMensajin.Text = Mensaje
        If Color = True Then
            LabelMensajin.ForeColor = System.Drawing.Color.Red
        Else
            LabelMensajin.ForeColor = System.Drawing.Color.Green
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

    Private Sub FormConfiHorizontal_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = My.Settings.ColorFormPrincipal
        For Each ctl As Control In Me.Controls
            If TypeOf ctl Is Label AndAlso ctl.Name <> "LabelMensajin" Then ctl.ForeColor = My.Settings.ColorLabelPrincipal
        Next
        Me.Left = 0
        Me.Top = 0

        CargaDatos()
    End Sub

    Private Function CargaDatos() As Boolean
        ' Only stations numbered up to LimiteOrdenadores are loaded, in station order.
        claseBD.comandoSql = String.Format("SELECT {0},IP FROM CONFI_HORIZONTAL WHERE Estacion<=@p1 ORDER BY Estacion", camposConfiHorizontal)
        claseBD.listaParametros = New Dictionary(Of String, Object) From {{"@p1", LimiteOrdenadores}}
        claseBD.tResp = claseBD.EjecutarConsulta(claseBD.dsBD, claseBD.comandoSql, tabla, claseBD.listaParametros, False, True)

        Dgv.DataSource = claseBD.dsBD.Tables(tabla)
        ' FormateaGrid addresses columns by name, so it runs only once the table exists and has
        ' been bound.
        If Not gridFormateada AndAlso claseBD.dsBD.Tables(tabla) IsNot Nothing Then FormateaGrid()

        ' Returns True only when the query result tResp holds at least one row.
        Return claseBD.tResp.Rows.Count > 0
    End Function

    Private Sub FormateaGrid()
        Dgv.Columns("Estacion").ReadOnly = True
        Dgv.Columns("SesionIniciada").ReadOnly = True
        Dgv.Columns("Estacion").DefaultCellStyle.BackColor = Color.LightSteelBlue
        Dgv.Columns("SesionIniciada").DefaultCellStyle.BackColor = Color.LightSteelBlue
        Dgv.Columns("NombrePC").Width = 150
        Dgv.Columns("NombrePCpreferidoUDP").Width = 200
        Dgv.Columns("ImpresoraRecetas").Width = 200

        gridFormateada = True
    End Sub

    ''' <summary>
    ''' Graba los cambios de la tabla y vuelve a cargar la configuración horizontal y la de este
    ''' puesto.
    ''' </summary>
    Public Function GrabarCambios() As Boolean
        Dim dtCambios As DataTable = claseBD.dsBD.Tables(tabla).GetChanges()
        ' With no pending changes the method returns False and doesn't reload any configuration.
        If dtCambios Is Nothing OrElse dtCambios.Rows.Count = 0 Then Return False

        ' The command given for the save selects every station, without the Estacion filter used
        ' when loading.
        claseBD.comandoSql = String.Format("SELECT {0},IP FROM CONFI_HORIZONTAL", camposConfiHorizontal)
        If Not claseBD.GrabaConjuntoRegistros(tabla, claseBD.comandoSql, Nothing, "ACTUALIZAR", True, True, False, False, False, claseBD.dsBD) Then Return False

        ' After saving, both the horizontal configuration and this station's own configuration are
        ' reloaded.
        pConfiguracion.CargarHorizontal()
        pConfiguracion.CargarPuesto()
        Return True
    End Function

    Private Sub FormConfiHorizontal_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' EndEdit commits the cell being edited, so GetChanges also sees that last edit.
        Dgv.EndEdit()
        Dim dtCambios As DataTable = claseBD.dsBD.Tables(tabla).GetChanges()
        If dtCambios IsNot Nothing AndAlso dtCambios.Rows.Count > 0 Then
            If MessageBox.Show("Hay cambios. ¿Desea guardar estos cambios?", "Guardar datos", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                Me.Cursor = Cursors.WaitCursor
                Mensajin("ACTUALIZANDO DATOS...", False)
                GrabarCambios()
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub

    Private Sub Dgv_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles Dgv.CellValidating
        Select Case Dgv.Columns(e.ColumnIndex).Name
            Case "NombrePC"
                ' An empty name cancels validation and keeps the focus in the cell; the message
                ' asks for LIBRE to free the station's place instead.
                If String.IsNullOrEmpty(CStr(e.FormattedValue)) Then
                    Mensajin("EL NOMBRE DEL ORDENADOR ES OBLIGATORIO (LIBRE PARA DEJAR LA PLAZA LIBRE)")
                    e.Cancel = True
                End If
            Case "XrecetasNombre", "YrecetasNombre", "Xrecetas", "Yrecetas"
                ' IsNumeric rejects empty or non-numeric text in the recipe position columns,
                ' keeping the edit in the cell.
                If Not IsNumeric(e.FormattedValue) Then
                    Mensajin("SE ESPERA UN VALOR NUMÉRICO")
                    e.Cancel = True
                End If
        End Select
    End Sub
End Class
