Imports Xunit

''' <summary>
''' Both books are seeded with two rows before any edit form is opened, and each edit test runs the
''' shared EditAndDelete against its own form and table.
''' </summary>
Public Class EditTests
    Inherits ProgramTest

    Public Sub New()
        Execute(Year, "insert into genkin1 (hizuke, code, syunyu, shisyutsu, zandaka, tekiyo) values " &
                "('2014-01-05', '1301', 10000, null, 10000, '元入れ'), ('2014-01-06', '1401', null, 3000, 7000, '償却')")
        Execute(Year, "insert into shiwake1 (yyyymmdd, DrCode, DrAmount, CrCode, CrAmount, remarks) values " &
                "('2014-02-01', '1101', 10000, '1301', 10000, '元入れ'), ('2014-04-01', '1401', 3000, '1101', 3000, '償却')")
    End Sub

    ''' <summary>
    ''' Saves the older row twice with its remarks changed: first with a code one character too
    ''' long, which the database refuses, then with its own code. Deletes the newer row, which the
    ''' grid lists first, while its table is away and once more after. Returns the messages and the
    ''' remarks of the first grid row after the refused delete.
    ''' </summary>
    Private Function EditAndDelete(ByVal f As Form, ByVal grid As DataGridView, ByVal delete As Button, ByVal edit As Button, ByVal table As String) As String()
        Dim answers As New List(Of String)
        ' Keeping the code, for example 1301, lets the loop first save 13011, one character too
        ' long, and then save 1301 again.
        Dim code = OnUi(Function() CStr(grid.Rows(1).Cells(2).Value), f)
        For Each value In {code & "1", code}
            OnUi(Sub()
                     grid.CurrentCell = grid.Rows(1).Cells(6)
                     grid.Rows(1).Cells(2).Value = value
                     grid.Rows(1).Cells(6).Value = "訂正"
                 End Sub, f)
            ' Post, because every save answers with a message box that Answer then closes and
            ' records.
            Post(Sub() edit.PerformClick(), f)
            answers.Add(Answer())
        Next
        ' Clearing the selection first leaves only row 0 selected when delete runs; the same
        ' action serves the refused and the accepted delete.
        Dim deleteFirst As Action = Sub()
                              grid.ClearSelection()
                              grid.Rows(0).Selected = True
                              delete.PerformClick()
                          End Sub
        Execute(Year, "rename table " & table & " to broken")
        Post(deleteFirst, f)
        answers.Add(Answer())
        ' This cell is read after the refused delete: row 0 must still hold the newer row, remark
        ' 償却.
        answers.Add(OnUi(Function() CStr(grid.Rows(0).Cells(6).Value), f))
        Execute(Year, "rename table broken to " & table)
        ' No Answer follows, so the successful delete is expected to finish without a message box.
        OnUi(deleteFirst, f)
        Return answers.ToArray()
    End Function

    ' Job 16, edit cash book
    <Fact>
    Public Sub CashBookRowsAreDeletedAndSaved()
        OnUi(Sub() Main.現金出納帳ToolStripMenuItem.PerformClick())
        Dim f = WaitFor(Of GenkinEditForm)()
        ' The expected sequence is: the too-long code fails, the original code saves, the delete
        ' with genkin1 renamed fails, and row 0 still reads 償却.
        Assert.Equal({"現金出納帳の更新に失敗しました", "現金出納帳を更新しました", "現金出納帳の削除に失敗しました", "償却"}, EditAndDelete(f, f.DataGridView1, f.BtnDelete, f.BtnEdit, "genkin1"))
        ' Only the older row is left, with remark 訂正; its null shisyutsu joins as an empty field
        ' between two commas.
        Assert.Equal({"2014-01-05,1301,10000,,10000,訂正"}, Rows(Year, "select date_format(hizuke, '%Y-%m-%d'), code, syunyu, shisyutsu, zandaka, tekiyo from genkin1"))
    End Sub

    ' Job 17, edit journal
    <Fact>
    Public Sub JournalRowsAreDeletedAndSaved()
        OnUi(Sub() Main.仕訳帳ToolStripMenuItem.PerformClick())
        Dim f = WaitFor(Of ShiwakeEditForm)()
        ' These are the same steps on the journal, which keeps only the 2014-02-01 row with remark
        ' 訂正.
        Assert.Equal({"仕訳帳の更新に失敗しました", "仕訳帳を更新しました", "仕訳帳の削除に失敗しました", "償却"}, EditAndDelete(f, f.DataGridView1, f.BtnDelete, f.BtnEdit, "shiwake1"))
        Assert.Equal({"2014-02-01,1101,10000,1301,10000,訂正"}, Rows(Year, "select date_format(yyyymmdd, '%Y-%m-%d'), DrCode, DrAmount, CrCode, CrAmount, remarks from shiwake1"))
    End Sub

    ' Job 16 and 17, once closed
    <Fact>
    Public Sub EditingIsDisabledOnceTheYearIsClosed()
        ' kessan1 is set straight in the database and the program restarted, so it starts with the
        ' year already closed.
        Execute(Common, "update kaikeinendo set kessan1 = '2014-12-31'")
        Restart()
        Post(Sub() Main.現金出納帳ToolStripMenuItem.PerformClick())
        ' Each menu item warns with the closing date, yet both forms still open, as the WaitFor
        ' calls below expect.
        Assert.StartsWith("既に決算処理により帳簿類が締め切られています　2014/12/31", Answer())
        Post(Sub() Main.仕訳帳ToolStripMenuItem.PerformClick())
        Assert.StartsWith("既に決算処理により帳簿類が締め切られています　2014/12/31", Answer())
        Dim g = WaitFor(Of GenkinEditForm)()
        Dim s = WaitFor(Of ShiwakeEditForm)()
        ' Once closed, all four delete and edit buttons must be disabled.
        Assert.Equal({False, False, False, False}, OnUi(Function() {g.BtnDelete.Enabled, g.BtnEdit.Enabled, s.BtnDelete.Enabled, s.BtnEdit.Enabled}))
    End Sub

    ' Job 16 and 17, an empty book
    <Fact>
    Public Sub EmptyBooksHaveNoRowToSave()
        ' With both tables empty, each form reports that its table could not be opened but is
        ' still shown.
        Execute(Year, "truncate table genkin1")
        Execute(Year, "truncate table shiwake1")
        Post(Sub() Main.現金出納帳ToolStripMenuItem.PerformClick())
        Assert.Equal("現金出納帳テーブルが開けませんでした", Answer())
        Dim g = WaitFor(Of GenkinEditForm)()
        ' OnUi with no Answer: with no row to save, the edit click must return without any message
        ' box.
        OnUi(Sub() g.BtnEdit.PerformClick(), g)
        Post(Sub() Main.仕訳帳ToolStripMenuItem.PerformClick())
        Assert.Equal("仕訳帳テーブルが開けませんでした", Answer())
        Dim s = WaitFor(Of ShiwakeEditForm)()
        OnUi(Sub() s.BtnEdit.PerformClick(), s)
    End Sub
End Class
