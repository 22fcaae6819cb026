' Exercises the data-access class against a private copy of the blank database. Each test instance
' copies the built file into its own temp folder, points the module-wide connection string and
' shared DataSet at it, and deletes the folder on Dispose. NuevoDia inserts a blocked agenda day
' and returns the identity the insert reports. The tests read that row back by parameter, refill
' it into the shared DataSet, discard an uncommitted transaction and save a whole edited table.
' Because the connection string and DScomun are module globals, every test depends on the
' constructor having run first.
Imports System.IO
Imports LanteVia

''' <summary>
''' LanteVia's data access (ClassBD) on a copy of the fresh database the build makes from
''' LanteViaInicial.sql, with the module's connection string set as Sub Main sets it.
''' </summary>
Public Class DataTests
    Implements IDisposable

    ''' <summary>
    ''' Unique per instance and ending in a separator, so file names are appended by plain
    ''' concatenation.
    ''' </summary>
    Private ReadOnly carpeta As String

    Public Sub New()
        ' The N format gives a GUID without hyphens. xUnit builds a new instance for each test, so
        ' no two tests share a database file.
        carpeta = Path.Combine(Path.GetTempPath(), "lantevia_datos_" & Guid.NewGuid.ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(carpeta)
        ' The built file is copied rather than opened, so inserts and a broken connection string
        ' never touch the build output.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LanteViaInicial.accdb"), carpeta & "LanteVia.accdb")
        ' The last test expects the error log in this same folder, so the data folder must be the
        ' test's folder.
        carpetaDatosLanteVia = carpeta
        ' Forward slashes become backslashes in the Data Source path, and pCredenciales supplies
        ' the rest of the string.
        ccLanteVia = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & carpeta.Replace("/", "\") & "LanteVia.accdb;" & pCredenciales
        ' A fresh shared DataSet, so tables filled by an earlier test do not carry over.
        DScomun = New DataSet
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The recursive delete removes the database copy and any log written beside it.
        Directory.Delete(carpeta, True)
    End Sub

    ''' <summary>
    ''' Inserts one AgendaDia row for user 2 with Bloqueada set. It returns what EjecutarComando
    ''' gives when its last argument is True, which the tests use as the new Id.
    ''' </summary>
    Private Function NuevoDia(bd As ClassBD, fecha As Date, observaciones As String) As Integer
        Dim parametros As New Dictionary(Of String, Object) From {
            {"@P_Fecha", fecha}, {"@P_IdMedico", 2}, {"@P_Bloqueada", True}, {"@P_Observaciones", observaciones}}
        Return bd.EjecutarComando(ccLanteVia, "INSERT INTO AgendaDia (Fecha,IdMedico,Bloqueada,Observaciones) VALUES (@P_Fecha,@P_IdMedico,@P_Bloqueada,@P_Observaciones)", parametros, True)
    End Function

    <Fact>
    Public Sub EjecutarComando_DevuelveElIdQueObtenerRegistroLee()
        Dim bd As New ClassBD
        Dim id As Integer = NuevoDia(bd, New Date(2026, 12, 15), "Consulta de tarde")

        ' The parameter names need not match: values bind by position, as with Access.
        Dim fila As DataRow = bd.ObtenerRegistro(ccLanteVia, "SELECT * FROM AgendaDia WHERE Id=@Id", New Dictionary(Of String, Object) From {{"@cualquiera", id}})

        ' The row fetched by that Id brings back each inserted value with its type: the Date, the
        ' Boolean and the integer doctor.
        Assert.True(id > 0)
        Assert.Equal("Consulta de tarde", fila("Observaciones"))
        Assert.Equal(New Date(2026, 12, 15), fila("Fecha"))
        Assert.Equal(True, fila("Bloqueada"))
        Assert.Equal(2, fila("IdMedico"))
    End Sub

    <Fact>
    Public Sub EjecutarConsulta_LlenaLaTablaDelDataSetComun()
        Dim bd As New ClassBD
        NuevoDia(bd, New Date(2026, 12, 15), "uno")
        ' Fills DScomun's AgendaDia table while only the first day exists, so the refill below
        ' must replace that row rather than add to it.
        bd.EjecutarConsulta(DScomun, "SELECT * FROM AgendaDia", "AgendaDia", Nothing, False, True)
        NuevoDia(bd, New Date(2026, 12, 16), "dos")

        ' A second fill of the same table holds only this query's rows; the date parameter is
        ' compared with the date column.
        Dim tabla As DataTable = bd.EjecutarConsulta(DScomun, "SELECT * FROM AgendaDia WHERE Fecha=@Fecha", "AgendaDia", New Dictionary(Of String, Object) From {{"@Fecha", New Date(2026, 12, 16)}}, False, True)

        ' The method returns the DataSet's own table object, so edits to the returned table are
        ' edits to DScomun.
        Assert.Same(DScomun.Tables("AgendaDia"), tabla)
        Assert.Equal("dos", tabla.Rows.Cast(Of DataRow).Single()("Observaciones"))
        ' The filled table has Id as its primary key, which Rows.Find in the save test depends on.
        Assert.Equal("Id", tabla.PrimaryKey.Single().ColumnName)
    End Sub

    <Fact>
    Public Sub Transaccion_SinConfirmarNoDejaLosCambios()
        Dim bd As New ClassBD
        ' Inserts a holiday inside a transaction that is left pending. The identity returned is
        ' positive although nothing is committed yet.
        Dim id As Integer = bd.EjecutarComandoConTrasaccion("INSERT INTO Agenda_Festivos (Fecha, UsuarioId) VALUES (@Fecha, @UsuarioId)", True,
                                                            New Dictionary(Of String, Object) From {{"@Fecha", New Date(2026, 12, 25)}, {"@UsuarioId", 1}},
                                                            True, False, True, False, False)
        Assert.True(id > 0)

        ' Closing with these flags must succeed and ends the transaction without a commit.
        Assert.True(bd.CerrarConexion(True, False))

        ' A separate ClassBD on a new connection counts zero rows, so the pending insert was
        ' discarded.
        Assert.Equal(0, (New ClassBD).EjecutarEscalar(ccLanteVia, "SELECT COUNT(Id) FROM Agenda_Festivos", Nothing))
    End Sub

    <Fact>
    Public Sub GrabaConjuntoRegistros_GuardaLaTablaEditada()
        ' As FormEspecialidades: the grid edits DScomun's table, then the whole table is saved.
        Dim bd As New ClassBD
        ' The edit must go into the table this fill returns, because GrabaConjuntoRegistros saves
        ' DScomun's Especialidades table.
        Dim tabla As DataTable = bd.EjecutarConsulta(DScomun, "SELECT * FROM Especialidades", "Especialidades", Nothing, False, True)
        Dim nueva As DataRow = tabla.NewRow()
        nueva("Descripcion") = "DERMATOLOGÍA"
        tabla.Rows.Add(nueva)

        ' The first save inserts the added row.
        Assert.True(bd.GrabaConjuntoRegistros("Especialidades", "SELECT * FROM Especialidades", Nothing, "ACTUALIZAR", True, True, False, False, False, Nothing))

        ' The row is looked up by its description. An Integer result shows the row was stored and
        ' gives its new Id.
        Dim id As Object = bd.EjecutarEscalar(ccLanteVia, "SELECT Id FROM Especialidades WHERE Descripcion=@d", New Dictionary(Of String, Object) From {{"@d", "DERMATOLOGÍA"}})
        Assert.IsType(Of Integer)(id)
        ' The refill brings in the committed row with its key before it is edited.
        tabla = bd.EjecutarConsulta(DScomun, "SELECT * FROM Especialidades", "Especialidades", Nothing, False, True)
        tabla.Rows.Find(id)("Descripcion") = "DERMATOLOGÍA MÉDICA"
        Assert.True(bd.GrabaConjuntoRegistros("Especialidades", "SELECT * FROM Especialidades", Nothing, "ACTUALIZAR", True, True, False, False, False, Nothing))

        Assert.Equal("DERMATOLOGÍA MÉDICA", bd.ObtenerRegistro(ccLanteVia, "SELECT * FROM Especialidades WHERE Id=@Id", New Dictionary(Of String, Object) From {{"@Id", id}})("Descripcion"))
        ' After a successful save the edited row is left Unchanged, so a later save would not send
        ' it again.
        Assert.Equal(DataRowState.Unchanged, tabla.Rows.Find(id).RowState)
    End Sub

    <Fact>
    Public Sub ComprobarExistenciaTabla_SinBaseDeDatosDevuelveFalse()
        Dim bd As New ClassBD
        ' The table and the column are found in the real database.
        Assert.True(bd.ComprobarExistenciaTabla("AgendaDia", "Observaciones"))

        ' Points the global connection string at a file that does not exist in the folder.
        ccLanteVia = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & carpeta.Replace("/", "\") & "NoEsta.accdb;" & pCredenciales

        Assert.False(bd.ComprobarExistenciaTabla("AgendaDia", "Observaciones"))
        ' The failure is not thrown. It is written to ErroresLanteVia.txt in the data folder with
        ' the provider's file-not-found text.
        Assert.Contains("No se pudo encontrar el archivo", File.ReadAllText(carpeta & "ErroresLanteVia.txt"))
    End Sub

End Class
