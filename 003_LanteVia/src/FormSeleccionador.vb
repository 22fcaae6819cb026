''' <summary>
''' Shows a pick list of rows from a table in DScomun and returns the clicked one. The caller sets
''' queQuiero to choose the table, campo for the displayed column and campoId for the id column,
''' then shows the form. Loading builds one clickable label per row, with the campoId value kept in
''' Tag, and sizes and positions the form around them. A click stores the id and text in
''' seleccionadoId and seleccionado and closes the form, and the caller reads them afterwards.
''' </summary>
Public Class FormSeleccionador
    ''' <summary>
    ''' Stays 0, and seleccionado stays "", if the form is closed without clicking a label.
    ''' </summary>
    Public seleccionadoId As Integer = 0
    Public seleccionado As String = ""
    Public queQuiero As String = ""
    Public campoId As String = ""
    Public campo As String = ""
    Private claseBD As ClassBD = New ClassBD
    Private Sub FormSeleccionador_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim seleccionadores() As DataRow = Nothing
        ' For ESPECIALIDADES and ESTADOSCITA, campoId is also the filter column and only rows with
        ' an id above 0 are kept. ESTADOSCITA rows are also sorted by Id.
        Select Case queQuiero
            Case "MEDICOS"
                seleccionadores = DScomun.Tables("USUARIOS").Select("EsMedico=True")
                Me.Text = "Seleccione médico"
            Case "ESPECIALIDADES"
                seleccionadores = DScomun.Tables("Especialidades").Select(String.Format("{0}>0", campoId))
                Me.Text = "Seleccione especialidad"
            Case "ESTADOSCITA"
                seleccionadores = DScomun.Tables("leyendasModoCitacion").Select(String.Format("{0}>0", campoId), "Id")
                Me.Text = "Seleccione estado cita"
            Case "LABORATORIOS"
                seleccionadores = DScomun.Tables("Laboratorios").Select()
                Me.Text = "Seleccione laboratorio"
            Case "PRUEBAS"
                seleccionadores = DScomun.Tables("Pruebas").Select()
                Me.Text = "Seleccione tipo prueba"
            Case Else
                ' An unknown queQuiero leaves seleccionadores as Nothing, so no labels are built
                ' and the form keeps its designer size.
                MsgBox("No se ha pasado el fichero desde el que seleccionar")
        End Select

        If seleccionadores IsNot Nothing AndAlso seleccionadores.Length > 0 Then
            Const margen = 4
            Dim texBox As Label = Nothing
            Dim Top = margen
            Dim ancho = 0
            Dim alto = 40
            ' First pass: labels are auto-sized only to measure the widest text.
            For Each row As DataRow In seleccionadores
                texBox = New Label
                texBox.Left = 0
                texBox.Top = Top
                texBox.AutoSize = True
                texBox.BackColor = Color.SteelBlue
                texBox.ForeColor = Color.White
                texBox.Text = CStr(row(campo))
                texBox.TextAlign = ContentAlignment.MiddleCenter
                texBox.Font = New Font(Me.Font.Name, 15)
                texBox.Tag = CStr(row(campoId))
                Top = Top + (texBox.Height + margen)
                Me.Controls.Add(texBox)
                AddHandler texBox.Click, AddressOf SeleccionarElemento
                If texBox.Width > ancho Then
                    ancho = texBox.Width
                End If
            Next
            ' The width is never less than 275, even for short texts.
            If ancho < 275 Then
                ancho = 275
            End If
            ' Second pass over every Label in Controls, including any designer labels, giving each
            ' a fixed height of 40 plus a 4 margin. With three labels the tops are 4, 48 and 92,
            ' and Top ends at 136.
            Top = margen
            For Each txt As Control In Controls
                If TypeOf txt Is Label Then
                    txt.AutoSize = False
                    txt.Top = Top
                    txt.Height = alto
                    If ancho > Me.Width Then
                        txt.Width = ancho
                    Else
                        txt.Width = ancho
                    End If
                    Top = Top + (alto + margen)
                End If
            Next
            ' Adds 16 to the label width for the form border.
            Me.Width = ancho + 16

            Dim sizeScreen As Rectangle = My.Computer.Screen.Bounds

            ' If the list is taller than the screen, the height is capped and widened by the
            ' scrollbar width. Otherwise, with Top at 136, the height becomes 176 and the form is
            ' centred vertically.
            If Top + 50 > sizeScreen.Height Then
                'hay más elemento que pantalla hay que meter scrol
                Me.Height = sizeScreen.Height - 50
                Me.Width = Me.Width + SystemInformation.VerticalScrollBarWidth
                Me.Top = 0
            Else
                Me.Height = Top + alto
                Me.Top = CInt((sizeScreen.Height - (Top + 30)) / 2)
            End If
        End If
    End Sub

    Private Sub SeleccionarElemento(sender As Object, e As EventArgs)
        Dim etiqueta As Label = CType(sender, Label)
        ' Tag holds the campoId value as text, so CInt needs a numeric id.
        seleccionadoId = CInt(etiqueta.Tag)
        seleccionado = etiqueta.Text
        Me.Close()
    End Sub

End Class
