Imports Xunit

Public Class MenuTests
    Inherits ProgramTest

    ' Job 18, about, exit
    <Fact>
    Public Sub AboutShowsTheVersionAndExitEndsTheProgram()
        ' The about dialog's text must contain the version string before exit is clicked, and
        ' Ended then confirms the program has stopped.
        Post(Sub() Main.アバウトAToolStripMenuItem.PerformClick())
        Assert.Contains("version 1.0", Answer())
        Post(Sub() Main.終了XToolStripMenuItem.PerformClick())
        Assert.True(Ended())
    End Sub
End Class
