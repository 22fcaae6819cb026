' Checks the settings helpers and the opening of a connection against a private copy of the
' database. The constructor copies the database into a new temporary folder and obtains the
' provider factory as the program's start does. It then opens the shared connection and loads
' confi_vertical into DSrecetator. xUnit builds a new instance for each test, so every test starts
' from a fresh copy; Dispose closes the connection and deletes the folder. ValorGuardado reads the
' database directly, so the tests see what was written to the file rather than the in-memory
' table.
Imports System.IO
Imports System.Data.Common
Imports RecetatorUSB

''' <summary>
''' The program's data access as Main sets it up: the factory it asks for (pProveedorDatos) and a
''' connection to a fresh Recetario database.
''' </summary>
Public Class DataTests
    Implements IDisposable

    Private ReadOnly carpeta As String

    Public Sub New()
        ' A GUID-named folder keeps runs apart.
        carpeta = Path.Combine(Path.GetTempPath(), "recetator_datos_" & Guid.NewGuid.ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(carpeta)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Recetario.accdb"), carpeta & "Recetario.accdb")
        pCadenaConexion = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & carpeta.Replace("/", "\") & "Recetario.accdb;Jet OLEDB:Database Password=x;"
        ' Main: pFabrica = DbProviderFactories.GetFactory(pProveedorDatos), as compiled into the program.
        Dim fabricas As Type = GetType(basRecetator).Assembly.GetType("System.Data.Common.DbProviderFactories")
        ' GetType on the program's assembly finds only types compiled into it, so the test calls
        ' that assembly's GetFactory with the program's own pProveedorDatos.
        pFabrica = CType(fabricas.GetMethod("GetFactory").Invoke(Nothing, {pProveedorDatos}), DbProviderFactory)
        pConexion = pFabrica.CreateConnection
        pConexion.ConnectionString = pCadenaConexion
        pConexion.Open()
        DSrecetator = New DataSet
        Dim da As DbDataAdapter = pFabrica.CreateDataAdapter
        da.SelectCommand = pFabrica.CreateCommand
        da.SelectCommand.Connection = pConexion
        ' confi_vertical is loaded too, since the settings tests also check DSrecetator's copy of
        ' the table.
        da.SelectCommand.CommandText = "SELECT * FROM confi_vertical"
        da.Fill(DSrecetator, "confi_vertical")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        pConexion.Close()
        Directory.Delete(carpeta, True)
    End Sub

    Private Function ValorGuardado(clave As String) As Object
        Dim cmd As DbCommand = pFabrica.CreateCommand
        cmd.Connection = pConexion
        cmd.CommandText = "SELECT valor1 FROM confi_vertical WHERE clave='" & clave & "'"
        Return cmd.ExecuteScalar()
    End Function

    <Fact>
    Public Sub SaveSettingMV_CreaLaClaveNuevaEnConfiVertical()
        ' A key absent before is inserted, then readable both from the file and through
        ' GetSettingMV.
        SaveSettingMV("confi_vertical", "CLAVE DE PRUEBA", "valor nuevo")

        Assert.Equal("valor nuevo", ValorGuardado("CLAVE DE PRUEBA"))
        Assert.Equal("valor nuevo", GetSettingMV("confi_vertical", "CLAVE DE PRUEBA", False))
    End Sub

    <Fact>
    Public Sub SaveSettingMV_ActualizaLaClaveExistente()
        ' UPDATE confi_vertical SET valor1=? WHERE clave=?: the values bind in the order added.
        SaveSettingMV("confi_vertical", "PAIS", "ESPAÑA")
        ' The second save must update the row: afterwards the file holds the new value and the
        ' in-memory table still has one row for the key.
        SaveSettingMV("confi_vertical", "PAIS", "OTRO")

        Assert.Equal("OTRO", ValorGuardado("PAIS"))
        Assert.Equal(1, DSrecetator.Tables("confi_vertical").Select("clave='PAIS'").Length)
    End Sub

    <Fact>
    Public Sub AbrirSinBaseDeDatos_FallaConElMensajeQueMainReconoce()
        Dim conexion As DbConnection = pFabrica.CreateConnection
        ' Points at a file that does not exist in the temporary folder.
        conexion.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & carpeta.Replace("/", "\") & "NoEsta.accdb;"

        Dim ex As Exception = Record.Exception(Sub() conexion.Open())

        Assert.NotNull(ex)
        ' The test requires this text in the provider's error message.
        Assert.True(InStr(ex.Message, "No se pudo encontrar el archivo") > 0)
    End Sub

End Class
