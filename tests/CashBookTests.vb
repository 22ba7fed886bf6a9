Imports Xunit

''' <summary>
''' The tests fill Form1's cash-book fields through OnUi and Post, then read the FY2014 genkin
''' tables with Query, so each assertion compares what the form shows with what reached the
''' database.
''' </summary>
Public Class CashBookTests
    Inherits ProgramTest

    ' Job 4, cash book entry
    <Fact>
    Public Sub EntryIsRecordedWithTheRunningBalance()
        ' Typing the prefix 13 into TextBox2 is expected to narrow ListBox1 to exactly one
        ' account, 1301 元入金.
        OnUi(Sub()
                 Main.TextBox1.Text = "3/15"
                 Main.TextBox2.Text = "13"
             End Sub)
        Assert.Equal({"1301  元入金"}, OnUi(Function() Main.ListBox1.Items.Cast(Of String).ToArray()))
        OnUi(Sub()
                 Main.TextBox2.Text = "1301"
                 Main.TextBox4.Text = "1000"
                 ' Focus is moved into TextBox4 and out again so the form's focus-leave handling
                 ' runs; setting Text alone fires no focus events. The assertion below expects
                 ' 1000 to come back as \1,000 under the ja-JP culture with the "\" symbol set at
                 ' startup.
                 Main.ActiveControl = Main.TextBox4
                 Main.ActiveControl = Main.TextBox6
                 Main.TextBox6.Text = "元入れ"
             End Sub)
        Assert.Equal("\1,000", OnUi(Function() Main.TextBox4.Text))
        ' A write the database refuses is reported and keeps the entry and the balance.
        Execute(Year, "rename table genkin1 to broken")
        ' Post, not OnUi, because the click opens a modal message box that only Answer on this
        ' thread can close; OnUi would block waiting for the click to return.
        Post(Sub() Main.BtnGenkinKicho.PerformClick())
        Assert.Equal("現金出納帳への記帳に失敗しました", Answer())
        Assert.Equal({"\0", "元入れ"}, OnUi(Function() {Main.lblZandaka.Text, Main.TextBox6.Text}))
        Execute(Year, "rename table broken to genkin1")
        ' OnUi is safe here only because the successful click shows no message box; if one opened,
        ' Invoke would never return.
        OnUi(Sub() Main.BtnGenkinKicho.PerformClick())
        ' Single fails the test if the table holds zero rows or more than one, so the refused
        ' attempt must have left nothing behind.
        Dim row = Query(Year, "select * from genkin1").Rows.Cast(Of DataRow).Single()
        ' shisyutsu was left blank, so it comes back as DBNull whose ToString is "", and zandaka
        ' is 0 + 1000 - 0 = 1000 because this is the first entry.
        Assert.Equal({"2014/03/15", "1301", "1000", "", "1000", "元入れ"}, {CDate(row("hizuke")).ToString("yyyy/MM/dd"), row("code"), row("syunyu").ToString, row("shisyutsu").ToString, row("zandaka").ToString, row("tekiyo")})
        Assert.Equal("\1,000", OnUi(Function() Main.lblZandaka.Text))
        ' The recorded cash entry is also expected to prefill the journal fields: 1101 on the
        ' debit side with the amount, 1301 on the credit side, and the remark carried over.
        Assert.Equal({"1101", "\1,000", "1301", "元入れ"}, OnUi(Function() {Main.TbA0.Text, Main.TbC0.Text, Main.TbD0.Text, Main.TbRemarks.Text}))
    End Sub

    ''' <summary>
    ''' Every call overwrites all five fields, so no value from one case leaks into the next; the
    ''' returned text is the message box that the click opens.
    ''' </summary>
    Private Function Kicho(ByVal hizuke As String, ByVal code As String, ByVal syunyu As String, ByVal shisyutsu As String, ByVal tekiyo As String) As String
        OnUi(Sub()
                 Main.TextBox1.Text = hizuke
                 Main.TextBox2.Text = code
                 Main.TextBox4.Text = syunyu
                 Main.TextBox5.Text = shisyutsu
                 Main.TextBox6.Text = tekiyo
             End Sub)
        Post(Sub() Main.BtnGenkinKicho.PerformClick())
        Return Answer()
    End Function

    ' Job 4, cash book entry
    <Fact>
    Public Sub InvalidEntriesAreRefused()
        ' Each case breaks exactly one field of otherwise valid input, so each message names one
        ' check: 2/30 is no real date, 2301 does not match the selected tab, 1399 is undefined,
        ' both or neither amounts are filled, the remark is empty, and -5 is not a positive
        ' integer.
        Assert.Equal("日付が不正です", Kicho("2/30", "1301", "1000", "", "元入れ"))
        Assert.Equal("勘定科目コードが選択されているタブと不一致です", Kicho("3/15", "2301", "1000", "", "元入れ"))
        Assert.Equal("不正な勘定科目コードです", Kicho("3/15", "1399", "1000", "", "元入れ"))
        Assert.Equal("収入と支出の両方に数値があります", Kicho("3/15", "1301", "1000", "500", "元入れ"))
        Assert.Equal("収入と支出の両方がブランクです", Kicho("3/15", "1301", "", "", "元入れ"))
        Assert.Equal("摘要欄が空白です", Kicho("3/15", "1301", "1000", "", ""))
        Assert.Equal("正整数を入力してください", Kicho("3/15", "1301", "-5", "", "元入れ"))
        ' MySQL returns count(*) as a 64-bit integer, hence 0L; a boxed Integer 0 would not equal
        ' the boxed Long.
        Assert.Equal(0L, Query(Year, "select count(*) from genkin1").Rows(0)(0))
        Assert.Equal("\0", OnUi(Function() Main.lblZandaka.Text))
    End Sub

    ' Job 4, cash book entry
    <Fact>
    Public Sub UnwrittenEntryIsClearedOnlyAfterConfirmation()
        ' Only the remark is filled, which is enough for the clear button to treat the entry as
        ' unwritten and ask first.
        OnUi(Sub() Main.TextBox6.Text = "書きかけ")
        Post(Sub() Main.BtnGenkinClear.PerformClick())
        ' Cancel must leave the text untouched; the second click is answered with OK and the field
        ' empties.
        Assert.Equal("まだ記帳されていませんが、本当にクリアしますか？", Answer("Cancel"))
        Assert.Equal("書きかけ", OnUi(Function() Main.TextBox6.Text))
        Post(Sub() Main.BtnGenkinClear.PerformClick())
        Answer("OK")
        Assert.Equal("", OnUi(Function() Main.TextBox6.Text))
    End Sub

    ' Job 6, change division
    <Fact>
    Public Sub BalanceFollowsTheDivisionTab()
        ' zandaka is stored as a placeholder 1 in both rows, so the \4,000 expected below (5000
        ' in, 1000 out) can only come from summing syunyu and shisyutsu, not from the stored
        ' zandaka.
        Execute(Year, "insert into genkin2 (hizuke, code, syunyu, shisyutsu, zandaka, tekiyo) values " &
                "('2014-01-05', '2301', 5000, null, 1, 'a'), ('2014-01-06', '2401', null, 1000, 1, 'b')")
        OnUi(Sub() Main.TabControl1.SelectedIndex = 1)
        Assert.Equal("\4,000", OnUi(Function() Main.lblZandaka.Text))
        ' Switching back to tab 0 must show \0, because genkin1 is still empty.
        OnUi(Sub() Main.TabControl1.SelectedIndex = 0)
        Assert.Equal("\0", OnUi(Function() Main.lblZandaka.Text))
    End Sub
End Class
