''' <summary>
''' Shows one patient's documents from V_GESTION_DOCUMENTAL in a grid and lets the user add, edit,
''' delete or open them, or pick one in capture mode. Callers set pacienteId, pacienteNombre and
''' optionally ModoCaptura before showing it. Load applies the colours and loads the rows. Every
''' change reloads the grid through CargarDatos then PresentarDatos, which share the result kept in
''' claseBD.tResp. Adding and editing go through a modal FormGesDocDetalle and reload only when its
''' SeGrabo is True; status text goes through Mensajin, which the timer or a click clears.
''' </summary>
Public Class FormGestionDocumental
    ''' <summary>
    ''' Filters the query and is part of every stored document file name; it stays 0 unless the
    ''' caller sets it before Load.
    ''' </summary>
    Public pacienteId As Integer = 0 'Paciente ID del que se muestran documentos
    Public pacienteNombre As String = ""

    ''' <summary>
    ''' When True, ButtonCapturar stays visible and choosing a row returns its Id through
    ''' DocumentoId; when False, that button is hidden and the form is placed at the screen origin.
    ''' </summary>
    Public Property ModoCaptura As Boolean = False
    ''' <summary>
    ''' Stays 0 unless a row was captured, so a caller can read 0 as nothing chosen.
    ''' </summary>
    Public Property DocumentoId As Integer = 0

    ''' <summary>
    ''' Shared by every query here; each call overwrites comandoSql, listaParametros and either
    ''' tResp or respComando.
    ''' </summary>
    Dim claseBD As New ClassBD()        'Clase con funciones de manipulación de Base de Datos
    Dim gridFormateada As Boolean = False
#Region "LABELMENSAJIN"
    ''' <summary>
    ''' The timer is stopped before the new text is set so a pending tick from an earlier message
    ''' cannot hide this one early; restarting it gives each message a full interval. Color True
    ''' shows red for errors, False green-yellow for success.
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
#End Region     'FIN LABEL MENSAJIN OK

    ''' <summary>
    ''' Public way for other forms to refresh the grid; unlike Load, a failed load here shows no
    ''' message.
    ''' </summary>
    Public Sub RecargarDatos()
        If CargarDatos() Then
            PresentarDatos()
        End If
    End Sub

    Private Sub FormGestionDocumental_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = My.Settings.ColorFormPrincipal
        ' Only labels placed directly on the form or on PanelUp are recoloured; labels nested in
        ' other containers keep their colour.
        For Each control As Control In Me.Controls
            If TypeOf (control) Is Label Then
                control.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        For Each control As Control In PanelUp.Controls
            If TypeOf (control) Is Label Then
                control.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        If Not ModoCaptura Then
            ButtonCapturar.Visible = False
            Me.Location = New Point(0, 0)
        End If

        LabelPaciente.Text = pacienteNombre
        Me.Text = "Gestión documental de " + pacienteNombre

        If CargarDatos() Then
            PresentarDatos()
        Else
            Mensajin("ERROR AL CARGAR LOS DOCUMENTOS", True)
        End If

    End Sub

    ''' <summary>
    ''' Returns True whenever EjecutarConsulta gives back a non-Nothing result, so an empty list
    ''' still counts as success; the result stays in claseBD.tResp for PresentarDatos.
    ''' </summary>
    Private Function CargarDatos() As Boolean
        claseBD.comandoSql = "SELECT * FROM V_GESTION_DOCUMENTAL WHERE PacienteId=@pPacienteId"
        claseBD.listaParametros = New Dictionary(Of String, Object)
        claseBD.listaParametros.Add("@pPacienteId", pacienteId)

        claseBD.tResp = claseBD.EjecutarConsulta(Nothing, claseBD.comandoSql, Nothing,
            claseBD.listaParametros, False, False)
        If claseBD.tResp Is Nothing Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' The columns are looked up by name, so each must exist in the view; if one were missing,
    ''' Columns(name) returns Nothing and the property set throws. Extension and TipoId stay in the
    ''' data though hidden, because ButtonVer and ButtonEditar read them.
    ''' </summary>
    Private Sub FormatearGrid()
        Dim gestionDoc As DataGridView = Dgv
        gestionDoc.Columns("TipoId").Visible = False
        gestionDoc.Columns("Extension").Visible = False
        gestionDoc.Columns("PacienteId").Visible = False
        gestionDoc.Columns("Nota").Width = 300
        gridFormateada = False
    End Sub
    Private Sub PresentarDatos()
        Dgv.DataSource = claseBD.tResp

        If Not gridFormateada Then
            FormatearGrid()
        End If
    End Sub
    Private Sub ButtonEliminar_Click(sender As Object, e As EventArgs) Handles ButtonEliminar.Click
        EliminarRegistro()
    End Sub
    ''' <summary>
    ''' Returns True only when the delete reports at least one affected row, after which the grid is
    ''' reloaded; a missing selection, a No answer or zero affected rows return False.
    ''' </summary>
    Private Function EliminarRegistro() As Boolean
        With Dgv
            If .CurrentRow Is Nothing Then
                Mensajin("SELECCIONE REGISTRO A ELIMINAR", True)
                Return False
            End If

            Dim msgRes As MsgBoxResult = MessageBox.Show("Se va a eliminar el registro seleccionado." &
                                      vbCrLf + "ID: " + .CurrentRow.Cells("Id").Value.ToString +
                                      vbCrLf + "¿Desea continuar)", "Eliminar registro",
                                      MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            ' The MessageBox.Show result is compared through MsgBoxResult; both enums give No the
            ' same value, and a YesNo box can only return Yes or No.
            If msgRes = MsgBoxResult.No Then
                Return False
            End If

            claseBD.comandoSql = "DELETE * FROM Gestion_Documental WHERE Id=@p1"
            claseBD.listaParametros = New Dictionary(Of String, Object)
            claseBD.listaParametros.Add("@p1", CInt(.CurrentRow.Cells.Item("Id").Value))

            claseBD.respComando = claseBD.EjecutarComando(ccLanteVia, claseBD.comandoSql, claseBD.listaParametros,
             False)
            If claseBD.respComando > 0 Then
                Mensajin("REGISTRO ELIMINADO SATISFACTORIAMENTE", False)

                'Recargamos los datos
                If CargarDatos() Then
                    PresentarDatos()
                Else
                    Mensajin("ERROR AL CARGAR LOS DOCUMENTOS", True)
                End If

                Return True
            Else
                Mensajin("EL REGISTRO NO SE HA PODIDO ELIMINAR", True)
                Return False
            End If
        End With

    End Function

    Private Sub ButtonNuevo_Click(sender As Object, e As EventArgs) Handles ButtonNuevo.Click
        Me.Cursor = Cursors.WaitCursor

        ' Only the patient is passed, so the detail form starts empty.
        Dim nuevoDoc As New FormGesDocDetalle
        nuevoDoc.PacienteId = pacienteId
        nuevoDoc.PacienteNombre = pacienteNombre
        nuevoDoc.ShowDialog()

        If nuevoDoc.SeGrabo Then
            'recargamos el grid
            If CargarDatos() Then
                PresentarDatos()
            Else
                Mensajin("ERROR AL CARGAR LOS DOCUMENTOS", True)
            End If
        End If

        ' ShowDialog does not dispose the form, so it is disposed here, after SeGrabo has been
        ' read.
        nuevoDoc.Dispose()

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ButtonEditar_Click(sender As Object, e As EventArgs) Handles ButtonEditar.Click
        With Dgv
            If .CurrentRow Is Nothing Then
                Mensajin("SELECCIONE REGISTRO A EDITAR", True)
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor

            Dim docEdt As New FormGesDocDetalle
            docEdt.Id = CInt(.CurrentRow.Cells("Id").Value)
            docEdt.Fecha = CDate(.CurrentRow.Cells("Fecha").Value)
            docEdt.Id = CInt(.CurrentRow.Cells("Id").Value)
            docEdt.PacienteId = pacienteId
            docEdt.PacienteNombre = pacienteNombre
            docEdt.TipoId = CInt(.CurrentRow.Cells("TipoId").Value)
            docEdt.Nota = CStr(.CurrentRow.Cells("Nota").Value)
            ' Spaces are removed from the name and no extension is added; for patient "Paciente
            ' Uno", id 12 and document 40 this gives "doc_PacienteUno_12_40".
            docEdt.Archivo = String.Format("doc_{0}_{1}_{2}", pacienteNombre.Replace(" ", ""),
                                           pacienteId, docEdt.Id)
            docEdt.ShowDialog()
            If docEdt.SeGrabo Then
                'recargamos el grid
                If CargarDatos() Then
                    PresentarDatos()
                Else
                    Mensajin("ERROR AL CARGAR LOS DOCUMENTOS", True)
                End If
            End If

            docEdt.Dispose()

            Me.Cursor = Cursors.Default
        End With

    End Sub

    Private Sub ButtonVer_Click(sender As Object, e As EventArgs) Handles ButtonVer.Click
        With Dgv
            If .CurrentRow Is Nothing Then
                Mensajin("SELECCIONE REGISTRO A ABRIR", True)
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor
            ' Disabled during Process.Start so repeated clicks cannot launch the same document
            ' more than once.
            ButtonVer.Enabled = False

            Dim id As Integer = CInt(.CurrentRow.Cells("Id").Value)
            Dim ext As String = CStr(.CurrentRow.Cells("Extension").Value)
            ' Same pattern as the edit form's Archivo plus the stored extension, which must
            ' include its dot; with Extension ".pdf" the example becomes
            ' "doc_PacienteUno_12_40.pdf".
            Dim arch As String = String.Format("doc_{0}_{1}_{2}{3}", pacienteNombre.Replace(" ", ""),
                                     pacienteId, id, ext)
            ' carpetaDatosLanteVia is joined to "Documentos" with no separator, so it must end
            ' with one.
            Dim fileName As String = String.Format("{0}\{1}", carpetaDatosLanteVia + "Documentos", arch)

            Try
                ' Starting a file path opens it with the application Windows associates with its
                ' extension; a missing file or missing association raises an exception, which is
                ' shown and logged through SalvarError.
                Process.Start(fileName)
            Catch ex As Exception
                MsgBox("Se ha producido un error al intentar abrir el documento.", MsgBoxStyle.Critical)
                SalvarError("FormGestionDocumental :: ButtonVer" + vbCrLf + ex.Message)
            End Try

            ButtonVer.Enabled = True
            Me.Cursor = Cursors.Default
        End With
    End Sub

    Private Sub ButtonCapturar_Click(sender As Object, e As EventArgs) Handles ButtonCapturar.Click
        With Dgv
            If .CurrentRow Is Nothing Then
                Mensajin("SELECCIONE REGISTRO A ABRIR", True)
                Exit Sub
            End If

            ' Set before Close so the caller can read the chosen Id once the form has closed.
            DocumentoId = CInt(.CurrentRow.Cells("Id").Value)

            Me.Close()
        End With
    End Sub
End Class
