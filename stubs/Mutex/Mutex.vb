' Stand-in for System.Threading.Mutex as LanteVia's Sub Main uses it: a named mutex that tells whether another
' process already holds the name (one program running per computer). Mono's named mutexes live inside one process
' only, so a second start would not see the first. Here the holder writes its process id to <temp>/<name>.mutex;
' the name counts as taken while that process (the same program) is alive. Only the members Sub Main calls are here.
Namespace Global.System.Threading

    Friend NotInheritable Class Mutex
        Implements Global.System.IDisposable

        Private ReadOnly fichero As String
        Private propio As Boolean = False

        ''' <summary>
        ''' createdNew is False when a live process holds the name.
        ''' </summary>
        Public Sub New(initiallyOwned As Boolean, name As String, ByRef createdNew As Boolean)
            fichero = Global.System.IO.Path.Combine(Global.System.IO.Path.GetTempPath(), name & ".mutex")
            createdNew = Not TitularVivo()
            If createdNew AndAlso initiallyOwned Then
                Global.System.IO.File.WriteAllText(fichero, Global.System.Diagnostics.Process.GetCurrentProcess().Id.ToString())
                propio = True
            End If
        End Sub

        Private Function TitularVivo() As Boolean
            Try
                If Not Global.System.IO.File.Exists(fichero) Then Return False
                Dim pid As Integer
                If Not Integer.TryParse(Global.System.IO.File.ReadAllText(fichero).Trim(), pid) Then Return False
                If pid = Global.System.Diagnostics.Process.GetCurrentProcess().Id Then Return False
                Dim titular As Global.System.Diagnostics.Process = Global.System.Diagnostics.Process.GetProcessById(pid)
                Return Not titular.HasExited AndAlso titular.ProcessName = Global.System.Diagnostics.Process.GetCurrentProcess().ProcessName
            Catch
                Return False
            End Try
        End Function

        Public Sub Dispose() Implements Global.System.IDisposable.Dispose
            If propio Then
                propio = False
                Try
                    Global.System.IO.File.Delete(fichero)
                Catch
                End Try
            End If
        End Sub
    End Class
End Namespace
