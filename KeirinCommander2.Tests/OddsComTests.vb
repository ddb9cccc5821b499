Imports KeirinCom

Public Class OddsComTests
    <Fact>
    Public Sub Placeholder()
        Assert.NotNull(New OddsCom())
    End Sub
End Class
