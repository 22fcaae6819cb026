' Drives the prescription data form: on first display it makes sure a doctor's specialty is known,
' asking for one if needed and storing it as a setting, and it disables printing when the
' prescription batch is used up. Patients and medicines are picked in modal search forms, and the
' chosen row's fields are copied into the form's text boxes. A floating panel lets the user step
' through the batch's prescription numbers; the candidate position is kept in the panel's Tag and
' compared with the shared counter ContadorRecetas_Setup when the panel closes. Specialties live
' in an OleDb table on pConexion and are shown as buttons built at run time. Several hidden panels
' act as inline dialogs, and the borderless form is dragged by its top area.
Option Explicit On
Imports System.Data.OleDb
Imports System.IO

Partial Public Class FrmDatosReceta
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once, after the form is first shown. The specialty check only happens when the XML
    ''' prescription file was accepted as valid. The printing check and the number-panel guard run
    ''' either way.
    ''' </summary>
    Private Sub FrmDatosReceta_Shown(sender As System.Object, e As System.EventArgs) Handles MyBase.Shown
        'si el fichero de recetas XML es válido.... comprobar si tiene cargada la especialidad del médico
        If ficheroRecetasXMLvalido Then
            Dim TieneEspecialidad As Boolean = True 'ponemos a falso para evento y obligar a entrada manual
            ' A specialty counts as missing when it is Nothing or only blanks.
            If IsNothing(Especialidad_XML) Then
                TieneEspecialidad = False
            Else
                If Especialidad_XML.Trim = "" Then TieneEspecialidad = False
            End If
            If Not TieneEspecialidad Then
                ' Falls back to the stored "ESPECIALIDAD COLEGIADO" setting before asking the user
                ' for input.
                Dim Especialidad_Valor As String = CStr(GetSettingMV("confi_vertical", "ESPECIALIDAD COLEGIADO", False, ""))
                If Especialidad_Valor = "" Then
                    'como no está en el fichero XML intentamos verlo en el registro (puede provenir de la versión anterior de recetator)
                    MsgBox("Su fichero XML de recetas no tiene definido su Especialidad." & vbCrLf & _
                           "Si cree que es un error puede ponerse en contacto con su Colegio" & vbCrLf & _
                           "Aún así puede introducir, manualmente, su Especialidad.", MsgBoxStyle.Information)
                    EntradaManualEspecialidad()
                Else
                    'aprovechamos el registro con una especialidad puesta por el médico con versiones anteriores de Recetator
                    Especialidad_XML = Especialidad_Valor
                    ' The trailing asterisk marks a specialty taken from the stored setting rather
                    ' than from the XML file.
                    TexEspecialidad.Text = Especialidad_XML & "*" 'ver *
                End If
            Else
                TexNombrePaciente.Focus()
            End If
        End If

        'no se generó la consulta por error
        If ContadorRecetas_Setup = 0 Then
            ' A counter of zero means the batch is exhausted, so printing is blocked.
            BtnImprimir.Text = "TALONARIO AGOTADO"
            BtnImprimir.Enabled = False
        End If

        'esto se usará como guardián
        'porque si se cambia el número de receta hay que preguntar
        'para ello cuando est más o menos pongo el tag a este
        PanNumReceta.Tag = ContadorRecetas_Setup

    End Sub

    ''' <summary>
    ''' Shows the new-specialty panel as a pseudo-modal dialog and waits for it to be hidden.
    ''' Returns True only when TexEspecialidad ends up non-blank; in that case it also updates
    ''' Especialidad_XML and saves the setting.
    ''' </summary>
    Private Function EntradaManualEspecialidad() As Boolean
        ' Centres the panel on the form. For example, a form 800 wide and a panel 300 wide gives
        ' Left = 250.
        PanNuevaEspeciaidad.Location = New Point(CInt((Me.Width - PanNuevaEspeciaidad.Width) / 2),
                                                  CInt((Me.Height - PanNuevaEspeciaidad.Height) / 2))
        PanNuevaEspeciaidad.Show()
        PanNuevaEspeciaidad.BringToFront()
        TexNuevaEspecialidad.Focus()

        'bucle hasta que se intruduzca
        While (PanNuevaEspeciaidad.Visible = True)
            ' Keeps the form responsive while waiting. The loop ends only when the accept or
            ' cancel handler hides the panel.
            Application.DoEvents()
        End While

        ' The accept handler copies the entered name into TexEspecialidad, so cancelling leaves
        ' this box as it was.
        If TexEspecialidad.Text.Trim = "" Then
            EntradaManualEspecialidad = False
        Else
            Especialidad_XML = TexEspecialidad.Text.Trim
            SaveSettingMV("confi_vertical", "ESPECIALIDAD COLEGIADO", Especialidad_XML)
            EntradaManualEspecialidad = True
        End If
    End Function

    Private Sub LabMsg_Click(sender As System.Object, e As System.EventArgs) Handles LabMsg.Click
        LabMsg.Visible = False
    End Sub

    Private Sub BtnMedicamentos_Click(sender As System.Object, e As System.EventArgs) Handles BtnMedicamentos.Click
        AccesoMedicamentos()
    End Sub
    ''' <summary>
    ''' Opens the medicine search modally. If a row was chosen, copies its columns into the medicine
    ''' fields and sets both dates to today.
    ''' </summary>
    Private Sub AccesoMedicamentos()
        Dim FrmMed As New FrmMedicamentos
        FrmMed.ShowDialog()
        If Not IsNothing(FrmMed.filaRetornada) Then
            ' Prefixing "" forces each column value to a String before it is assigned.
            TexMedicamento.Text = "" & FrmMed.filaRetornada("medicamento")
            TexNumEnvases.Text = "" & FrmMed.filaRetornada("numEnvases")
            TexDuracion.Text = "" & FrmMed.filaRetornada("duraciontratamiento")
            TexPsologia.Text = "" & FrmMed.filaRetornada("psologia")
            TexPauta.Text = "" & FrmMed.filaRetornada("pauta")
            TexUnidades.Text = "" & FrmMed.filaRetornada("unidades")
            TexNumOrden.Text = "" & FrmMed.filaRetornada("numerodeordendedispensacion")
            TexInstruccionesFarmacia.Text = "" & FrmMed.filaRetornada("informacionalfarmaceutico")
            TexInstruccionesPaciente.Text = "" & FrmMed.filaRetornada("instruccionesPaciente")
            TexfechaPrescipcion.Text = Now.ToShortDateString & ""
            TexFechaPrevista.Text = Now.ToShortDateString & ""
        End If
        ' Disposed here because a new instance is created on every call.
        FrmMed.Dispose()
    End Sub

    ''' <summary>
    ''' Accept and cancel both simply hide the panel; neither saves anything.
    ''' </summary>
    Private Sub BtnAceptar_Click(sender As System.Object, e As System.EventArgs) Handles BtnAceptar.Click
        PanMedico.Visible = False
    End Sub

    Private Sub BtnCancelar_Click(sender As System.Object, e As System.EventArgs) Handles BtnCancelar.Click
        PanMedico.Visible = False
    End Sub

    ''' <summary>
    ''' Shift-click only. This opens the shared default configuration form without blocking, and
    ''' pre-fills its code box with the collegiate number.
    ''' </summary>
    Private Sub PicLogo_Click(sender As System.Object, e As System.EventArgs) Handles PicLogo.Click
        If My.Computer.Keyboard.ShiftKeyDown Then
            FrmConfiguracion.Show()
            FrmConfiguracion.TexAcodificar.Text = TexNumColegiado.Text
        End If
    End Sub

    Private Sub BtnCerrarSup_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnCerrarSup.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fills every field with fixed sample data. The prescription date is assigned twice, and the
    ''' later value (tomorrow) is the one that remains.
    ''' </summary>
    Private Sub BtnTest_Click(sender As System.Object, e As System.EventArgs) Handles BtnTest.Click
        TexNombrePaciente.Text = "Lucía Fernández Gil"
        TexNacimiento.Text = "1964"
        TexNIFpaciente.Text = "00000000T"
        TexMedicamento.Text = "Zitromax 250 mg cápsulas duras" & vbCrLf & _
                              "Azitromicina"
        TexNumEnvases.Text = "1"
        TexDuracion.Text = "7 DIAS"
        TexPsologia.Text = "2 - 0 - 0"
        TexUnidades.Text = "2"
        TexNumOrden.Text = "1"
        TexPauta.Text = "S/P"
        TexfechaPrescipcion.Text = Now.ToShortDateString & ""
        TexFechaPrevista.Text = Now.ToShortDateString & ""
        TexDiagnostico.Text = "Infección bacteriana"
        TexInstruccionesPaciente.Text = "Beba 2 litros de agua al día" & vbCrLf & _
                                        "No conduzca mientra dure el tratamiento"
        TexInstruccionesFarmacia.Text = "NO SUSTITUIR ESTE MEDICAMENTO POR GENERICO"
        TexfechaPrescipcion.Text = DateAdd(DateInterval.Day, 1, Now).ToShortDateString
    End Sub

    ''' <summary>
    ''' Writes a fixed template XML document whose element names match the form's patient and
    ''' medicine fields. The path is rutaDatos joined directly to the file name, so rutaDatos must
    ''' already end with a separator. The StreamWriter replaces any existing file.
    ''' </summary>
    Private Sub CrearXMLtraspaso()
        Dim oWrite As IO.StreamWriter

        oWrite = New System.IO.StreamWriter(rutaDatos & "Traspaso_Recetator.xml")
        oWrite.WriteLine("<?xml version=""1.0""?>")
        oWrite.WriteLine("<documento>")
        oWrite.WriteLine("<paciente>")
        oWrite.WriteLine("<nombrepaciente>NOMBRE COMPLETO PACIENTE</nombrepaciente>")
        oWrite.WriteLine("<nacimiento>0000</nacimiento>")
        oWrite.WriteLine("<nifpaciente>000000000X</nifpaciente>")
        oWrite.WriteLine("</paciente>")
        oWrite.WriteLine("<medicamento>")
        oWrite.WriteLine("<nombremedicamento>MEDICAMENTO NOMBRE</nombremedicamento>")
        oWrite.WriteLine("<numeroenvases>1</numeroenvases>")
        oWrite.WriteLine("<duraciontratamiento>X DIAS</duraciontratamiento>")
        oWrite.WriteLine("<psologia>1-0-1</psologia>")
        oWrite.WriteLine("<unidades>2</unidades>")
        oWrite.WriteLine("<pauta>X HORAS</pauta>")
        oWrite.WriteLine("<fechaprescripcion>01/02/2013</fechaprescripcion>")
        oWrite.WriteLine("<numerodeordendedispensacion>1</numerodeordendedispensacion>")
        oWrite.WriteLine("<fechaprevistadispensacion>01/03/2013</fechaprevistadispensacion>")
        oWrite.WriteLine("<informacionalfarmaceutico>INFORMACION AL FARMACEUTICO</informacionalfarmaceutico>")
        oWrite.WriteLine("<instruccionesalpaciente>INSTRUCCIONES AL PACIENTE</instruccionesalpaciente>")
        oWrite.WriteLine("<diagnostico>DIAGNOSTICO</diagnostico>")
        oWrite.WriteLine("</medicamento>")
        oWrite.WriteLine("</documento>")
        oWrite.Close()
    End Sub

    Private Sub BtnPaciente_Click(sender As System.Object, e As System.EventArgs) Handles BtnPaciente.Click
        AccesoPacientes()
    End Sub
    ''' <summary>
    ''' Opens the patient search modally with no preset search text. If a row comes back, copies the
    ''' name, birth year and NIF into the form, then moves focus to the medicine field.
    ''' </summary>
    Private Sub AccesoPacientes()
        Dim FrmPac As New FrmBuscarPacientes
        FrmPac.CadenaBusquedaPrevia = ""
        FrmPac.ShowDialog()

        If Not IsNothing(FrmPac.filaRetornada) Then
            TexNombrePaciente.Text = CStr(FrmPac.filaRetornada("NOMBRE"))

            Try
                Dim s As String = CStr(FrmPac.filaRetornada("NACIMIENTO"))
                ' A four-character value is taken to be a year already. Anything else is parsed as
                ' a date and reduced to its year, so a full birth date becomes just its year. Null
                ' or unparseable values throw and leave the box empty.
                If s.Trim.Length = 4 Then
                    TexNacimiento.Text = s
                Else
                    TexNacimiento.Text = CStr(CDate(s).Year)
                End If
            Catch ex As Exception
                TexNacimiento.Text = ""
            End Try

            Try
                ' A failing NIF read is ignored, which leaves whatever NIF text was already in the
                ' box.
                TexNIFpaciente.Text = CStr(FrmPac.filaRetornada("NIF"))
            Catch ex As Exception
            End Try

            TexMedicamento.Focus()
        End If

        FrmPac.Dispose()
    End Sub

    ''' <summary>
    ''' Closes the number panel and decides whether the position chosen with the +/- buttons becomes
    ''' the real counter. "Yes" commits it. "No" restores the display from the snapshot taken in
    ''' AccesoNumReceta. If the position is unchanged, it only re-enables printing.
    ''' </summary>
    Private Sub BtnCerrarPanNumRecetas_Click(sender As System.Object, e As System.EventArgs) Handles BtnCerrarPanNumRecetas.Click
        PanNumReceta.Visible = False

        Dim TagENTERO As Integer = CInt(PanNumReceta.Tag)
        If TagENTERO <> ContadorRecetas_Setup Then
            If MsgBox("¿Poner el contador de recetas al nuevo valor " & LabeRecetaActual.Text & "?", _
                       MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                'seteamos contador desde donde corresponde
                ContadorRecetas_Setup = TagENTERO - 1
                'para que el proceso habitual sume 1 a lo que ponga
                IncrementarYsalvarContadoRecetas()

                'fichero XML agotado
                If ContadorRecetas_Setup = 0 Then
                    ' Zero after the update is shown as the whole batch, e.g. "50 de 50 recetas",
                    ' with no current number.
                    LabNumRecetas.Text = NumRectasLote.ToString & " de " & NumRectasLote.ToString & " recetas"
                    LabeRecetaActual.Text = ""
                Else
                    LabNumRecetas.Text = ContadorRecetas_Setup.ToString & " de " & NumRectasLote.ToString & " recetas"

                    ' Clamps the row index to the table. With NumRectasLote = 50 and a counter of
                    ' 51, the index becomes 49; a counter of 1 gives index 0.
                    Dim indice As Integer = ContadorRecetas_Setup - 1
                    If indice < 0 Then
                        indice = 0
                    ElseIf indice >= NumRectasLote Then
                        indice = NumRectasLote - 1
                    Else
                        indice = ContadorRecetas_Setup - 1
                    End If
                    LabeRecetaActual.Text = CStr(dtRecetas.Rows(indice)("NumReceta"))

                    BtnImprimir.Enabled = True
                    BtnImprimir.Text = "Imprimir"
                End If
            Else
                ' On "No", contadorRecetasLocal still holds the counter from when the panel
                ' opened. It resets the display and the Tag guard, then is cleared.
                LabNumRecetas.Text = contadorRecetasLocal.ToString & " de " & NumRectasLote.ToString & " recetas"
                LabeRecetaActual.Text = CStr(dtRecetas.Rows(contadorRecetasLocal - 1)("NumReceta"))
                PanNumReceta.Tag = contadorRecetasLocal
                contadorRecetasLocal = 0
            End If
        End If

        ' Re-enables the print button that AccesoNumReceta disabled when the panel opened.
        BtnImprimir.Enabled = True
    End Sub

    ''' <summary>
    ''' Moves the candidate position up by one, within 1..NumRectasLote. Tag is 1-based and row
    ''' index = Tag - 1. With Tag 10 the label shows row 10's number and "11 de 50"; at 50 it only
    ''' beeps.
    ''' </summary>
    Private Sub BtnMas_Click(sender As System.Object, e As System.EventArgs) Handles BtnMas.Click
        Dim numReceta As Integer = CInt(PanNumReceta.Tag + 1)
        If numReceta > NumRectasLote Then
            Beep()
        Else
            PanNumReceta.Tag = numReceta
            LabeRecetaActual.Text = CStr(dtRecetas.Rows(numReceta - 1)("NumReceta"))
            LabNumRecetas.Text = numReceta.ToString & " de " & NumRectasLote.ToString & " recetas"
        End If
    End Sub
    ''' <summary>
    ''' Moves the candidate position down by one. Below 1 it only beeps, so row index 0 is the
    ''' lowest shown.
    ''' </summary>
    Private Sub BtnMenos_Click(sender As System.Object, e As System.EventArgs) Handles BtnMenos.Click
        Dim numReceta As Integer = CInt(PanNumReceta.Tag - 1)
        If numReceta <= 0 Then
            Beep()
        Else
            PanNumReceta.Tag = numReceta
            LabeRecetaActual.Text = CStr(dtRecetas.Rows(numReceta - 1)("NumReceta"))
            LabNumRecetas.Text = numReceta.ToString & " de " & NumRectasLote.ToString & " recetas"
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then lets the shell open the manual's web address. Any launch error
    ''' is shown as a message, and the cursor is restored either way.
    ''' </summary>
    Private Sub BtnAyda_Click(sender As System.Object, e As System.EventArgs) Handles BtnAyda.Click
        If MessageBox.Show("¿Desea obtener el manual de usuario de la aplicación desde la web del desarrollador?",
                       "Manual de usuario", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Me.Cursor = Cursors.WaitCursor
            Try
                System.Diagnostics.Process.Start(webSiteDesarrollador & "/Manuales/RecetatorUSB.pdf")
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Information)
            End Try
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Re-checks exhaustion each time the counter label changes. A counter equal to the batch size
    ''' also blocks printing, alongside the zero check in the Shown handler.
    ''' </summary>
    Private Sub LabNumRecetas_TextChanged(sender As System.Object, e As System.EventArgs) Handles LabNumRecetas.TextChanged
        'no se generó la consulta por error
        If ContadorRecetas_Setup = NumRectasLote Then
            BtnImprimir.Text = "TALONARIO AGOTADO"
            BtnImprimir.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Draws a 3-pixel black frame around the borderless form's client area.
    ''' </summary>
    Private Sub FrmDatosReceta_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim p As System.Drawing.Pen = New Pen(Brushes.Black, 3)
        e.Graphics.DrawLine(p, 0, 0, ClientRectangle.Width, 0)
        e.Graphics.DrawLine(p, 0, 0, 0, ClientRectangle.Height)
        e.Graphics.DrawLine(p, ClientRectangle.Width - 1, 0, ClientRectangle.Width - 1, ClientRectangle.Height - 1)
        e.Graphics.DrawLine(p, 0, ClientRectangle.Height - 1, ClientRectangle.Width - 1, ClientRectangle.Height - 1)
    End Sub

    ''' <summary>
    ''' Rebuilds the specialty list panel from the Especialidades table and shows it. If the query
    ''' fails, the table is assumed to be missing and is created empty. The list then has no rows,
    ''' so only the fixed buttons remain.
    ''' </summary>
    Private Sub BtnEspecialidad_Click(sender As System.Object, e As System.EventArgs) Handles BtnEspecialidad.Click
        '..obteniendo especialidades de la base de datos
        Dim oCom As New System.Data.OleDb.OleDbCommand("SELECT * From especialidades ORDER BY especialidad", pConexion)
        Dim oDat As New OleDb.OleDbDataAdapter(oCom)
        Dim oTable As New DataTable
        'generamos base de datos especialidades
        Try
            oDat.Fill(oTable)
        Catch ex As Exception
            'crear tabla si no existe
            oCom = New OleDbCommand("CREATE TABLE Especialidades " _
                                    & "(ID AUTOINCREMENT PRIMARY KEY, " _
                                    & "Especialidad TEXT(50), " _
                                    & "Contador INTEGER)", pConexion)
            oCom.ExecuteNonQuery()
        End Try

        '...eliminar el presente contenido
        For a As Integer = PanEspecialidades.Controls.Count - 1 To 0 Step -1
            Dim ctrl As Control = PanEspecialidades.Controls(a)
            If Not ctrl.Name = "BtnCerrarEspecialidad" And
               Not ctrl.Name = "BtnAñadirEspecialidad" Then
                ctrl.Dispose()
            End If
        Next

        'poblamos botones
        Dim i As Integer = 0
        For Each oRow As DataRow In oTable.Rows
            Dim b As New System.Windows.Forms.Button
            b.Width = BtnCerrarEspecialidad.Width
            b.Height = BtnCerrarEspecialidad.Height
            b.FlatStyle = BtnCerrarEspecialidad.FlatStyle
            b.FlatAppearance.BorderSize = 0
            b.Font = BtnCerrarEspecialidad.Font
            b.BackColor = BtnCerrarEspecialidad.BackColor
            b.ForeColor = BtnCerrarEspecialidad.ForeColor
            b.Left = BtnAñadirEspecialidad.Left
            ' Stacks the rows below the title. With the title at Top 10 and Height 20, and buttons
            ' 30 high, row 0 sits at 38 and row 1 at 70.
            b.Top = LabTituloPanEspecilaidades.Top + LabTituloPanEspecilaidades.Height + 8 + (b.Height + 2) * i
            b.Text = CStr(oRow("especialidad"))
            AddHandler b.Click, AddressOf Click_Boton_especialidad
            PanEspecialidades.Controls.Add(b)

            '..poniendo el borrador
            Dim bb As New System.Windows.Forms.Button
            bb.Width = BtnAñadirEspecialidad.Width
            bb.Height = BtnCerrarEspecialidad.Height
            bb.FlatStyle = BtnCerrarEspecialidad.FlatStyle
            bb.FlatAppearance.BorderSize = 0
            bb.Font = BtnCerrarEspecialidad.Font
            bb.BackColor = BtnCerrarEspecialidad.BackColor
            bb.ForeColor = BtnCerrarEspecialidad.ForeColor
            ' The "-" delete button is right-aligned with the close button. Its Tag carries the
            ' specialty name, which the delete handler reads.
            bb.Left = BtnCerrarEspecialidad.Left + BtnCerrarEspecialidad.Width - BtnAñadirEspecialidad.Width
            bb.Top = LabTituloPanEspecilaidades.Top + LabTituloPanEspecilaidades.Height + 8 + (bb.Height + 2) * i
            bb.Text = "-"
            bb.Tag = oRow("especialidad")
            AddHandler bb.Click, AddressOf Click_Boton_especialidad_borrar
            PanEspecialidades.Controls.Add(bb)

            i = i + 1
        Next
        'bloquear tamaño!!!
        PanEspecialidades.Height = 200 + ((BtnCerrarEspecialidad.Height + 2) * i)

        PanEspecialidades.Show()
        PanEspecialidades.BringToFront()
    End Sub
    Private Sub BtnCerrarEspecialidad_Click(sender As System.Object, e As System.EventArgs) Handles BtnCerrarEspecialidad.Click
        PanEspecialidades.Visible = False
    End Sub
    ''' <summary>
    ''' After confirmation, deletes every row whose name matches the button's Tag. It then hides
    ''' both panels and rebuilds the list by re-running the list button's handler.
    ''' </summary>
    Private Sub Click_Boton_especialidad_borrar(sender As Object, e As EventArgs)
        Dim b As Button = CType(sender, Button)
        If MsgBox("¿Borrar " & b.Tag & "?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub
        Dim oCom As New System.Data.OleDb.OleDbCommand("DELETE FROM especialidades WHERE especialidad = ?", pConexion)
        oCom.Parameters.AddWithValue("@especialidad", "" & b.Tag)
        oCom.ExecuteNonQuery()
        PanNuevaEspeciaidad.Visible = False
        PanEspecialidades.Visible = False
        BtnEspecialidad.PerformClick()
    End Sub
    ''' <summary>
    ''' Picking a specialty fills the field, hides the list and saves the choice as the stored
    ''' setting.
    ''' </summary>
    Private Sub Click_Boton_especialidad(sender As Object, e As EventArgs)
        Dim b As Button = CType(sender, Button)
        TexEspecialidad.Text = b.Text
        PanEspecialidades.Visible = False
        Especialidad_XML = TexEspecialidad.Text 'para que no aparezca nunca más esto
        SaveSettingMV("confi_vertical", "ESPECIALIDAD COLEGIADO", Especialidad_XML)
    End Sub

    Private Sub BtnHoyFechaPres_Click(sender As System.Object, e As System.EventArgs) Handles BtnHoyFechaPres.Click
        TexfechaPrescipcion.Text = Now.ToShortDateString
    End Sub
    Private Sub BtnHoyFechaDisp_Click(sender As System.Object, e As System.EventArgs) Handles BtnHoyFechaDisp.Click
        TexFechaPrevista.Text = Now.ToShortDateString
    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles BtnCancelarNuevaEspecialidad.Click
        PanNuevaEspeciaidad.Visible = False
    End Sub

    ''' <summary>
    ''' Lays the new-specialty panel exactly over the list panel, clears the input and focuses it.
    ''' </summary>
    Private Sub BtnAñadirEspecialidad_Click(sender As System.Object, e As System.EventArgs) Handles BtnAñadirEspecialidad.Click
        PanNuevaEspeciaidad.Left = PanEspecialidades.Left
        PanNuevaEspeciaidad.Width = PanEspecialidades.Width
        PanNuevaEspeciaidad.Height = PanEspecialidades.Height
        PanNuevaEspeciaidad.Top = PanEspecialidades.Top

        TexNuevaEspecialidad.Text = ""
        PanNuevaEspeciaidad.Show()
        PanNuevaEspeciaidad.BringToFront()
        TexNuevaEspecialidad.Focus()
    End Sub

    Private Sub TexNuevaEspecialidad_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TexNuevaEspecialidad.KeyDown
        ' Enter in the input acts as the accept button.
        If e.KeyCode = Keys.Enter Then BtnAceptarNuevaEspecialidad.PerformClick()
    End Sub

    ''' <summary>
    ''' Rejects blank input. Otherwise saves the untrimmed text as the setting, inserts it with
    ''' Contador 0 (there is no duplicate check), and copies it to TexEspecialidad. Hiding the panel
    ''' also ends the wait loop in EntradaManualEspecialidad. The list is then rebuilt.
    ''' </summary>
    Private Sub BtnAceptarNuevaEspecialidad_Click(sender As System.Object, e As System.EventArgs) Handles BtnAceptarNuevaEspecialidad.Click
        If TexNuevaEspecialidad.Text.Trim = "" Then
            MsgBox("Debe cumplimentar la especialidad.", MsgBoxStyle.Critical)
            TexNuevaEspecialidad.Focus()
            Exit Sub
        End If

        Especialidad_XML = TexNuevaEspecialidad.Text
        SaveSettingMV("confi_vertical", "ESPECIALIDAD COLEGIADO", Especialidad_XML)
        Dim oCom As New System.Data.OleDb.OleDbCommand("INSERT INTO Especialidades (Especialidad, Contador) VALUES (?, 0)", pConexion)
        oCom.Parameters.AddWithValue("@especialidad", Especialidad_XML)
        oCom.ExecuteNonQuery()

        TexEspecialidad.Text = Especialidad_XML
        PanNuevaEspeciaidad.Visible = False
        PanEspecialidades.Visible = False

        BtnEspecialidad.PerformClick()
    End Sub

    Private Sub TexNumRecetas_TextChanged(sender As System.Object, e As System.EventArgs) Handles TexNumRecetas.TextChanged
        ' An empty box is also not numeric, so deleting the last character beeps as well.
        If Not IsNumeric(TexNumRecetas.Text) Then
            Beep()
            TexNumRecetas.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Opens the viewer to print blank prescriptions, as many copies as typed. CInt rounds a
    ''' decimal entry, so "2.5" becomes 2.
    ''' </summary>
    Private Sub BtnImprimirNumRecetas_Click(sender As System.Object, e As System.EventArgs) Handles BtnImprimirNumRecetas.Click
        If Not IsNumeric(TexNumRecetas.Text) Then
            MsgBoxLabel("Se espera un número", PanNumeroRecetas.Left + 2, PanNumeroRecetas.Top + 40)
            Exit Sub
        End If

        ' Setting the default instance to Nothing discards it, so the next line works on a fresh
        ' viewer with default property values.
        FrmVisorReceta = Nothing
        FrmVisorReceta.enBlanco = True
        FrmVisorReceta.NumeroDeCopias = CInt(TexNumRecetas.Text)
        FrmVisorReceta.Show()
        PanNumeroRecetas.Visible = False
    End Sub

    Private Sub BtnCancelarNumRecetas_Click(sender As System.Object, e As System.EventArgs) Handles BtnCancelarNumRecetas.Click
        PanNumeroRecetas.Visible = False
    End Sub

    ''' <summary>
    ''' Together with the MouseMove handler, lets the borderless form be dragged from its top area.
    ''' The press point, relative to the control under the cursor, is kept in the form's Tag.
    ''' </summary>
    Private Sub PanTop_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown, PicLogo.MouseDown, LabeRecetaActual.MouseDown, PanTop.MouseDown, PicRecetator.MouseDown, LabTituloRecetaActual.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Me.Tag = New Point(e.X, e.Y)
        End If
    End Sub
    Private Sub PanTop_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove, PicLogo.MouseMove, LabeRecetaActual.MouseMove, PanTop.MouseMove, PicRecetator.MouseMove, LabTituloRecetaActual.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            With Me
                Dim p As Point = CType(.Tag, Point)
                ' Shifts the form by how far the cursor moved from the press point. A press at
                ' (100,10) followed by a move to (105,12) moves the form 5 right and 2 down.
                If (e.X <> p.X) Then .Left += e.X - p.X
                If (e.Y <> p.Y) Then .Top += e.Y - p.Y
            End With
        End If
    End Sub

    ''' <summary>
    ''' Draws a 3-pixel light cyan line just above the bottom edge of the top bar.
    ''' </summary>
    Private Sub PanTop_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles PanTop.Paint
        Dim Color As System.Drawing.Color = System.Drawing.Color.FromArgb(192, 255, 255)
        e.Graphics.DrawLine(New Pen(Color, 3), 0, PanTop.Height - 2, PanTop.Width, PanTop.Height - 2)
    End Sub

    Private Sub BtnMinimizar_Click(sender As System.Object, e As System.EventArgs) Handles BtnMinimizar.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub PicRecetator_Click(sender As Object, e As EventArgs) Handles PicRecetator.Click
        If My.Computer.Keyboard.ShiftKeyDown Then
            AccesoConfi()
        End If
    End Sub

    ''' <summary>
    ''' Opens a new configuration form modally with the collegiate number pre-filled, and disposes
    ''' it afterwards.
    ''' </summary>
    Private Sub AccesoConfi()
        Dim FrmC As New FrmConfiguracion
        FrmC.TexAcodificar.Text = TexNumColegiado.Text 'prsentamos el del colegiado...se puede cambiar
        FrmC.ShowDialog()
        FrmC.Dispose()
    End Sub

    ''' <summary>
    ''' Opens registration only while the program is not registered.
    ''' </summary>
    Private Sub Lab60dias_Click(sender As System.Object, e As System.EventArgs) Handles Lab60dias.Click
        If Not RegistradoOK Then
            FrmRegistro.ShowDialog()
        End If
    End Sub

    Private Sub LabTituloRecetaActual_Click(sender As System.Object, e As System.EventArgs) Handles LabTituloRecetaActual.Click
        If My.Computer.Keyboard.ShiftKeyDown Then
            AccesoNumReceta()
        End If
    End Sub

    ''' <summary>
    ''' Opens the number-change panel below the top bar, unless the batch is exhausted. Printing is
    ''' disabled while the panel is open. The current counter is saved in contadorRecetasLocal so
    ''' the close handler can restore it on "No".
    ''' </summary>
    Private Sub AccesoNumReceta()
        If ContadorRecetas_Setup = 0 Then
            MessageBox.Show("Ha agotado el talonario de recetas. Debe cargar un nuevo fichero de recetas en formato XML.", _
                "Cambiar numeración recetas", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            BtnImprimir.Enabled = False
            contadorRecetasLocal = ContadorRecetas_Setup
            PanNumReceta.Left = LabTituloRecetaActual.Left
            PanNumReceta.Top = PanTop.Height
            PanNumReceta.Show()
            PanNumReceta.BringToFront()
        End If
    End Sub

    Private Sub BtnRecetasImpresas_Click(sender As System.Object, e As System.EventArgs) Handles BtnRecetasImpresas.Click
        ' Disposing the default instance means Show creates a new one, so no patient filter
        ' carries over from an earlier use. The filter is set only when a patient name has been
        ' entered.
        FrmRecetasImpresas.Dispose()
        If Not TexNombrePaciente.Text.Trim = "" Then
            FrmRecetasImpresas.NombrePaciente = TexNombrePaciente.Text
        End If
        FrmRecetasImpresas.Show()
    End Sub

    Private Sub LabelMedicamentos_Click(sender As Object, e As EventArgs) Handles LabelMedicamentos.Click
        AccesoMedicamentos()
    End Sub

    Private Sub LabelPacientes_Click(sender As Object, e As EventArgs) Handles LabelPacientes.Click
        AccesoPacientes()
    End Sub

    Private Sub LabelConfiguracion_Click(sender As Object, e As EventArgs) Handles LabelConfiguracion.Click
        ' Toggles the settings submenu, placing it under the menu bar and aligned with this label.
        If PanelSubMenu.Visible Then
            PanelSubMenu.Visible = False
        Else
            PanelSubMenu.Left = LabelConfiguracion.Left
            PanelSubMenu.Top = PanelMenu.Top + PanelMenu.Height
            PanelSubMenu.BringToFront()
            PanelSubMenu.Visible = True
        End If
    End Sub

    Private Sub LabelOtrasOperaciones_Click(sender As Object, e As EventArgs) Handles LabelOtrasOperaciones.Click
        PanelSubMenu.Visible = False
        AccesoConfi()
    End Sub

    Private Sub LabelPresentarCambioNumeracion_Click(sender As Object, e As EventArgs) Handles LabelPresentarCambioNumeracion.Click
        PanelSubMenu.Visible = False
        AccesoNumReceta()
    End Sub

    ''' <summary>
    ''' Resets the label's background colour when the pointer leaves it.
    ''' </summary>
    Private Sub LabelOtrasOperaciones_MouseLeave(sender As Object, e As EventArgs) Handles LabelOtrasOperaciones.MouseLeave
        LabelOtrasOperaciones.BackColor = Color.LightBlue
    End Sub


End Class
