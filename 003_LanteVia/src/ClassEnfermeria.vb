' Reads and writes nursing records for a patient: visit history rows in Enfermeria_Historico, and
' one free-text observations row per patient in Enfermeria. Each method first fills the inherited
' comandoSql and listaParametros members, then hands them to a ClassBD helper on the ccLanteVia
' connection. Because every method overwrites those shared members, a query must be built and run
' within one call before another method starts. SaveVisita and GetVisita carry a visit in and out
' as a ClassEntidadVisitaEnfermeria.
Imports System.Data.OleDb

Public Class ClassEnfermeria
    Inherits ClassBD

    ''' <summary>
    ''' Returns every history row for the patient as a table, or Nothing when the helper's response
    ''' key is anything other than "OK", so callers must check for Nothing before reading rows.
    ''' </summary>
    Public Function ObtenerHistorico(idPaciente As Integer) As DataTable
        comandoSql = "SELECT * FROM Enfermeria_Historico " +
                     "WHERE (IdPaciente=@IdPaciente)"
        listaParametros = New Dictionary(Of String, Object) From {
            {"@IdPaciente", idPaciente}
        }
        
        Dim pResp = ObtenerRegistros(ccLanteVia, True, False, False, False, Nothing)
        If pResp.Key = "OK" Then Return pResp.Value
        
        Return Nothing
    End Function
    
    ''' <summary>
    ''' An id of 0 means a new visit and inserts all fields. Any other id updates that row, and
    ''' IdPaciente and Fecha keep their first stored values because the UPDATE never sets them.
    ''' </summary>
    Public Function SaveVisita(id As Integer, e As ClassEntidadVisitaEnfermeria) As Integer
        If id = 0 Then
            Dim pCampos As String = "IdPaciente,Fecha,IdMotivo,Motivo,Nota,Extra1,Extra2,Extra3,Extra4,Extra5,Extra6,IdOperario"
            Dim pParams As String = "@dPaciente,@Fecha,@IdMotivo,@Motivo,@Nota,@Extra1,@Extra2,@Extra3,@Extra4,@Extra5,@Extra6,@IdOperario"
            comandoSql = String.Format("INSERT INTO Enfermeria_Historico ({0}) VALUES ({1})", pCampos, pParams)
            
            listaParametros = New Dictionary(Of String, Object) From {
                {"@IdPaciente", e.IdPaciente},
                {"@Fecha", e.Fecha},
                {"@IdMotivo", e.IdMotivo},
                {"@Motivo", e.Motivo},
                {"@Nota", e.Nota},
                {"@Extra1", e.Extra1},
                {"@Extra2", e.Extra2},
                {"@Extra3", e.Extra3},
                {"@Extra4", e.Extra4},
                {"@Extra5", e.Extra5},
                {"@Extra6", e.Extra6},
                {"@IdOperario", e.IdOperario}
                }
            
        Else
            Dim pCampos As String = "IdMotivo=@IdMotivo,Motivo=@Motivo,Nota=@Nota,Extra1=@Extra1,Extra2=@Extra2,Extra3=@Extra3,Extra4=@Extra4,Extra5=@Extra5,Extra6=@Extra6,IdOperario=@IdOperario"
            comandoSql = String.Format("UPDATE Enfermeria_Historico SET {0} WHERE (Id=@Id)", pCampos)
            
            ' @Id is added last, matching where its placeholder sits in the WHERE clause after the
            ' SET list.
            listaParametros = New Dictionary(Of String, Object) From {
                {"@IdMotivo", e.IdMotivo},
                {"@Motivo", e.Motivo},
                {"@Nota", e.Nota},
                {"@Extra1", e.Extra1},
                {"@Extra2", e.Extra2},
                {"@Extra3", e.Extra3},
                {"@Extra4", e.Extra4},
                {"@Extra5", e.Extra5},
                {"@Extra6", e.Extra6},
                {"@IdOperario", e.IdOperario},
                {"@Id", id}
                }
        End If
        
        ' A new visit returns its new Id; an updated one returns its own Id, so the caller keeps it.
        Dim resp As Integer = EjecutarComando(ccLanteVia, comandoSql, listaParametros, id = 0)
        ' For an update, resp is treated as a row count: a positive count becomes the id, while 0
        ' passes through to show the save failed. Example: id 57 with one row changed returns 57,
        ' and an id matching no row returns 0.
        If id > 0 AndAlso resp > 0 Then Return id
        Return resp
    End Function
    
    Public Function GetVisita(id As Integer) As ClassEntidadVisitaEnfermeria
        comandoSql = "SELECT * FROM Enfermeria_Historico WHERE (Id=@pId)"
        listaParametros = New Dictionary(Of String, Object) From {
            {"@pId", id}
        }
        
        ' Nothing from the helper means no row has that Id, so no entity is built.
        drRegistro = ObtenerRegistro(ccLanteVia, comandoSql, listaParametros)
        If drRegistro Is Nothing Then Return Nothing
        
        Dim e As New ClassEntidadVisitaEnfermeria
        ' Each column is assigned without a null check, so each must hold a value that converts to
        ' its property's type.
        e.Id = drRegistro("Id")
        e.IdPaciente = drRegistro("IdPaciente")
        e.Fecha = drRegistro("Fecha")
        e.IdMotivo = drRegistro("IdMotivo")
        e.Motivo = drRegistro("Motivo")
        e.Nota = drRegistro("Nota")
        e.Extra1 = drRegistro("Extra1")
        e.Extra2 = drRegistro("Extra2")
        e.Extra3 = drRegistro("Extra3")
        e.Extra4 = drRegistro("Extra4")
        e.Extra5 = drRegistro("Extra5")
        e.Extra6 = drRegistro("Extra6")
        e.IdOperario = drRegistro("IdOperario")
        ' Operario is not read from the row; it is looked up from IdOperario through
        ' pConfiguracion each time a visit loads.
        e.Operario = pConfiguracion.DevolverNombreMedico(e.IdOperario, "CORTO")
        
        Return e
    End Function
    
    Public Function DeleteVisita(id As Integer) As Integer
        comandoSql = "DELETE * FROM Enfermeria_Historico WHERE (Id=@pId)"
        listaParametros = New Dictionary(Of String, Object) From {
            {"@pId", id}
        }
        
        ' Passes False as the last argument, as updates do, and returns the helper's result
        ' unchanged for the caller to inspect.
        Return EjecutarComando(ccLanteVia, comandoSql, listaParametros, False)
    End Function
    
    ''' <summary>
    ''' Works as an upsert: the UPDATE runs first, and only when it touches no row is a new
    ''' Enfermeria row inserted. Example: for a patient with no row, the UPDATE gives 0, then an
    ''' INSERT returning 1 gives True; a patient with an existing row gets True straight away.
    ''' </summary>
    Public Function SaveObservaciones(IdPaciente As Integer, ob As String) As Boolean
        comandoSql = "UPDATE Enfermeria SET Observaciones=@Observaciones " +
            "WHERE (IdPaciente=@IdPaciente)"
        listaParametros = New Dictionary(Of String, Object) From {
            {"@Observaciones", ob},{"@IdPaciente", IdPaciente}
        }
        
        If EjecutarComando(ccLanteVia, comandoSql, listaParametros, False) = 0 Then
            comandoSql = "INSERT INTO Enfermeria (IdPaciente,Observaciones) " +
                "VALUES (@IdPaciente,@Observaciones)"
            ' The parameters are listed again in the INSERT's column order rather than reused,
            ' which keeps them aligned with the placeholders if they are bound by position, as
            ' OleDb does.
            listaParametros = New Dictionary(Of String, Object) From {
                {"@IdPaciente", IdPaciente},{"@Observaciones", ob}
            }
            
            If EjecutarComando(ccLanteVia, comandoSql, listaParametros, False) > 0 Then
                Return True
            End If
            Return False
        End If
        Return True
    End Function
    
    Public Function GetObservaciones(idPaciente As Integer) As String
        comandoSql = "SELECT Observaciones FROM Enfermeria WHERE (IdPaciente=@IdPaciente)"
        listaParametros = New Dictionary(Of String, Object) From {
            {"@IdPaciente", idPaciente}
        }
        
        ' A Nothing result, as when the patient has no Enfermeria row, becomes an empty string, so
        ' callers always get a string.
        respEscalar = EjecutarEscalar(ccLanteVia, comandoSql, listaParametros)
        If Not respEscalar Is Nothing Then
            Return respEscalar
        End If
        Return String.Empty
    End Function
    
'---------FIN CLASE---------------------------
End Class
