Public Class SmokeTests
    <Fact>
    Public Sub Loads()
        Assert.True(True)
    End Sub
End Class
