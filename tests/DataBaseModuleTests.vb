Imports Xunit

''' <summary>
''' These tests call DataBaseModule directly without starting the program, so only the databases are
''' reset.
''' </summary>
Public Class DataBaseModuleTests
    Public Sub New()
        ResetDatabase()
    End Sub

    <Fact>
    Public Sub FillTableIsTrueOnlyWhenRowsCameBack()
        Dim ds As New DataSet
        ' 15 is the row count of kanjokamoku in the shipped schema. The empty table gives False
        ' because Fill returns 0 rows, and the missing table gives False because the exception is
        ' caught.
        Assert.True(FillTable(ds, "kanjokamoku", Common))
        Assert.Equal(15, ds.Tables("kanjokamoku").Rows.Count)
        Assert.True(NonQueryCommand(Common, "create table empty1 (id int)"))
        Assert.False(FillTable(ds, "empty1", Common))
        Assert.False(FillTable(ds, "missing", Common))
    End Sub

    <Fact>
    Public Sub FillTablePartialSelectsFieldsWithTheTail()
        Dim ds As New DataSet
        ' Only the code column is selected, and descending order puts 3002 first among the kanjo =
        ' '0' rows.
        Assert.True(FillTablePartial(ds, "kanjokamoku", "code", "where kanjo = '0' order by code desc", Common))
        Assert.Equal(1, ds.Tables("kanjokamoku").Columns.Count)
        Assert.Equal("3002", ds.Tables("kanjokamoku").Rows(0)("code"))
        Assert.False(FillTablePartial(New DataSet, "kanjokamoku", "*", "where code = 'none'", Common))
    End Sub

    <Fact>
    Public Sub NonQueryCommandIsFalseWhenTheStatementFails()
        Assert.True(NonQueryCommand(Common, "delete from kanjokamoku where code = '3401'"))
        Assert.Equal(14L, Query(Common, "select count(*) from kanjokamoku").Rows(0)(0))
        ' One failure comes from a missing table and the next from a refused login; both are
        ' caught and return False.
        Assert.False(NonQueryCommand(Common, "insert into missing values (1)"))
        Assert.False(NonQueryCommand(Common.Replace("Password=kaikei3", "Password=wrong"), "select 1"))
    End Sub
End Class
