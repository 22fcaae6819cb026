''' <summary>
''' Stores notes exchanged between a sender and one or more receivers, building on ClassBD's query
''' and command helpers. A Notas row holds the text, the patient, the sender and the sender's read
''' flag (LeidoEmisor). Each receiver has a Notas_Receptores row with its own Leido and Activa
''' flags. The insert, update, activate and deactivate methods keep both tables in step by chaining
''' several base-class calls, and within each chain the call for the last statement passes a
''' different flag set from the earlier ones. The read methods filter on the current user from
''' UsuarioApp and reshape the results into a six-column table; quienSoy strings ("EMISOR",
''' "RECEPTOR") pick which side's flags a call changes.
''' </summary>
Public Class ClassNotas
    Inherits ClassBD

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Returns the value of the first insert, used as the new note Id, or 0 when any step reports
    ''' no row. The sender side is always written read and active (LeidoEmisor and Activa are True
    ''' constants), whatever eNota holds for them.
    ''' </summary>
    Public Function InsertarNuevaNota(eNota As Nota) As Integer

        Dim Resultado As Integer = 0
        Dim sSQL As String

        sSQL = "INSERT INTO Notas"
        sSQL &= " (Alta,Actualizacion,IdEmisor,IdPaciente,Paciente,Asunto,LeidoEmisor,Nota,Activa)"
        sSQL &= " VALUES"
        sSQL &= " (@pAlta,@pActualizacion,@pIdEmisor,@pIdPaciente,@pPaciente,@pAsunto,@pLeidoEmisor,@pNota,@pActiva)"

        Dim dicParametros As New Dictionary(Of String, Object)
        dicParametros.Add("@pAlta", eNota.Alta)
        dicParametros.Add("@pActualizacion", eNota.Actualizacion)
        dicParametros.Add("@pIdEmisor", eNota.IdEmisor)
        dicParametros.Add("@pIdPaciente", eNota.IdPaciente)
        dicParametros.Add("@pPaciente", eNota.Paciente)
        dicParametros.Add("@pAsunto", eNota.Asunto)
        dicParametros.Add("@pLeidoEmisor", True)
        dicParametros.Add("@pNota", eNota.Nota)
        dicParametros.Add("@pActiva", True)

        ' ListaReceptores must not be Nothing. With an empty list neither special case applies, so
        ' the note is inserted below and the loop adds nothing: the Id comes back with no receiver
        ' rows.
        Dim iRegistrosReceptores As Integer = eNota.ListaReceptores.Count

        ' A note whose only receiver is the current user is written as the Notas row alone, and no
        ' Notas_Receptores row is created for it.
        If iRegistrosReceptores = 1 Then
            If UsuarioApp.Id = eNota.ListaReceptores(0) Then
                ' Here the fifth and seventh flags are True, as in the receiver loop's final call.
                ' The multi-step path's opening call passes False in those places, because more
                ' statements follow it.
                Dim iCabeceraPresupuestoId As Integer = EjecutarComandoConTrasaccion(sSQL, True, dicParametros, True,
                                                                                 True, True, True, False)
                If iCabeceraPresupuestoId > 0 Then
                    Resultado = iCabeceraPresupuestoId
                Else
                    Resultado = 0
                End If
                Return Resultado
            End If
        End If


        ' Opens the multi-step path. A positive return value becomes IdNota for every receiver row
        ' inserted below.
        Dim iNotaId As Integer = EjecutarComandoConTrasaccion(sSQL, True, dicParametros, True,
                                                                         False, True, False, False)
        If iNotaId > 0 Then
            Resultado = iNotaId

            ' Counts receivers from 1 so the last one can be recognised. With 3 receivers, calls 1
            ' and 2 use the flag set in the Else branch and call 3 uses the final set.
            Dim bCommitTransaccion As Integer = 1
            For Each iIdMedico As Integer In eNota.ListaReceptores
                Dim iResultado As Integer = 0
                ' Every receiver row starts unread and active, including a row for the sender when
                ' the sender is also in a list of several. ActualizarNota, by contrast, marks the
                ' editor's own row as read.
                sSQL = "INSERT INTO Notas_Receptores (IdNota,IdReceptor,Leido,Activa) VALUES (@pIdNota,@pIdReceptor,@pLeido,@pActiva)"

                dicParametros = New Dictionary(Of String, Object)
                dicParametros.Add("@pIdNota", iNotaId)
                dicParametros.Add("@pIdReceptor", iIdMedico)
                dicParametros.Add("@pLeido", False)
                dicParametros.Add("@pActiva", True)

                If bCommitTransaccion = iRegistrosReceptores Then
                    iResultado = EjecutarComandoConTrasaccion(sSQL, False, dicParametros, False, True, True, True, False)
                Else
                    iResultado = EjecutarComandoConTrasaccion(sSQL, False, dicParametros, False, False, True, False, False)
                End If
                ' The first failed receiver insert sets the result to 0 and stops the loop, so
                ' later receivers are not attempted. Rows already inserted are not removed by this
                ' method.
                If iResultado <= 0 Then
                    Resultado = 0
                    Exit For
                End If
                bCommitTransaccion += 1
            Next

        End If

        Return Resultado

    End Function

    ''' <summary>
    ''' Builds the current user's note list from two queries: notes they sent (V_NOTAS_EMISOR by
    ''' IdEmisor) and notes sent to them (V_NOTAS_RECEPTOR by IdReceptor). It then merges the two on
    ''' Id so that a note in both lists appears once. desactivadas = True drops the Activa filter,
    ''' and a non-empty buscaCon adds a substring search on Asunto or Nota.
    ''' </summary>
    Public Function ObtenerNotas(desactivadas As Boolean, buscaCon As String) As DataTable

        Dim sSQL As String
        Dim dicParametros As Dictionary(Of String, Object)

        sSQL = "SELECT * FROM V_NOTAS_EMISOR WHERE ("
        dicParametros = New Dictionary(Of String, Object)
        sSQL &= " ((IdEmisor)=@pIdEmisor)"
        dicParametros.Add("@pIdEmisor", UsuarioApp.Id)

        ' The Activa filter is the same in both branches; only the LIKE clause depends on
        ' buscaCon. Both placeholders carry the same text, so "tos" becomes "%tos%" for Asunto and
        ' for Nota.
        If String.IsNullOrEmpty(buscaCon) Then
            If desactivadas = False Then
                sSQL &= " AND ((Activa)=@pActiva)"
                dicParametros.Add("@pActiva", True)
            End If
        Else
            If desactivadas = False Then
                sSQL &= " AND ((Activa)=@pActiva)"
                dicParametros.Add("@pActiva", True)
            End If
            sSQL &= " AND (((Asunto) LIKE @pAsunto) OR ((Nota) LIKE @pNota))"
            ' The search text is wrapped in % at both ends and passed as is, so any % or _ the
            ' user types also acts as a LIKE wildcard.
            dicParametros.Add("@pAsunto", String.Format("%{0}%", buscaCon))
            dicParametros.Add("@pNota", String.Format("%{0}%", buscaCon))
        End If
        sSQL &= ")"
        ' If either query returns Nothing, the whole method returns Nothing instead of a partial
        ' list.
        Dim tabla As DataTable = EjecutarConsulta(Nothing, sSQL, Nothing, dicParametros, False, False)
        Using tabla
            If tabla Is Nothing Then
                Return Nothing
            End If
        End Using

        ' Keys the table on Id so that Rows.Find in the merge loops can find the same note in the
        ' other table.
        Dim PK(1) As DataColumn
        PK(0) = tabla.Columns("Id")
        tabla.PrimaryKey = PK

        ' This is the same filter logic as the sender query, applied to receiver rows of the
        ' current user.
        sSQL = "SELECT * FROM V_NOTAS_RECEPTOR WHERE ("
        dicParametros = New Dictionary(Of String, Object)
        sSQL &= " ((IdReceptor)=@pIdReceptor)"
        dicParametros.Add("@pIdReceptor", UsuarioApp.Id)

        If String.IsNullOrEmpty(buscaCon) Then
            If desactivadas = False Then
                sSQL &= " AND ((Activa)=@pActiva)"
                dicParametros.Add("@pActiva", True)
            End If
        Else
            If desactivadas = False Then
                sSQL &= " AND ((Activa)=@pActiva)"
                dicParametros.Add("@pActiva", True)
            End If
            sSQL &= " AND (((Asunto) LIKE @pAsunto) OR ((Nota) LIKE @pNota))"
            dicParametros.Add("@pAsunto", String.Format("%{0}%", buscaCon))
            dicParametros.Add("@pNota", String.Format("%{0}%", buscaCon))
        End If
        sSQL &= ")"

        Dim tabla2 As DataTable = EjecutarConsulta(Nothing, sSQL, Nothing, dicParametros, False, False)
        Using tabla2
            If tabla2 Is Nothing Then
                Return Nothing
            End If
        End Using

        Dim PK2(1) As DataColumn
        PK2(0) = tabla2.Columns("Id")
        tabla2.PrimaryKey = PK2

        ' The result has six columns, and Leido takes whichever read flag (LeidoEmisor or Leido)
        ' belongs to the side the row was copied from.
        Dim tablaResultado As New DataTable
        Dim myDataColumn As New DataColumn
        myDataColumn.ColumnName = "Id"
        myDataColumn.DataType = System.Type.GetType("System.Int32")
        tablaResultado.Columns.Add(myDataColumn)

        myDataColumn = New DataColumn
        myDataColumn.ColumnName = "Alta"
        myDataColumn.DataType = System.Type.GetType("System.DateTime")
        tablaResultado.Columns.Add(myDataColumn)

        myDataColumn = New DataColumn
        myDataColumn.ColumnName = "Actualizacion"
        myDataColumn.DataType = System.Type.GetType("System.DateTime")
        tablaResultado.Columns.Add(myDataColumn)

        myDataColumn = New DataColumn
        myDataColumn.ColumnName = "Asunto"
        myDataColumn.DataType = System.Type.GetType("System.String")
        tablaResultado.Columns.Add(myDataColumn)

        myDataColumn = New DataColumn
        myDataColumn.ColumnName = "Paciente"
        myDataColumn.DataType = System.Type.GetType("System.String")
        tablaResultado.Columns.Add(myDataColumn)

        myDataColumn = New DataColumn
        myDataColumn.ColumnName = "Leido"
        myDataColumn.DataType = System.Type.GetType("System.Boolean")
        tablaResultado.Columns.Add(myDataColumn)

        ' First pass, over sent notes. A note with no receiver row for this user is kept. A note
        ' that appears on both sides is kept here unless LeidoEmisor is True while Leido is False,
        ' and the second pass adds that case instead.
        For Each rowT1 As DataRow In tabla.Rows
            Dim bIncluir As Boolean = False

            Dim rowT2 As DataRow = tabla2.Rows.Find(rowT1("Id"))
            If rowT2 Is Nothing Then
                bIncluir = True
            Else
                ' The first test is true when the two flags are equal. Otherwise the row is kept
                ' only when the sender flag is False. For example, LeidoEmisor False with Leido
                ' True gives one row here, showing Leido False.
                If (CBool(rowT1("LeidoEmisor")) And CBool(rowT2("Leido"))) Or (Not CBool(rowT1("LeidoEmisor")) And Not CBool(rowT2("Leido"))) Then
                    bIncluir = True
                Else
                    If Not CBool(rowT1("LeidoEmisor")) Then
                        bIncluir = True
                    End If
                End If
            End If
            If bIncluir = True Then
                tablaResultado.Rows.Add(rowT1("Id"), rowT1("Alta"), rowT1("Actualizacion"),
                                    rowT1("Asunto"), rowT1("Paciente"), rowT1("LeidoEmisor"))
            End If
        Next

        ' Second pass, over received notes. A note the user did not send is always kept. For a
        ' note on both sides, equal flags are skipped because the first pass already added it, and
        ' unequal flags are kept only when Leido is False.
        For Each rowT2 As DataRow In tabla2.Rows
            Dim bIncluir As Boolean = False

            Dim rowT1 As DataRow = tabla.Rows.Find(rowT2("Id"))
            If rowT1 Is Nothing Then
                bIncluir = True
            Else
                ' Setting False when the flags agree is what stops a duplicate row. For example,
                ' both flags False gives one row from the first pass and none from this one, and
                ' LeidoEmisor True with Leido False gives one row here showing False.
                If (CBool(rowT2("Leido")) And CBool(rowT1("LeidoEmisor"))) Or (Not CBool(rowT2("Leido")) And Not CBool(rowT1("LeidoEmisor"))) Then
                    bIncluir = False
                Else
                    If Not CBool(rowT2("Leido")) Then
                        bIncluir = True
                    End If
                End If
            End If
            If bIncluir = True Then
                tablaResultado.Rows.Add(rowT2("Id"), rowT2("Alta"), rowT2("Actualizacion"),
                                    rowT2("Asunto"), rowT2("Paciente"), rowT2("Leido"))
            End If
        Next

        Return tablaResultado

    End Function

    ''' <summary>
    ''' Rewrites the Notas row, then either rebuilds or re-flags the receiver rows. "EMISOR" also
    ''' writes IdPaciente and Paciente and marks the sender as read; any other quienSoy leaves the
    ''' patient unchanged and sets LeidoEmisor False, so the sender sees the edit as new. Returns
    ''' True only when the note update reports rows and every receiver step passes its check.
    ''' </summary>
    Public Function ActualizarNota(eNota As Nota, quienSoy As String, Optional actualizaReceptores As Boolean = False) As Boolean

        Dim Resultado As Boolean = False
        Dim sSQL As String
        Dim dicParametros As Dictionary(Of String, Object)

        If quienSoy = "EMISOR" Then
            sSQL = "UPDATE Notas SET Actualizacion=@pActualizacion,IdPaciente=@pIdPaciente,Paciente=@pPaciente"
            sSQL &= ",Asunto=@pAsunto,LeidoEmisor=@pLeidoEmisor,Nota=@pNota,Activa=@pActiva WHERE ((Id=@pId))"

            ' CDate(Now.ToShortDateString) converts today's date to text and back in the current
            ' culture. This drops the time, so Actualizacion is stored as today at midnight.
            dicParametros = New Dictionary(Of String, Object) From {
                {"@pActualizacion", CDate(Now.ToShortDateString)},
                {"@pIdPaciente", eNota.IdPaciente},
                {"@pPaciente", eNota.Paciente},
                {"@pAsunto", eNota.Asunto},
                {"@pLeidoEmisor", True},
                {"@pNota", eNota.Nota},
                {"@pActiva", True},
                {"@pId", eNota.Id}
                }

            Dim iRegistrosReceptores As Integer = eNota.ListaReceptores.Count
            ' With no receivers, the update runs alone with its own flag set and returns at once.
            ' actualizaReceptores is not consulted here, so existing Notas_Receptores rows are
            ' left as they are.
            If iRegistrosReceptores = 0 Then
                Dim iHayAlgunRegistro As Integer = EjecutarComandoTransaccion(ccLanteVia, sSQL, dicParametros, False, True,
                                                                          True, True, True)
                If iHayAlgunRegistro > 0 Then
                    Resultado = True
                End If
                Return Resultado
            End If

            ' This is the opening call of the chain, with the third and fifth flags False because
            ' receiver statements follow.
            Dim iHayAlgunRegistro1 As Integer = EjecutarComandoTransaccion(ccLanteVia, sSQL, dicParametros, False, True,
                                                                      False, True, False)
            If iHayAlgunRegistro1 > 0 Then
                ' With True, every receiver row is deleted and re-inserted from the list, so
                ' receivers dropped from the list lose their rows and new ones gain rows. With
                ' False, existing rows are updated by IdNota and IdReceptor, which cannot add a
                ' receiver.
                If actualizaReceptores = True Then
                    ' se borran todos los registos de la tabla de receptores y se graban de nuevo
                    sSQL = "DELETE * FROM Notas_Receptores WHERE IdNota=@pIdNota"
                    dicParametros = New Dictionary(Of String, Object)
                    dicParametros.Add("@pIdNota", eNota.Id)

                    Dim iRegistrosBorrados As Integer = EjecutarComandoTransaccion(ccLanteVia, sSQL, dicParametros,
                                                                                   False, False,
                                                                                   False, False, False)

                    ' The re-insert runs unless the delete failed (-1); a note to oneself has no rows.
                    If iRegistrosBorrados > -1 Then
                        Dim iContador As Integer = 1
                        For Each iIdMedico As Integer In eNota.ListaReceptores
                            Dim iResultado As Integer = 0
                            sSQL = "INSERT INTO Notas_Receptores (IdNota,IdReceptor,Leido,Activa) VALUES (@pIdNota,@pIdReceptor,@pLeido,@pActiva)"

                            dicParametros = New Dictionary(Of String, Object)
                            dicParametros.Add("@pIdNota", eNota.Id)
                            dicParametros.Add("@pIdReceptor", iIdMedico)
                            ' The editing user's own row is written as already read; every other
                            ' receiver is reset to unread so they see the change.
                            If iIdMedico = UsuarioApp.Id Then
                                dicParametros.Add("@pLeido", True)
                            Else
                                dicParametros.Add("@pLeido", False)
                            End If
                            dicParametros.Add("@pActiva", True)

                            ' Only the last receiver's insert gets the final flag set. With 2
                            ' receivers, iContador 1 takes the Else call and iContador 2 takes
                            ' this one.
                            If iContador = iRegistrosReceptores Then
                                ' es el ultimo registro
                                iResultado = EjecutarComandoTransaccion(ccLanteVia, sSQL, dicParametros, False, False,
                                                                        True, False, True)
                            Else
                                iResultado = EjecutarComandoTransaccion(ccLanteVia, sSQL, dicParametros, False, False,
                                                                        False, False, False)
                            End If
                            ' An insert that reports 0 or fewer rows returns False at once, and
                            ' the remaining receivers are skipped.
                            If iResultado <= 0 Then
                                Return False
                            End If
                            iContador += 1
                        Next
                        Resultado = True
                    End If
                Else
                    ' This is the re-flag branch: one UPDATE per listed receiver, again passing
                    ' the final flag set only on the last one.
                    Dim iContador As Integer = 1
                    iRegistrosReceptores = eNota.ListaReceptores.Count()
                    For Each iIdMedico As Integer In eNota.ListaReceptores
                        Dim iResultado As Integer = 0
                        sSQL = "UPDATE Notas_Receptores SET Leido=@pLeido, Activa=@pActiva WHERE ((IdNota=@pIdNota) AND (IdReceptor=@pIdReceptor))"

                        dicParametros = New Dictionary(Of String, Object)
                        If iIdMedico = UsuarioApp.Id Then
                            dicParametros.Add("@pLeido", True)
                        Else
                            dicParametros.Add("@pLeido", False)
                        End If
                        dicParametros.Add("@pActiva", True)
                        dicParametros.Add("@pIdNota", eNota.Id)
                        dicParametros.Add("@pIdReceptor", iIdMedico)
                        If iContador = iRegistrosReceptores Then
                            ' es el ultimo registro
                            iResultado = EjecutarComandoTransaccion(ccLanteVia, sSQL, dicParametros, False, False,
                                                                    True, False, True)
                        Else
                            iResultado = EjecutarComandoTransaccion(ccLanteVia, sSQL, dicParametros, False, False,
                                                                    False, False, False)
                        End If
                        ' Only a negative result fails. An UPDATE that matches no row returns 0
                        ' and is accepted, so a listed receiver with no existing row is passed
                        ' over silently.
                        If iResultado < 0 Then
                            Return False
                        End If
                        iContador += 1
                    Next
                    Resultado = True
                End If
            End If
        Else
            ' On the receiver path the patient fields are not written, and LeidoEmisor goes to
            ' False so the sender sees the receiver's edit as unread.
            sSQL = "UPDATE Notas SET Actualizacion=@pActualizacion,Asunto=@pAsunto,LeidoEmisor=@pLeidoEmisor,Nota=@pNota,Activa=@pActiva WHERE Id=@pId"
            dicParametros = New Dictionary(Of String, Object) From {
                        {"@pActualizacion", CDate(Now.ToShortDateString)},
                        {"@pAsunto", eNota.Asunto},
                        {"@pLeidoEmisor", False},
                        {"@pNota", eNota.Nota},
                        {"@pActiva", True},
                        {"@pId", eNota.Id}
                    }

            ' This call uses the same flag set as the sender path's opening call, since receiver
            ' statements follow.
            Dim Registros As Integer = EjecutarComandoTransaccion(ccLanteVia, sSQL, dicParametros, False, True,
                                                                      False, True, False)
            If Registros > 0 Then
                If actualizaReceptores = True Then
                    ' se borran todos los registos de la tabla de receptores y se graban de nuevo
                    sSQL = "DELETE * FROM Notas_Receptores WHERE ((IdNota=@pIdNota))"
                    dicParametros = New Dictionary(Of String, Object)
                    dicParametros.Add("@pIdNota", eNota.Id)

                    Dim iRegistrosBorrados As Integer = EjecutarComandoTransaccion(ccLanteVia, sSQL, dicParametros,
                                                                                   False, False,
                                                                                   False, False, False)

                    ' As on the sender path, this re-insert also runs when the delete removed
                    ' zero rows.
                    If iRegistrosBorrados > -1 Then
                        Dim iContador As Integer = 1
                        Dim iRegistrosReceptores As Integer = eNota.ListaReceptores.Count()
                        For Each iIdMedico As Integer In eNota.ListaReceptores
                            Dim iResultado As Integer = 0
                            sSQL = "INSERT INTO Notas_Receptores (IdNota,IdReceptor,Leido,Activa) VALUES (@pIdNota,@pIdReceptor,@pLeido,@pActiva)"
                            dicParametros = New Dictionary(Of String, Object)
                            dicParametros.Add("@pIdNota", eNota.Id)
                            dicParametros.Add("@pIdReceptor", iIdMedico)
                            If iIdMedico = UsuarioApp.Id Then
                                dicParametros.Add("@pLeido", True)
                            Else
                                dicParametros.Add("@pLeido", False)
                            End If
                            dicParametros.Add("@pActiva", True)
                            If iContador = iRegistrosReceptores Then
                                ' es el ultimo registro
                                iResultado = EjecutarComandoTransaccion(ccLanteVia, sSQL, dicParametros, False,
                                                                        False, True, False, True)
                            Else
                                iResultado = EjecutarComandoTransaccion(ccLanteVia, sSQL, dicParametros, False, False,
                                                                        False, False, False)
                            End If
                            ' On this path an insert reporting 0 rows is accepted, since only a
                            ' negative value returns False. The sender path treats 0 as failure.
                            If iResultado < 0 Then
                                Return False
                            End If
                            iContador += 1
                        Next
                        Resultado = True
                    End If
                Else
                    Dim iContador As Integer = 1
                    ' se actualizan los registros 
                    Dim iRegistrosReceptores As Integer = eNota.ListaReceptores.Count()
                    For Each iIdMedico As Integer In eNota.ListaReceptores
                        Dim iResultado As Integer = 0
                        ' Each listed receiver's row is reset to active, and to unread unless it
                        ' belongs to the current user.
                        sSQL = "UPDATE Notas_Receptores SET Leido=@pLeido, Activa=@pActiva WHERE ((IdNota=@pIdNota) AND (IdReceptor=@pIdReceptor))"

                        dicParametros = New Dictionary(Of String, Object)
                        If iIdMedico = UsuarioApp.Id Then
                            dicParametros.Add("@pLeido", True)
                        Else
                            dicParametros.Add("@pLeido", False)
                        End If
                        dicParametros.Add("@pActiva", True)
                        dicParametros.Add("@pIdNota", eNota.Id)
                        dicParametros.Add("@pIdReceptor", iIdMedico)

                        If iContador = iRegistrosReceptores Then
                            ' es el ultimo registro
                            iResultado = EjecutarComandoTransaccion(ccLanteVia, sSQL, dicParametros, False, False,
                                                                    True, False, True)
                        Else
                            iResultado = EjecutarComandoTransaccion(ccLanteVia, sSQL, dicParametros, False, False,
                                                                    False, False, False)
                        End If
                        ' As in the sender path's re-flag loop, a 0 from an UPDATE that matched
                        ' nothing does not fail the method.
                        If iResultado < 0 Then
                            Return False
                        End If
                        iContador += 1
                    Next
                    Resultado = True
                End If
            End If
        End If

        Return Resultado

    End Function

    ''' <summary>
    ''' Marks a note inactive and read for one side. With emisorReceptor = True (a user who is both
    ''' sender and receiver), the Notas row is updated first and then the receiver row built with
    ''' IdReceptor = UsuarioApp.Id. The result is the second call's value, or 0 when the first
    ''' reports nothing. Otherwise quienSoy chooses a single EjecutarComando on either Notas or
    ''' Notas_Receptores.
    ''' </summary>
    Public Function DesactivarNota(id As Integer, quienSoy As String, emisorReceptor As Boolean) As Integer

        Dim Resultado As Integer
        Dim sSQL As String
        Dim dicParametros As Dictionary(Of String, Object)

        If emisorReceptor = True Then

            sSQL = "UPDATE Notas SET LeidoEmisor=@pLeidoEmisor, Activa=@pActiva WHERE Id=@pId"
            dicParametros = New Dictionary(Of String, Object)
            dicParametros.Add("@pLeidoEmisor", True)
            dicParametros.Add("@pActiva", False)
            dicParametros.Add("@pId", id)

            ' A positive value from the note update is the only condition for going on to the
            ' receiver row. KeyId is only tested and never used as a key.
            Dim KeyId As Integer = EjecutarComandoConTrasaccion(sSQL, False, dicParametros, True,
                                                              False, True, False, False)
            If KeyId > 0 Then

                sSQL = "UPDATE Notas_Receptores SET Leido=@pLeido, Activa=@pActiva WHERE (IdNota=@c)" &
            " AND (IdReceptor=@pIdReceptor)"

                dicParametros = New Dictionary(Of String, Object)
                dicParametros.Add("@pLeido", True)
                dicParametros.Add("@pActiva", False)
                dicParametros.Add("@pIdNota", id)
                dicParametros.Add("@pIdReceptor", UsuarioApp.Id)


                ' This second call carries the final flag set, ending the two-statement chain.
                Resultado = EjecutarComandoConTrasaccion(sSQL, False, dicParametros, False,
                                                                  True, True, True, False)

            Else
                Resultado = 0
            End If

            Return Resultado
        End If

        ' Deactivating as sender changes only the Notas row and leaves every receiver row
        ' untouched. Deactivating as receiver changes only that user's row and leaves the note and
        ' other receivers as they are.
        If quienSoy = "EMISOR" Then
            sSQL = "UPDATE Notas SET LeidoEmisor=@pLeidoEmisor, Activa=@pActiva WHERE Id=@pId"
            dicParametros = New Dictionary(Of String, Object)
            dicParametros.Add("@pLeidoEmisor", True)
            dicParametros.Add("@pActiva", False)
            dicParametros.Add("@pId", id)
        Else
            sSQL = "UPDATE Notas_Receptores SET Leido=@pLeido, Activa=@pActiva WHERE (IdNota=@c)" &
                " AND (IdReceptor=@pIdReceptor)"

            dicParametros = New Dictionary(Of String, Object)
            dicParametros.Add("@pLeido", True)
            dicParametros.Add("@pActiva", False)
            dicParametros.Add("@pIdNota", id)
            dicParametros.Add("@pIdReceptor", UsuarioApp.Id)
        End If

        ' Returns EjecutarComando's value directly, with no mapping to 0 or 1.
        Return EjecutarComando(ccLanteVia, sSQL, dicParametros, False)

    End Function

    ''' <summary>
    ''' Returns True when the current user has an active unread item on either side: an active note
    ''' they sent with LeidoEmisor False, or an active receiver row of theirs with Leido False. Both
    ''' counts run unless the first fails.
    ''' </summary>
    Public Function HayNovedades() As Boolean
        Dim Resultado As Boolean = False
        Dim sSQL As String
        Dim dicParametros As Dictionary(Of String, Object)

        sSQL = "SELECT COUNT(Id) FROM Notas WHERE"
        sSQL &= " (Activa=@pActiva) AND"
        sSQL &= " (IdEmisor=@pIdEmisor) AND (LeidoEmisor=@pLeidoEmisor)"
        dicParametros = New Dictionary(Of String, Object)
        dicParametros.Add("@pActiva", True)
        dicParametros.Add("@pIdEmisor", UsuarioApp.Id)
        dicParametros.Add("@pLeidoEmisor", False)

        Dim iRegistros As Object = EjecutarEscalar(ccLanteVia, sSQL, dicParametros)
        ' EjecutarEscalar signals failure with the string "ERROR". The first failure returns False
        ' before the receiver count runs.
        If CStr(iRegistros) = "ERROR" Then
            Return Resultado
        End If

        ' For example, a count of 2 sets True, but the receiver query can still change that if it
        ' fails.
        If CInt(iRegistros) > 0 Then
            Resultado = True
        End If

        sSQL = "SELECT COUNT(IdNota) FROM Notas_Receptores WHERE"
        sSQL &= " (Activa=@pActiva) AND"
        sSQL &= " (IdReceptor=@IdReceptor) AND (Leido=@pLeido)"
        dicParametros = New Dictionary(Of String, Object)
        dicParametros.Add("@pActiva", True)
        dicParametros.Add("@IdReceptor", UsuarioApp.Id)
        dicParametros.Add("@pLeido", False)

        iRegistros = EjecutarEscalar(ccLanteVia, sSQL, dicParametros)

        ' A failure here overrides a True from the sender count. Sender count 2 followed by
        ' "ERROR" returns False.
        If CStr(iRegistros) = "ERROR" Then
            Resultado = False
            Return Resultado
        End If
        If CInt(iRegistros) > 0 Then
            Resultado = True
        End If
        Return Resultado
    End Function

    ''' <summary>
    ''' Sets only a read flag to True and leaves Activa and the text alone. "RECEPTOR" marks the
    ''' current user's Notas_Receptores row; any other value marks LeidoEmisor on the note. The
    ''' return value is EjecutarComando's result.
    ''' </summary>
    Public Function ActualizaSoloLeido(id As Integer, quienSoy As String) As Integer

        Dim Resultado As Integer
        Dim sSQL As String
        Dim dicParametros As New Dictionary(Of String, Object)
        If quienSoy = "RECEPTOR" Then
            sSQL = "UPDATE Notas_Receptores SET Leido=@pNuevoValor WHERE (IdNota=@pIdNota) AND (IdReceptor=@pIdReceptor)"
            dicParametros.Add("@pNuevoValor", True)
            dicParametros.Add("@pIdNota", id)
            dicParametros.Add("@pIdReceptor", UsuarioApp.Id)
        Else
            sSQL = "UPDATE Notas SET LeidoEmisor=@pNuevoValor WHERE ((Id=@pId))"
            dicParametros.Add("@pNuevoValor", True)
            dicParametros.Add("@pId", id)
        End If


        Resultado = EjecutarComando(ccLanteVia, sSQL, dicParametros, False)

        Return Resultado

    End Function

    ''' <summary>
    ''' Reads the Notas table directly with no user or Activa filter. It therefore lists every note
    ''' about the patient, active or not, from any sender, and Leido is filled from LeidoEmisor,
    ''' which is the sender's read state.
    ''' </summary>
    Public Function ObtenerNotasPorPaciente(pacienteId As Integer) As DataTable

        Dim sSQL As String
        Dim dicParametros As Dictionary(Of String, Object)

        sSQL = "SELECT * FROM Notas WHERE ((IdPaciente)=@pIdPaciente)"
        dicParametros = New Dictionary(Of String, Object)
        dicParametros.Add("@pIdPaciente", pacienteId)

        Dim tabla As DataTable = EjecutarConsulta(Nothing, sSQL, Nothing, dicParametros, False, False)

        Dim tablaResultado As New DataTable

        Dim myDataColumn As New DataColumn
        myDataColumn.ColumnName = "Id"
        myDataColumn.DataType = System.Type.GetType("System.Int32")
        tablaResultado.Columns.Add(myDataColumn)

        myDataColumn = New DataColumn
        myDataColumn.ColumnName = "Alta"
        myDataColumn.DataType = System.Type.GetType("System.DateTime")
        tablaResultado.Columns.Add(myDataColumn)

        myDataColumn = New DataColumn
        myDataColumn.ColumnName = "Actualizacion"
        myDataColumn.DataType = System.Type.GetType("System.DateTime")
        tablaResultado.Columns.Add(myDataColumn)

        myDataColumn = New DataColumn
        myDataColumn.ColumnName = "Asunto"
        myDataColumn.DataType = System.Type.GetType("System.String")
        tablaResultado.Columns.Add(myDataColumn)

        myDataColumn = New DataColumn
        myDataColumn.ColumnName = "Paciente"
        myDataColumn.DataType = System.Type.GetType("System.String")
        tablaResultado.Columns.Add(myDataColumn)

        myDataColumn = New DataColumn
        myDataColumn.ColumnName = "Leido"
        myDataColumn.DataType = System.Type.GetType("System.Boolean")
        tablaResultado.Columns.Add(myDataColumn)

        ' Copies the same six fields as ObtenerNotas, so both methods return tables of the same
        ' shape.
        For Each rowT1 As DataRow In tabla.Rows
            tablaResultado.Rows.Add(rowT1("Id"), rowT1("Alta"), rowT1("Actualizacion"),
                                     rowT1("Asunto"), rowT1("Paciente"), rowT1("LeidoEmisor"))
        Next

        Return tablaResultado

    End Function

    ''' <summary>
    ''' Reactivates a note and makes it unread for every party. It appends an audit block to the
    ''' text, sets LeidoEmisor False and Activa True, and then resets all of the note's receiver
    ''' rows. It returns the receiver update's value, or 0 when the note update reports nothing.
    ''' </summary>
    Public Function ActivarNota(id As Integer, quienSoy As String, emisorReceptor As Boolean) As Integer

        Dim Resultado As Integer = 0
        Dim Actualizacion As String
        Dim sSQL As String
        Dim dicParametros As Dictionary(Of String, Object)
        ' ********** Prepara campo Nota de Auditoria ******************** 
        Actualizacion = vbNewLine & vbNewLine & Now.ToShortDateString & " " _
                                    & Now.ToShortTimeString & " - " _
                                            & UsuarioApp.Nombre & vbNewLine & "HA ACTIVADO ESTA NOTA"
        ' ********** FIN del campo Nota de Auditoria ******************** 

        sSQL = "UPDATE Notas SET LeidoEmisor=@pLeidoEmisor, Nota=Nota & @Nota, Activa=@pActiva WHERE ((Id=@pId))"
        ' The UPDATE above joins @Nota onto the existing Nota text with &, so each activation adds
        ' one more audit block instead of replacing the note. The block is two line breaks, then
        ' the date and time in the current culture's short formats, a dash and UsuarioApp.Nombre,
        ' then the fixed message.
        dicParametros = New Dictionary(Of String, Object) From {
                        {"@pLeidoEmisor", False},
                        {"@Nota", Actualizacion},
                        {"@pActiva", True},
                        {"@pId", id}
                    }
        ' This is the opening call of a two-step chain; a positive result is needed before the
        ' receiver rows are touched.
        Dim iKeyId As Integer = EjecutarComandoTransaccion(ccLanteVia, sSQL, dicParametros, False,
                                                True, False, True, False)
        If iKeyId > 0 Then
            ' The WHERE has no IdReceptor filter, so every receiver row of the note goes back to
            ' unread and active, including the current user's row. ActualizarNota, by contrast,
            ' keeps the editor's own row read.
            sSQL = "UPDATE Notas_Receptores SET Leido=@pLeido, Activa=@pActiva WHERE ((IdNota=@pIdNota))"
            dicParametros = New Dictionary(Of String, Object) From {
                        {"@pLeido", False},
                        {"@pActiva", True},
                        {"@pIdNota", id}
                    }


            Resultado = EjecutarComandoTransaccion(ccLanteVia, sSQL, dicParametros, False, False,
                                                    True, False, True)
        End If

        Return Resultado

    End Function

    ''' <summary>
    ''' Reads from the in-memory Usuarios table, not from the database. Returns the Id of
    ''' every user in the group, or an empty list when none match.
    ''' </summary>
    Public Function ObtenerListaUsuariosGrupo(idGrupo As Integer) As List(Of Integer)

        Dim filasUsuarios() As DataRow
        Dim listadoUsuarios As New List(Of Integer)
        Dim rowTemp As DataRow

        ' The filter is built by formatting the integer, so idGrupo 7 gives the expression
        ' "IdGrupo=7" with no quoting needed. Ids are added in the order Select returns the rows.
        filasUsuarios = DScomun.Tables("Usuarios").Select(String.Format("IdGrupo={0}", idGrupo.ToString))


        If filasUsuarios IsNot Nothing Then
            For Each rowTemp In filasUsuarios
                listadoUsuarios.Add(CInt(rowTemp("Id")))
            Next
        End If

        Return listadoUsuarios

    End Function

End Class
