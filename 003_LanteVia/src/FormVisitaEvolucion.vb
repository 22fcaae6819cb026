' Edits one evolution-and-treatment entry of a visit in the ProcesosVisitas table. The caller
' fills the public patient, process and visit fields; Load copies them into the labels and text
' boxes, and typing in either box marks the form as changed. GrabarVisita runs from the save
' button or from closing the form: it builds the entity in Asignaciones, runs an INSERT when
' visitaId is 0 and an UPDATE otherwise, and reports the outcome through seGrabo and
' errorAlGrabar. After a first successful insert the form switches to edit mode and enables photos
' and delete. Side buttons open option, prescription and image windows that add text to the boxes.
Imports LanteVia.ModuleLanteVia

Public Class FormVisitaEvolucion
    ''' <summary>
    ''' Public fields must be assigned before the form loads, because Load reads them to fill the
    ''' title, labels and text boxes.
    ''' </summary>
    Public especialidadId As Integer = 0
    Public especialidad As String = ""

    Public pacienteId As Integer = 0
    Public pacienteNombre As String = ""
    Public pacienteEdad As String = ""
    Public pacienteDNI As String = ""
    Public pacienteAnyoNacimiento As String = ""

    Public procesoId As Integer = 0
    ''' <summary>
    ''' Zero means a new visit that has not been saved yet; any positive value selects UPDATE
    ''' instead of INSERT and enables photos and delete.
    ''' </summary>
    Public visitaId As Integer = 0

    ''' <summary>
    ''' These are reset at the start of every GrabarVisita. When both stay False, nothing was
    ''' attempted, for example blank boxes or a failed licence check, and no error message is shown.
    ''' </summary>
    Public seGrabo As Boolean = False
    Public errorAlGrabar As Boolean = False

    Public visitaFecha As String = ""
    Public visitaMedico As String = ""
    Public visitaFechaModificacion As String = ""
    Public visitaUltimoMedico As String = ""
    Public visitaEvolucion As String = ""
    Public visitaTratamiento As String = ""

    Private contadorParaAlertas As Integer = 0
    ''' <summary>
    ''' Set by the TextChanged handler and cleared after Load fills the boxes and after each
    ''' successful save.
    ''' </summary>
    Private hayCambios As Boolean = False
    Private claseBD As New ClassBD
    Private entidadEvolucion As New ClassEntidadEvolucion

    Private campos As String = "ProcesoId,FechaVisita,Evolucion,Tratamiento,MedicoId,FechaModificacion,UltimoMedicoId"
    Private valores As String = "@p1,@p2,@p3,@p4,@p5,@p6,@p7"
    ''' <summary>
    ''' Only these four columns are rewritten on update, so the original visit date and doctor are
    ''' kept.
    ''' </summary>
    Private camposValores As String = "Evolucion=@p1,Tratamiento=@p2,FechaModificacion=@p3,UltimoMedicoId=@p4"

    ''' <summary>
    ''' Color True shows the text in red for errors and False in green for success. Turning the
    ''' timer off and on again restarts its countdown, so a new message gets its full display time.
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

    Private Sub FormVisitaEvolucion_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Left = 0
        Top = 0

        BackColor = My.Settings.ColorFormPrincipal

        ' Only direct children of the form and of PanelUp are recoloured. Labels nested in other
        ' containers keep their designer colour.
        For Each ctrl As Control In Controls  'Recorremos los controles del formulario
            If TypeOf ctrl Is Label Then
                ctrl.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        For Each ctrl As Control In PanelUp.Controls  'Recorremos los controles del formulario
            If TypeOf ctrl Is Label Then
                ctrl.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        LabelPaciente.Text = pacienteNombre
        ' For example, a name with edad "45" becomes "Name (45 años)". An empty age leaves only
        ' the name.
        If Not String.IsNullOrEmpty(pacienteEdad) Then LabelPaciente.Text = String.Format(LabelPaciente.Text + " (" + pacienteEdad + " años)")


        BtnFotos.Enabled = False
        BtnFotosDoble.Enabled = False


        ' Assigning the text here fires TextChanged, which is why hayCambios is reset to False at
        ' the end of Load.
        If visitaId > 0 Then
            TexEvolucion.Text = visitaEvolucion
            TexTratamiento.Text = visitaTratamiento

            BtnFotos.Enabled = True
            BtnFotosDoble.Enabled = True

            Text = String.Format("{0} - Editando visita: {1}", especialidad, pacienteNombre)

            ButtonBorrar.Visible = True
        Else
            Text = String.Format("{0} - Nueva visita: {1}", especialidad, pacienteNombre)

            ButtonBorrar.Visible = False
        End If

        LabelFechaVisita.Text = visitaFecha
        LabelMedicoVisita.Text = visitaMedico

        LabelFechaModificacion.Text = visitaFechaModificacion
        LabelMedicoModificacion.Text = visitaUltimoMedico

        hayCambios = False
    End Sub

    Private Sub AsignarQueHayCambios(sender As Object, e As EventArgs) Handles TexEvolucion.TextChanged, TexTratamiento.TextChanged
        hayCambios = True
    End Sub

    Private Sub FormVisitaEvolucion_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Cursor = Cursors.WaitCursor

        ' A new visit with changes is saved without asking, while an existing one asks first. If
        ' the save does not succeed, including when both boxes are blank, the close is cancelled
        ' so the text is not lost.
        If hayCambios Then
            If visitaId > 0 Then
                If MessageBox.Show("Hay cambios en la visita." + vbCrLf + "¿Desea grabar estos cambios?", "Actualizar datos de la visita",
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    GrabarVisita()
                    If Not seGrabo Then
                        If errorAlGrabar Then
                            Mensajin("HA FALLADO EL PROCESO DE GRABACIÓN")
                        End If
                        e.Cancel = True
                    End If
                End If
            Else
                GrabarVisita()

                If Not seGrabo Then
                    If errorAlGrabar Then
                        Mensajin("HA FALLADO EL PROCESO DE GRABACIÓN")
                    End If
                    e.Cancel = True
                End If
            End If
        End If

        Cursor = Cursors.Default
    End Sub

    Private Sub GrabarVisita()
        seGrabo = False
        errorAlGrabar = False

        ' When the licence check fails, clearing hayCambios means a second attempt to close the
        ' form goes through without trying to save again.
        If Not RegistradoOK Then
            If Not ComprobarLicenciaUso() Then
                hayCambios = False
                Exit Sub
            End If
        End If

        If TexEvolucion.Text.Trim.Length = 0 And TexTratamiento.Text.Trim.Length = 0 Then
            Mensajin("NO HA CUMPLIMENTADO NADA")
            Exit Sub
        End If

        Asignaciones()

        If visitaId = 0 Then
            claseBD.comandoSql = String.Format("INSERT INTO ProcesosVisitas ({0}) VALUES ({1})", campos, valores)

            claseBD.listaParametros = New Dictionary(Of String, Object)
            claseBD.listaParametros.Add("@p1", entidadEvolucion.ProcesoId)
            claseBD.listaParametros.Add("@p2", entidadEvolucion.FechaVisita)
            claseBD.listaParametros.Add("@p3", entidadEvolucion.Evolucion)
            claseBD.listaParametros.Add("@p4", entidadEvolucion.Tratamiento)
            claseBD.listaParametros.Add("@p5", entidadEvolucion.MedicoId)
            claseBD.listaParametros.Add("@p6", entidadEvolucion.FechaModificacion)
            claseBD.listaParametros.Add("@p7", entidadEvolucion.UltimoMedicoId)

            ' The True argument is used only on insert, and a positive result is stored as the new
            ' row's Id. That Id becomes visitaId, so later saves run UPDATE.
            claseBD.respComando = claseBD.EjecutarComando(ccLanteVia, claseBD.comandoSql, claseBD.listaParametros, True)

            If claseBD.respComando > 0 Then
                entidadEvolucion.Id = claseBD.respComando
                hayCambios = False
                seGrabo = True
                visitaId = entidadEvolucion.Id

                BtnFotos.Enabled = True
                BtnFotosDoble.Enabled = True

                ButtonBorrar.Visible = True
            Else
                errorAlGrabar = True
            End If
        Else
            claseBD.comandoSql = String.Format("UPDATE ProcesosVisitas SET {0} WHERE Id=@pId", camposValores)

            claseBD.listaParametros = New Dictionary(Of String, Object)
            claseBD.listaParametros.Add("@p1", entidadEvolucion.Evolucion)
            claseBD.listaParametros.Add("@p2", entidadEvolucion.Tratamiento)
            claseBD.listaParametros.Add("@p3", entidadEvolucion.FechaModificacion)
            claseBD.listaParametros.Add("@p4", entidadEvolucion.UltimoMedicoId)
            claseBD.listaParametros.Add("@pId", entidadEvolucion.Id)

            ' On update, any positive result counts as success, and a result of zero or less
            ' raises errorAlGrabar.
            claseBD.respComando = claseBD.EjecutarComando(ccLanteVia, claseBD.comandoSql, claseBD.listaParametros, False)

            If claseBD.respComando > 0 Then
                hayCambios = False
                seGrabo = True
            Else
                errorAlGrabar = True
            End If
        End If
    End Sub

    Private Sub Asignaciones()
        entidadEvolucion.Id = visitaId
        entidadEvolucion.ProcesoId = procesoId
        ' Converting through the short date string drops the time of day, so both dates are stored
        ' as midnight of the current day.
        entidadEvolucion.FechaVisita = CDate(Now.ToShortDateString)
        entidadEvolucion.Evolucion = TexEvolucion.Text
        entidadEvolucion.Tratamiento = TexTratamiento.Text
        ' The current user is recorded as creator and as last editor. On update only
        ' UltimoMedicoId is written.
        entidadEvolucion.MedicoId = UsuarioApp.Id
        entidadEvolucion.FechaModificacion = CDate(Now.ToShortDateString)
        entidadEvolucion.UltimoMedicoId = UsuarioApp.Id
    End Sub

    Private Sub ButtonGrabar_Click(sender As Object, e As EventArgs) Handles ButtonGrabar.Click
        ' Without changes nothing is written, even if the visit has never been saved.
        If hayCambios Then
            GrabarVisita()

            If seGrabo Then
                Mensajin("GRABACIÓN SATISFACTORIA", False)
            Else
                If errorAlGrabar Then
                    Mensajin("HA FALLADO EL PROCESO DE GRABACIÓN")
                End If
            End If
        Else
            Mensajin("NO HAY CAMBIOS")
        End If
    End Sub

#Region "Ventana y método generales para mostrar las ventanas de predefinidos y para copiar los valores en los campos correspondientes"
    ''' <summary>
    ''' One handler serves both list buttons and picks the target box and the option category from
    ''' the name of the button that was clicked.
    ''' </summary>
    Private Sub MostrarVentanaPredefinidos(sender As Object, e As EventArgs) Handles BtnListaEvolucion.Click, BtnListaTratamiento.Click
        Dim campoDestino As TextBox = Nothing

        Dim btnSender As Button = DirectCast(sender, Button)

        Dim ventana As New FormOpciones
        ventana.LimiteTexto = -1

        Select Case btnSender.Name
            Case "BtnListaEvolucion"
                campoDestino = TexEvolucion
                ventana.Ventana = "FormVisitaEvolucion"
                ventana.Titulo = "Evolución paciente"
                ventana.Campo = "VisitaEvolucion"
            Case "BtnListaTratamiento"
                campoDestino = TexTratamiento
                ventana.Ventana = "FormProceso"
                ventana.Titulo = "Tratamiento evolución paciente"
                ventana.Campo = "ProcesoTratamiento"
        End Select

        ventana.ShowDialog()

        ' A returned value fills an empty box, or goes on a new line after existing text. For
        ' example, "Dolor" plus "Reposo" becomes "Dolor" and "Reposo" on two lines.
        If Not String.IsNullOrEmpty(ventana.ValorRetornado) Then
            If campoDestino.Text.Trim.Length = 0 Then
                campoDestino.Text = ventana.ValorRetornado
            Else
                campoDestino.AppendText(vbCrLf + ventana.ValorRetornado)
            End If
            campoDestino.SelectionStart = campoDestino.Text.Length + 1
        End If

        ' A form shown with ShowDialog is not disposed when it closes, so it is released here
        ' after its value has been read.
        ventana.Dispose()

        campoDestino.Focus()
    End Sub
#End Region

#Region "Ventana para expedir recetas"
    Private Sub BtnRecetas_Click(sender As Object, e As EventArgs) Handles BtnRecetas.Click
        ' Abrir ventana para poner los valores de prescripciones del paciente
        Dim ventanaReceta As New FormReceta
        ventanaReceta.pacienteNombre = pacienteNombre
        ventanaReceta.pacienteDni = pacienteDNI
        ventanaReceta.pacienteAnyoNacimiento = pacienteAnyoNacimiento

        ventanaReceta.ShowDialog()

        ' Recogemos los valores que ha recetado
        If Not String.IsNullOrEmpty(ventanaReceta.RetortoMedicamentos) Then
            If TexTratamiento.Text.Length = 0 Then
                TexTratamiento.AppendText("MEDICACIÓN: " + Replace(ventanaReceta.RetortoMedicamentos, vbCrLf, " | "))
            Else
                TexTratamiento.AppendText(vbCrLf + "MEDICACIÓN: " + Replace(ventanaReceta.RetortoMedicamentos, vbCrLf, " | "))
            End If
            TexTratamiento.SelectionStart = TexTratamiento.Text.Length + 1
            TexTratamiento.Focus()
        End If
    End Sub
#End Region

#Region "Botones para mandar a la tabla de Fotos"
    ''' <summary>
    ''' This button is only enabled once visitaId is positive, so the image window always receives a
    ''' saved visit's Id. The date it passes is the last-modification label.
    ''' </summary>
    Private Sub BtnFotos_Click(sender As Object, e As EventArgs) Handles BtnFotos.Click
        Dim ventana As New FormImagenes
        ventana.visitaId = visitaId
        ventana.visitaFecha = LabelFechaModificacion.Text
        ventana.TablaDescripcion = "Historia Clínica"
        ventana.Lado = ""
        ventana.pacienteCp = pacienteId
        ventana.pacienteNombre = pacienteNombre
        ventana.TABLA = "ProcesosVisitas"
        ventana.especialidadId = especialidadId
        ventana.especialidad = especialidad

        ventana.Show()
        ventana.BringToFront()
    End Sub

    ''' <summary>
    ''' Opens two independent, non-modal image windows that differ only in Lado, "I" and "D".
    ''' Neither one receives the visit Id.
    ''' </summary>
    Private Sub BtnFotosDoble_Click(sender As Object, e As EventArgs) Handles BtnFotosDoble.Click
        Dim ventana As New FormImagenes
        ventana.Lado = "I"
        ventana.pacienteCp = pacienteId
        ventana.pacienteNombre = pacienteNombre
        ventana.TABLA = "ProcesosVisitas"
        ventana.especialidadId = especialidadId
        ventana.especialidad = especialidad

        ventana.Show()
        ventana.BringToFront()

        Dim ventana2 As New FormImagenes
        ventana2.Lado = "D"
        ventana2.pacienteCp = pacienteId
        ventana2.pacienteNombre = pacienteNombre
        ventana2.TABLA = "ProcesosVisitas"
        ventana2.especialidadId = especialidadId
        ventana2.especialidad = especialidad
        ventana2.Show()
        ventana2.BringToFront()
    End Sub
#End Region

    Private Sub ButtonBorrar_Click(sender As Object, e As EventArgs) Handles ButtonBorrar.Click
        If visitaId > 0 Then
            If MessageBox.Show("¿Desea borrar esta visita de evolución", "Confirmar borrado", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                Cursor = Cursors.WaitCursor

                ' The row is removed by Id, and the delete counts as successful only when the
                ' command reports a positive result.
                claseBD.comandoSql = "DELETE * FROM ProcesosVisitas WHERE Id=@pId"

                claseBD.listaParametros = New Dictionary(Of String, Object)
                claseBD.listaParametros.Add("@pId", visitaId)

                claseBD.respComando = claseBD.EjecutarComando(ccLanteVia, claseBD.comandoSql, claseBD.listaParametros, False)

                If claseBD.respComando > 0 Then
                    ' The cursor is reset before Close, because closing the form runs FormClosing,
                    ' which sets and resets the cursor itself.
                    seGrabo = True
                    Cursor = Cursors.Default
                    Close()
                Else
                    Mensajin("La visita de evolución no se ha podido borrar")
                End If

                Cursor = Cursors.Default
            End If
        End If
    End Sub
End Class
