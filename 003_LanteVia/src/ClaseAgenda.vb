Imports System.Data.OleDb
Imports System.IO

''' <summary>
''' Each method opens and closes its own OleDb connection on ccLanteVia, so no two calls share a
''' transaction. The agenda-day properties are both input and output: AgendaFecha and AgendaIdMedico
''' select the day, and EstadoAgendaDia, BloqueaDesbloqueaAgenda and GrabarObservaciones fill or
''' read the rest. Most integer-returning methods use one convention: a positive row count on
''' success, 0 when no row matched, and -1 after an error was shown and logged.
''' </summary>
Public Class ClaseAgenda
    Inherits ClassBD

    ''' <summary>
    ''' Constructor predeterminado.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' La entidad cita.
    ''' </summary>
    Property EntidadCita As ClassEntidadCita = New ClassEntidadCita

    ''' <summary>
    ''' Estado bloqueo de la agenda-día.
    ''' </summary>
    Property AgendaDiaBloqueada As Boolean = False

    ''' <summary>
    ''' Usuario que bloqueo la agenda-día.
    ''' </summary>
    Property AgendaDiaBloqueadUsuario As Integer = 0

    ''' <summary>
    ''' Observaciones de la agenda-día.
    ''' </summary>
    Property AgendaObservaciones As String = ""

    ''' <summary>
    ''' Fecha de la agenda-día.
    ''' </summary>
    Property AgendaFecha As Date

    ''' <summary>
    ''' Id del médico de la agenda-día.
    ''' </summary>
    Property AgendaIdMedico As Integer = 0

    ''' <summary>
    ''' Identificador de la agenda-día.
    ''' </summary>
    Private Property IdentificadorAgendaDia As Integer = 0

    ''' <summary>
    ''' Actualiza el estado en modo cita de la cita.
    ''' </summary>
    ''' <param name="citaId">Identificador de la cita.</param>
    ''' <param name="estado">Estado en modo cita.</param>
    ''' <returns>Entero positivo cuando se modifico el registro en la BD.</returns>
    Public Function ActualizarEstadoCitacion(ByVal citaId As Integer, ByVal estado As Integer) As Integer
        ' Returns the row count from ExecuteNonQuery: 0 when no appointment has that id, -1 on
        ' error.
        Dim comandSQL As String = ""
        Dim resultado As Integer = 0
        Dim cadenaServer As OleDb.OleDbConnection = New OleDbConnection(ccLanteVia)
        Dim conectarServer As OleDb.OleDbCommand
        Using cadenaServer
            Try
                ' The current user is stamped both as the confirming user and as the last user to
                ' touch the appointment, so every status change in this mode overwrites
                ' idUsuarioConfirma.
                comandSQL = "UPDATE Agenda_Citacion SET estadoModoCitacion = " & CStr(estado) & ", idUsuarioConfirma = " & CStr(UsuarioApp.Id) & ", idUsuarioUltimo = " & CStr(UsuarioApp.Id) & " WHERE IDCita = " & CStr(citaId) & ";"
                conectarServer = New OleDbCommand(comandSQL, cadenaServer)
                Using conectarServer
                    cadenaServer.Open()
                    resultado = conectarServer.ExecuteNonQuery
                End Using
            Catch ex As Exception
                MsgBox("Error al actualizar el estado de la cita en modo citación.", MsgBoxStyle.Information)
                SalvarError(ex, "ClaseAgenda.actualizarEstadoCitacion")
                resultado = -1
            End Try
        End Using
        Return resultado
    End Function

    ''' <summary>
    ''' Actualiza el campo notaCorta de la cita.
    ''' </summary>
    ''' <param name="citaId">Identificador de la cita.</param>
    Public Function ActualizarNotaCorta(ByVal citaId As Integer, ByVal nota As String) As Integer
        ' Returns 0 when the appointment no longer exists, after warning the user, and -1 on
        ' error.
        Dim comandoSql As String = ""
        Dim respuesta As Integer = 0
        Dim cadenaServer As OleDb.OleDbConnection = New OleDbConnection(ccLanteVia)
        Dim conectarSql As OleDb.OleDbCommand
        Using cadenaServer
            Try
                comandoSql = "UPDATE Agenda_Citacion SET notaCorta = @nota, idUsuarioUltimo = " & CStr(UsuarioApp.Id) & " WHERE IDCita = " & CStr(citaId)
                conectarSql = New OleDbCommand(comandoSql, cadenaServer)
                Using conectarSql
                    cadenaServer.Open()
                    ' A null note is stored as an empty string. Only @nota is a parameter and the
                    ' ids are part of the text, so OleDb's positional binding has a single slot to
                    ' fill.
                    conectarSql.Parameters.AddWithValue("@nota", If(nota, String.Empty))
                    respuesta = conectarSql.ExecuteNonQuery
                    If respuesta = 0 Then
                        MsgBox("Error al actualizar el importe de la cita. La cita ya no existe.", MsgBoxStyle.Critical)
                    End If
                End Using
            Catch ex As Exception
                MsgBox("Error al actualizar el importe de la cita.", MsgBoxStyle.Critical)
                SalvarError(ex, "ClaseAgenda.actualizarNotaCorta")
                respuesta = -1
            End Try
        End Using
        Return respuesta
    End Function


    ''' <summary>
    ''' Actualiza el campo motivoC de la tabla Agenda_Citacion.
    ''' </summary>
    ''' <param name="citaId">Identificador de la cita.</param>
    ''' <param name="motivo">Descripción del motivo de la cita.</param>
    ''' <returns>Entero positivo cuando se realizo la actualización.</returns>
    Public Function actualizarMotivo(ByVal citaId As Integer, ByVal motivo As String) As Integer
        ' This follows the same pattern as the phone, mobile and patient updates. The text is
        ' bound as a parameter, null becomes an empty string, and the current user is recorded as
        ' the last editor. No message is shown when the row is missing; the caller sees 0.
        Dim comandoSql As String = ""
        Dim respuesta As Integer = 0
        Dim cadenaServer As OleDb.OleDbConnection = New OleDbConnection(ccLanteVia)
        Dim conectarSql As OleDb.OleDbCommand
        Using cadenaServer
            Try
                comandoSql = "UPDATE Agenda_Citacion SET motivoC = @motivo, idUsuarioUltimo = " & CStr(UsuarioApp.Id) & " WHERE IDCita = " & CStr(citaId)
                conectarSql = New OleDbCommand(comandoSql, cadenaServer)
                Using conectarSql
                    cadenaServer.Open()
                    conectarSql.Parameters.AddWithValue("@motivo", If(motivo, String.Empty))
                    respuesta = conectarSql.ExecuteNonQuery
                End Using
            Catch ex As Exception
                MsgBox("Error al actualizar el motivo de la cita.", MsgBoxStyle.Critical)
                SalvarError(ex, "ClaseAgenda.actualizarMotivo")
                respuesta = -1
            End Try
        End Using
        Return respuesta
    End Function

    ''' <summary>
    ''' Actualiza el teléfono de la cita.
    ''' </summary>
    ''' <param name="citaId">Identificador de la cita.</param>
    ''' <param name="telefono">Teléfono del paciente de la cita.</param>
    ''' <returns>Entero positivo cuando se produjo la actualización.</returns>
    Public Function actualizarTelefono(ByVal citaId As Integer, ByVal telefono As String) As Integer
        Dim comandoSql As String = ""
        Dim respuesta As Integer = 0
        Dim cadenaServer As OleDb.OleDbConnection = New OleDbConnection(ccLanteVia)
        Dim conectarSql As OleDb.OleDbCommand
        Using cadenaServer
            Try
                comandoSql = "UPDATE Agenda_Citacion SET Telefono = @telefono, idUsuarioUltimo = " & CStr(UsuarioApp.Id) & " WHERE IDCita = " & CStr(citaId)
                conectarSql = New OleDbCommand(comandoSql, cadenaServer)
                Using conectarSql
                    cadenaServer.Open()
                    conectarSql.Parameters.AddWithValue("@telefono", If(telefono, String.Empty))
                    respuesta = conectarSql.ExecuteNonQuery
                End Using
            Catch ex As Exception
                MsgBox("Error al actualizar el teléfono de la cita.", MsgBoxStyle.Critical)
                SalvarError(ex, "ClaseAgenda.actualizarTelefono")
                respuesta = -1
            End Try
        End Using
        Return respuesta
    End Function

    ''' <summary>
    ''' Actualiza el móvil de la cita.
    ''' </summary>
    ''' <param name="citaId">Identificador de la cita.</param>
    ''' <param name="movil">Móvil.</param>
    Public Function actualizarMovil(ByVal citaId As Integer, ByVal movil As String) As Integer
        Dim comandoSql As String = ""
        Dim respuesta As Integer = 0
        Dim cadenaServer As OleDb.OleDbConnection = New OleDbConnection(ccLanteVia)
        Dim conectarSql As OleDb.OleDbCommand
        Using cadenaServer
            Try
                comandoSql = "UPDATE Agenda_Citacion SET Movil = @movil, idUsuarioUltimo = " & CStr(UsuarioApp.Id) & " WHERE IDCita = " & CStr(citaId)
                conectarSql = New OleDbCommand(comandoSql, cadenaServer)
                Using conectarSql
                    cadenaServer.Open()
                    conectarSql.Parameters.AddWithValue("@movil", If(movil, String.Empty))
                    respuesta = conectarSql.ExecuteNonQuery
                End Using
            Catch ex As Exception
                MsgBox("Error al actualizar el móvil de la cita.", MsgBoxStyle.Critical)
                SalvarError(ex, "ClaseAgenda.actualizarMovil")
                respuesta = -1
            End Try
        End Using
        Return respuesta
    End Function

    ''' <summary>
    ''' Actualizar el paciente de la cita.
    ''' </summary>
    ''' <param name="citaId">Id de la cita.</param>
    ''' <param name="paciente">Nombre del paciente.</param>
    Public Function actualizarPaciente(ByVal citaId As Integer, ByVal paciente As String) As Integer
        Dim comandoSql As String = ""
        Dim respuesta As Integer = 0
        Dim cadenaServer As OleDb.OleDbConnection = New OleDbConnection(ccLanteVia)
        Dim conectarSql As OleDb.OleDbCommand
        Using cadenaServer
            Try
                comandoSql = "UPDATE Agenda_Citacion SET Nombre = @paciente, idUsuarioUltimo = " & CStr(UsuarioApp.Id) & " WHERE IDCita = " & CStr(citaId)
                conectarSql = New OleDbCommand(comandoSql, cadenaServer)
                Using conectarSql
                    cadenaServer.Open()
                    conectarSql.Parameters.AddWithValue("@paciente", If(paciente, String.Empty))
                    respuesta = conectarSql.ExecuteNonQuery
                End Using
            Catch ex As Exception
                MsgBox("Error al actualizar el paciente de la cita.", MsgBoxStyle.Critical)
                SalvarError(ex, "ClaseAgenda :: actualizarPaciente")
                respuesta = -1
            End Try
        End Using
        Return respuesta
    End Function

    ''' <summary>
    ''' Inserta un registro en la tabla citas.
    ''' </summary>
    ''' <returns>
    ''' Positivo: La cita se creo. 
    ''' Negativo: Ha ocurrido un error al intentar salvar el registro.
    ''' </returns>
    Public Function InsertarCita() As Integer
        ' The column list and the VALUES list are paired by position, and OleDb binds parameters
        ' by position rather than by name. The listaParametros entries below are added in the same
        ' order. A new column needs its placeholder and its Add at the same position in each list.
        comandoSql = "INSERT INTO Agenda_Citacion (Fecha, Hora, Nombre, cp, Fila, motivoC, C_Medico, PrimeraVez, EstadoFinal, " &
            "Telefono, Movil, ID_documento, ColorLed, TipoConsulta, Notas, Final, estadoModoCitacion, idUsuarioCita, idUsuarioConfirma, " &
            "idUsuarioUltimo, notaCorta, Actividad_Id, AseguradoraId, MedicoPreferidoId, FechaAlta, FechaModifica, SMS) VALUES (@Fecha, @Hora, @Nombre, @Cp, @Fila, @Motivo, @Medico, " &
            "@Primera, @Estado, @Telefono, @Movil, @IdDocumento, @ColorLed, @TipoConsulta, @Notas, @Final, @EstadoModoCitacion, @IdUsuarioCita, " &
            "@IdUsuarioConfirma, @IdUsuarioUltimo, @NotaCorta, @Actividad_Id, @AseguradoraId, @MedicoPreferidoId, @FechaAlta, @FechaModifica, @SMS)"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@Fecha", EntidadCita.Fecha)
        listaParametros.Add("@Hora", EntidadCita.Hora)
        listaParametros.Add("@Nombre", EntidadCita.Nombre)
        listaParametros.Add("@Cp", EntidadCita.Cp)
        listaParametros.Add("@Fila", EntidadCita.Fila)
        listaParametros.Add("@Motivo", EntidadCita.Motivo)
        listaParametros.Add("@Medico", EntidadCita.Medico)
        listaParametros.Add("@Primera", EntidadCita.PrimeraVez) ' Es nuevo paciente
        listaParametros.Add("@Estado", EntidadCita.EstadoFinal)
        listaParametros.Add("@Telefono", EntidadCita.Telefono)
        listaParametros.Add("@Movil", EntidadCita.Movil)
        listaParametros.Add("@IdDocumento", EntidadCita.IdDocumento)
        listaParametros.Add("@ColorLed", EntidadCita.ColorLed)
        listaParametros.Add("@TipoConsulta", EntidadCita.TipoConsulta)
        listaParametros.Add("@Notas", EntidadCita.Notas)
        listaParametros.Add("@Final", EntidadCita.Final)
        listaParametros.Add("@EstadoModoCitacion", EntidadCita.EstadoModoCitacion)
        listaParametros.Add("@IdUsuarioCita", EntidadCita.IdUsuarioCita)
        listaParametros.Add("@IdUsuarioConfirma", EntidadCita.IdUsuarioConfirma)
        listaParametros.Add("@IdUsuarioUltimo", EntidadCita.IdUsuarioUltimo)
        listaParametros.Add("@NotaCorta", EntidadCita.NotaCorta)
        listaParametros.Add("@Actividad_Id", EntidadCita.ActividadId)
        listaParametros.Add("@AseguradoraId", EntidadCita.AseguradoraId)
        listaParametros.Add("@MedicoPreferidoId", EntidadCita.MedicoPreferidoId)
        listaParametros.Add("@FechaAlta", EntidadCita.FechaAlta)
        listaParametros.Add("@FechaModifica", EntidadCita.FechaModifica)
        ' New appointments always start with SMS set to 0, whatever EntidadCita holds.
        listaParametros.Add("@SMS", 0)
        ' comandoSql, listaParametros and respComando are not local to this method and are shared
        ' with every method that uses EjecutarComando or EjecutarEscalar. Two such calls must not
        ' overlap on one instance.
        respComando = EjecutarComando(ccLanteVia, comandoSql, listaParametros, True)
        Return respComando
    End Function

    ''' <summary>
    ''' Actualiza una cita.
    ''' </summary>
    ''' <returns>True cuando se produjo la actualización.</returns>
    Public Function ActualizarCita() As Boolean
        ' Rewrites the editable fields only. Fila, C_Medico, ID_documento, Final,
        ' estadoModoCitacion, idUsuarioCita, idUsuarioConfirma, notaCorta, Actividad_Id,
        ' FechaAlta, FechaModifica and SMS keep their stored values. The last user comes from
        ' EntidadCita, not from UsuarioApp. Returns False both when no row has EntidadCita.Id and
        ' after an error.
        Dim resultado As Boolean = False
        Dim comandoSql As String = "UPDATE Agenda_Citacion SET Fecha = @pamFecha,Hora = @pamHora,Nombre = @pamNombre,cp = @pamCp,motivoC = @pamMotivo,PrimeraVez = @pamPrimera,EstadoFinal = @pamEstado,Telefono = @pamTelefono,Movil = @pamMovil,ColorLed = @pamColorLed,TipoConsulta = @pamTipoConsulta,Notas = @pamNotas,idUsuarioUltimo = @pamIdUsuarioUltimo,AseguradoraId = @pamAseguradoraId,MedicoPreferidoId = @pamMedicoPreferidoId WHERE IdCita = @pamId"
        Dim cadenaServer As OleDb.OleDbConnection = New OleDbConnection(ccLanteVia)
        Dim conectarSql As OleDb.OleDbCommand
        Using cadenaServer
            Try
                conectarSql = New OleDbCommand(comandoSql, cadenaServer)
                Using conectarSql
                    cadenaServer.Open()

                    ' OleDb ignores these names and binds by position. The AddWithValue calls must
                    ' follow the order of the placeholders in comandoSql, ending with pamId for
                    ' the WHERE clause.
                    conectarSql.Parameters.AddWithValue("pamFecha", EntidadCita.Fecha)
                    conectarSql.Parameters.AddWithValue("pamHora", EntidadCita.Hora)
                    conectarSql.Parameters.AddWithValue("pamNombre", EntidadCita.Nombre)
                    conectarSql.Parameters.AddWithValue("pamCp", EntidadCita.Cp)
                    conectarSql.Parameters.AddWithValue("pamMotivo", EntidadCita.Motivo)
                    conectarSql.Parameters.AddWithValue("pamPrimera", EntidadCita.PrimeraVez)
                    conectarSql.Parameters.AddWithValue("pamEstado", EntidadCita.EstadoFinal)
                    conectarSql.Parameters.AddWithValue("pamTelefono", EntidadCita.Telefono)
                    conectarSql.Parameters.AddWithValue("pamMovil", EntidadCita.Movil)
                    conectarSql.Parameters.AddWithValue("pamColorLed", EntidadCita.ColorLed)
                    conectarSql.Parameters.AddWithValue("pamTipoConsulta", EntidadCita.TipoConsulta)
                    conectarSql.Parameters.AddWithValue("pamNotas", EntidadCita.Notas)
                    conectarSql.Parameters.AddWithValue("pamIdUsuarioUltimo", EntidadCita.IdUsuarioUltimo)
                    conectarSql.Parameters.AddWithValue("pamAseguradoraId", EntidadCita.AseguradoraId)
                    conectarSql.Parameters.AddWithValue("pamMedicoPreferidoId", EntidadCita.MedicoPreferidoId)
                    conectarSql.Parameters.AddWithValue("pamId", EntidadCita.Id)

                    If conectarSql.ExecuteNonQuery() > 0 Then
                        resultado = True
                    End If
                End Using
            Catch ex As Exception
                MsgBox("Error al actualizar la cita.", MsgBoxStyle.Critical)
                SalvarError(ex, "ClaseAgenda :: actualizarCita :: " & comandoSql)
            End Try
        End Using
        Return resultado
    End Function

    ''' <summary>
    ''' Comprueba el estado de facturación de la cita.
    ''' </summary>
    ''' <param name="citaID">Identificador de la cita.</param>
    ''' <returns> 
    ''' 0: No hay factura. 
    ''' -1: Error en la operación. 
    ''' Positivo: La cita ya forma parte de una factura.
    ''' </returns>
    Public Function CitaFacturada(ByVal citaID As Integer) As Integer
        ' Returns the appointment's ID_documento as the invoice link: 0 when no appointment
        ' matches, -1 on error, otherwise the stored value. A stored 0 reads the same as a missing
        ' appointment.
        Dim comandoSql As String = ""
        Dim cadenaServer As OleDb.OleDbConnection = New OleDbConnection(ccLanteVia)
        Dim conectarSql As OleDb.OleDbCommand
        Dim resultado As OleDbDataReader
        Using cadenaServer
            Try
                comandoSql = "SELECT Agenda_Citacion.ID_documento FROM Agenda_Citacion WHERE Agenda_Citacion.IDCita = " & CStr(citaID)
                conectarSql = New OleDbCommand(comandoSql, cadenaServer)
                Using conectarSql
                    cadenaServer.Open()
                    resultado = conectarSql.ExecuteReader
                    Using resultado
                        If resultado.HasRows Then
                            resultado.Read()
                            ' Returning from inside the Using blocks still disposes the reader and
                            ' the connection. A null ID_documento cannot be converted by CInt, so
                            ' it ends in the catch and returns -1.
                            Return CInt(resultado.Item(0))
                        End If
                    End Using
                End Using
            Catch ex As Exception
                MsgBox("Error al comprobar el estado de facturación de la cita.", MsgBoxStyle.Critical)
                SalvarError(ex, "ClaseAgenda :: citaFacturada")
                Return -1
            End Try
        End Using
        Return 0
    End Function

    ''' <summary>
    ''' Graba la cita en un archivo de texto de la carpeta datos del programa.
    ''' </summary>
    ''' <param name="parametrosLinea">Colección de parámetros para el registro.</param>
    Public Sub SalvarCitaTXT(ByVal parametrosLinea As Collection)
        ' The Collection is 1-based and must hold at least nine items. The line is built before
        ' the Try, so a shorter collection raises to the caller instead of showing the message.
        ' Item 9 comes first after the timestamp, then 2, 1 and 3 to 8, and the user's short name
        ' closes the line, all separated by tabs. The timestamp uses the current culture's short
        ' date and time formats, so the log's date format follows the machine's regional settings.
        Dim linIn As String = Now.ToShortDateString & "-" & Now.ToShortTimeString & vbTab & CStr(parametrosLinea.Item(9)) & vbTab & CStr(parametrosLinea.Item(2)) & vbTab & CStr(parametrosLinea.Item(1)) & vbTab & CStr(parametrosLinea.Item(3)) & vbTab & CStr(parametrosLinea.Item(4)) & vbTab & CStr(parametrosLinea.Item(5)) & vbTab & CStr(parametrosLinea.Item(6)) & vbTab & CStr(parametrosLinea.Item(7)) & vbTab & CStr(parametrosLinea.Item(8)) & vbTab & UsuarioApp.NombreCorto
        Try
            ' Opening with append set to True adds a line to the end of Citas.txt and creates the
            ' file when it does not exist. carpetaDatosLanteVia is concatenated directly, so it
            ' must end with a path separator.
            Dim salirSecuencial As New StreamWriter(carpetaDatosLanteVia & "Citas.txt", True)
            salirSecuencial.WriteLine(linIn)
            salirSecuencial.Close()
            salirSecuencial.Dispose()
        Catch ex As Exception
            MsgBox("SalvarCitasTXT: " & ex.Message & vbNewLine & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Comprueba el texto de las citas de la agenda de la clínica.
    ''' </summary>
    ''' <param name="texto">Texto de la cita.</param>
    ''' <returns>True cuando el texto contiene alguna de las marcas de cita.</returns>
    Public Function ComprobarTextoCita(ByVal texto As String) As Boolean
        ' Matching is by substring on the upper-cased text, so any word containing a mark counts.
        ' "CIRUG" matches every form of that word, "CITA" also matches "CITACIÓN", and a single
        ' hyphen, colon, asterisk, bracket or exclamation mark is enough. For example, "Revisión
        ' 10:30" returns True because of the colon, while "Revisión" returns False. Null or empty
        ' text matches none of the marks and returns False. The checks are independent, so their
        ' order does not change the result.
        Dim resultado As Boolean = False
        If InStr(UCase(texto), "CITA") > 0 Then
            Return True
        ElseIf InStr(UCase(texto), "CAMBIAR") > 0 Then
            Return True
        ElseIf InStr(UCase(texto), "CIRUG") > 0 Then
            Return True
        ElseIf InStr(UCase(texto), "CONSULTA") > 0 Then
            Return True
        ElseIf InStr(UCase(texto), "LISTA") > 0 Then
            Return True
        ElseIf InStr(UCase(texto), "CONFIRMADO") > 0 Then
            Return True
        ElseIf InStr(UCase(texto), "*") > 0 Then
            Return True
        ElseIf InStr(UCase(texto), "(") > 0 Then
            Return True
        ElseIf InStr(UCase(texto), ":") > 0 Then
            Return True
        ElseIf InStr(UCase(texto), "-") > 0 Then
            Return True
        ElseIf InStr(UCase(texto), "!") > 0 Then
            Return True
        ElseIf InStr(UCase(texto), "*") > 0 Then
            Return True
        ElseIf InStr(UCase(texto), "SOLO") > 0 Then
            Return True
        Else
            Return resultado
        End If
    End Function

    ''' <summary>
    ''' Borra las horas secundarias de una multicita.
    ''' </summary>
    ''' <param name="citaId">Identificador de la cita.</param>
    ''' <returns>True cuando se produjo el borrado.</returns>
    Public Function BorrarHorasSecundariasMulticita(ByVal citaId As Integer) As Boolean
        ' Removes every row whose Fila equals citaId, the link from the secondary slots of a
        ' multi-slot booking to the main one. The main appointment is removed too only if its own
        ' Fila holds its own id. Returns False both when nothing matched and after an error.
        Dim resultado As Boolean = False
        Dim comandoSql As String = "DELETE FROM Agenda_Citacion WHERE Fila = " & CStr(citaId)
        Dim cadenaServer As OleDb.OleDbConnection = New OleDbConnection(ccLanteVia)
        Dim conectarSql As OleDb.OleDbCommand
        Using cadenaServer
            Try
                conectarSql = New OleDbCommand(comandoSql, cadenaServer)
                Using conectarSql
                    cadenaServer.Open()
                    If conectarSql.ExecuteNonQuery() > 0 Then
                        resultado = True
                    End If
                End Using
            Catch ex As Exception
                MsgBox("Se ha producido un error al eliminar las horas secundarias de una multicita", MsgBoxStyle.Critical)
                SalvarError(ex, "ClaseAgenda :: borrarHorasSecundariasMulticita :: " & comandoSql)
            End Try
        End Using
        Return resultado
    End Function

    ''' <summary>
    ''' Actualiza el estado final de la cita.
    ''' </summary>
    ''' <param name="citaId">Identificador de la cita.</param>
    ''' <param name="estado">Estado final de la cita.</param>
    Public Function ActualizarEstado(ByVal citaId As Integer, ByVal estado As Integer) As Integer
        ' EstadoFinal is written as quoted text because the column also holds text values such as
        ' 'NOTA', as GuardarCitaComo shows. On error this method shows the SQL without logging it
        ' and returns 0, the same value as when no row matched.
        Dim comandoSql As String = ""
        Dim respuesta As Integer = 0
        Dim cadenaServer As OleDb.OleDbConnection = New OleDbConnection(ccLanteVia)
        Dim conectarSql As OleDb.OleDbCommand
        Using cadenaServer
            Try
                comandoSql = "UPDATE Agenda_Citacion SET EstadoFinal = '" & estado.ToString & "', idUsuarioUltimo = " & CStr(UsuarioApp.Id) & " WHERE IDCita = " & CStr(citaId)
                conectarSql = New OleDbCommand(comandoSql, cadenaServer)
                Using conectarSql
                    cadenaServer.Open()
                    respuesta = conectarSql.ExecuteNonQuery
                End Using
            Catch ex As Exception
                MsgBox("Error al actualizar el estado de la cita." & vbNewLine & ex.Message & vbNewLine & comandoSql)
            End Try
        End Using
        Return respuesta
    End Function

    ''' <summary>
    ''' Actualiza el identificador del siguiente paciente del médico.
    ''' </summary>
    ''' <param name="pacienteId">Identificador del paciente a anotar.</param>
    ''' <param name="medicoId">Identificador del médico.</param>
    ''' <returns>True cuando se produjo la anotación.</returns>
    Public Function ActualizarProximoPaciente(ByVal pacienteId As Integer, ByVal medicoId As Integer) As Boolean
        ' Stores the next patient in the doctor's Usuarios row, which ObtenerIdSiguientePaciente
        ' reads back. actualizarSiguientePaciente writes a separate value in Agenda_Setup. Returns
        ' False when no user has medicoId.
        comandoSql = "UPDATE Usuarios SET IdSiguientePaciente=@IdSiguientePaciente WHERE Id=@Id"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@IdSiguientePaciente", pacienteId)
        listaParametros.Add("@Id", medicoId)
        respComando = EjecutarComando(ccLanteVia, comandoSql, listaParametros, False)
        If respComando > 0 Then
            Return True
        Else
            Return False
        End If
    End Function


    ''' <summary>
    ''' Actualiza el color del led de la cita.
    ''' </summary>
    ''' <param name="citaId">Id de la cita.</param>
    ''' <param name="color">Número identificativo del color.</param>
    ''' <returns>Entero positivo cuando se modifico el registro en la BD.</returns>
    Public Function ActualizarColorLed(ByVal citaId As Integer, ByVal color As Integer) As Integer
        ' Returns 0 after warning the user when the appointment no longer exists, and -1 on error.
        Dim comandoSql As String = ""
        Dim resultado As Integer = 0
        Dim cadenaServer As OleDb.OleDbConnection = New OleDbConnection(ccLanteVia)
        Dim conectarServer As OleDb.OleDbCommand
        Using cadenaServer
            Try
                comandoSql = "UPDATE Agenda_Citacion SET ColorLed = " & CStr(color) & ", idUsuarioUltimo = " & CStr(UsuarioApp.Id) & " WHERE IDCita = " & CStr(citaId)
                conectarServer = New OleDbCommand(comandoSql, cadenaServer)
                Using conectarServer
                    cadenaServer.Open()
                    resultado = conectarServer.ExecuteNonQuery
                    If resultado = 0 Then
                        MsgBox("Error al actualizar el color del led. La cita ya no existe.", MsgBoxStyle.Critical)
                    End If
                End Using
            Catch ex As Exception
                MsgBox("Error al actualizar el color del led.", MsgBoxStyle.Critical)
                SalvarError(ex, "ClaseAgenda.actualizarColorLed")
                resultado = -1
            End Try
        End Using
        Return resultado
    End Function

    ''' <summary>
    ''' Actualiza los campos pasados de un registro en la tabla Agenda_Citacion.
    ''' </summary>
    ''' <param name="camposValores">Pares de valores campo-valor.</param>
    ''' <param name="citaId">Id de la cita.</param>
    ''' <returns>Positivo: Se modifico el registro. 
    ''' Negativo: Error al modificar el registro.</returns>
    Public Function ActualizarFragmentosCita(ByVal camposValores As Hashtable, ByVal citaId As Integer) As Integer
        ' Builds one SET clause per key of camposValores, each key being a column name with a
        ' placeholder named pam plus the key. Example: keys Nombre and Telefono give "UPDATE
        ' Agenda_Citacion SET
        ' Nombre=@pamNombre,Telefono=@pamTelefono,idUsuarioUltimo=@pamIdusuarioUltimo WHERE
        ' IDCita=@pamIdCita;" in enumeration order. With an empty table only idUsuarioUltimo is
        ' stamped.
        Dim comandoSql As String = ""
        Dim resultado As Integer = 0
        comandoSql = "UPDATE Agenda_Citacion SET "
        For Each parValor As DictionaryEntry In camposValores
            comandoSql &= parValor.Key & "=@pam" & parValor.Key & ","
        Next
        comandoSql &= "idUsuarioUltimo=@pamIdusuarioUltimo"
        comandoSql &= " WHERE IDCita=@pamIdCita;"
        Dim cadenaServer As OleDb.OleDbConnection = New OleDbConnection(ccLanteVia)
        Dim conectarServer As OleDb.OleDbCommand
        Using cadenaServer
            Try
                conectarServer = New OleDbCommand(comandoSql, cadenaServer)
                Using conectarServer
                    ' The table is enumerated a second time to add the values. An unchanged
                    ' Hashtable yields its entries in the same order both times, which keeps each
                    ' value in the position of its placeholder under OleDb's positional binding.
                    ' The table must not change between the two loops.
                    For Each parValor As DictionaryEntry In camposValores
                        conectarServer.Parameters.AddWithValue("pam" & parValor.Key, parValor.Value)
                    Next
                    ' The user and appointment id are added last because their placeholders close
                    ' the statement.
                    conectarServer.Parameters.AddWithValue("pamIdUsuarioUltimo", UsuarioApp.Id)
                    conectarServer.Parameters.AddWithValue("pamIdCita", citaId)
                    cadenaServer.Open()
                    resultado = conectarServer.ExecuteNonQuery
                End Using
            Catch ex As Exception
                MsgBox("Error al actualizar la cita.", MsgBoxStyle.Critical)
                SalvarError(ex, "ClaseAgenda :: actualizarFragmentosCita")
                resultado = -1
            End Try
        End Using
        Return resultado
    End Function

    ''' <summary>
    ''' Actualiza el siguiente paciente (y el médico de la clínica en la tabla Agenda_Setup).
    ''' </summary>
    ''' <param name="cp">Entero positivo. Id del paciente.</param>
    ''' <param name="cMedico">Entero positivo. Id del médico.</param>
    ''' <param name="cAgenda">Entero positivo. Id de la agenda.</param>
    ''' <returns>Positivo: la actualización se realizo. 
    ''' Negativo: Error al comunicar con la BD.</returns>
    ''' <remarks>Cambia el registro con el índice c_agenda en la tabla de Agenda_Setup.</remarks>
    Public Function actualizarSiguientePaciente(ByVal cp As Integer, ByVal cMedico As Integer, ByVal cAgenda As Integer) As Integer
        ' Writes the patient into Agenda_Setup for the pair of doctor and agenda;
        ' Usuarios.IdSiguientePaciente is not touched. Returns 0 when no row has that pair.
        Dim comandoSql As String = "UPDATE Agenda_Setup SET cp=" & CStr(cp) & " WHERE c_medico=" & CStr(cMedico) & " AND c_agenda=" & CStr(cAgenda)
        Dim cadenaServer As OleDb.OleDbConnection
        Dim transaccionSql As OleDb.OleDbCommand = New OleDbCommand
        Dim resultado As Integer = 0
        cadenaServer = New OleDbConnection(ccLanteVia)
        Using cadenaServer
            Try
                transaccionSql = New OleDbCommand(comandoSql, cadenaServer)
                Using transaccionSql
                    cadenaServer.Open()
                    resultado = transaccionSql.ExecuteNonQuery
                End Using
            Catch ex As Exception
                MsgBox("Error al actualizar el siguiente paciente.", MsgBoxStyle.Critical)
                SalvarError(ex, "ClaseAgenda :: actualizarSiguientePaciente")
                resultado = -1
            End Try
        End Using
        Return resultado
    End Function

    ''' <summary>
    ''' Actualiza el estado final de una cita.
    ''' </summary>
    ''' <param name="citaId">Identificador de la cita.</param>
    ''' <param name="estado">Estado final de la cita.</param>
    ''' <returns>Positivo: La actualizacion se realizo. 
    ''' Negativo: Ha ocurrido un error al modificar el registro.</returns>
    Public Function actualizaEstadoCita(ByVal citaId As Integer, ByVal estado As String) As Integer
        ' Takes the state as text and binds it as a parameter, unlike ActualizarEstado, and does
        ' not record idUsuarioUltimo. A null estado is stored as an empty string.
        Dim comandoSql As String = "UPDATE Agenda_Citacion SET EstadoFinal=@estado WHERE IDCita=" & CStr(citaId)
        Dim cadenaServer As OleDb.OleDbConnection
        Dim transaccionSql As OleDb.OleDbCommand = New OleDbCommand
        Dim resultado As Integer = 0
        cadenaServer = New OleDbConnection(ccLanteVia)
        Using cadenaServer
            Try
                transaccionSql = New OleDbCommand(comandoSql, cadenaServer)
                Using transaccionSql
                    transaccionSql.Parameters.AddWithValue("@estado", If(estado, String.Empty))
                    cadenaServer.Open()
                    resultado = transaccionSql.ExecuteNonQuery
                End Using
            Catch ex As Exception
                MsgBox("Error al actualizar el estado de la cita.", MsgBoxStyle.Critical)
                SalvarError(ex, "ClaseAgenda :: actualizaEstadoCita")
                resultado = -1
            End Try
        End Using
        Return resultado
    End Function

    ''' <summary>
    ''' Guarda el estado de una cita. Cambia una cita a la posición de nota inicial.
    ''' </summary>
    ''' <param name="citaId">Identificador de la cita.</param>
    ''' <returns>Positivo: se guardo el cambio de estado.
    ''' Negativo: Error al comunicar con la BD.</returns>
    Public Function GuardarCitaComo(ByVal citaId As Integer, ByVal operacion As String) As Integer
        ' Only the exact, case-sensitive value "NOTA" turns the appointment into a note. Any other
        ' operacion, including "nota" or an empty string, resets EstadoFinal to '0'. The last-user
        ' field is not updated.
        Dim comandoSql As String = ""
        Dim cadenaServer As OleDb.OleDbConnection
        Dim transaccionSql As OleDb.OleDbCommand = New OleDbCommand
        Dim resultado As Integer = 0
        If operacion = "NOTA" Then
            comandoSql = "UPDATE Agenda_Citacion SET EstadoFinal='NOTA' WHERE IDCita=" & CStr(citaId)
        Else
            comandoSql = "UPDATE Agenda_Citacion SET EstadoFinal='0' WHERE IDCita=" & CStr(citaId)
        End If
        cadenaServer = New OleDbConnection(ccLanteVia)
        Using cadenaServer
            Try
                transaccionSql = New OleDbCommand(comandoSql, cadenaServer)
                Using transaccionSql
                    cadenaServer.Open()
                    resultado = transaccionSql.ExecuteNonQuery
                End Using
            Catch ex As Exception
                MsgBox("Error al guardar el tipo de cita.", MsgBoxStyle.Critical)
                SalvarError(ex, "ClaseAgenda :: GuardarCitaComo")
                resultado = -1
            End Try
        End Using
        Return resultado
    End Function

    ''' <summary>
    ''' Obtiene el identificador del documento facturado de una cita.
    ''' </summary>
    ''' <param name="citaId">Identificador de la cita.</param>
    ''' <returns>Entero positivo. Identificador del documento facturado.</returns>
    Public Function ObtenerIdDocumento(ByVal citaId As Integer) As Integer
        ' Returns 0 when no appointment matches and also after an error, so 0 alone does not mean
        ' there is no invoice. A null ID_documento cannot be converted and ends in the catch,
        ' giving 0.
        Dim comandoSql As String = "SELECT ID_Documento FROM Agenda_Citacion WHERE IDCita=" & CStr(citaId)
        Dim cadenaServer As OleDb.OleDbConnection
        Dim transaccionSql As OleDb.OleDbCommand = New OleDbCommand
        Dim resultado As OleDbDataReader
        Dim idDocumento As Integer = 0
        cadenaServer = New OleDbConnection(ccLanteVia)
        Using cadenaServer
            Try
                transaccionSql = New OleDbCommand(comandoSql, cadenaServer)
                Using transaccionSql
                    cadenaServer.Open()
                    resultado = transaccionSql.ExecuteReader
                    Using resultado
                        If resultado.HasRows Then
                            resultado.Read()
                            idDocumento = CInt(resultado.Item("ID_Documento"))
                        End If
                    End Using
                End Using
            Catch ex As Exception
                MsgBox("Error al obtener del identificador del documento de la factura.", MsgBoxStyle.Critical)
                SalvarError(ex, "ClaseAgenda :: obtenerIdDocumento")
            End Try
        End Using
        Return idDocumento
    End Function

    ''' <summary>
    ''' Imprime la factura de una cita. Se necesita la presencia de uno de los dos identificadores.
    ''' </summary>
    ''' <param name="citaId">Identificador de la cita.</param>
    ''' <param name="documento_id">Identificador del documento facturado.</param>
    Public Function ImprimirFactura(ByVal citaId As Integer, ByVal documento_id As Integer) As Boolean
        Dim resultado As Boolean = False
        If documento_id = 0 AndAlso citaId > 0 Then
            ObtenerIdDocumento(citaId)
        End If
        Return resultado
    End Function

    ''' <summary>
    ''' Devuelve el estado de bloqueo de una agenda en un día.
    ''' </summary>
    ''' <returns>True cuando se consulto la información en la BD.</returns>
    Public Function EstadoAgendaDia() As Boolean
        ' The fields are cleared first so that a day with no AgendaDia row, or a failed lookup,
        ' reads as unlocked with no remarks. AgendaFecha and AgendaIdMedico must be set before
        ' calling.
        AgendaDiaBloqueada = False
        AgendaDiaBloqueadUsuario = 0
        AgendaObservaciones = String.Empty
        ' ObtenerIdAgendaDia also sets IdentificadorAgendaDia, which BloqueaDesbloqueaAgenda and
        ' GrabarObservaciones use to choose between insert and update.
        If Not ObtenerIdAgendaDia() Then
            Return False
        Else
            Dim resultado As Boolean = False
            Dim conectarSql As OleDbConnection = New OleDbConnection(ccLanteVia)
            Dim transaccionSql As OleDbCommand
            Dim idData As OleDbDataReader
            Using conectarSql
                Try
                    conectarSql.Open()
                    transaccionSql = New OleDbCommand("SELECT * FROM AgendaDia WHERE Id=@P_Id;", conectarSql)
                    Using transaccionSql
                        transaccionSql.Parameters.AddWithValue("@P_Id", IdentificadorAgendaDia)
                        idData = transaccionSql.ExecuteReader
                    End Using
                    Using idData
                        If idData.HasRows Then
                            idData.Read()
                            If Not IsDBNull(idData.Item("Bloqueada")) Then
                                AgendaDiaBloqueada = CBool(idData.Item("Bloqueada"))
                            End If
                            AgendaDiaBloqueadUsuario = CInt(idData.Item("BloqueadaUsuario"))
                            If Not IsDBNull(idData.Item("Observaciones")) Then
                                AgendaObservaciones = CStr(idData.Item("Observaciones"))
                            End If
                            resultado = True
                        End If
                    End Using
                Catch ex As Exception
                    MsgBox("Error al recuperar el estado de la agenda atendiendo a su fecha.", MsgBoxStyle.Critical)
                    SalvarError(ex, "ClaseAgenda :: EstadoAgendaDia")
                End Try
            End Using
            Return resultado
        End If
    End Function

    ''' <summary>
    ''' Devuelve como referencia el Id de la agenda-día. 
    ''' </summary>
    ''' <returns>True cuando consulto la información.</returns>
    ''' <remarks>Posición en memoria : IdentificadorAgendaDia.</remarks>
    Private Function ObtenerIdAgendaDia() As Boolean
        ' On success IdentificadorAgendaDia holds the day's id, or 0 when no row exists. After an
        ' error it keeps its previous value.
        Dim conectarSql As OleDbConnection
        Dim transaccionSql As OleDbCommand
        Dim idAgendaDia As Integer
        Dim resultado As Boolean = False
        conectarSql = New OleDbConnection(ccLanteVia)
        Using conectarSql
            Try
                conectarSql.Open()
                transaccionSql = New OleDbCommand("SELECT Id FROM AgendaDia WHERE Fecha=@P_Fecha AND IdMedico=@P_IdMedico;", conectarSql)
                Using transaccionSql
                    transaccionSql.Parameters.AddWithValue("@P_Fecha", AgendaFecha)
                    transaccionSql.Parameters.AddWithValue("@P_IdMedico", AgendaIdMedico)
                    ' ExecuteScalar returns Nothing when no row matches, and Convert.ToInt32 turns
                    ' that into 0, the value used for "no agenda-day record".
                    idAgendaDia = Convert.ToInt32(transaccionSql.ExecuteScalar)
                    If idAgendaDia > 0 Then
                        IdentificadorAgendaDia = idAgendaDia
                        resultado = True
                    Else
                        IdentificadorAgendaDia = 0
                    End If
                End Using
            Catch ex As Exception
                MsgBox("Error al obtener el identificador de la agenda-día.", MsgBoxStyle.Critical)
                SalvarError(ex, "ClaseAgenda :: ObtenerIdAgendaDia")
            End Try
        End Using
        Return resultado
    End Function

    ''' <summary>
    ''' Controla el bloqueo/desbloqueo de la agenda-día. Si no hay un registro de estado de la agenda-día lo crea.
    ''' </summary>
    ''' <returns>True cuando realizaba el cambio de estado de la agenda-día.</returns>
    Public Function BloqueaDesbloqueaAgenda() As Boolean
        Dim conectarSql As OleDbConnection
        Dim transaccionSql As OleDbCommand
        Dim transaccion As String = ""
        Dim resultado As Integer = 0
        Dim estadoAplicado As Boolean = False
        Dim identificador As Integer = 0
        conectarSql = New OleDbConnection(ccLanteVia)
        Using conectarSql
            Try
                conectarSql.Open()
                ' IdentificadorAgendaDia = 0 means no row is known for this day, so one is
                ' created. The id must come from EstadoAgendaDia for the same AgendaFecha and
                ' AgendaIdMedico, or a second row for the day may be inserted. A new row always
                ' starts locked, so the first call on a day locks it.
                If IdentificadorAgendaDia = 0 Then
                    transaccion = "INSERT INTO AgendaDia (Fecha,IdMedico,Bloqueada,BloqueadaUsuario,Observaciones) VALUES (@P_Fecha,@P_IdMedico,@P_Bloqueada,@P_BloqueadaUsuario,@P_Observaciones)"
                    transaccionSql = New OleDbCommand(transaccion, conectarSql)
                    Using transaccionSql
                        transaccionSql.Parameters.AddWithValue("@P_Fecha", AgendaFecha)
                        transaccionSql.Parameters.AddWithValue("@P_IdMedico", AgendaIdMedico)
                        transaccionSql.Parameters.AddWithValue("@P_Bloqueada", True)
                        transaccionSql.Parameters.AddWithValue("@P_BloqueadaUsuario", UsuarioApp.Id)
                        transaccionSql.Parameters.AddWithValue("@P_Observaciones", AgendaObservaciones)
                        resultado = transaccionSql.ExecuteNonQuery()
                    End Using
                    If resultado > 0 Then
                        ' @@IDENTITY is read on the same open connection as the INSERT, which is
                        ' what ties the value to this insert. Reading it on a new connection would
                        ' not return this row's id.
                        transaccionSql = New OleDbCommand("SELECT @@IDENTITY;", conectarSql)
                        Using transaccionSql
                            identificador = Convert.ToInt32(transaccionSql.ExecuteScalar())
                        End Using
                        If identificador > 0 Then
                            AgendaDiaBloqueada = True
                            AgendaDiaBloqueadUsuario = UsuarioApp.Id
                            IdentificadorAgendaDia = identificador
                            estadoAplicado = True
                        End If
                    End If
                Else
                    ' The new state is the opposite of the value held in memory, not of the stored
                    ' one, so AgendaDiaBloqueada must be current before calling. BloqueadaUsuario
                    ' records whoever made the last change, whether it locked or unlocked the day.
                    transaccion = "UPDATE AgendaDia SET Bloqueada=@P_Bloqueada,BloqueadaUsuario=@P_BloqueadaUsuario WHERE Id=@P_Id;"
                    transaccionSql = New OleDbCommand(transaccion, conectarSql)
                    Using transaccionSql
                        If AgendaDiaBloqueada Then
                            transaccionSql.Parameters.AddWithValue("@P_Bloqueada", False)
                        Else
                            transaccionSql.Parameters.AddWithValue("@P_Bloqueada", True)
                        End If
                        transaccionSql.Parameters.AddWithValue("@P_BloqueadaUsuario", UsuarioApp.Id)
                        transaccionSql.Parameters.AddWithValue("@P_Id", IdentificadorAgendaDia)
                        resultado = transaccionSql.ExecuteNonQuery()
                    End Using
                    If resultado > 0 Then
                        ' The in-memory state flips only after at least one row changed, keeping
                        ' it in step with the database.
                        AgendaDiaBloqueada = Not AgendaDiaBloqueada
                        AgendaDiaBloqueadUsuario = UsuarioApp.Id
                        estadoAplicado = True
                    End If
                End If
            Catch ex As Exception
                MsgBox("Error al bloquear/desbloquear la agenda.", MsgBoxStyle.Critical)
                SalvarError(ex, "ClaseAgenda :: BloqueaDesbloqueaAgenda")
            End Try
        End Using
        Return estadoAplicado
    End Function

    ''' <summary>
    ''' Graba las obervaciones de la agenda-día.
    ''' </summary>
    ''' <returns>True cuando se produjo el guardado.</returns>
    Public Function GrabarObservaciones() As Boolean
        Dim conectarSql As OleDbConnection
        Dim transaccionSql As OleDbCommand
        Dim transaccion As String = ""
        Dim resultado As Integer = 0
        Dim estadoAplicado As Boolean = False
        Dim identificador As Integer = 0
        conectarSql = New OleDbConnection(ccLanteVia)
        Using conectarSql
            Try
                conectarSql.Open()
                ' A day first seen through its remarks is created unlocked. The in-memory lock
                ' fields are left as they are.
                If IdentificadorAgendaDia = 0 Then
                    transaccion = "INSERT INTO AgendaDia (Fecha,IdMedico,Bloqueada,BloqueadaUsuario,Observaciones) VALUES (@P_Fecha,@P_IdMedico,@P_Bloqueada,@P_BloqueadaUsuario,@P_Observaciones)"
                    transaccionSql = New OleDbCommand(transaccion, conectarSql)
                    Using transaccionSql
                        transaccionSql.Parameters.AddWithValue("@P_Fecha", AgendaFecha)
                        transaccionSql.Parameters.AddWithValue("@P_IdMedico", AgendaIdMedico)
                        transaccionSql.Parameters.AddWithValue("@P_Bloqueada", False)
                        transaccionSql.Parameters.AddWithValue("@P_BloqueadaUsuario", UsuarioApp.Id)
                        transaccionSql.Parameters.AddWithValue("@P_Observaciones", AgendaObservaciones)
                        resultado = transaccionSql.ExecuteNonQuery()
                    End Using
                    If resultado > 0 Then
                        transaccionSql = New OleDbCommand("SELECT @@IDENTITY;", conectarSql)
                        Using transaccionSql
                            identificador = Convert.ToInt32(transaccionSql.ExecuteScalar())
                        End Using
                        If identificador > 0 Then
                            IdentificadorAgendaDia = identificador
                            estadoAplicado = True
                        End If
                    End If
                Else
                    ' Only the remarks change. The lock state and the user who set it are kept.
                    transaccion = "UPDATE AgendaDia SET Observaciones=@P_Observaciones WHERE Id=@P_Id;"
                    transaccionSql = New OleDbCommand(transaccion, conectarSql)
                    Using transaccionSql
                        transaccionSql.Parameters.AddWithValue("@P_Observaciones", AgendaObservaciones)
                        transaccionSql.Parameters.AddWithValue("@P_Id", IdentificadorAgendaDia)
                        resultado = transaccionSql.ExecuteNonQuery()
                    End Using
                    If resultado > 0 Then
                        estadoAplicado = True
                    End If
                End If
            Catch ex As Exception
                MsgBox("Error al grabar las observaciones de la agenda.", MsgBoxStyle.Critical)
                SalvarError(ex, "ClaseAgenda :: GrabarObservaciones")
            End Try
        End Using
        Return estadoAplicado
    End Function

    ''' <summary>
    ''' Actualiza el identificador de documento enlazado a la cita.
    ''' </summary>
    ''' <param name="citaId">Identificador de la cita.</param>
    ''' <param name="IdDocumento">Identificador del documento.</param>
    ''' <returns>True cuando se produjo la actualización.</returns>
    Public Function ActualizarIdDocumento(ByVal citaId As Integer, ByVal IdDocumento As Integer) As Boolean
        ' Returns True whenever the statement runs, even if no appointment has citaId; only an
        ' error gives False. Parameters are added in placeholder order because OleDb binds by
        ' position.
        Dim comandoSql As String = ""
        Dim cadenaServer As OleDb.OleDbConnection = New OleDbConnection(ccLanteVia)
        Dim conectarSql As OleDb.OleDbCommand
        Using cadenaServer
            Try
                comandoSql = "UPDATE Agenda_Citacion SET ID_documento=@ID_documento, idUsuarioUltimo=@idUsuarioUltimo WHERE IDCita=@IDCita;"
                conectarSql = New OleDbCommand(comandoSql, cadenaServer)
                Using conectarSql
                    cadenaServer.Open()
                    With conectarSql
                        .Parameters.AddWithValue("@ID_documento", IdDocumento)
                        .Parameters.AddWithValue("@idUsuarioUltimo", UsuarioApp.Id)
                        .Parameters.AddWithValue("@IDCita", citaId)
                        .ExecuteNonQuery()
                    End With
                End Using
                Return True
            Catch ex As Exception
                MsgBox("Error al actualizar el identificador de factura.", MsgBoxStyle.Information)
                SalvarError(ex.Message)
            End Try
        End Using
        Return False
    End Function

    ''' <summary>
    ''' Obtiene el identificador del siguiente paciente del médico.
    ''' </summary>
    ''' <param name="medicoId">Identificador del médico.</param>
    ''' <returns>Identificador del paciente.</returns>
    Public Function ObtenerIdSiguientePaciente(ByVal medicoId As Integer) As Integer
        ' A missing user, a null IdSiguientePaciente or a non-numeric value all give 0.
        Dim resultado As Integer
        comandoSql = "SELECT IdSiguientePaciente FROM Usuarios WHERE Id=@Id"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@Id", medicoId)
        respEscalar = EjecutarEscalar(ccLanteVia, comandoSql, listaParametros)
        If respEscalar IsNot Nothing AndAlso IsNumeric(respEscalar) Then
            resultado = CInt(respEscalar)
        Else
            resultado = 0
        End If
        Return resultado
    End Function

End Class
