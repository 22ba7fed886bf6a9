Imports Xunit

Public Class EditTests
    Inherits ProgramTest

    Public Sub New()
        Execute(Year, "insert into genkin1 (hizuke, code, syunyu, shisyutsu, zandaka, tekiyo) values " &
                "('2014-01-05', '1301', 10000, null, 10000, '元入れ'), ('2014-01-06', '1401', null, 3000, 7000, '償却')")
        Execute(Year, "insert into shiwake1 (yyyymmdd, DrCode, DrAmount, CrCode, CrAmount, remarks) values " &
                "('2014-02-01', '1101', 10000, '1301', 10000, '元入れ'), ('2014-04-01', '1401', 3000, '1101', 3000, '償却')")
    End Sub

    ''' <summary>
    ''' Changes the remarks of the older row and saves it, then deletes the newer row, which the
    ''' grid lists first.
    ''' </summary>
    Private Function EditAndDelete(ByVal f As Form, ByVal grid As DataGridView, ByVal delete As Button, ByVal edit As Button) As String
        OnUi(Sub()
                 grid.CurrentCell = grid.Rows(1).Cells(6)
                 grid.Rows(1).Cells(6).Value = "訂正"
             End Sub, f)
        Post(Sub() edit.PerformClick(), f)
        Dim answer = App.Answer()
        OnUi(Sub()
                 grid.ClearSelection()
                 grid.Rows(0).Selected = True
                 delete.PerformClick()
             End Sub, f)
        Return answer
    End Function

    ' Job 16, edit cash book
    <Fact>
    Public Sub CashBookRowsAreDeletedAndSaved()
        OnUi(Sub() Main.現金出納帳ToolStripMenuItem.PerformClick())
        Dim f = WaitFor(Of GenkinEditForm)()
        Assert.Equal("現金出納帳を更新しました", EditAndDelete(f, f.DataGridView1, f.BtnDelete, f.BtnEdit))
        Assert.Equal({"2014-01-05,1301,10000,,10000,訂正"}, Rows(Year, "select date_format(hizuke, '%Y-%m-%d'), code, syunyu, shisyutsu, zandaka, tekiyo from genkin1"))
    End Sub

    ' Job 17, edit journal
    <Fact>
    Public Sub JournalRowsAreDeletedAndSaved()
        OnUi(Sub() Main.仕訳帳ToolStripMenuItem.PerformClick())
        Dim f = WaitFor(Of ShiwakeEditForm)()
        Assert.Equal("仕訳帳を更新しました", EditAndDelete(f, f.DataGridView1, f.BtnDelete, f.BtnEdit))
        Assert.Equal({"2014-02-01,1101,10000,1301,10000,訂正"}, Rows(Year, "select date_format(yyyymmdd, '%Y-%m-%d'), DrCode, DrAmount, CrCode, CrAmount, remarks from shiwake1"))
    End Sub

    ' Job 16 and 17, once closed
    <Fact>
    Public Sub EditingIsDisabledOnceTheYearIsClosed()
        Execute(Common, "update kaikeinendo set kessan1 = '2014-12-31'")
        Restart()
        Post(Sub() Main.現金出納帳ToolStripMenuItem.PerformClick())
        Assert.StartsWith("既に決算処理により帳簿類が締め切られています　2014/12/31", Answer())
        Post(Sub() Main.仕訳帳ToolStripMenuItem.PerformClick())
        Assert.StartsWith("既に決算処理により帳簿類が締め切られています　2014/12/31", Answer())
        Dim g = WaitFor(Of GenkinEditForm)()
        Dim s = WaitFor(Of ShiwakeEditForm)()
        Assert.Equal({False, False, False, False}, OnUi(Function() {g.BtnDelete.Enabled, g.BtnEdit.Enabled, s.BtnDelete.Enabled, s.BtnEdit.Enabled}))
    End Sub
End Class
