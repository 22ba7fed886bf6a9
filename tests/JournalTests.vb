Imports Xunit

''' <summary>
''' Entries go through TbDate, TbA0, TbC0, TbD0 and TbRemarks on the main window; only one amount is
''' typed, and the stored row must carry it on both sides.
''' </summary>
Public Class JournalTests
    Inherits ProgramTest

    ''' <summary>
    ''' All five fields are overwritten on each call, so every case starts from its own values only.
    ''' </summary>
    Private Sub Fill(ByVal hizuke As String, ByVal drCode As String, ByVal amount As String, ByVal crCode As String, ByVal remarks As String)
        OnUi(Sub()
                 Main.TbDate.Text = hizuke
                 Main.TbA0.Text = drCode
                 Main.TbC0.Text = amount
                 Main.TbD0.Text = crCode
                 Main.TbRemarks.Text = remarks
             End Sub)
    End Sub

    Private Function Kicho(ByVal hizuke As String, ByVal drCode As String, ByVal amount As String, ByVal crCode As String, ByVal remarks As String) As String
        Fill(hizuke, drCode, amount, crCode, remarks)
        Post(Sub() Main.BtnShiwakeKicho.PerformClick())
        Return Answer()
    End Function

    ' Job 5, journal entry
    <Fact>
    Public Sub EntryIsRecordedWithTheSameAmountOnBothSides()
        ' Fill does not click, so the first click can run while shiwake1 is renamed and fail.
        Fill("4/1", "1401", "3000", "1101", "減価償却")
        ' A write the database refuses is reported and keeps the entry.
        Execute(Year, "rename table shiwake1 to broken")
        Post(Sub() Main.BtnShiwakeKicho.PerformClick())
        Assert.Equal("仕訳帳への記帳に失敗しました", Answer())
        Assert.Equal("減価償却", OnUi(Function() Main.TbRemarks.Text))
        Execute(Year, "rename table broken to shiwake1")
        ' OnUi works here because a successful entry opens no message box.
        OnUi(Sub() Main.BtnShiwakeKicho.PerformClick())
        Dim row = Query(Year, "select * from shiwake1").Rows.Cast(Of DataRow).Single()
        Assert.Equal({"2014/04/01", "1401", "3000", "1101", "3000", "減価償却"}, {CDate(row("yyyymmdd")).ToString("yyyy/MM/dd"), row("DrCode"), row("DrAmount").ToString, row("CrCode"), row("CrAmount").ToString, row("remarks")})
        ' After recording, the date stays for the next entry, while the debit code and the remark
        ' are cleared.
        Assert.Equal({"4/1", "", ""}, OnUi(Function() {Main.TbDate.Text, Main.TbA0.Text, Main.TbRemarks.Text}))
    End Sub

    ' Job 5, journal entry
    <Fact>
    Public Sub InvalidEntriesAreRefused()
        ' 13/1 has no month 13, 2101 does not match the tab, 3千 is not an integer and is echoed at
        ' the end of the message, and the remark is empty.
        Assert.Equal("日付が不正です", Kicho("13/1", "1401", "3000", "1101", "減価償却"))
        Assert.Equal("勘定科目コードが選択されているタブと不一致です", Kicho("4/1", "1401", "3000", "2101", "減価償却"))
        Assert.Equal("整数として適切な値を入力してください3千", Kicho("4/1", "1401", "3千", "1101", "減価償却"))
        Assert.Equal("摘要欄が空白です", Kicho("4/1", "1401", "3000", "1101", ""))
        ' None of the refused entries may have reached shiwake1.
        Assert.Equal(0L, Query(Year, "select count(*) from shiwake1").Rows(0)(0))
    End Sub
End Class
