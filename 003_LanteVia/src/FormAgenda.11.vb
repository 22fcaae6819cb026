' Handles the agenda grid (DGV) actions for the selected row: assigning a chosen patient to a note
' or an appointment, turning a note into an appointment, opening appointment forms, printing an
' invoice and switching days. It also drives the billing panel, which checks the panel's fields,
' opens an invoice or quote form and then writes the edited patient data back through
' pacienteDocumento. Most actions read the current row's cells by column name, call a ClaseAgenda
' method that updates the database and, only when that call succeeds, change the row's cells,
' icons and colours. Appointment changes are also logged through SalvarCitaTXT as a Collection
' whose keys "1" to "9" fix the order of its fields. Form-level state such as _vFechaSel,
' C_Medico, titularAgendaNombreCorto and the hidden labels LabelCitaId and LabelIndiceFila links
' these methods to each other.
Imports System.Data.SqlClient
Imports System.ComponentModel

Imports iTextSharp.text
Imports iTextSharp.text.html

Imports GesFacProMini


Partial Public Class FormAgenda
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Abre formulario de pacientes para permitir seleccionar un paciente donde situar a la cita seleccionada
    ''' </summary>
    Private Sub AbrirSeleccionDePaciente()

        ' The wait cursor is reset only at the end of the method, so an exception on the way
        ' leaves it showing.
        Me.Cursor = Cursors.WaitCursor

        With DGV

            ' RECOGER CADENA DE PACIENTE EXISTENTE
            Dim cadenaPaciente As String
            ' The current row's patient text is kept both to prefill the new patient template and
            ' as the search string for the patients form.
            cadenaPaciente = .CurrentRow.Cells("paciente").Value

            Dim oPacientes As New FormPacientes
            ' modoCaptura makes the patients form return a selection in ePacienteSeleccionado
            ' instead of being used only for browsing.
            oPacientes.vieneDesde = "AGENDA"
            oPacientes.modoCaptura = True
            oPacientes.StartPosition = FormStartPosition.CenterScreen

            ' CREAR PLANTILLA DE PACIENTE
            oPacientes.ePaciente = New ClassEntidadPaciente
            With oPacientes.ePaciente

                ' Phone and mobile are copied from the row only when present, so the template's
                ' own defaults stay in place for empty cells.
                If Not String.IsNullOrEmpty(DGV.CurrentRow.Cells("telefono").Value) Then
                    oPacientes.ePaciente.PacienteTelefono = DGV.CurrentRow.Cells("telefono").Value
                End If

                If Not String.IsNullOrEmpty(DGV.CurrentRow.Cells("movil").Value) Then
                    oPacientes.ePaciente.PacienteMovil = DGV.CurrentRow.Cells("movil").Value
                End If

            End With

            ' CADENA DE PACIENTE
            If Not String.IsNullOrEmpty(cadenaPaciente) Then

                ' SI CONTIENE UNA COMA ENTONCES ESTABLECER APELLIDOS Y NOMBRE
                If InStr(cadenaPaciente, ",") > 0 Then
                    ' The text is split as "Apellidos, Nombre": "García López, Ana" gives surname
                    ' "García López" and name "Ana"; any text after a second comma is ignored.
                    Dim aLreer() As String
                    aLreer = cadenaPaciente.Split(",")
                    oPacientes.ePaciente.PacienteApellidos = aLreer(0).Trim
                    oPacientes.ePaciente.PacienteNombre = aLreer(1).Trim
                Else
                    ' Text without a comma is taken entirely as the surname and the name is left
                    ' unset.
                    oPacientes.ePaciente.PacienteApellidos = cadenaPaciente
                End If

            End If

            ' PREPARAR CADENA DE BÚSQUEDA
            oPacientes.cadenaBusqueda = cadenaPaciente

            ' ShowDialog blocks here until the user closes the patients form, so the code below
            ' runs only after a selection or a cancel.
            oPacientes.ShowDialog()


            ' A cancelled dialog leaves ePacienteSeleccionado as Nothing, and in that case the row
            ' is left unchanged.
            If Not oPacientes.ePacienteSeleccionado Is Nothing Then

                Dim idcita As Integer = 0
                Dim nombrePaciente As String
                ' The grid shows patients as "Apellidos, Nombre"; ConvertirEnPaciente later splits
                ' this same format.
                nombrePaciente = oPacientes.ePacienteSeleccionado.PacienteApellidos & ", " & oPacientes.ePacienteSeleccionado.PacienteNombre

                ' A blank or non-numeric idcita cell counts as 0, which marks the row as a note or
                ' an empty slot, not a stored appointment.
                If IsNumeric(.CurrentRow.Cells("idcita").Value) Then
                    idcita = .CurrentRow.Cells("idcita").Value
                End If

                If idcita = 0 Then
                    ' ES UNA NOTA, COLOCAR PACIENTE EN PANTALLA
                    .CurrentRow.Cells("paciente").Value = nombrePaciente
                    ' The row is filled first because NuevaCita builds the quick appointment from
                    ' these cells.
                    .CurrentRow.Cells("telefono").Value = oPacientes.ePacienteSeleccionado.PacienteTelefono
                    .CurrentRow.Cells("movil").Value = oPacientes.ePacienteSeleccionado.PacienteMovil
                    .CurrentRow.Cells("cp").Value = CStr(oPacientes.ePacienteSeleccionado.PacienteCp)
                    .CurrentRow.Cells("AseguradoraId").Value = CStr(oPacientes.ePacienteSeleccionado.PacienteAseguradoraId)
                    .CurrentRow.Cells("MedicoPreferidoId").Value = CStr(oPacientes.ePacienteSeleccionado.PacienteMedicoId)

                    ' CONVERTIR EN UNA CITA RÁPIDA
                    If Not NuevaCita() Then

                        ' QUITAR LOS DATOS DEL PACIENTE DE LA FILA
                        .CurrentRow.Cells("paciente").Value = Nothing
                        ' When NuevaCita fails, the patient fields are cleared so the row does not
                        ' show a patient it was never booked with.
                        .CurrentRow.Cells("telefono").Value = Nothing
                        .CurrentRow.Cells("movil").Value = Nothing
                        .CurrentRow.Cells("cp").Value = Nothing
                        .CurrentRow.Cells("AseguradoraId").Value = Nothing
                        .CurrentRow.Cells("MedicoPreferidoId").Value = Nothing

                    End If

                Else

                    ' COMPROBAR SI EL PACIENTE ESTABLECIDO ES DEL MÉDICO TITULAR DE LA AGENDA (si la agenda es de médico)
                    If oPacientes.ePacienteSeleccionado.PacienteMedicoId > 0 AndAlso (titularAgendaEsMedico And Not oPacientes.ePacienteSeleccionado.PacienteMedicoId = C_Medico) Then
                        ' This message only informs the user; the update below still goes ahead.
                        MessageBox.Show("Se informa de que el médico preferido del paciente seleccionado no coincide con el titular de la agenda.",
                                        "Comprobando médico preferido",
                                        MessageBoxButtons.OK,
                                        MessageBoxIcon.Information)
                    End If

                    ' ES UNA CITA ACTUALIZAR (si es posible)
                    Dim oAgenda As New ClaseAgenda
                    ' The Hashtable maps the names of appointment fields to their new values;
                    ' ActualizarFragmentosCita writes only the keys it holds.
                    Dim oHashFragmentosCita As Hashtable

                    ' CREAR FRAGMENTO CITADO AL LOG PARA VERIFICAR QUÉ HA HECHO QUÉ
                    If Not CStr(.CurrentRow.Cells("paciente").Value) = nombrePaciente Then

                        ' The change is logged only when the displayed name differs from the
                        ' selected patient's name, so picking the same patient again writes no log
                        ' line.
                        Dim aFragmentoCita As Collection
                        aFragmentoCita = New Collection
                        aFragmentoCita.Add(_vFechaSel.ToShortDateString, "1")                                   ' FECHA
                        aFragmentoCita.Add(idcita.ToString, "2")                                               ' ID CITA
                        aFragmentoCita.Add(.CurrentRow.Cells("hora").Value.ToString, "3")                      ' HORA
                        aFragmentoCita.Add(titularAgendaNombreCorto, "4")                                       ' TÍTULO CON EL QUE SE HA CREADO  LA CITA (USUARIO)
                        aFragmentoCita.Add(nombrePaciente, "5")
                        aFragmentoCita.Add(oPacientes.ePacienteSeleccionado.PacienteTelefono, "6")
                        aFragmentoCita.Add(oPacientes.ePacienteSeleccionado.PacienteMovil, "7")
                        aFragmentoCita.Add("", "8")
                        aFragmentoCita.Add("+ ACTUALIZAR PACIENTE MANUAL POR CAPTURADO", "9")

                        oAgenda.SalvarCitaTXT(aFragmentoCita)
                    End If

                    ' FRAGMENTOS DE CITA A MODIFICAR (puede ser teléfono, movil, paciente, cp, prescriptorId)
                    oHashFragmentosCita = New Hashtable
                    ' Name, postcode, insurer and preferred doctor are always sent, while phone
                    ' and mobile are added below only when not empty.
                    oHashFragmentosCita.Add("Nombre", nombrePaciente)
                    oHashFragmentosCita.Add("cp", oPacientes.ePacienteSeleccionado.PacienteCp)

                    If Not String.IsNullOrEmpty(oPacientes.ePacienteSeleccionado.PacienteTelefono) Then
                        oHashFragmentosCita.Add("telefono", oPacientes.ePacienteSeleccionado.PacienteTelefono)
                    End If

                    If Not String.IsNullOrEmpty(oPacientes.ePacienteSeleccionado.PacienteMovil) Then
                        oHashFragmentosCita.Add("movil", oPacientes.ePacienteSeleccionado.PacienteMovil)
                    End If

                    oHashFragmentosCita.Add("AseguradoraId", oPacientes.ePacienteSeleccionado.PacienteAseguradoraId)
                    oHashFragmentosCita.Add("MedicoPreferidoId", oPacientes.ePacienteSeleccionado.PacienteMedicoId)

                    ' ACTUALIZAR LA CITA EN LA BBDD
                    If oAgenda.ActualizarFragmentosCita(oHashFragmentosCita, idcita) > 0 Then
                        ' ACTUALIZACIÓN OK
                        ' ASIGNAR NUEVOS CAMPOS SOBRE FILA ACTUAL
                        .CurrentRow.Cells("cp").Value = CStr(oPacientes.ePacienteSeleccionado.PacienteCp)
                        ' The row takes the selected patient's phone and mobile even when they are
                        ' empty, although empty values were left out of the update.
                        .CurrentRow.Cells("paciente").Value = nombrePaciente
                        .CurrentRow.Cells("telefono").Value = oPacientes.ePacienteSeleccionado.PacienteTelefono
                        .CurrentRow.Cells("movil").Value = oPacientes.ePacienteSeleccionado.PacienteMovil
                        .CurrentRow.Cells("AseguradoraId").Value = CStr(oPacientes.ePacienteSeleccionado.PacienteAseguradoraId)
                        .CurrentRow.Cells("MedicoPreferidoId").Value = CStr(oPacientes.ePacienteSeleccionado.PacienteMedicoId)
                    End If

                End If ' ES CITA O NOTA??

            End If '  hay paciente seleccionado

            ' The patients form is disposed only after its ePacienteSeleccionado has been read.
            oPacientes.Dispose()

        End With 'DGV

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Passing False closes the billing panel without copying the edited fields into the patient.
    ''' </summary>
    Private Sub BtnCerrar_Click(sender As Object, e As EventArgs) Handles BtnCerrar.Click
        SalirPanelNuevaFactura(False)
    End Sub

    ''' <summary>
    ''' Sale del panel de facturación actualizando los datos del paciente desde la entidad paciente documento
    ''' </summary>
    ''' <param name="actualizar">Indica si se actualizarán los datos del paciente</param>
    Private Sub SalirPanelNuevaFactura(actualizar As Boolean)

        ' With actualizar True, the panel's text boxes are copied into
        ' pacienteDocumento.EntidadPaciente before ActualizarDatosPacienteDesdeNuevaFactura is
        ' called.
        If actualizar Then

            ' ACTUALIZAR DATOS PACIENTE
            With pacienteDocumento

                .EntidadPaciente.PacienteNif = TexNIF.Text
                .EntidadPaciente.PacienteNombre = TexNombre.Text
                .EntidadPaciente.PacienteDireccion = Texdireccion.Text
                .EntidadPaciente.PacienteCpostal = TexCpostal.Text
                .EntidadPaciente.PacienteLocalidad = TexLocalidad.Text
                .EntidadPaciente.PacienteProvincia = TexProvincia.Text
                .EntidadPaciente.PacienteTelefono = TexTelefono.Text
                .EntidadPaciente.PacienteMovil = TexMovil.Text

                ' ENVIAR DATOS ACTUALIZADOS
                .ActualizarDatosPacienteDesdeNuevaFactura()
            End With

        End If


        ' Whatever the argument, the panel is hidden and the agenda controls are enabled again.
        PanelNuevaFactura.Visible = False
        HabilitaOnoInterfaz(True)
    End Sub

    ''' <summary>
    ''' Returns True when a check fails and billing must stop, and False when all checks pass.
    ''' </summary>
    Private Function ComprobarAntesFactura() As Boolean

        ' SI HAY ALGO PARA SALVAR, PODEMOS MARCARLA COMO CITA
        Dim aviso As String
        ' Builds one contact string from the phones: " 912 " and "600" give "912 600"; if both are
        ' blank it stays empty and the first check fails.
        If (Trim(TexTelefono.Text).Length > 0) Then
            aviso = Trim(TexTelefono.Text)
            If (Trim(TexMovil.Text).Length > 0) Then
                aviso &= " " & Trim(TexMovil.Text)
            End If
        Else
            aviso = Trim(TexMovil.Text)
        End If

        ' COMPROBACIONES (TELÉFONO-DNI-CUENTA)
        If String.IsNullOrEmpty(aviso) Then
            MsgBox("Es obligatorio al menos un teléfono.", MsgBoxStyle.Information, "Atención")
            Return True
        ElseIf Trim(TexNIF.Text) = "" Then

            ' Focus is moved to the NIF box so the user can fill it in at once.
            MsgBox("El DNI, NIF o cualquier otro identificador fiscal es obligatorio.", MsgBoxStyle.Information, "Atención")
            TexNIF.Focus()
            Return True

        ElseIf CInt(LabelCuentaId.Text) = 0 Then

            ' The account check expects LabelCuentaId to hold a number; a value of 0 means no
            ' account is linked.
            MsgBox("El paciente no tiene cuenta contable asociada." & vbNewLine & "Acuda a la ficha del paciente y asigne una cuenta contable.", MsgBoxStyle.Information, "Atención")
            Return True

        Else
            Return False
        End If

    End Function

    Private Sub BtnFacturar_Click(sender As Object, e As EventArgs) Handles BtnFacturar.Click

        ' Every exit path below sets the cursor back to the default.
        Me.Cursor = Cursors.WaitCursor

        ' COMPROBACIONES PREVIAS (TELÉFONOS, DOCUMENTO, CUENTA)
        If ComprobarAntesFactura() Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If


        ' CONSTRUIR DOCUMENTO: FACTURA-PRESUPUESTO     
        If BtnFacturar.Text = "FACTURA" Then

            ' PRESENTAR DOCUMENTO DE FACTURACIÓN
            Dim oFactura As New FormDFactura
            ' The button caption chooses the document: "FACTURA" opens an invoice, and any other
            ' caption opens a quote.
            oFactura.ModoModal = True
            oFactura.StartPosition = FormStartPosition.CenterScreen

            oFactura.quienLlama = "GESFACPROMINI"
            ' The invoice is linked to the agenda owner (C_Medico) and to the logged-in user.
            oFactura.cFactura.entidad.IdOperario = C_Medico
            oFactura.cFactura.entidad.IdUsuario = UsuarioApp.Id

            ' Name, NIF and address fields are sent in upper case, while phones and postcode are
            ' sent as typed.
            oFactura.eTitularDesdeVinculada.Id = LabelCuentaId.Text
            oFactura.eTitularDesdeVinculada.Nif = UCase(TexNIF.Text)
            oFactura.eTitularDesdeVinculada.NombreRazon = UCase(TexNombre.Text)

            oFactura.eTitularDesdeVinculada.Telefono = TexTelefono.Text
            oFactura.eTitularDesdeVinculada.Movil = TexMovil.Text

            oFactura.eTitularDesdeVinculada.Direccion = UCase(Texdireccion.Text)
            oFactura.eTitularDesdeVinculada.Localidad = UCase(TexLocalidad.Text)
            oFactura.eTitularDesdeVinculada.Postal = TexCpostal.Text
            oFactura.eTitularDesdeVinculada.Provincia = UCase(TexProvincia.Text)

            ' AÑADIR NOTAS ASOCIADAS SI CORRESPONDE
            If TextBoxMenor.Visible Then
                ' The note about a minor is added only when TextBoxMenor is visible.
                oFactura.cFactura.entidad.NotasPublicas = String.Format("CONSULTA MÉDICA REALIZADA AL MENOR {0}", TextBoxMenor.Text)
            End If

            oFactura.ShowDialog()

            ' An invoice Id greater than zero after the dialog shows that the invoice was saved;
            ' only then is the appointment marked as billed.
            If oFactura.cFactura.entidad.Id > 0 And BtnFacturar.Text = "FACTURA" Then
                ' ACTUALIZAR FICHA PARA MOSTRAR COMO FACTURA EMITIDA
                ActualizarCitaFacturada(oFactura.cFactura.entidad.Id)
            End If

            oFactura.Dispose()

        Else

            ' ES PRESUPUESTO
            Dim oPresupuesto As New FormDPresupuesto
            ' Unlike an invoice, a quote does not set IdOperario and does not mark the appointment
            ' afterwards.
            oPresupuesto.ModoModal = True
            oPresupuesto.StartPosition = FormStartPosition.CenterScreen
            oPresupuesto.cPresupuesto.entidad.IdUsuario = UsuarioApp.Id

            oPresupuesto.eTitularDesdeVinculada.Id = LabelCuentaId.Text
            oPresupuesto.eTitularDesdeVinculada.Nif = UCase(TexNIF.Text)
            oPresupuesto.eTitularDesdeVinculada.NombreRazon = UCase(TexNombre.Text)

            oPresupuesto.eTitularDesdeVinculada.Telefono = TexTelefono.Text
            oPresupuesto.eTitularDesdeVinculada.Movil = TexMovil.Text

            oPresupuesto.eTitularDesdeVinculada.Direccion = UCase(Texdireccion.Text)
            oPresupuesto.eTitularDesdeVinculada.Localidad = UCase(TexLocalidad.Text)
            oPresupuesto.eTitularDesdeVinculada.Postal = TexCpostal.Text
            oPresupuesto.eTitularDesdeVinculada.Provincia = UCase(TexProvincia.Text)

            ' AÑADIR NOTAS ASOCIADAS SI CORRESPONDE
            If TextBoxMenor.Visible Then
                oPresupuesto.cPresupuesto.entidad.NotasPublicas = String.Format("CONSULTA MÉDICA REALIZADA AL MENOR {0}", TextBoxMenor.Text)
            End If

            ' PRESENTAR DOCUMENTO DE PRESUPUESTO
            oPresupuesto.ShowDialog()

            ' The quote's result is not checked; the panel is closed the same way in both
            ' branches.
            oPresupuesto.Dispose()

        End If


        ' The panel's patient data is saved even if the user cancelled the invoice or quote form.
        SalirPanelNuevaFactura(True)
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Relies on LabelCitaId and LabelIndiceFila holding the appointment id and the grid row index
    ''' of the appointment being billed; both are converted from their label text.
    ''' </summary>
    Private Sub ActualizarCitaFacturada(idFactura As Integer)

        ' VOLVER A RECUPERAR FICHA DE CITA Y ACTUALIZAR PARA PRESENTAR COMO FACTURADA
        Dim oAgenda As New ClaseAgenda
        ' The grid row is changed only after the database accepts the link between the appointment
        ' and the invoice.
        If oAgenda.ActualizarIdDocumento(LabelCitaId.Text, idFactura) Then

            ' ACTUALIZAR FILA EN LA AGENDA, COLOR Y ESTADO
            With DGV
                .Rows(LabelIndiceFila.Text).Cells("id_documento").Value = idFactura
                ' State 4 is written to the database through ActualizarEstado, and the same value
                ' 4 is used for estadoFinal, the llego tag and the image index.
                ActualizarEstado(LabelCitaId.Text, 4, False)
                .Rows(LabelIndiceFila.Text).Cells("estadoFinal").Value = "4"
                .Rows(LabelIndiceFila.Text).Cells("llego").Value = ImageList1.Images(4)
                .Rows(LabelIndiceFila.Text).Cells("llego").Tag = "4"
                ' Together with image 4, the DarkSeaGreen background marks the row as billed.
                .Rows(LabelIndiceFila.Text).Cells("llego").Style.BackColor = Color.DarkSeaGreen
            End With

        End If

    End Sub

    ''' <summary>
    ''' True enables and False disables the same fixed set of agenda controls and the grid;
    ''' SalirPanelNuevaFactura calls it with True to restore them.
    ''' </summary>
    Private Sub HabilitaOnoInterfaz(ByRef op As Boolean)

        BtnBuscarPaciente.Enabled = op
        BtnPaciente.Enabled = op
        BtnVerPP.Enabled = op
        BtnProximoPaciente.Enabled = op
        ButtonImprimirFactura.Enabled = op
        DGV.Enabled = op
        BtnRefrescar.Enabled = op
        BtnDiaHoy.Enabled = op
        BtnDiaMas.Enabled = op
        BtnDiaMenos.Enabled = op
        BtnAlmanaque.Enabled = op
        ButtonPermutarModoAgenda.Enabled = op
        ButtonBloquear.Enabled = op
        ButtonObservaciones.Enabled = op
        BtnImprimir.Enabled = op
        TexBuscar.Enabled = op
        ButtonDetalleCita.Enabled = op

    End Sub

    ''' <summary>
    ''' Turns a stored note into a patient appointment, but only when the row has an idcita above 0,
    ''' an estadoFinal of "NOTA" and a patient value.
    ''' </summary>
    Private Sub ConvertirEnPaciente()

        ' COMPROBAR QUE EL DATAGRID VIEW TIENE UN PACIENTE SELECCIONADO
        Dim idcita As Integer = 0

        ' A non-numeric idcita leaves 0, which fails the check below, so nothing happens.
        If IsNumeric(DGV.CurrentRow.Cells("idcita").Value) Then
            idcita = DGV.CurrentRow.Cells("idcita").Value
        End If

        ' COMPROBAR SI HAY NOMBRE DE PACIENTE A CITAR
        If (idcita > 0 And CStr(DGV.CurrentRow.Cells("estadoFinal").Value) = "NOTA") AndAlso DGV.CurrentRow.Cells("paciente").Value IsNot Nothing Then

            ' ... y si la cadena de paciente está en el formato adecuado (separada por "," y con dos subcadenas (apellidos-nombre)
            Dim listaNombrePaciente() As String = DGV.CurrentRow.Cells("paciente").Value.ToString.Split(",")

            ' Exactly two parts are required: "Pérez, Luis" passes, while "Pérez" or "Pérez, Luis,
            ' Jr" are rejected.
            If Not listaNombrePaciente.Length = 2 Then
                MessageBox.Show("La cadena de texto que representa al paciente no tiene el formato adecuado (Apellidos, Nombre).",
                            "Comprobaciones",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Information)
                Exit Sub
            End If

            ' ACTIVAR CITA
            Dim oAgenda As New ClaseAgenda
            ' GuardarCitaComo returning more than zero is treated as success; the row is reset to
            ' state "0" only after that.
            If oAgenda.GuardarCitaComo(idcita, "PACIENTE") > 0 Then

                ' estadoFinal, estadoModoCitacion and the llego tag all go back to "0", matching
                ' llego image 0.
                DGV.CurrentRow.Cells("estadoFinal").Value = "0"
                DGV.CurrentRow.Cells("estadoModoCitacion").Value = "0"
                DGV.CurrentRow.Cells("llego").Tag = "0"
                DGV.CurrentRow.Cells("llego").Value = ImageList1.Images(0)
                DGV.CurrentRow.Cells("ColorLedBtn").Value = My.Resources.Led16rosa             ' reiniciamos el icono junto a los botones 
                DGV.CurrentRow.Cells("ColorLedBtn").Tag = "0"


                ' CREAR FRAGMENTO CITADO AL LOG, PARA VERIFICAR QUÉ HA HECHO Y QUIÉN
                Dim aFragmentoCita As Collection
                ' The log entry marked "+ ALTA" takes its values straight from the grid cells,
                ' including motivoC in slot 8.
                aFragmentoCita = New Collection
                aFragmentoCita.Add(_vFechaSel.ToShortDateString, "1")           ' FECHA
                aFragmentoCita.Add(idcita, "2")                                 ' ID CITA
                aFragmentoCita.Add(DGV.CurrentRow.Cells("hora").Value, "3")                         ' HORA
                aFragmentoCita.Add(titularAgendaNombreCorto, "4")                                             ' MÉDICO CON EL QUE SE HA CREADO LA CITA 
                aFragmentoCita.Add(DGV.CurrentRow.Cells("paciente").Value, "5")
                aFragmentoCita.Add(DGV.CurrentRow.Cells("telefono").Value, "6")
                aFragmentoCita.Add(DGV.CurrentRow.Cells("movil").Value, "7")
                aFragmentoCita.Add(DGV.CurrentRow.Cells("motivoC").Value, "8")
                aFragmentoCita.Add("+ ALTA", "9")

                oAgenda.SalvarCitaTXT(aFragmentoCita)

                ' RECALCULAR OCUPACIÓN Y COLOREAR LAS FILAS SELECCIONADAS
                CalculaOcupacionYcoloreaCeldas("SOLO FILAS SELECCIONADAS")
                ' Only the selected rows are recoloured and counted again, so the rest of the grid
                ' keeps its current display.
                oAgenda = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Prints the invoice linked to the current appointment; a read-only row or a non-numeric
    ''' idcita only gives a beep.
    ''' </summary>
    Private Sub ButtonImprimirFactura_Click(sender As Object, e As EventArgs) Handles ButtonImprimirFactura.Click

        Dim idcita As Integer = 0
        Dim idFactura As Integer = 0
        Dim oAgenda As New ClaseAgenda

        If DGV.CurrentRow.ReadOnly Then
            Beep()
            Exit Sub
        End If

        If IsNumeric(DGV.CurrentRow.Cells("idcita").Value) Then

            idcita = DGV.CurrentRow.Cells("idcita").Value

            ' id_documento is used only when it is a number greater than zero; otherwise 0 is
            ' passed, and ImprimirFactura decides how to handle an unbilled appointment.
            If IsNumeric(DGV.CurrentRow.Cells("id_documento").Value) AndAlso CInt(DGV.CurrentRow.Cells("id_documento").Value) > 0 Then
                idFactura = DGV.CurrentRow.Cells("id_documento").Value
            End If

            ' A False result is reported to the user as an appointment that has not been billed.
            If Not oAgenda.ImprimirFactura(idcita, idFactura) Then
                ' AVISAR DE QUE NO ESTÁ FACTURADA
                MsgBox("No es posible imprimir la cita seleccionada porque no está facturada.", MsgBoxStyle.Information)
            End If
        Else
            Beep()
        End If

        oAgenda = Nothing

    End Sub

    ''' <summary>
    ''' Both menu entries open the appointment form with time selection enabled, so the user can
    ''' pick a time other than the row's.
    ''' </summary>
    Private Sub CitarOtraHoraToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CitarOtraHoraToolStripMenuItem.Click
        CitarUno(True)
    End Sub

    Private Sub TsmiCitarOtraHora_Click(sender As Object, e As EventArgs) Handles TsmiCitarOtraHora.Click
        CitarUno(True)
    End Sub

    ''' <summary>
    ''' Opens FormCita prefilled with the selected date, the row's time, the agenda owner and the
    ''' current interval; seleccionarHora tells the form whether the user may change the time.
    ''' </summary>
    Private Sub CitarUno(seleccionarHora As Boolean)

        Dim horaSeleccionada As String = ""

        With DGV

            ' COMPROBACIONES PREVIAS
            If Not seleccionarHora AndAlso .CurrentRow.Cells("hora").Value Is Nothing Then
                Beep()
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor

            ' The row's time is still read when seleccionarHora is True and is used as the form's
            ' starting time.
            horaSeleccionada = .CurrentRow.Cells("hora").Value.ToString

            Dim oFormCita As FormCita

            oFormCita = New FormCita

            ' ENVIAR DATOS A FORM CITA
            oFormCita.EntidadCita.Fecha = _vFechaSel
            oFormCita.EntidadCita.Hora = horaSeleccionada
            oFormCita.EntidadCita.Medico = C_Medico
            oFormCita.titularAgendaNombre = titularAgendaNombreCorto
            oFormCita.seleccionarHora = seleccionarHora
            ' FechaAlta and FechaModifica get the same timestamp from Now, in short date and short
            ' time form.
            oFormCita.EntidadCita.FechaAlta = String.Format("{0} {1}", Now.ToShortDateString, Now.ToShortTimeString)
            oFormCita.EntidadCita.FechaModifica = String.Format("{0} {1}", Now.ToShortDateString, Now.ToShortTimeString)

            ' SABER SI ES CITA DE UN MÉDICO
            oFormCita.EntidadCita.EsMedico = titularAgendaEsMedico

            ' ESTABLECER EL INTERVALO
            oFormCita.Intervalo = claseAgenda2017.Intervalo

            ' ShowDialog blocks until FormCita closes; SeleccionOK then says whether an
            ' appointment was saved.
            oFormCita.ShowDialog()

            If oFormCita.SeleccionOK Then

                ' The row index is saved before RecargarAgenda rebuilds the grid, and is used
                ' afterwards to select and scroll back to the same position.
                Dim ultimaFilaSeleccionada As Integer = .CurrentRow.Index
                RecargarAgenda()

                ' SI SE HA MANTENIDO LA CITA SITUARSE EN LA FILA ORIGINAL
                .Rows(ultimaFilaSeleccionada).Selected = True
                ' Setting CurrentCell as well as Selected makes CurrentRow point to the restored
                ' row for later actions.
                .CurrentCell = .Rows(ultimaFilaSeleccionada).Cells(0)
                .FirstDisplayedScrollingRowIndex = ultimaFilaSeleccionada

            End If

            oFormCita.Dispose()

            Me.Cursor = Cursors.Default
        End With

    End Sub

    ''' <summary>
    ''' Comprueba si hay una plantilla para el día seleccionado con el médico indicado    
    ''' </summary>
    ''' <returns></returns>
    Private Function ComprobarPlantillaDiaEspecifico() As Boolean

        ' Returns True only when the query gives exactly one template row; zero or several rows,
        ' or Nothing, return False.
        Dim resp As Boolean = False

        tPlantillaDiaEspecifico = New DataTable
        tPlantillaDiaEspecifico = claseAgenda2017.ComprobarPlantillaDiaEspecifico(_vFechaSel, C_Medico)

        If Not tPlantillaDiaEspecifico Is Nothing AndAlso tPlantillaDiaEspecifico.Rows.Count = 1 Then

            Dim oRow As DataRow
            oRow = tPlantillaDiaEspecifico.Rows(0)


            ' CARGAR DATOS DE LA PLANTILLA ESPECÍFICA
            claseAgenda2017.PlantillaDiaEspecifico = New Hashtable                                             ' PLANTILLA_ESPECIFICA
            ' The template's Id, start, end, interval and huecos values are copied into
            ' claseAgenda2017.PlantillaDiaEspecifico under fixed keys.
            claseAgenda2017.PlantillaDiaEspecifico.Add("id", oRow.Item("Id"))
            claseAgenda2017.PlantillaDiaEspecifico.Add("desde", oRow.Item("PlantillaDesde"))
            claseAgenda2017.PlantillaDiaEspecifico.Add("hasta", oRow.Item("PlantillaHasta"))
            claseAgenda2017.PlantillaDiaEspecifico.Add("intervalo", oRow.Item("PlantillaIntervalo"))
            claseAgenda2017.PlantillaDiaEspecifico.Add("huecos", oRow.Item("PlantillaHuecos"))
            ' AgendaDiaEspecifico is set here only on success; this function never sets it back to
            ' False.
            AgendaDiaEspecifico = True                                                              ' agenda del dia especifico

            resp = True

        End If


        Return resp

    End Function

    ''' <summary>
    ''' Cambia la agenda al día seleccionado    
    ''' </summary>
    ''' <returns></returns>
    Private Function CambiarDeDia(operacion As Integer) As Boolean

        ' operacion 1 moves one day forward, -1 one day back and 0 jumps to today; any other value
        ' keeps the date and only reloads it.
        Dim resp As Boolean = False
        Dim estado As String = ""

        Me.Cursor = Cursors.WaitCursor

        Try

            ' The day-template flag, the counter and the weekly template are reset before loading,
            ' so a template from the previous day does not carry over.
            UsarPlantillaDiaEspecifico = False
            contadorVecesSinPlantilla = 0
            plantillaActual = 0

            Select Case operacion
                Case 1
                    _vFechaSel = DateAdd(DateInterval.Day, 1, _vFechaSel)
                    ' Assigning the short date string back to the date drops the time of day, so
                    ' the selected date always falls at midnight.
                    _vFechaSel = _vFechaSel.ToShortDateString
                Case -1
                    _vFechaSel = DateAdd(DateInterval.Day, -1, _vFechaSel)
                    _vFechaSel = _vFechaSel.ToShortDateString
                Case 0
                    _vFechaSel = Now.ToShortDateString
            End Select

            ' CARGAR LA AGENDA DEL DÍA SELECCIONADO
            estado = CambioDia()

            ' CambioDia reports its result as a text code: "OK" gives True, "ERROR_OBTENER_CITAS"
            ' shows a message, and any other code returns False with no message.
            If estado = "OK" Then
                resp = True
            ElseIf estado = "ERROR_OBTENER_CITAS" Then
                MessageBox.Show(String.Format("Error al obtener las citas para la fecha {0}.", _vFechaSel.ToShortDateString),
                                "Cargando agenda",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)

            End If

        Catch ex As Exception
            ' Exceptions are shown to the user and also saved with SalvarError, so a failed day
            ' change returns False instead of crashing.
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
            SalvarError("FrmAgenda2018 :: CambiarDeDia" & vbNewLine & ex.Message)
        End Try

        Me.Cursor = Cursors.Default

        Return resp

    End Function

    ''' <summary>
    ''' Keeps the observations panel the same size as the grid, and reapplies the column layout when
    ''' the window leaves the maximized state with a mode other than the normal one.
    ''' </summary>
    Private Sub FormAgenda_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        ' evitarEvento is True while MostrarOcultarColumnas runs, so any Resize raised during that
        ' call returns at once.
        If evitarEvento Then Exit Sub

        If PanelObservaciones.Visible Then
            PanelObservaciones.Width = DGV.Width
            PanelObservaciones.Height = DGV.Height
        End If

        ' GUARDAR EL MODO DE VISUALIZACIÓN DE LA AGENDA AL MINIMIZAR
        If operacionAnterior = "MAXIMIZADA" AndAlso Not modoAgendaNormal = modoAgenda Then

            evitarEvento = True

            ' RECARGAR COLUMNAS SI ES NECESARIO
            MostrarOcultarColumnas()

            evitarEvento = False

        End If

        Dim miform As Form = sender

        ' A minimized window changes neither value, so operacionAnterior keeps the last maximized
        ' or normal state.
        If miform.WindowState = FormWindowState.Maximized Then
            operacionAnterior = "MAXIMIZADA"
        ElseIf miform.WindowState = FormWindowState.Normal Then
            operacionAnterior = "NORMAL"
        End If

    End Sub

    Private Sub DetalleCitaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DetalleCitaToolStripMenuItem.Click
        DetalleCita()
    End Sub

    Private Sub ConvertirEnPacienteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConvertirEnPacienteToolStripMenuItem.Click
        ConvertirEnPaciente()
    End Sub

    ''' <summary>
    ''' Chooses the action from the selection: one empty slot opens a new appointment, one booked
    ''' row opens its detail, and several rows become a multiple appointment when allowed.
    ''' </summary>
    Private Sub ButtonDetalleCita_Click(sender As Object, e As EventArgs) Handles ButtonDetalleCita.Click

        With DGV

            ' SI NO HAY FILAS, SALIR
            If .SelectedRows.Count = 0 Then Exit Sub
            Dim numFilasSeleccionadas As Integer = .SelectedRows.Count

            ' ***************************************************
            ' ****************  0 FILAS SELECCIONADAS **************
            ' ***************************************************
            If numFilasSeleccionadas = 0 Then
                Exit Sub
            End If


            ' ***************************************************
            ' ****************  1 FILA SELECCIONADA **************
            ' ***************************************************
            If numFilasSeleccionadas = 1 Then

                ' An idcita of 0 marks an empty slot, so the appointment form opens at the row's
                ' own time without time selection.
                If CInt(.CurrentRow.Cells("idcita").Value) = 0 Then

                    ' SI LA FILA NO ESTÁ CITADA, MARCAR HORA DISPONIBLE Y MOSTRAR AGENDA DE PACIENTES
                    CitarUno(False)
                    Exit Sub

                End If

                ' MÉTODO CLÁSICO
                DetalleCita()
                Exit Sub

            End If


            ' *******************************************************
            ' ****************  MÁS DE 1 FILAS SELECCIONADAS **************
            ' *******************************************************

            If Not String.IsNullOrEmpty(EsPosibleMultiSeleccion()) Then

                ' ESTABLECER LAS CITAS SELECCIONADAS COMO CITAS MÚLTIPLES
                CrearMultiCita()

            End If

        End With

    End Sub

    ''' <summary>
    ''' Comprueba si una hora seleccionada (parámetro horaSeleccionada) está disponible. En caso de que no lo esté, mostrará un mensaje de error
    ''' </summary>
    ''' <param name="horaSeleccionada">Cadena de hora a comprobar</param>
    ''' <returns>TRUE si no está libre, FALSE si está disponible</returns>
    Private Function ComprobarHoraDisponible(horaSeleccionada As String) As Boolean

        ' COMPROBAR QUE LA HORA ESTÁ DISPONIBLE PARA CITAR
        If ComprobarHoraCitaLibre(_vFechaSel, horaSeleccionada, horaSeleccionada, C_Medico, "0") > 0 Then

            MessageBox.Show(String.Format("La hora seleccionada ({0}) ya figura como asignada.", horaSeleccionada),
                            "Comprobando hora disponible...",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Warning)

            Return True

        Else

            Return False

        End If

    End Function

    ''' <summary>
    ''' Delegates to JustificanteAsistencia.
    ''' </summary>
    Private Sub ButtonJustificante_Click(sender As Object, e As EventArgs) Handles ButtonJustificante.Click
        JustificanteAsistencia()
    End Sub

End Class
