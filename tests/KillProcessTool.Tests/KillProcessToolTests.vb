Public Class KillProcessToolTests
    <Fact>
    Public Sub NoProcessEndsAtOnce()
        KillProcessTool.basMain.Main()
    End Sub
End Class
