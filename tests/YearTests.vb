Imports Xunit

Public Class YearTests
    Inherits ProgramTest

    ''' <summary>
    ''' Opens the new-year form from the menu and returns the message CreateYear reports for the
    ''' given year and database name.
    ''' </summary>
    Private Function NewYearFromMenu(ByVal nendo As String, ByVal nameDB As String) As String
        Post(Sub() Main.データベースDToolStripMenuItem.PerformClick())
        Return CreateYear(nendo, nameDB)
    End Function

    ''' <summary>
    ''' Reads the Form3 year list through OnUi, where each item is the year, two spaces, then the
    ''' database name, and leaves the dialog open for the caller.
    ''' </summary>
    Private Function OpenDialogYears() As String()
        Post(Sub() Main.開くOToolStripMenuItem.PerformClick())
        Dim f3 = WaitFor(Of Form3)()
        Return OnUi(Function() f3.ComboBox1.Items.Cast(Of String).ToArray(), f3)
    End Function

    ' Job 2, new fiscal year
    <Fact>
    Public Sub NewYearGetsItsDatabaseWithNineTables()
        ' Creating FY2015 does not switch conFY away from FY2014, while the new schema gets nine
        ' tables and kaikeinendo lists both years.
        Assert.Equal("データベース(FY2015)を作成し空のテーブルを作成しました", NewYearFromMenu("2015", "FY2015"))
        Assert.Contains("Database=FY2014", OnUi(Function() Main.conFY))
        Assert.Equal(9L, Query(Common, "select count(*) from information_schema.tables where table_schema = 'FY2015'").Rows(0)(0))
        Assert.Equal("2014,2015", String.Join(",", Query(Common, "select nendo from kaikeinendo order by nendo").Rows.Cast(Of DataRow).Select(Function(r) r(0))))
    End Sub

    ' Job 2, new fiscal year
    <Fact>
    Public Sub BadOrExistingYearIsRefused()
        ' 2013 is refused outright, and 2014 is refused even under a new database name, which
        ' keeps Form2 open until Button2 closes it, with kaikeinendo still at one row.
        Assert.Equal("入力内容が不適切です", NewYearFromMenu("2013", "FY2013"))
        Assert.Equal("指定された会計年度のデータベースは既に存在します", CreateYear("2014", "FY2014b"))
        Dim f2 = WaitFor(Of Form2)()
        Post(Sub() f2.Button2.PerformClick(), f2)
        WaitGone(f2)
        Assert.Equal(1L, Query(Common, "select count(*) from kaikeinendo").Rows(0)(0))
        ' Without a name no database is made, and the form says so.
        Assert.Equal("会計年度の登録またはデータベースの作成に失敗しました", NewYearFromMenu("2015", ""))
    End Sub

    ' Job 3, open a fiscal year
    <Fact>
    Public Sub OpenedYearBecomesCurrentAndLastUsed()
        ' At first only 2014 is listed, and Button2 closes the dialog without choosing a year.
        Assert.Equal({"2014  FY2014"}, OpenDialogYears())
        Dim f3 = WaitFor(Of Form3)()
        Post(Sub() f3.Button2.PerformClick(), f3)
        WaitGone(f3)
        NewYearFromMenu("2015", "FY2015")
        Assert.Equal({"2014  FY2014", "2015  FY2015"}, OpenDialogYears())
        f3 = WaitFor(Of Form3)()
        ' A lastused the database does not update leaves the shown year as it was.
        Execute(Common, "rename table lastused to broken")
        Post(Sub()
                 f3.ComboBox1.SelectedIndex = 1
                 f3.Button1.PerformClick()
             End Sub, f3)
        Assert.Equal("テーブル(lastused)の更新に失敗しました", Answer())
        Assert.Equal("2014年度", OnUi(Function() Main.LbNendo.Text))
        Execute(Common, "rename table broken to lastused")
        ' Index 1 is still selected, so clicking Button1 again retries with 2015.
        Post(Sub() f3.Button1.PerformClick(), f3)
        WaitGone(f3)
        ' After the successful retry, lastused, the year label and conFY all point at FY2015.
        Dim lastused = Query(Common, "select nendo, nameDB from lastused").Rows.Cast(Of DataRow).Single()
        Assert.Equal({"2015", "FY2015"}, {lastused(0).ToString, lastused(1)})
        Assert.Equal("2015年度", OnUi(Function() Main.LbNendo.Text))
        Assert.Contains("Database=FY2015", OnUi(Function() Main.conFY))
    End Sub
End Class
