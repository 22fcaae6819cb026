' Handles actions on the agenda form. It can print an attendance certificate for the selected
' appointment, open the day-template editor for an extra interval or a specific-day template,
' change appointment states from context menu items, and sell vouchers or gift cards from the
' invoice panel. Most actions read the current DGV row by column name (idcita, estadoFinal,
' paciente, cp, id_documento) and shared form state such as _vFechaSel, C_Medico and
' claseAgenda2017.PlantillaDiaEspecifico. State changes are skipped when the row already has a
' linked document. Template edits end by reloading the agenda or closing the form.
Imports System.Data.SqlClient
Imports GesFacProMini

Partial Public Class FormAgenda
    Inherits System.Windows.Forms.Form


    Private Delegate Sub RefrescarAgenda()

    ''' <summary>
    ''' Builds an attendance certificate for the selected row and opens the generated result. It
    ''' returns silently when the row has no appointment id (Nothing or 0), when estadoFinal is NOTA
    ''' or CERRADA, or when the patient name is blank or contains two consecutive single quotes.
    ''' Each early exit resets the cursor that was set to waiting at the start.
    ''' </summary>
    Private Sub JustificanteAsistencia()

        Me.Cursor = Cursors.WaitCursor
        Dim Nombre As String = ""
        Dim NIF As String = ""
        Dim Sexo As String = ""
        Dim noExisteFichaPaciente As Boolean = False

        If DGV.CurrentRow.Cells("idcita").Value Is Nothing Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        If CType(DGV.CurrentRow.Cells("idcita").Value, Integer) = 0 Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        If DGV.CurrentRow.Cells("estadoFinal").Value IsNot Nothing Then
            If (CType(DGV.CurrentRow.Cells("estadoFinal").Value, String) = "NOTA" Or
                CType(DGV.CurrentRow.Cells("estadoFinal").Value, String) = "CERRADA") Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        End If

        ' If the paciente cell is Nothing, none of these checks run and noExisteFichaPaciente
        ' stays False, so the patient-record path below reads the cp cell.
        If DGV.CurrentRow.Cells("paciente").Value IsNot Nothing Then

            If InStr(CType(DGV.CurrentRow.Cells("paciente").Value, String), "''") > 0 Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            If String.IsNullOrEmpty(CType(DGV.CurrentRow.Cells("paciente").Value, String).Trim) Then
                Me.Cursor = Cursors.Default
                Exit Sub
            Else
                'buscar paciente
                If String.IsNullOrEmpty(CType(DGV.CurrentRow.Cells("cp").Value, String)) Then
                    noExisteFichaPaciente = True
                Else
                    If CType(DGV.CurrentRow.Cells("cp").Value, Integer) = 0 Then
                        noExisteFichaPaciente = True
                    End If
                End If

                If noExisteFichaPaciente Then

                    If MessageBox.Show("El paciente no ha sido seleccionado del fichero." & Chr(13) & Chr(10) & "¿Desea continuar de todas formas?",
                                            "Confirmar",
                                            MessageBoxButtons.YesNo,
                                            MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                End If
            End If
        End If

        Dim resultado As KeyValuePair(Of Boolean, String)
        If noExisteFichaPaciente Then
            Nombre = CType(DGV.CurrentRow.Cells("paciente").Value, String)
        Else
            Dim Paciente As New ClasePaciente
            Paciente.EntidadPaciente.PacienteCp = CType(DGV.CurrentRow.Cells("cp").Value, Integer)
            ' When the patient record is found, the name is Nombre plus a space plus Apellidos.
            ' Sex defaults to "H" when the column is DBNull. If no row comes back, the user is
            ' told and nothing is generated.
            Dim row As DataRow = Paciente.ObtenerDatosPaciente()
            If row IsNot Nothing Then
                Nombre = CStr(row("Nombre")) & " " & CStr(row("Apellidos"))
                NIF = CStr(row("NIF"))
                Sexo = "H"
                If Not IsDBNull(row("Sexo")) Then
                    Sexo = CType(row("Sexo"), String)
                End If
            Else
                MsgBox("No se ha podido obtener los datos del paciente.", MsgBoxStyle.Information)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        End If

        Dim Justificante As New ClassPDF
        ' The certificate is dated with the agenda's selected day in short date format, not with a
        ' date from the appointment row. The file is opened only when the returned pair's Key is
        ' True.
        resultado = Justificante.JustificanteAsistencia(Nombre, NIF, Sexo, _vFechaSel.ToShortDateString)
        If resultado.Key Then
            Process.Start(resultado.Value)
        End If
        Me.Cursor = Cursors.Default

    End Sub


    ''' <summary>
    ''' Refuses to add an interval when the agenda is already of the specific-day type. Otherwise it
    ''' opens FormPlantillaDia in INTERVALO mode, based on the current template. Any non-empty
    ''' BorradoActualizado result clears the cached specific-day template and reloads, so the reload
    ''' reads the template again instead of using the stale Hashtable.
    ''' </summary>
    Private Sub ButtonSubPlantilla_Click(sender As Object, e As EventArgs) Handles ButtonSubPlantilla.Click

        If AgendaDiaEspecifico Then
            MessageBox.Show("No puede añadir un intervalo a la agenda si ya es de tipo " &
                            "día específico. En su lugar modifique la plantilla del día específico.", "Comprobaciones",
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        Dim F2 As New FormPlantillaDia
        F2.Fecha = _vFechaSel
        F2.Medico = titularAgendaNombreCorto
        F2.MedicoId = C_Medico
        F2.TipoPlantilla = "INTERVALO"
        F2.IdPlantillaBase = plantillaActual

        'añadir intervalo extra
        If AgendaIntervaloExtra Then

            ' The new Hashtable is replaced at once by the shared one, so the dialog gets the same
            ' Hashtable instance that claseAgenda2017 holds.
            F2.PlantillaDiaEspecifico = New Hashtable
            F2.PlantillaDiaEspecifico = claseAgenda2017.PlantillaDiaEspecifico
        End If

        F2.ShowDialog()
        If Not String.IsNullOrEmpty(F2.BorradoActualizado) Then
            claseAgenda2017.PlantillaDiaEspecifico = Nothing
            RecargarAgenda()
        End If
        F2.Dispose()
        Me.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Opens the day-template dialog with the current specific-day template, which may be Nothing.
    ''' ACTUALIZADO reloads the agenda and BORRADO closes this form. Any other non-empty value only
    ''' disposes the dialog.
    ''' </summary>
    Private Sub ButtonDiaEspecifico_Click(sender As Object, e As EventArgs) Handles ButtonDiaEspecifico.Click

        Me.Cursor = Cursors.WaitCursor
        Dim F2 As New FormPlantillaDia()
        F2.PlantillaDiaEspecifico = New Hashtable
        F2.PlantillaDiaEspecifico = claseAgenda2017.PlantillaDiaEspecifico
        F2.Fecha = _vFechaSel
        F2.Medico = titularAgendaNombreCorto
        F2.MedicoId = C_Medico
        F2.ShowDialog()

        'Borrar Plantilla Actual
        If Not String.IsNullOrEmpty(F2.BorradoActualizado) Then
            If F2.BorradoActualizado = "ACTUALIZADO" Then
                RecargarAgenda()
            ElseIf F2.BorradoActualizado = "BORRADO" Then
                Close()
            End If
        End If
        F2.Dispose()
        Me.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Asks claseAgenda2017 for extra-interval rows for the selected date and doctor. Exactly one
    ''' row fills PlantillaDiaEspecifico with the keys id, desde, hasta, intervalo and huecos, sets
    ''' AgendaIntervaloExtra and returns True. A Nothing table, zero rows or several rows return
    ''' False and leave the earlier Hashtable and flag as they were.
    ''' </summary>
    Private Function ComprobarIntervalo() As Boolean
        Dim r As Boolean = False

        tPlantillaDiaEspecifico = New DataTable
        tPlantillaDiaEspecifico = claseAgenda2017.ComprobarIntervalo(_vFechaSel, C_Medico)

        If tPlantillaDiaEspecifico IsNot Nothing Then

            If tPlantillaDiaEspecifico.Rows.Count = 1 Then

                Dim DR As DataRow = tPlantillaDiaEspecifico.Rows(0)
                claseAgenda2017.PlantillaDiaEspecifico = New Hashtable
                claseAgenda2017.PlantillaDiaEspecifico.Add("id", DR.Item("Id"))
                claseAgenda2017.PlantillaDiaEspecifico.Add("desde", DR.Item("PlantillaDesde"))
                claseAgenda2017.PlantillaDiaEspecifico.Add("hasta", DR.Item("PlantillaHasta"))
                claseAgenda2017.PlantillaDiaEspecifico.Add("intervalo", DR.Item("PlantillaIntervalo"))
                claseAgenda2017.PlantillaDiaEspecifico.Add("huecos", DR.Item("PlantillaHuecos"))
                AgendaIntervaloExtra = True
                r = True
            End If
        End If
        Return r
    End Function


    ''' <summary>
    ''' Marks the appointment with state 5 unless it is already linked to a document. A non-numeric
    ''' idcita is sent as 0. The arrived counter only drops while positive: "3" becomes "2", and "0"
    ''' stays "0".
    ''' </summary>
    Private Sub NoFacturableToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NoFacturableToolStripMenuItem.Click
        If ComprobarEstadoCitaFacturada() Then
            Exit Sub
        End If

        Dim IdCita As Integer = 0
        If IsNumeric(DGV.CurrentRow.Cells("idcita").Value) Then IdCita = CType(DGV.CurrentRow.Cells("idcita").Value, Integer)
        ActualizarEstado(IdCita, 5, True)
        If CType(LabHanLLegado.Text, Integer) > 0 Then
            LabHanLLegado.Text = CStr(CType(LabHanLLegado.Text, Integer) - 1)
        End If
    End Sub

    ''' <summary>
    ''' Same guard and id handling as the other state items, with state code 6.
    ''' </summary>
    Private Sub CancelaCitaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CancelaCitaToolStripMenuItem.Click
        If ComprobarEstadoCitaFacturada() Then
            Exit Sub
        End If

        Dim IdCita As Integer = 0
        If IsNumeric(DGV.CurrentRow.Cells("idcita").Value) Then IdCita = CType(DGV.CurrentRow.Cells("idcita").Value, Integer)
        ActualizarEstado(IdCita, 6, True)
    End Sub

    ''' <summary>
    ''' Same guard and id handling, with state code 7.
    ''' </summary>
    Private Sub CambiaCitaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CambiaCitaToolStripMenuItem.Click
        If ComprobarEstadoCitaFacturada() Then
            Exit Sub
        End If

        Dim IdCita As Integer = 0
        If IsNumeric(DGV.CurrentRow.Cells("idcita").Value) Then IdCita = CType(DGV.CurrentRow.Cells("idcita").Value, Integer)
        ActualizarEstado(IdCita, 7, True)
    End Sub

    ''' <summary>
    ''' Same guard and id handling, with state code 8.
    ''' </summary>
    Private Sub NoAcudeNiAvisaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NoAcudeNiAvisaToolStripMenuItem.Click
        If ComprobarEstadoCitaFacturada() Then
            Exit Sub
        End If

        Dim IdCita As Integer = 0
        If IsNumeric(DGV.CurrentRow.Cells("idcita").Value) Then IdCita = CType(DGV.CurrentRow.Cells("idcita").Value, Integer)
        ActualizarEstado(IdCita, 8, True)
    End Sub

    ''' <summary>
    ''' Returns True only when id_documento is numeric and greater than zero. Empty, DBNull, zero or
    ''' negative values return False, so callers go ahead with the change.
    ''' </summary>
    Public Function ComprobarEstadoCitaFacturada() As Boolean

        If IsNumeric(DGV.CurrentRow.Cells("id_documento").Value) Then
            If CType(DGV.CurrentRow.Cells("id_documento").Value, Integer) > 0 Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Stops when the voucher module is off or when ComprobarAntesFactura returns True. Otherwise
    ''' it copies the invoice panel's customer fields into the sale dialog, uppercasing NIF, name,
    ''' address, town and province but not the phones or postal code. LabelCuentaId must hold an
    ''' integer.
    ''' </summary>
    Private Sub ButtonBono_Click(sender As Object, e As EventArgs) Handles ButtonBono.Click
        If Not UsoDeBonos Then
            MessageBox.Show("El módulo de bonos no está activo", "Comprobaciones", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        Me.Cursor = Cursors.WaitCursor
        If ComprobarAntesFactura() Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        Dim f As New FormBonoVenta
        f.Cliente.Id = CType(LabelCuentaId.Text, Integer)
        f.Cliente.Nif = UCase(TexNIF.Text)
        f.Cliente.NombreRazon = UCase(TexNombre.Text)
        f.Cliente.Telefono = TexTelefono.Text
        f.Cliente.Movil = TexMovil.Text
        f.Cliente.Direccion = UCase(Texdireccion.Text)
        f.Cliente.Localidad = UCase(TexLocalidad.Text)
        f.Cliente.Postal = TexCpostal.Text
        f.Cliente.Provincia = UCase(TexProvincia.Text)
        f.StartPosition = FormStartPosition.CenterScreen
        f.ModoModal = True
        f.ShowDialog()
        ' A sold voucher (Id > 0) links its invoice to the appointment. The new-invoice panel is
        ' closed after the dialog whether or not anything was sold.
        If f.Bono.Id > 0 Then
            ActualizarCitaFacturada(f.Bono.IdFactura)
        End If
        f.Dispose()
        SalirPanelNuevaFactura(True)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Mirrors the voucher flow for gift cards. It has its own module flag and dialog, and links
    ''' the card's invoice when Tarjeta.Id is greater than zero.
    ''' </summary>
    Private Sub ButtonTarjetaRegalo_Click(sender As Object, e As EventArgs) Handles ButtonTarjetaRegalo.Click
        If Not UsoDeTarjetasRegalo Then
            MessageBox.Show("El módulo de tarjetas regalo no está activo", "Comprobaciones", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        Me.Cursor = Cursors.WaitCursor
        If ComprobarAntesFactura() Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        Dim f As New FormTarjetaRegaloVenta
        f.Cliente.Id = CType(LabelCuentaId.Text, Integer)
        f.Cliente.Nif = UCase(TexNIF.Text)
        f.Cliente.NombreRazon = UCase(TexNombre.Text)
        f.Cliente.Telefono = TexTelefono.Text
        f.Cliente.Movil = TexMovil.Text
        f.Cliente.Direccion = UCase(Texdireccion.Text)
        f.Cliente.Localidad = UCase(TexLocalidad.Text)
        f.Cliente.Postal = TexCpostal.Text
        f.Cliente.Provincia = UCase(TexProvincia.Text)
        f.StartPosition = FormStartPosition.CenterScreen
        f.ModoModal = True
        f.ShowDialog()
        If f.Tarjeta.Id > 0 Then
            ActualizarCitaFacturada(f.Tarjeta.IdFactura)
        End If
        f.Dispose()
        SalirPanelNuevaFactura(True)
        Me.Cursor = Cursors.Default
    End Sub

End Class
