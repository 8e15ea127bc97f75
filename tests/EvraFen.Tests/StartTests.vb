''' <summary>The program's own start path.</summary>
Public Class StartTests

    <Fact>
    Public Sub StartOpensFrmMainAsAnUntitledThirtyDayDemo()
        ' Program.Main gives the running frmMain. The title and traffic-light texts are read from
        ' Program, and the form's own state is read through Program.UI.
        Dim main As EvraFen.frmMain = Program.Main
        Assert.Equal("EvraFen - Untitled", Program.StartTitle)
        Assert.Equal("30 Day Demo" & vbCrLf & "Remaining", Program.StartTrafficLight)
        Assert.True(Program.UI(Function() main.Enabled))
        Assert.Equal("example.local", main.gsCurrentDomain)
    End Sub
End Class
