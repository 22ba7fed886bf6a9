Imports Xunit

Public Class StartTests
    Implements IDisposable

    ''' <summary>
    ''' Unlike the other test classes this one does not inherit ProgramTest, so each test resets the
    ''' database itself and Dispose quits whatever run the test started.
    ''' </summary>
    Public Sub New()
        ResetDatabase()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Quit()
    End Sub

    ' Job 1, start (and 2, its first-start path)
    <Fact>
    Public Sub FirstStartMakesTheYearThenLaterStartsShowItsBalance()
        ' On the first start the prompt about kaikeinendo is answered Yes, which leads to year
        ' creation; 2013 is refused, and cancelling Form2 with Button2 ends the program.
        Start()
        Assert.Contains("kaikeinendo", Answer("Yes"))
        Assert.Equal("入力内容が不適切です", CreateYear("13", "FY2013"))
        Dim f2 = WaitFor(Of Form2)()
        Post(Sub() f2.Button2.PerformClick(), f2)
        Assert.Equal("再びテーブル(kaikeinedo)開けませんでした", Answer())
        Assert.True(Ended())

        ' The second start creates FY2014, then the year label, the balance label and the 15
        ' kanjokamoku rows are checked.
        Start()
        Assert.Contains("kaikeinendo", Answer("Yes"))
        Assert.Equal("データベース(FY2014)を作成し空のテーブルを作成しました", CreateYear("2014", "FY2014"))
        Assert.Equal({"2014年度", "\0"}, OnUi(Function() {Main.LbNendo.Text, Main.lblZandaka.Text}))
        Assert.Equal(15, OnUi(Function() Main.ds0.Tables("kanjokamoku").Rows.Count))
        ' Single throws unless lastused holds exactly one row, and that row must be id 1 and point
        ' at the new year and its database.
        Dim lastused = Query(Common, "select id, nendo, nameDB from lastused").Rows.Cast(Of DataRow).Single()
        Assert.Equal({"1", "2014", "FY2014"}, {lastused(0).ToString, lastused(1).ToString, lastused(2)})

        ' Income of 10000 followed by 3000 paid out leaves a running zandaka of 7000, and after
        ' Restart the balance label shows it with a thousands separator.
        Execute(Year, "insert into genkin1 (hizuke, code, syunyu, shisyutsu, zandaka, tekiyo) values " &
                "('2014-01-05', '1301', 10000, null, 10000, 'a'), ('2014-01-06', '1401', null, 3000, 7000, 'b')")
        Restart()
        Assert.Equal({"2014年度", "\7,000"}, OnUi(Function() {Main.LbNendo.Text, Main.lblZandaka.Text}))
    End Sub

    ' Job 1, start
    <Fact>
    Public Sub MissingIniIsReported()
        ' The ini file is looked up beside the Form1 assembly, and Finally moves it back even when
        ' the assertion fails, so later tests still find it.
        Dim ini = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(Form1).Assembly.Location), "kaikei3.ini")
        IO.File.Move(ini, ini & ".away")
        Try
            Start()
            Assert.Equal("INIファイル(kaikei3.ini)が見当たりません", Answer())
        Finally
            IO.File.Move(ini & ".away", ini)
        End Try
    End Sub
End Class
