Imports Xunit

Public Class ImportTests
    Inherits ProgramTest

    ''' <summary>
    ''' Rows are read in id order with the date formatted, so a table before export and after
    ''' reimport compare line by line.
    ''' </summary>
    Private Const CashBook As String = "select date_format(hizuke, '%Y-%m-%d'), code, syunyu, shisyutsu, zandaka, tekiyo from genkin1 order by id"
    Private Const Journal As String = "select date_format(yyyymmdd, '%Y-%m-%d'), DrCode, DrAmount, CrCode, CrAmount, remarks from shiwake1 order by id"

    ' Job 13, import accounts
    <Fact>
    Public Sub AccountsAreReplacedFromTheCsv()
        ' The header line and the blank line must not become accounts: only the three data rows
        ' replace the seeded accounts, and ds0 on the main window must be reloaded to three rows.
        Import(Function(f) f.Button1, "会計,勘定,科目,コード,科目名,税務,CD", "1,1,01,1101,現金,現金,GENKIN", "", "1,1,02,1102,普通預金,預金,YOKIN", "2,5,01,2501,売上,売上,URIAGE")
        Assert.Equal("既存の勘定科目定義を消去して更新します。宜しいですか？", Answer("OK"))
        Assert.Equal("勘定科目定義を更新しました", Answer())
        Assert.Equal({"1,1,01,1101,現金,現金,GENKIN", "1,1,02,1102,普通預金,預金,YOKIN", "2,5,01,2501,売上,売上,URIAGE"}, Rows(Common, "select * from kanjokamoku order by code"))
        Assert.Equal(3, OnUi(Function() Main.ds0.Tables("kanjokamoku").Rows.Count))
    End Sub

    ' Job 14, import cash book (and 12, its export)
    <Fact>
    Public Sub CashBookIsReplacedFromItsExport()
        Execute(Year, "insert into genkin1 (hizuke, code, syunyu, shisyutsu, zandaka, tekiyo) values " &
                "('2014-01-05', '1301', 10000, null, 10000, '元入れ'), ('2014-01-06', '1401', null, 3000, 7000, '償却')")
        ' The rows are captured before exporting. lines(2) is the first data row of the export,
        ' after two leading lines, and it adds the account name 元入金 to the stored columns.
        Dim exported = Rows(Year, CashBook)
        Dim lines = ExportBook(Function(f) f.RbGenkin)
        Assert.Equal("2014/01/05,1301,元入金,10000,,10000,元入れ", lines(2))
        ' A row added after the export must be removed by the import for the table to match the
        ' captured rows again.
        Execute(Year, "insert into genkin1 (hizuke, code, syunyu, zandaka, tekiyo) values ('2014-02-01', '1301', 1, 7001, 'x')")
        ' A trailing empty line is appended, and the import is expected to accept it.
        Import(Function(f) f.Button2, lines.Concat({""}).ToArray())
        Assert.Equal("既存の現金出納帳を消去して更新します。宜しいですか？", Answer("OK"))
        Assert.Equal("現金出納帳を更新しました", Answer())
        Assert.Equal(exported, Rows(Year, CashBook))
    End Sub

    ' Job 15, import journal (and 12, its export)
    <Fact>
    Public Sub JournalIsReplacedFromItsExport()
        Execute(Year, "insert into shiwake1 (yyyymmdd, DrCode, DrAmount, CrCode, CrAmount, remarks) values " &
                "('2014-02-01', '1101', 10000, '1301', 10000, '元入れ'), ('2014-04-01', '1401', 3000, '1101', 3000, '償却')")
        Dim exported = Rows(Year, Journal)
        Dim lines = ExportBook(Function(f) f.RbShiwake)
        Assert.Equal("1,2014/02/01,1101,現金,10000,1301,元入金,10000,元入れ", lines(2))
        ' Deleting id 2 makes the journal differ from the export, so the match below proves the
        ' import rebuilt it.
        Execute(Year, "delete from shiwake1 where id = 2")
        Import(Function(f) f.Button3, lines.Concat({""}).ToArray())
        Assert.Equal("既存の仕訳帳を消去して更新します。宜しいですか？", Answer("OK"))
        Assert.Equal("仕訳帳を更新しました", Answer())
        Assert.Equal(exported, Rows(Year, Journal))
    End Sub

    ' Job 13, 14 and 15, the import checks
    <Fact>
    Public Sub FilesThatDoNotFitAreRefused()
        ' Six columns instead of seven stop the import at the column-count check, with one message
        ' and no second.
        Import(Function(f) f.Button2, "2014/01/05,1301,元入金,10000,,10000")
        Assert.Equal("指定されたファイルのカラム数が所定の値と異なりますので処理を中止します。", Answer())
        Dim invalid = "指定されたファイルの内容が無効なので処理を中止します。"
        ' Each case changes only the date and code: 2015/01/05 falls outside fiscal year 2014,
        ' 2301 does not match the selected division, and 1999 is undefined. Each case gives its
        ' own message followed by the shared invalid-content one.
        For Each c In {({"2015/01/05,1301", "1カラム目の内容(日付）が会計年度と異なります"}),
                       ({"2014/01/05,2301", "勘定科目コードが選択されている会計分類と一致しません"}),
                       ({"2014/01/05,1999", "未定義の勘定科目コードが含まれています"})}
            Import(Function(f) f.Button2, c(0) & ",元入金,10000,,10000,元入れ")
            Assert.Equal({c(1), invalid}, {Answer(), Answer()})
        Next
        ' In the journal file the credit code 1399 is undefined and is refused the same way.
        Import(Function(f) f.Button3, "1,2014/02/01,1101,現金,10000,1399,なし,10000,元入れ")
        Assert.Equal({"未定義の勘定科目コードが含まれています", invalid}, {Answer(), Answer()})
        ' Rows the database refuses are counted and reported.
        Import(Function(f) f.Button2, "2014/01/05,1301,元入金,1万,,10000,元入れ")
        ' 1万 passes the file checks, but the database refuses it, so the row is counted as failed;
        ' nothing was stored in either book by any case above.
        Assert.Equal("1行分のデータを登録できませんでした", Answer())
        Assert.Equal(0L, Query(Year, "select count(*) from genkin1").Rows(0)(0) + Query(Year, "select count(*) from shiwake1").Rows(0)(0))
        ' 11021 is one character longer than the other codes, so that row fails, yet the replace
        ' question still comes first.
        Import(Function(f) f.Button1, "1,1,01,1101,現金,現金,GENKIN", "1,1,02,11021,普通預金,預金,YOKIN")
        Assert.Equal("既存の勘定科目定義を消去して更新します。宜しいですか？", Answer("OK"))
        Assert.Equal("1行分のデータを登録できませんでした", Answer())
    End Sub
End Class
