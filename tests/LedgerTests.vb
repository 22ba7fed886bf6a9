Imports Xunit

''' <summary>
''' Jobs on the ledger of division 1: an income account 1501 売上 and three journal entries,
''' posted to the ledger through the menu.
''' </summary>
Public Class LedgerTests
    Inherits ProgramTest

    ''' <summary>
    ''' Account 1501 is added to the common table and three entries to shiwake1, then the program
    ''' restarts so it starts with the new account before posting.
    ''' </summary>
    Public Sub New()
        Execute(Common, "insert into kanjokamoku values ('1', '5', '01', '1501', '売上', '', '')")
        Execute(Year, "insert into shiwake1 (yyyymmdd, DrCode, DrAmount, CrCode, CrAmount, remarks) values " &
                "('2014-02-01', '1101', 10000, '1301', 10000, '元入れ'), ('2014-03-01', '1101', 5000, '1501', 5000, '売上')," &
                "('2014-04-01', '1401', 3000, '1101', 3000, '減価償却')")
        Restart()
        ' The message counts journal entries (3), not the six ledger rows they produce.
        Assert.Equal("仕訳帳から総勘定元帳へ転記が終了しました （3件）", PostToLedger())
    End Sub

    Private Function PostToLedger() As String
        Post(Sub() Main.総勘定元帳へ転記ToolStripMenuItem.PerformClick())
        Return Answer()
    End Function

    ''' <summary>
    ''' OnUi suffices because opening the worksheet shows no message box when motocho1 has rows.
    ''' </summary>
    Private Function Worksheet() As SeisanForm
        OnUi(Sub() Main.精算表の表示SToolStripMenuItem.PerformClick())
        Return WaitFor(Of SeisanForm)()
    End Function

    Private Sub CloseYear()
        Dim f = Worksheet()
        Post(Sub() f.Button2.PerformClick(), f)
        ' Closing starts from Button2 of the worksheet and is confirmed by a message box.
        Assert.StartsWith("決算処理を終了し、帳簿類を締め切りました。", Answer())
    End Sub

    ' Job 7, post to ledger
    <Fact>
    Public Sub PostingWritesTwoLedgerRowsPerEntryEveryTime()
        ' A second posting reports 3 again, and motocho1 still holds six rows, not twelve, so
        ' posting replaces earlier rows rather than adding to them.
        Assert.Equal("仕訳帳から総勘定元帳へ転記が終了しました （3件）", PostToLedger())
        ' Each entry gives a debit row under its debit account with the credit account in tekiyo,
        ' plus the mirror credit row, and both carry the entry's number in id.
        Assert.Equal({"1101,1301,1,10000,", "1301,1101,1,,10000", "1101,1501,2,5000,", "1501,1101,2,,5000", "1401,1101,3,3000,", "1101,1401,3,,3000"},
                     Rows(Year, "select kamoku, tekiyo, id, DrAmount, CrAmount from motocho1 order by serial"))
    End Sub

    ' Job 8, worksheet
    <Fact>
    Public Sub WorksheetTotalsTheAccountsAndNetProfit()
        Dim f = Worksheet()
        ' The grid's new-row placeholder is skipped, and each row is joined by commas as the
        ' expected strings are.
        Dim grid = OnUi(Function() f.Dgv.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) String.Join(",", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value))).ToArray(), f)
        ' 1101 is 10000 + 5000 - 3000 = 12000 debit. The trial totals are 12000 + 3000 = 15000 and
        ' 10000 + 5000 = 15000. Net profit is 5000 - 3000 = 2000, and the last row balances
        ' 5000/5000 and 12000/12000.
        Assert.Equal({"1101,現金,\12,000,,,,\12,000,", "1301,元入金,,\10,000,,,,\10,000", "1401,減価償却費,\3,000,,\3,000,,,", "1501,売上,,\5,000,,\5,000,,",
                      ",,\15,000,\15,000,,,,", ",純利益,,,\2,000,,,\2,000", ",,,,\5,000,\5,000,\12,000,\12,000"}, grid)
    End Sub

    ' Job 9, worksheet export
    <Fact>
    Public Sub WorksheetIsWrittenAsCsv()
        Dim f = Worksheet()
        Dim file = NewFile()
        Post(Sub() f.Button1.PerformClick(), f)
        ChooseFile(file)
        ' Seven data rows are written: four accounts, the totals, 純利益 and the closing totals. The
        ' file adds three header lines and plain amounts without currency format.
        Assert.Equal("7行分のデータを書き出しました", Answer())
        Assert.Equal({"精算表,2014年度,農業", ",残高試算表,,損益計算書,,貸借対照表", "勘定科目,借方,貸方,借方,貸方,借方,貸方",
                      "現金,12000,,,,12000,", "元入金,,10000,,,,10000", "減価償却費,3000,,3000,,,", "売上,,5000,,5000,,",
                      ",15000,15000,,,,", "純利益,,,2000,,,2000", ",,,5000,5000,12000,12000"}, IO.File.ReadAllLines(file, ShiftJis))
    End Sub

    ' Job 10, year-end closing
    <Fact>
    Public Sub ClosingPostsTheClosingEntriesAndRefusesLaterEntries()
        CloseYear()
        ' 1401 and 1501 are closed through 1001, the 2000 difference goes to 1301, and 1101's
        ' 12000 meets 1301's 10000 + 2000 through 1002.
        Assert.Equal({"2014-12-31,1001,3000,1401,3000", "2014-12-31,1501,5000,1001,5000", "2014-12-31,1001,2000,1301,2000",
                      "2014-12-31,1002,12000,1101,12000", "2014-12-31,1301,12000,1002,12000"},
                     Rows(Year, "select date_format(yyyymmdd, '%Y-%m-%d'), DrCode, DrAmount, CrCode, CrAmount from shiwake1 where remarks = '決算' order by id"))
        ' kessan1 receives today's date, not the fiscal year end.
        Assert.Equal(Date.Today, Query(Common, "select kessan1 from kaikeinendo").Rows(0)(0))
        OnUi(Sub()
                 Main.TextBox1.Text = "5/1"
                 Main.TextBox2.Text = "1301"
                 Main.TextBox4.Text = "1000"
                 Main.TextBox6.Text = "追加"
             End Sub)
        ' Both record buttons must then be refused with the closed-books message, and nothing may
        ' reach genkin1.
        Post(Sub() Main.BtnGenkinKicho.PerformClick())
        Assert.StartsWith("既に決算処理により帳簿類が締め切られています", Answer())
        Post(Sub() Main.BtnShiwakeKicho.PerformClick())
        Assert.StartsWith("既に決算処理により帳簿類が締め切られています", Answer())
        Assert.Equal(0L, Query(Year, "select count(*) from genkin1").Rows(0)(0))
    End Sub

    ' Job 11, cancel closing
    <Fact>
    Public Sub CancellingTheClosingDeletesItsEntries()
        CloseYear()
        ' A delete the database refuses is reported, and the year stays closed.
        Execute(Year, "rename table shiwake1 to broken")
        ' With shiwake1 renamed, the removal of closing entries fails and kessan1 keeps today's
        ' date.
        Post(Sub() Main.決算処理の取消DToolStripMenuItem.PerformClick())
        Assert.Equal("仕訳帳から決算に関連する項目を削除できませんでした", Answer())
        Assert.Equal(Date.Today, Query(Common, "select kessan1 from kaikeinendo").Rows(0)(0))
        Execute(Year, "rename table broken to shiwake1")
        Post(Sub() Main.決算処理の取消DToolStripMenuItem.PerformClick())
        Assert.Equal("仕訳帳から決算に関連する項目を削除し、決算日を未記入にしました", Answer())
        Assert.Equal(DBNull.Value, Query(Common, "select kessan1 from kaikeinendo").Rows(0)(0))
        ' Only the three seeded entries remain, and a third cancel reports that there is nothing
        ' to undo.
        Assert.Equal(3L, Query(Year, "select count(*) from shiwake1").Rows(0)(0))
        Post(Sub() Main.決算処理の取消DToolStripMenuItem.PerformClick())
        Assert.Equal("決算処理は未処理です", Answer())
    End Sub

    ' Job 12, export a book
    <Fact>
    Public Sub LedgerIsExportedWithARunningBalancePerAccount()
        Dim lines = ExportBook(Function(f) f.RbMotocho)
        ' The header is kept exactly as exported, including its spacing.
        Dim header = "勘定＃, 勘定, 日付, 摘要＃, 摘要,  仕丁, 借方金額, 貸方金額, 貸借, 残高"
        ' The running balance is kept per account: 1101 goes 10000, 15000, 12000 by side, and each
        ' later account block follows two single-space lines and repeats the header.
        Assert.Equal({",,2014年度,農業,総勘定元帳", "", "", header,
                      "1101,現金,2014/02/01,1301,元入金,1,10000,,借,10000", "1101,現金,2014/03/01,1501,売上,2,5000,,借,15000",
                      "1101,現金,2014/04/01,1401,減価償却費,3,,3000,借,12000", " ", " ", header,
                      "1301,元入金,2014/02/01,1101,現金,1,,10000,貸,10000", " ", " ", header,
                      "1401,減価償却費,2014/04/01,1101,現金,3,3000,,借,3000", " ", " ", header,
                      "1501,売上,2014/03/01,1101,現金,2,,5000,貸,5000"}, lines)
    End Sub
    ' Job 10, closing without 減価償却費
    <Fact>
    Public Sub ClosingWithoutDepreciationAsksFirst()
        ' Removing every motocho1 row that touches 1401 leaves no depreciation expense, so closing
        ' asks first. Cancel must write no closing entries and leave kessan1 null.
        Execute(Year, "delete from motocho1 where kamoku = '1401' or tekiyo = '1401'")
        Dim f = Worksheet()
        Post(Sub() f.Button2.PerformClick(), f)
        Assert.Equal("減価償却費が見当たりませんが、決算処理を続行しますか？", Answer("Cancel"))
        Assert.Equal(0L, Query(Year, "select count(*) from shiwake1 where remarks = '決算'").Rows(0)(0))
        Assert.Equal(DBNull.Value, Query(Common, "select kessan1 from kaikeinendo").Rows(0)(0))
    End Sub

    ' Job 8, an empty ledger
    <Fact>
    Public Sub EmptyLedgerShowsNoWorksheet()
        ' An empty motocho1 stops the worksheet with a message naming that table.
        Execute(Year, "truncate table motocho1")
        Post(Sub() Main.精算表の表示SToolStripMenuItem.PerformClick())
        Assert.Equal("テーブル(motocho1)の行数がゼロでしたので処理を中止します", Answer())
    End Sub
End Class
