Imports System.IO

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test works on its own copy of the invoicing database the build makes from the shipped
''' schema (GesFacProMini.accdb, copied next to the tests), opened through InicializarGesFacProMini.
''' </summary>
Public Module BaseDatosPrueba
    Private ReadOnly raiz As String = Path.Combine(Path.GetTempPath(), "GesFacProMiniTests")

    Public Function Preparar() As String
        ' The previous test's copy is no longer used (the tests run one at a time).
        Try
            If Directory.Exists(raiz) Then Directory.Delete(raiz, True)
        Catch
        End Try
        Dim carpeta As String = Path.Combine(raiz, Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(carpeta)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "GesFacProMini.accdb"), Path.Combine(carpeta, "GesFacProMini.accdb"))
        ModuleMain.rutaBD = carpeta
        Assert.Equal("OK", InicializarGesFacProMini())
        Return carpeta
    End Function

    ''' <summary>
    ''' Runs accion while a background thread closes the message box it shows (the rule's warning).
    ''' </summary>
    Public Sub ConMensaje(accion As Action)
        Dim fin As Boolean = False
        Dim t As New Threading.Thread(
            Sub()
                Do Until fin
                    Threading.Thread.Sleep(200)
                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                        Try
                            f.Invoke(Sub() f.Close())
                        Catch
                        End Try
                    Next
                Loop
            End Sub)
        t.IsBackground = True
        t.Start()
        Try
            accion()
        Finally
            fin = True
        End Try
    End Sub
End Module
