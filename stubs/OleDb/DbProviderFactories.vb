' Stand-in for System.Data.OleDb over SQLite (see OleDbConnection.vb). DbProviderFactories.GetFactory
' ("System.Data.OleDb") gives this stand-in's OleDbFactory. A program's App.config cannot do it: .NET
' Framework's (and Mono's) DbProviderFactories always lists its own OleDb, Odbc, SqlClient and
' OracleClient factories first and ignores a configured provider with the same invariant name. Any
' other name is looked up by the framework's DbProviderFactories, from the configuration as usual.
Namespace Global.System.Data.Common

    Friend NotInheritable Class DbProviderFactories

        Private Sub New()
        End Sub

        Public Shared Function GetFactory(ByVal providerInvariantName As String) As DbProviderFactory
            If String.Equals(providerInvariantName, "System.Data.OleDb", StringComparison.OrdinalIgnoreCase) Then
                Return Global.System.Data.OleDb.OleDbFactory.Instance
            End If
            Dim marco As Type = GetType(DbProviderFactory).Assembly.GetType("System.Data.Common.DbProviderFactories")
            Try
                Return DirectCast(marco.GetMethod("GetFactory", {GetType(String)}).Invoke(Nothing, {providerInvariantName}), DbProviderFactory)
            Catch ex As Reflection.TargetInvocationException
                Throw ex.InnerException
            End Try
        End Function

    End Class

End Namespace
