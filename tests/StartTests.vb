Imports Xunit

Public Class StartTests
    <Fact>
    Public Sub FirstStartCreatesYearAndShowsIt()
        ResetDatabase()
        Start()
        Assert.Contains("kaikeinendo", Answer("Yes"))
        Dim f2 = WaitFor(Of Form2)()
        Post(Sub()
                 f2.TbNendo.Text = "2014"
                 f2.TbNameDB.Text = "FY2014"
                 f2.Button1.PerformClick()
             End Sub, f2)
        Assert.Contains("FY2014", Answer())
        Assert.Equal("2014年度", OnUi(Function() Main.LbNendo.Text))
        Assert.Equal("\0", OnUi(Function() Main.lblZandaka.Text))
        Quit()
    End Sub
End Class
