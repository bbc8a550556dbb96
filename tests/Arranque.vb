Public Class Arranque
    <Fact>
    Public Sub ElProgramaSeConstruye()
        Assert.Equal("JaldaRel", GetType(JaldaRel.My.MySettings).Assembly.GetName().Name)
    End Sub
End Class
