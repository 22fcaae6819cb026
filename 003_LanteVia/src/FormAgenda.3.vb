' Builds and fills the appointment grid of a daily agenda form, and handles the form's load,
' keyboard shortcuts and first load. CargaFormulario sets the date, creates the helper objects and
' calls CambioDia, retrying once with a day-specific template when the day has no template.
' GenerarAgenda loads the day's CITAS rows and picks a template, or falls back to building rows
' from the appointments alone. PresentarCitas then uses the shared slHoras list, which maps each
' hour text to a Hashtable holding HORA_ESTADO and INDICE_FILA, to find the grid row for each
' appointment and copy its fields and status icons into the DGV grid. The flag
' presentarCitasSinPlantilla links GenerarAgenda and PresentarCitas.
Imports System.Data
Imports System.Data.OleDb
Imports GesFacProMini
Imports iTextSharp.text


Partial Public Class FormAgenda
    Inherits Form

    ''' <summary>
    ''' Returns True on every path it completes. Any failure shows up as an exception, such as a
    ''' missing column, an hour key absent from slHoras or a row index beyond the grid.
    ''' </summary>
    Private Function PresentarCitas() As Boolean
        Dim nRow As Integer = 0
        Dim pos As Integer = 0
        Dim EstadoCita As String = ""
        Dim datagrid1 As DataGridView = DGV
        ' Set when at least one slHoras entry is created here. Only then is the base template
        ' redrawn before the rows are filled.
        Dim existenCitasSinPlantilla As Boolean = False
        ' Refrescamos las rows de citas antiguas en la slHoras

        If presentarCitasSinPlantilla Then
            ' Creamos la Sortedlist de horas/ Hashable
            slHoras = New SortedList(Of String, Hashtable)

            ' Generamos la Sortedlist de horas/ Hashable
            For Each rowBD As DataRow In claseBD.dsBD.Tables("CITAS").Rows
                ' Each appointment hour gets its own Hashtable marked Ocupada with INDICE_FILA 0.
                ' SortedList.Add throws on a repeated key, so two CITAS rows with the same Hora
                ' text stop this branch.
                htHorasParametros = New Hashtable
                htHorasParametros.Add("HORA_ESTADO", "Ocupada")
                htHorasParametros.Add("INDICE_FILA", 0)
                slHoras.Add(rowBD("Hora").ToString(), htHorasParametros)
            Next
            ' In this branch slHoras was rebuilt from scratch, so the grid must always be
            ' regenerated, even when CITAS is empty.
            existenCitasSinPlantilla = True
        Else
            ' Template mode keeps the existing slHoras hours and adds only appointment hours the
            ' template lacks. For example, with template hours 09:00 and 09:30 and an appointment
            ' at 09:15, only 09:15 is added and the flag is raised.
            For Each rowBD As DataRow In claseBD.dsBD.Tables("CITAS").Rows
                If Not slHoras.ContainsKey(rowBD("hora").ToString) Then
                    htHorasParametros = New Hashtable
                    htHorasParametros.Add("HORA_ESTADO", "Ocupada")
                    htHorasParametros.Add("INDICE_FILA", 0)
                    slHoras.Add(rowBD("Hora").ToString(), htHorasParametros)
                    existenCitasSinPlantilla = True
                End If
            Next
        End If

        ' PresentarPlantillaBase is called only after slHoras holds every appointment hour, so the
        ' lookup below finds a key for each CITAS row.
        If existenCitasSinPlantilla Then
            PresentarPlantillaBase()
        End If

        ' Second pass: each appointment is matched to its grid row through the INDICE_FILA stored
        ' under its hour key.
        For Each rowBD As DataRow In claseBD.dsBD.Tables("CITAS").Rows
            htHorasParametros = New Hashtable
            htHorasParametros = slHoras(rowBD("hora").ToString)
            ' del objeto row de la BD extraemos el id y lo buscamos en la sortedlist de horas/hashtable y recuperamos el num_fila
            nRow = CInt(htHorasParametros("INDICE_FILA"))
            ' Asignamos los distintos datos a las diferentes columnas del datagrid
            datagrid1.Rows.Item(nRow).Cells("paciente").Value = Replace(rowBD("nombre").ToString, "~", "'")

            If IsDBNull(rowBD("motivoC")) Then
                datagrid1.Rows.Item(nRow).Cells("motivoC").Value = ""
            Else
                datagrid1.Rows.Item(nRow).Cells("motivoC").Value = rowBD("motivoC").ToString
            End If

            If IsDBNull(rowBD("cp")) Then
                ' Missing values in the hidden id-style cells (cp, id_documento, fila,
                ' AseguradoraId, MedicoPreferidoId) become "0", while missing text cells become
                ' "".
                datagrid1.Rows.Item(nRow).Cells("cp").Value = "0"
            Else
                datagrid1.Rows.Item(nRow).Cells("cp").Value = rowBD("cp").ToString
            End If
            EstadoCita = ""
            If Not IsDBNull(rowBD("EstadoFinal")) Then EstadoCita = rowBD("EstadoFinal").ToString

            ' A name of exactly "~~" marks a row that gets a transparent delete cell with an empty
            ' tag. It skips the status, LED and note icons. Every other row gets the red delete
            ' icon tagged BORRAR.
            If rowBD("nombre").ToString <> "~~" Then
                datagrid1.Rows.Item(nRow).Cells("borrar").Tag = "BORRAR"
                datagrid1.Rows.Item(nRow).Cells("borrar").Value = My.Resources.BorrarRojo.ToBitmap()
                ' The EstadoFinal code "0" to "8" picks the image at the same index in ImageList1
                ' and is copied into the cell Tag. A null or unknown code falls to Case Else and
                ' shows as state 0. NOTA gets a transparent icon.
                Select Case EstadoCita
                    Case "0"
                        datagrid1.Rows.Item(nRow).Cells("llego").Value = ImageList1.Images(0)
                        datagrid1.Rows.Item(nRow).Cells("llego").Tag = "0"
                        datagrid1.Rows.Item(nRow).Cells("llego").ToolTipText = "Estado inicial"
                    Case "1"
                        datagrid1.Rows.Item(nRow).Cells("llego").Value = ImageList1.Images(1)
                        datagrid1.Rows.Item(nRow).Cells("llego").Tag = "1"
                        datagrid1.Rows.Item(nRow).Cells("llego").ToolTipText = "El paciente está en sala de espera"
                    Case "2"
                        datagrid1.Rows.Item(nRow).Cells("llego").Value = ImageList1.Images(2)
                        datagrid1.Rows.Item(nRow).Cells("llego").Tag = "2"
                        datagrid1.Rows.Item(nRow).Cells("llego").ToolTipText = "El paciente está en consulta"
                    Case "3"
                        datagrid1.Rows.Item(nRow).Cells("llego").Value = ImageList1.Images(3)
                        datagrid1.Rows.Item(nRow).Cells("llego").Tag = "3"
                        datagrid1.Rows.Item(nRow).Cells("llego").ToolTipText = "Consulta finalizada pendiente de facturar"
                    Case "4"
                        datagrid1.Rows.Item(nRow).Cells("llego").Value = ImageList1.Images(4)
                        datagrid1.Rows.Item(nRow).Cells("llego").Tag = "4"
                        datagrid1.Rows.Item(nRow).Cells("llego").ToolTipText = "Consulta finalizada"
                    Case "5"
                        datagrid1.Rows.Item(nRow).Cells("llego").Value = ImageList1.Images(5)
                        datagrid1.Rows.Item(nRow).Cells("llego").Tag = "5"
                        datagrid1.Rows.Item(nRow).Cells("llego").ToolTipText = "Consulta finalizada y no facturable"
                    Case "6"
                        datagrid1.Rows.Item(nRow).Cells("llego").Value = ImageList1.Images(6)
                        datagrid1.Rows.Item(nRow).Cells("llego").Tag = "6"
                        datagrid1.Rows.Item(nRow).Cells("llego").ToolTipText = "El paciente cancela la cita"
                    Case "7"
                        datagrid1.Rows.Item(nRow).Cells("llego").Value = ImageList1.Images(7)
                        datagrid1.Rows.Item(nRow).Cells("llego").Tag = "7"
                        datagrid1.Rows.Item(nRow).Cells("llego").ToolTipText = "El paciente cambia la cita"
                    Case "8"
                        datagrid1.Rows.Item(nRow).Cells("llego").Value = ImageList1.Images(8)
                        datagrid1.Rows.Item(nRow).Cells("llego").Tag = "8"
                        datagrid1.Rows.Item(nRow).Cells("llego").ToolTipText = "El paciente no acude a cita ni avisa"
                    Case "NOTA"
                        datagrid1.Rows.Item(nRow).Cells("llego").Tag = "NOTA"
                        datagrid1.Rows.Item(nRow).Cells("llego").Value = My.Resources.transparente16x16
                        datagrid1.Rows.Item(nRow).Cells("llego").ToolTipText = ""
                    Case Else 'case null
                        datagrid1.Rows.Item(nRow).Cells("llego").Value = ImageList1.Images(0)
                        datagrid1.Rows.Item(nRow).Cells("llego").Tag = "0"
                        datagrid1.Rows.Item(nRow).Cells("llego").ToolTipText = "Estado inicial"
                End Select

                ' A null ColorLed shows the pink LED with tag "0", even on NOTA rows. A non-null
                ' value on a NOTA row is hidden instead. Other values keep their code in the Tag
                ' and map "0" to "8" to one LED image each, with anything else transparent.
                If IsDBNull(rowBD("ColorLed")) Then
                    datagrid1.Rows.Item(nRow).Cells("ColorLedBtn").Tag = "0"
                    datagrid1.Rows.Item(nRow).Cells("ColorLedBtn").Value = My.Resources.Led16rosa
                Else
                    If EstadoCita = "NOTA" Then
                        datagrid1.Rows.Item(nRow).Cells("ColorLedBtn").Tag = ""
                        datagrid1.Rows.Item(nRow).Cells("ColorLedBtn").Value = My.Resources.transparente16x16
                    Else
                        datagrid1.Rows.Item(nRow).Cells("ColorLedBtn").Tag = rowBD("ColorLed").ToString
                        Select Case rowBD("ColorLed").ToString
                            Case "0"
                                datagrid1.Rows.Item(nRow).Cells("ColorLedBtn").Value = My.Resources.Led16rosa
                            Case "1"
                                datagrid1.Rows.Item(nRow).Cells("ColorLedBtn").Value = My.Resources.Led16amarillo
                            Case "2"
                                datagrid1.Rows.Item(nRow).Cells("ColorLedBtn").Value = My.Resources.Led16azul
                            Case "3"
                                datagrid1.Rows.Item(nRow).Cells("ColorLedBtn").Value = My.Resources.Led16azulFuerte
                            Case "4"
                                datagrid1.Rows.Item(nRow).Cells("ColorLedBtn").Value = My.Resources.Led16gris
                            Case "5"
                                datagrid1.Rows.Item(nRow).Cells("ColorLedBtn").Value = My.Resources.Led16naranja
                            Case "6"
                                datagrid1.Rows.Item(nRow).Cells("ColorLedBtn").Value = My.Resources.Led16rojo
                            Case "7"
                                datagrid1.Rows.Item(nRow).Cells("ColorLedBtn").Value = My.Resources.Led16verde
                            Case "8"
                                datagrid1.Rows.Item(nRow).Cells("ColorLedBtn").Value = My.Resources.Led16violeta
                            Case Else 'case null
                                datagrid1.Rows.Item(nRow).Cells("ColorLedBtn").Value = My.Resources.transparente16x16
                        End Select
                    End If
                End If

                ' Only when the notes column exists. Null or empty notes give a blank icon.
                ' Otherwise the notes icon shows, with a tooltip cut to 100 characters plus "...".
                ' For example, a 150-character note yields the first 100 characters followed by
                ' "...".
                If crearColumnaNotas Then
                    If IsDBNull(rowBD("notas")) Then
                        datagrid1.Rows.Item(nRow).Cells("NotasCita").Value = My.Resources.transparente16x16
                        datagrid1.Rows.Item(nRow).Cells("NotasCita").ToolTipText = ""
                    Else
                        If String.IsNullOrEmpty(rowBD("notas")) Then
                            datagrid1.Rows.Item(nRow).Cells("NotasCita").Value = My.Resources.transparente16x16
                            datagrid1.Rows.Item(nRow).Cells("NotasCita").ToolTipText = ""
                        Else
                            datagrid1.Rows.Item(nRow).Cells("NotasCita").Value = My.Resources.notes1
                            datagrid1.Rows.Item(nRow).Cells("NotasCita").ToolTipText = IIf(rowBD("notas").ToString.Length > 100, Mid(rowBD("notas").ToString, 1, 100) & "...", rowBD("notas").ToString)
                        End If
                    End If
                End If
            Else
                ' Rows named "~~" end up with an empty delete tag, so code that reads the BORRAR
                ' tag treats them differently from real appointments.
                datagrid1.Rows.Item(nRow).Cells("borrar").Tag = ""
                datagrid1.Rows.Item(nRow).Cells("borrar").Value = My.Resources.transparente16x16
            End If

            ' The hidden columns filled from here on are set for every row, including "~~" rows.
            datagrid1.Rows.Item(nRow).Cells("idcita").Value = rowBD("IDcita").ToString

            If IsDBNull(rowBD("telefono")) Then
                datagrid1.Rows.Item(nRow).Cells("telefono").Value = ""
            Else
                datagrid1.Rows.Item(nRow).Cells("telefono").Value = rowBD("telefono").ToString
            End If

            If IsDBNull(rowBD("movil")) Then
                datagrid1.Rows.Item(nRow).Cells("movil").Value = ""
            Else
                datagrid1.Rows.Item(nRow).Cells("movil").Value = rowBD("movil").ToString
            End If

            ' Holds the raw state text, which is empty when EstadoFinal is null, alongside the
            ' icon tag set above.
            datagrid1.Rows.Item(nRow).Cells("estadoFinal").Value = EstadoCita

            datagrid1.Rows.Item(nRow).Cells("tipoConsulta").Value = If(rowBD("tipoConsulta").ToString, "")

            If IsDBNull(rowBD("id_documento")) Then
                datagrid1.Rows.Item(nRow).Cells("id_documento").Value = "0"
            Else
                datagrid1.Rows.Item(nRow).Cells("id_documento").Value = rowBD("id_documento").ToString
            End If

            If IsDBNull(rowBD("Fila")) Then
                datagrid1.Rows.Item(nRow).Cells("fila").Value = "0"
            Else
                datagrid1.Rows.Item(nRow).Cells("fila").Value = rowBD("Fila").ToString
            End If

            ' The citation-mode legend is skipped for NOTA rows and when no legends are loaded. A
            ' null estadoModoCitacion selects the first legend (position 0). Otherwise Find
            ' locates the legend whose Id matches.
            If EstadoCita <> "NOTA" And BsLeyendasModoCitacion.Count > 0 Then
                If IsDBNull(rowBD("estadoModoCitacion")) Then
                    pos = 0
                Else
                    pos = BsLeyendasModoCitacion.Find("Id", rowBD("estadoModoCitacion").ToString)
                End If

                ' Moving the BindingSource position makes Current the chosen legend. Its second
                ' column becomes the cell text, and its Id becomes the Tag.
                BsLeyendasModoCitacion.Position = pos
                datagrid1.Rows.Item(nRow).Cells("estadoModoCitacion").Value = CType(BsLeyendasModoCitacion.Current, DataRowView).Row(1).ToString
                datagrid1.Rows.Item(nRow).Cells("estadoModoCitacion").Tag = CType(BsLeyendasModoCitacion.Current, DataRowView).Row("Id") ' the legend id, which cutting carries to the pasted appointment
            End If


            ' Each of the three user ids (who booked, who confirmed, who last changed) is turned
            ' into initials. A null id or an id not found in Usuarios gives an empty cell.
            Dim iniUsuarioCita As String = ""
            If Not IsDBNull(rowBD("idUsuarioCita")) Then
                iniUsuarioCita = DevolverInicialesUsuario(rowBD("idUsuarioCita"))
            End If

            Dim iniUsuarioConfirma As String = ""
            If Not IsDBNull(rowBD("idUsuarioConfirma")) Then
                iniUsuarioConfirma = DevolverInicialesUsuario(rowBD("idUsuarioConfirma"))
            End If

            Dim iniUsuarioUltimo As String = ""
            If Not IsDBNull(rowBD("idUsuarioUltimo")) Then
                iniUsuarioUltimo = DevolverInicialesUsuario(rowBD("idUsuarioUltimo"))
            End If

            datagrid1.Rows.Item(nRow).Cells("usuarioCita").Value = iniUsuarioCita
            datagrid1.Rows.Item(nRow).Cells("usuarioConfirma").Value = iniUsuarioConfirma
            datagrid1.Rows.Item(nRow).Cells("usuarioUltimo").Value = iniUsuarioUltimo


            ' Short notes are copied only when that optional column was created, since the cell
            ' would not exist otherwise.
            If crearColumnaNotasCortas Then
                If Not IsDBNull(rowBD("notaCorta")) Then
                    datagrid1.Rows.Item(nRow).Cells("notaCorta").Value = rowBD("notaCorta").ToString
                Else
                    datagrid1.Rows.Item(nRow).Cells("notaCorta").Value = ""
                End If
            End If

            'La columna notas debe ir al final a excepción de la columna auxiliar
            If crearColumnaNotas Then
                ' Runs the notes icon logic a second time for the same row. When notes are null,
                ' only the tooltip is cleared here.
                If IsDBNull(rowBD("notas")) Then
                    datagrid1.Rows.Item(nRow).Cells("NotasCita").ToolTipText = ""
                Else
                    If String.IsNullOrEmpty(rowBD("notas")) Then
                        datagrid1.Rows.Item(nRow).Cells("NotasCita").Value = My.Resources.transparente16x16
                        datagrid1.Rows.Item(nRow).Cells("NotasCita").ToolTipText = ""
                    Else
                        datagrid1.Rows.Item(nRow).Cells("NotasCita").Value = My.Resources.notes1
                        datagrid1.Rows.Item(nRow).Cells("NotasCita").ToolTipText = IIf(rowBD("notas").ToString.Length > 100, Mid(rowBD("notas").ToString, 1, 100) & "...", rowBD("notas").ToString)
                    End If
                End If
            End If

            ' The full notes text is always kept in the plain notes cell, independent of the
            ' optional icon column and its 100-character tooltip.
            If IsDBNull(rowBD("notas")) Then
                datagrid1.Rows.Item(nRow).Cells("notas").Value = ""
            Else
                datagrid1.Rows.Item(nRow).Cells("notas").Value = CStr(rowBD("notas"))
            End If

            If IsDBNull(rowBD("AseguradoraId")) Then
                datagrid1.Rows.Item(nRow).Cells("AseguradoraId").Value = "0"
            Else
                datagrid1.Rows.Item(nRow).Cells("AseguradoraId").Value = rowBD("AseguradoraId").ToString
            End If
            If IsDBNull(rowBD("MedicoPreferidoId")) Then
                datagrid1.Rows.Item(nRow).Cells("MedicoPreferidoId").Value = "0"
            Else
                datagrid1.Rows.Item(nRow).Cells("MedicoPreferidoId").Value = rowBD("MedicoPreferidoId").ToString
            End If

            ' PrimeraVez is copied with ToString and no null check. A DBNull value becomes an
            ' empty string.
            datagrid1.Rows.Item(nRow).Cells("PrimeraVez").Value = rowBD("PrimeraVez").ToString
        Next

        ' Every grid row counts as a slot, whether it comes from the template or from an added
        ' appointment hour. Occupancy and cell colours are worked out against this total.
        HuecosTotales = DGV.Rows.Count
        Call CalculaOcupacionYcoloreaCeldas("")

        ' The day-state check receives the shown date and doctor id before EstadoAgendaDia runs.
        cAgenda.AgendaFecha = _vFechaSel
        cAgenda.AgendaIdMedico = C_Medico
        cAgenda.EstadoAgendaDia()

        PreparaInterfaz()

        ' The flag is left True after any presentation. GenerarAgenda clears it before loading a
        ' day, so only a day without a usable template reaches the rebuild branch again.
        presentarCitasSinPlantilla = True
        Return True

    End Function
    ''' <summary>
    ''' Looks up the user by primary key in the shared Usuarios table. DataRowCollection.Find needs
    ''' that table to have a primary key. An unknown id returns "" rather than failing.
    ''' </summary>
    Private Function DevolverInicialesUsuario(valor As Integer) As String
        Dim usuarioRow As DataRow = Nothing
        Dim inicialesUsuario As String = ""

        usuarioRow = DScomun.Tables("Usuarios").Rows.Find(valor)
        If Not usuarioRow Is Nothing Then
            inicialesUsuario = usuarioRow("Iniciales").ToString
        End If

        Return inicialesUsuario
    End Function
    ''' <summary>
    ''' F5 and the day keys call PerformClick on the existing buttons, so the same click handlers
    ''' run as with the mouse. Escape closes the form. End has no action.
    ''' </summary>
    Private Sub FormAgenda_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
                TexBuscar.Focus()
            Case Keys.F5
                BtnRefrescar.PerformClick()
            Case Keys.PageDown
                BtnDiaMas.PerformClick()
            Case Keys.PageUp
                BtnDiaMenos.PerformClick()
            Case Keys.Home
                BtnDiaHoy.PerformClick()
            Case Keys.Escape
                Me.Close()
            Case Keys.End
        End Select

    End Sub
    ''' <summary>
    ''' Applies the configured form colour and label colour. The three counter labels for free,
    ''' taken and arrived slots keep their own colours. Labels and check boxes inside Panel1 are
    ''' recoloured without exception.
    ''' </summary>
    Private Sub FormAgenda_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = My.Settings.ColorFormPrincipal
        For Each ctrl As Control In Me.Controls
            If TypeOf ctrl Is Label Or TypeOf ctrl Is CheckBox Then
                Select Case ctrl.Name
                    Case "LabHuecosLibres", "LabHuecosOcupados", "LabHanLLegado"
                    Case Else
                        ctrl.ForeColor = My.Settings.ColorLabelPrincipal
                End Select
            End If
        Next

        For Each ctrl As Control In Panel1.Controls
            If TypeOf ctrl Is Label Or TypeOf ctrl Is CheckBox Then
                ctrl.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        ' A form named FormAgenda is placed at horizontal offset DesX. Any other name is placed at
        ' the origin.
        If Me.Name = "FormAgenda" Then
            Me.Location = New Point(DesX, 0)
        Else
            Me.Location = New Point(0, 0)
        End If

        ' Height fills the main window's client area minus its menu, tool and status strips and
        ' two 3D border widths. For example, 900 - 24 - 25 - 22 - 2*2 = 825.
        Me.Height = FormMain.ClientSize.Height - FormMain.MenuStrip1.Height - FormMain.ToolStrip1.Height - FormMain.StatusStrip1.Height - SystemInformation.Border3DSize.Width * 2


    End Sub
    ''' <summary>
    ''' Returns True when loading failed and False on success. "OK" gives False. "NO_PLANTILLA_DIA"
    ''' gives False only if a day-specific template exists and the second CambioDia returns "OK".
    ''' Any other result gives True. The wait cursor is restored before returning.
    ''' </summary>
    Public Function CargaFormulario() As Boolean
        Dim retornoError As Boolean = False
        Dim resultadoDia As String = ""

        Me.Cursor = Cursors.WaitCursor

        ' DateTime.MinValue in FechaSel means no date was chosen, so today's date is used.
        If FechaSel = DateTime.MinValue Then
            _vFechaSel = Now.ToShortDateString
        Else
            _vFechaSel = FechaSel
        End If

        ' Reset before each load so the second CambioDia below runs only when this load found a
        ' day-specific template.
        UsarPlantillaDiaEspecifico = False

        ' Fresh helper objects are created on every load, so nothing from a previous agenda
        ' survives through them.
        cAgenda = New ClaseAgenda
        claseAgenda2017 = New ClassAgenda2017

        claseBD = New ClassBD
        ' The agenda owner's short name becomes the window title and the start of the date label.
        ' If the owner is missing, a warning is shown, loading continues, and the name keeps
        ' whatever value it already had.
        Dim titularAgendaRow As DataRow = DScomun.Tables("USUARIOS").Rows.Find(C_Medico)
        If Not titularAgendaRow Is Nothing Then
            titularAgendaNombreCorto = titularAgendaRow("NombreCorto").ToString
            titularAgendaEsMedico = CBool(titularAgendaRow("EsMedico").ToString)
        Else
            MessageBox.Show("No se ha podido recuperar el nombre del titular de la agenda", "Cargando agenda",
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

        'Determinamos si el usuario de la aplicación puede acceder a los partes de producción
        If UsuarioApp.EsMedico Then
            ' The production reports button is shown only to users who are doctors.
            BtnVerPP.Visible = True
        Else
            BtnVerPP.Visible = False
        End If

        'El boton "Próximo paciente" 
        If unPacienteConsulta Then
            BtnProximoPaciente.Visible = True
        Else
            BtnProximoPaciente.Visible = False
        End If
        'Creamos el grid por defecto
        Call GeneraGridPorDefecto()

        ' Alineamos el panel
        PanMarcarComo.Left = (Me.Width - PanMarcarComo.Width) / 2
        ' Dividing with / produces a Double, which is rounded when stored as an integer position.
        ' For example, (1000 - 301) / 2 = 349.5, which is stored as 350.
        PanMarcarComo.Top = (Me.Height - PanMarcarComo.Height) / 2

        PanelObservaciones.Location = New Point(12, 36)

        ' Recording the loaded date lets GenerarAgenda tell a date change from a reload when it
        ' counts days without a template.
        Me.fechaAgendaOld = _vFechaSel


        Me.Text = titularAgendaNombreCorto

        ' The result text is also kept in ResultadoCargaAgendaDia so other code can read why the
        ' load ended as it did.
        resultadoDia = CambioDia()
        ResultadoCargaAgendaDia = resultadoDia

        Select Case resultadoDia
            Case "OK"
                retornoError = False
            Case "NO_PLANTILLA_DIA"
                ' The day-specific template flag is raised only here, which triggers the second
                ' CambioDia below.
                If ComprobarPlantillaDiaEspecifico() Then
                    UsarPlantillaDiaEspecifico = True
                Else
                    retornoError = True
                End If
            Case Else
                retornoError = True
        End Select


        If UsarPlantillaDiaEspecifico Then
            resultadoDia = CambioDia()
            If resultadoDia <> "OK" Then retornoError = True
        End If


        Me.Cursor = Cursors.Default

        Return retornoError


    End Function


    ''' <summary>
    ''' Returns 1 after more than seven date changes in a row found neither template nor
    ''' appointments. It returns 2 if the appointments cannot be read, 3 if a template id exists but
    ''' cannot be built and there are no appointments, 4 if there is no template and no
    ''' appointments, 5 if a day-specific template cannot be built, and 0 otherwise.
    ''' </summary>
    Private Function GenerarAgenda() As Integer
        ' Valores de retorno 
        '------------------------
        '1 Error número de intentos atravesado
        '2 Error recuperando citas
        '3 Error recuperando plantilla de la BD
        '4 No se ha creado plantilla ni hay citas
        '0 Ok
        Dim continuarGenerandoAgenda As Boolean = True

        'La función finaliza por error si después de 7 intentos aún no se ha creado la agenda (Para que no se quede en un bucle infinito)
        If contadorVecesSinPlantilla > 7 Then
            ' Because the counter grows only on date changes that find nothing, the eighth such
            ' change in a row stops here until a successful generation resets it.
            MsgBox(String.Format("No se ha encontrado plantilla alguna para la agenda de {0}", titularAgendaNombreCorto),
                    MsgBoxStyle.Exclamation)
            Return 1

        End If

        ' Cleared before each attempt. It is set again only when the grid must be built from
        ' appointments alone.
        presentarCitasSinPlantilla = False

        ' Appointments are loaded before any template choice, because the fallbacks below decide
        ' by the number of CITAS rows.
        If Not ObtenerCitas() Then
            Return 2
        End If

        If UsarPlantillaDiaEspecifico Then
            If Not GenerarPlantillaBase(0) Then
                Return 5
            End If
        Else ' Obtenemos la plantilla de la BD con nuevas tablas de Plantillas
            ' 2017
            Dim PlantillaId As Integer = 0
            ' A template id of 0 means none is cached, so one is looked up for this doctor and
            ' date and stored. A non-zero cached id is reused without another lookup.
            If Me.plantillaActual = 0 Then
                PlantillaId = claseAgenda2017.ObtenerPlantillaId(C_Medico, Nothing, _vFechaSel)
                Me.plantillaActual = PlantillaId
            Else
                PlantillaId = Me.plantillaActual
            End If

            ' If the template cannot be built, existing appointments still let the day be shown by
            ' generating rows from their hours. With no appointments the result is 3.
            If PlantillaId > 0 Then
                If Not GenerarPlantillaBase(PlantillaId) Then
                    ' No se ha encontrado ninguna plantilla base -> la generamos a partir de las citas existentes
                    ' Comprobamos si tenemos citas en la base de datos, o no
                    If claseBD.dsBD.Tables("CITAS").Rows.Count > 0 Then
                        presentarCitasSinPlantilla = True
                    Else
                        Return 3
                    End If
                End If
            Else
                ' No se ha encontrado ninguna plantilla base -> la generamos a partir de las citas existentes
                If ComprobarPlantillaDiaEspecifico() Then
                    ' A day-specific template is tried when the doctor has no regular template id
                    ' for the date.
                    If Not GenerarPlantillaBase(0) Then
                        Return 5
                    End If
                Else
                    ' There is no planilla de base, so we check for some citas in the database
                    If claseBD.dsBD.Tables("CITAS").Rows.Count > 0 Then
                        presentarCitasSinPlantilla = True
                    Else
                        ' Reloading the same date does not advance the counter. Only moving to a
                        ' new date with nothing to show does.
                        If fechaAgendaOld <> _vFechaSel Then contadorVecesSinPlantilla += 1
                        Return 4
                    End If
                End If
            End If
        End If
        ' The header shows the owner's name, then the weekday in proper case, the day number, the
        ' month name and the year. The names use the current culture, and the Spanish "de" joins
        ' the parts.
        LabFecha.Text = String.Format("{0}. {1}, {2} de {3} de {4}",
                        titularAgendaNombreCorto,
                        StrConv(_vFechaSel.ToString("dddd"), vbProperCase),
                        _vFechaSel.Day.ToString,
                        _vFechaSel.ToString("MMMM"),
                        _vFechaSel.Year.ToString)

        ' Reaching this line means the day was built, so the run of empty days starts again from
        ' zero.
        contadorVecesSinPlantilla = 0
        Return 0

    End Function

End Class
