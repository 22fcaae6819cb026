' Edits one database row per patient as a set of free-text fields, showing one column at a time in
' a single text box. On load the row is looked up by the patient key. If there is none, an empty
' row is inserted and then re-read by its new Id. GeneraCampos builds the column and parameter
' lists that both that INSERT and the later UPDATE depend on. The third column and each later one
' get a selector button, and switching buttons copies the text box back into the cached DataRow
' first. Grabar sends all those columns in one UPDATE, and the two change flags decide when
' pending text is flushed and whether closing asks to save.
Imports System.ComponentModel

Public Class FormATS
    ''' <summary>
    ''' NombreTabla and CampoClave are placed straight into the SQL text, so both must be set before
    ''' the form loads; CampoClave is the column matched against pacienteId.
    ''' </summary>
    Public NombreTabla As String = ""
    Public CampoClave As String = ""
    Public pacienteId As Integer = 0
    Public Paciente As String = ""
    Public Titulo As String = ""
    Dim claseBD As New ClassBD
    ''' <summary>
    ''' Value of the campoId column for the row being edited; it is either read from the existing
    ''' row or returned by the INSERT, and it is used in the UPDATE's WHERE.
    ''' </summary>
    Dim idBBDD As Integer = 0
    ''' <summary>
    ''' HayCambios means the row has unsaved edits; HayCambiosParciales means the text box holds
    ''' edits not yet copied into the DataRow for the current column.
    ''' </summary>
    Dim HayCambios As Boolean = False
    Dim HayCambiosParciales As Boolean = False
    ''' <summary>
    ''' Button whose Tag names the column currently shown in TextBoxContenido.
    ''' </summary>
    Dim botonPulsado As Button = Nothing
    Dim campoId As String = "Id"
    Dim seObtuvoRegistro As Boolean = False
    Dim campos As String = ""
    Dim valores As String = ""
    Dim parametros As String = ""
    ''' <summary>
    ''' Set while the code itself fills the text box, so TextChanged does not count that as a user
    ''' edit.
    ''' </summary>
    Dim evitarEvento As Boolean = False
    ''' <summary>
    ''' Left by GeneraCampos at column count + 1 and column count; the INSERT and UPDATE loops
    ''' derive their parameter ranges from these.
    ''' </summary>
    Dim contadorColumna As Integer = 1
    Dim contadorParametros As Integer = 1

#Region "Mensaje Error-OK ==> POPUP"

    ''' <summary>
    ''' Color True shows the message in red (error), False in green (success). Turning the timer off
    ''' and on again restarts its countdown, so a new message stays up for a full interval.
    ''' </summary>
    Sub Mensajin(ByVal Mensaje As String, Optional ByVal Color As Boolean = True)
        TimerMensajin.Enabled = False       ' Ponemos el timer a falso para que comience de 0
        LabelMensajin.Text = Mensaje
        If Color = True Then
            LabelMensajin.ForeColor = Drawing.Color.Red
        Else
            LabelMensajin.ForeColor = Drawing.Color.GreenYellow
        End If
        LabelMensajin.Visible = True
        TimerMensajin.Enabled = True        ' Lo reactivamos
    End Sub

    ''' <summary>
    ''' Reached either from the timer tick or from clicking the label, so the user can dismiss the
    ''' message early.
    ''' </summary>
    Private Sub PararMensajin()   ' Funcion que se Activa cuando salta el timer del error
        TimerMensajin.Enabled = False      ' Desactivamos la activacion
        LabelMensajin.Text = ""
        LabelMensajin.Visible = False
    End Sub

    Private Sub TimerMensajin_Tick(sender As Object, e As EventArgs) Handles TimerMensajin.Tick
        PararMensajin()
    End Sub
    Private Sub LabelMensajin_Click(sender As Object, e As EventArgs) Handles LabelMensajin.Click
        PararMensajin()
    End Sub

#End Region

    Private Sub FormATS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' UBICACION  =====================================================================================================================
        Me.Location = New Point(0, 0)

        ' COLORES GENERALES ==============================================================================================================
        Me.BackColor = My.Settings.ColorFormPrincipal
        ' Only labels placed directly on the form or on PanelUp are recoloured; labels nested
        ' deeper keep their designer colour.
        For Each ctrl As Control In Me.Controls
            If TypeOf ctrl Is Label Then
                ctrl.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        For Each ctrl As Control In Me.PanelUp.Controls
            If TypeOf ctrl Is Label Then
                ctrl.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        ' TITULO y CABECERA
        Me.Text = Titulo + ": " + Paciente
        LabelPaciente.Text = Paciente

        ' 2- CARGAMOS LOS DATOS
        If Not CargarDatos() Then
            ' SINO HAY DATOS INSERTAMOS GRABANDO VACIOS, ¡Y TENIENDO EN CUENTA ID y el ID de PACIENTE!
            claseBD.comandoSql = String.Format("INSERT INTO {0} ({1}) VALUES ({2})", NombreTabla, campos, valores)
            claseBD.listaParametros = New Dictionary(Of String, Object)
            ' Parameters match the valores list built by GeneraCampos: @p1 takes the second
            ' column, filled with pacienteId, and @p2 onward are empty strings. With columns Id,
            ' PacienteCp, Resumen, Motivo, contadorColumna is 5, so i runs 2..4 giving
            ' @p1=pacienteId, @p2="", @p3="".
            For i = 2 To contadorColumna - 1
                If i = 2 Then  ' Legamos a 2, porque a uno es el ID autonumber que no hay que meter
                    claseBD.listaParametros.Add("@p" + (i - 1).ToString(), pacienteId)
                Else
                    claseBD.listaParametros.Add("@p" + (i - 1).ToString(), String.Empty)
                End If
            Next
            claseBD.respComando = claseBD.EjecutarComando(ccLanteVia, claseBD.comandoSql, claseBD.listaParametros, True)  ' Siempre devuelve el ID
            Select Case claseBD.respComando
                Case -1, 0 ' Ha habido un grave error
                Case Else ' Hay respuesta con el ID

                    ' 10-Ya tengo el IDBBDD autonumerico ==> LLAMAMOS AL PROCESO QUE RELLENARA EL DATAROW
                    idBBDD = claseBD.respComando
                    ' The new row is re-read by its Id so tResp and drRegistro hold the inserted
                    ' row and its schema, which the button loop and Grabar rely on.
                    If ObtenerRegistro() Then seObtuvoRegistro = True
            End Select
        Else
            seObtuvoRegistro = True
        End If

        If seObtuvoRegistro Then
            ' ========== HEMOS OBTENIDO LOS DATOS Y COMENZAMOS A MONTAR LO NECESARIO (No hay Tabs) =========================================
            '====Avanzamos las posiciones de layout
            '====Además de configurar el botonPulsado Inicial y cargar el TextBoxContenido
            Dim alto As Integer = ButtonInicial.Left
            ' New buttons share ButtonInicial's left edge and width, and are stacked downward from
            ' just below it with a 4-pixel gap between them.
            Dim ancho As Integer = ButtonInicial.Top + ButtonInicial.Height + 4
            Dim altura As Integer = ButtonInicial.Width
            Dim texto As String = ""
            Dim cuenta As Integer = 1
            For Each cCol As DataColumn In claseBD.tResp.Columns
                texto = Replace(cCol.ColumnName, "_", " ")

                ' Column 1 is the Id and column 2 is the patient link, so neither gets a button;
                ' column 3 reuses ButtonInicial and every column after it gets a new button.
                If cuenta > 3 Then
                    ' Antecede a un boton con el valor
                    ' Añadimos el Boton de acceso
                    Dim newButton As New Button()
                    newButton.Tag = cCol.ColumnName
                    newButton.Location = New Point(alto, ancho)
                    newButton.Width = altura
                    newButton.Name = "Button" + texto
                    newButton.Text = texto
                    newButton.BackColor = Color.Silver
                    PanelLeft.Controls.Add(newButton)
                    ancho = ancho + (newButton.Height + 4)
                    ' Dynamic buttons share the same handler as ButtonInicial, which finds the
                    ' column to show through each button's Tag.
                    AddHandler newButton.Click, AddressOf Click_Boton
                ElseIf cuenta = 3 Then

                    ' La 3 es el botonPulsado inicial (el Resumen)
                    ButtonInicial.Text = texto
                    ButtonInicial.BackColor = Color.Green
                    ButtonInicial.ForeColor = Color.White
                    ButtonInicial.Tag = cCol.ColumnName
                    botonPulsado = ButtonInicial
                    ' Column index 2 (the third column) fills the text box at start; the Tag above
                    ' lets Click_Boton and Grabar write this text back to that column.
                    TextBoxContenido.Text = CType(claseBD.drRegistro.Item(cuenta - 1), String)
                End If

                ' Contador de columnas (campos)
                cuenta += 1
            Next
            ' No hay cambios
            HayCambios = False
            HayCambiosParciales = False
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when exactly one row matches the patient key, with drRegistro and idBBDD
    ''' set. With zero or several rows it still builds the column lists from the result's schema, so
    ''' the caller can insert. A Nothing result skips GeneraCampos.
    ''' </summary>
    Private Function CargarDatos() As Boolean
        ' Buscamos si tiene registro
        claseBD.comandoSql = String.Format("SELECT * FROM {0} WHERE {1}=@p1", NombreTabla, CampoClave)
        claseBD.listaParametros = New Dictionary(Of String, Object)
        claseBD.listaParametros.Add("@p1", pacienteId)
        claseBD.tResp = claseBD.EjecutarConsulta(Nothing, claseBD.comandoSql, Nothing, claseBD.listaParametros, False, False)
        If claseBD.tResp IsNot Nothing Then
            If claseBD.tResp.Rows.Count = 1 Then
                claseBD.drRegistro = claseBD.tResp.Rows(0)
                idBBDD = CInt(claseBD.drRegistro.Item(campoId))
                GeneraCampos()
                Return True
            Else
                GeneraCampos()
                Return False
            End If
        Else
            Return False
        End If
    End Function

    Private Sub GeneraCampos()
        contadorColumna = 1
        contadorParametros = 1

        ' 3- GENERAMOS LA CADENA DE INSERT QUE DE MOMENTO ES A VACIOS
        campos = ""
        valores = ""
        parametros = ""
        For Each cCol As DataColumn In claseBD.tResp.Columns
            If contadorColumna > 1 Then ' Excluimos el id
                ' Para este ATS hay que quitar espacios en blanco
                Dim vector As String = ""
                Dim arrays() As String = cCol.ColumnName.Split(" ")
                If arrays.Length = 1 Then
                    vector = arrays(0)
                Else
                    For i = 0 To arrays.Length - 1
                        If String.IsNullOrEmpty(vector) Then
                            vector = $"[{arrays(i)}"
                        Else
                            vector &= $" {arrays(i)}"
                        End If
                    Next
                    vector &= "]"
                End If

                If String.IsNullOrEmpty(campos) Then
                    campos = vector
                Else
                    campos &= "," + vector
                End If
                If String.IsNullOrEmpty(valores) Then
                    valores = "@p" + (contadorParametros).ToString()
                Else
                    valores &= ",@p" + (contadorParametros).ToString()
                End If
                If contadorColumna > 2 Then
                    If String.IsNullOrEmpty(parametros) Then
                        parametros = vector + "=@p" + (contadorParametros - 1).ToString()
                    Else
                        parametros &= "," + vector + "=@p" + (contadorParametros - 1).ToString()
                    End If
                End If
                contadorParametros += 1
            End If
            contadorColumna += 1
        Next
    End Sub

    ''' <summary>
    ''' Re-reads the row by its Id and returns True only when exactly one row comes back, leaving it
    ''' in drRegistro.
    ''' </summary>
    Private Function ObtenerRegistro() As Boolean
        ' ------------------------------------------------------------------------------------
        '  1- Obtenemos el Registro del usuario
        ' ------------------------------------------------------------------------------------
        claseBD.comandoSql = String.Format("SELECT * FROM {0} WHERE {1}=@p1", NombreTabla, campoId)
        claseBD.listaParametros = New Dictionary(Of String, Object)
        claseBD.listaParametros.Add("@p1", idBBDD)
        claseBD.tResp = claseBD.EjecutarConsulta(Nothing, claseBD.comandoSql, Nothing, claseBD.listaParametros, False, False)
        If claseBD.tResp IsNot Nothing Then
            If claseBD.tResp.Rows.Count = 1 Then
                claseBD.drRegistro = claseBD.tResp.Rows(0)
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    Private Sub Click_Boton(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonInicial.Click
        Try
            Dim btnTemp As Button = CType(sender, Button)
            ' Edited text belongs to the previously selected column, so it is saved into the
            ' DataRow before the Tag changes.
            If HayCambiosParciales Then
                ' Guardamos los primeros cambios en el tabPage desde el que venimos
                claseBD.drRegistro.Item(CType(botonPulsado.Tag, String)) = TextBoxContenido.Text
            End If

            ' Descartamos el botonPulsado e iniciamos el nuevo botonPulsado
            botonPulsado.BackColor = Color.Silver
            botonPulsado.ForeColor = Color.Black
            btnTemp.BackColor = Color.Green
            btnTemp.ForeColor = Color.White
            botonPulsado = btnTemp

            ' PROBAMOS A CARGAR LOS DATOS DEL CAMPO NUEVO    
            evitarEvento = True
            ' DBNull values are shown as an empty box instead of being converted.
            If Not IsDBNull(claseBD.drRegistro.Item(CType(btnTemp.Tag, String))) Then
                TextBoxContenido.Text = CType(claseBD.drRegistro.Item(CType(btnTemp.Tag, String)), String)
            Else
                TextBoxContenido.Text = ""
            End If
            ' Puts the caret at the end of the loaded text.
            TextBoxContenido.SelectionStart = (TextBoxContenido.Text.Length + 1)
            TextBoxContenido.Focus()
            evitarEvento = False
            ' HayCambios is left as it was, so edits made under earlier buttons still count as
            ' unsaved.
            HayCambiosParciales = False
        Catch ex As Exception
            MsgBox("Se ha producido un error al cambiar de campo", MsgBoxStyle.Critical)
            SalvarError("FormATS :: Click_Boton" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub FormATS_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' When loading failed, the user is told and the form is closed as soon as it appears.
        If Not seObtuvoRegistro Then
            MsgBox("No se ha podido obtener los datos.", MsgBoxStyle.Critical)
            Close()
        End If

        ' Damos el foco al TextBoxContenido
        TextBoxContenido.Focus()
    End Sub

    Private Sub TextBoxContenido_TextChanged(sender As Object, e As EventArgs) Handles TextBoxContenido.TextChanged
        If Not evitarEvento Then
            HayCambiosParciales = True
            HayCambios = True
        End If
    End Sub

    ''' <summary>
    ''' Looks first for an open MDI child named after this patient and brings it forward. Otherwise
    ''' it opens a new FormPaciente under that name, so later clicks find it instead of opening
    ''' another.
    ''' </summary>
    Private Sub BtnAntecedentes_Click(sender As Object, e As EventArgs) Handles BtnAntecedentes.Click
        ' Al pulsar el enfermeria se puede abrir el enfermeria del paciente (un formMDI)
        For Each frm As Form In FormMain.MdiChildren
            If frm.Name = "FormPaciente" + pacienteId.ToString Then
                frm.WindowState = FormWindowState.Normal
                frm.BringToFront()
                Exit Sub
            End If
        Next

        ' INICIALIZAMOS LOS FORMS y ASIGNAMOS EL FORMMAIN como padre
        Dim xForm As New FormPaciente
        xForm.Name = "FormPaciente" + pacienteId.ToString
        xForm.ClasePaciente.EntidadPaciente.PacienteCp = pacienteId
        xForm.MdiParent = FormMain
        xForm.Show()
    End Sub

    ''' <summary>
    ''' Opens a new non-modal image window on each click, scoped to this table and patient.
    ''' </summary>
    Private Sub BtnFotos_Click(sender As Object, e As EventArgs) Handles BtnFotos.Click
        ' MUESTRA LAS FOTOS
        Dim newForm As New FormImagenes
        newForm.TablaDescripcion = Titulo
        newForm.Lado = ""   ' Sin lado
        newForm.pacienteCp = pacienteId
        newForm.pacienteNombre = Paciente
        newForm.TABLA = NombreTabla
        newForm.Show()
        newForm.BringToFront()
    End Sub

    Private Sub ButtonSalvar_Click(sender As Object, e As EventArgs) Handles ButtonSalvar.Click
        ' Salvamos ahora
        Grabar()
    End Sub

    Private Sub Grabar()
        ' Does nothing when there are no unsaved edits, so closing or saving an untouched form
        ' sends no UPDATE.
        If HayCambios Then
            If HayCambiosParciales Then
                ' Tomo los cambios pendientes
                claseBD.drRegistro.Item(CType(botonPulsado.Tag, String)) = TextBoxContenido.Text
            End If

            ' Hay que ejecutar un update
            Dim i As Integer = 0
            Dim campo As String = ""
            claseBD.listaParametros = New Dictionary(Of String, Object)
            ' Parameter i takes column i+1, matching parametros, where the third column is @p1.
            ' When the loop ends, i is one past the last value and names the Id parameter. With
            ' four columns, contadorParametros is 4, the loop fills @p1 and @p2, and i=3 gives
            ' WHERE Id=@p3.
            For i = 1 To contadorParametros - 2
                campo = claseBD.tResp.Columns(i + 1).ColumnName
                claseBD.listaParametros.Add(String.Format("@p{0}", i.ToString), claseBD.drRegistro.Item(campo))
            Next
            claseBD.listaParametros.Add(String.Format("@p{0}", i.ToString), idBBDD)
            claseBD.comandoSql = String.Format("UPDATE {0} SET {1} WHERE {2}=@p{3}", NombreTabla, parametros, campoId, i.ToString)
            claseBD.respComando = claseBD.EjecutarComando(ccLanteVia, claseBD.comandoSql, claseBD.listaParametros, False)  ' No hace falta que devuelva el ID autonumerico
            ' On failure both flags stay set, so the closing prompt will offer to save again.
            If claseBD.respComando > 0 Then
                Mensajin("OK", False)
                HayCambios = False
                HayCambiosParciales = False
            Else
                Mensajin("ERROR")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens a modal picker for the current column. A chosen value replaces a blank or
    ''' whitespace-only box, or else goes on a new line at the end. Either way TextChanged marks the
    ''' edit. The picker is disposed explicitly because a form shown with ShowDialog is not disposed
    ''' when it closes.
    ''' </summary>
    Private Sub BtnListaMotivo_Click(sender As Object, e As EventArgs) Handles BtnListaMotivo.Click
        ' Recibimos el Texto (OBLIGO EL BOTON PULSADO ANTES DE LLAMAR AQUI)
        Dim frmOpciones As New FormOpciones
        frmOpciones.Ventana = Titulo
        frmOpciones.Titulo = CStr(botonPulsado.Tag)
        frmOpciones.Campo = CStr(botonPulsado.Tag)
        frmOpciones.ShowDialog()
        If Not String.IsNullOrEmpty(frmOpciones.ValorRetornado) Then
            If TextBoxContenido.Text.Trim.Length = 0 Then
                TextBoxContenido.Text = frmOpciones.ValorRetornado
            Else
                ' Anexamos al final
                TextBoxContenido.AppendText(vbCrLf & frmOpciones.ValorRetornado)
            End If
            TextBoxContenido.SelectionStart = (TextBoxContenido.Text.Length + 1)
        End If
        frmOpciones.Dispose()
        TextBoxContenido.Focus()
    End Sub

    ''' <summary>
    ''' Adds a "date: short user name: " prefix, on a new line when the box already has text, so the
    ''' user can type an entry after it.
    ''' </summary>
    Private Sub BtnHoyMotivo_Click(sender As Object, e As EventArgs) Handles BtnHoyMotivo.Click
        ' FECHA: NOMBRECORTO: 
        If TextBoxContenido.Text.Length = 0 Then
            TextBoxContenido.Text = Now.ToShortDateString() + ": " + UsuarioApp.NombreCorto + ": "
        Else
            TextBoxContenido.AppendText(vbCrLf & Now.ToShortDateString() + ": " + UsuarioApp.NombreCorto + ": ")
        End If
        TextBoxContenido.SelectionStart = (TextBoxContenido.Text.Length + 1)
        TextBoxContenido.Focus()
    End Sub

    ''' <summary>
    ''' Answering Yes tries to save before the form closes. Closing is never cancelled here, so
    ''' answering No, or a failed save, loses the edits.
    ''' </summary>
    Private Sub FormATS_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        If HayCambios Then
            If MessageBox.Show("Hay cambios sin grabar." & vbCrLf & "¿Desea grabar estos cambios antes de salir?", "Comprobaciones",
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                Grabar()
            End If
        End If
    End Sub

End Class
