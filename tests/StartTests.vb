Public Class StartTests
    <Fact>
    Public Sub Placeholder()
        Assert.True(SmartProfile.Main.Registered("Abcd", "1") = False)
    End Sub
End Class
