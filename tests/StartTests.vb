Public Class StartTests
    <Fact>
    Public Sub ProgramAssemblyLoads()
        Assert.Equal("PhotoLaboratory", GetType(PhotoLaboratory.My.MySettings).Assembly.GetName().Name)
    End Sub
End Class
