Imports Xunit

Public Class CashBookTests
    Inherits ProgramTest

    <Fact>
    Public Sub EntryIsRecordedWithTheRunningBalance()
        OnUi(Sub()
                 Main.TextBox1.Text = "3/15"
                 Main.TextBox2.Text = "13"
             End Sub)
        Assert.Equal({"1301  元入金"}, OnUi(Function() Main.ListBox1.Items.Cast(Of String).ToArray()))
        OnUi(Sub()
                 Main.TextBox2.Text = "1301"
                 Main.TextBox4.Text = "1000"
                 Main.ActiveControl = Main.TextBox4
                 Main.ActiveControl = Main.TextBox6
                 Main.TextBox6.Text = "元入れ"
             End Sub)
        Assert.Equal("\1,000", OnUi(Function() Main.TextBox4.Text))
        OnUi(Sub() Main.BtnGenkinKicho.PerformClick())
        Dim row = Query(Year, "select * from genkin1").Rows.Cast(Of DataRow).Single()
        Assert.Equal({"2014/03/15", "1301", "1000", "", "1000", "元入れ"}, {CDate(row("hizuke")).ToString("yyyy/MM/dd"), row("code"), row("syunyu").ToString, row("shisyutsu").ToString, row("zandaka").ToString, row("tekiyo")})
        Assert.Equal("\1,000", OnUi(Function() Main.lblZandaka.Text))
        Assert.Equal({"1101", "\1,000", "1301", "元入れ"}, OnUi(Function() {Main.TbA0.Text, Main.TbC0.Text, Main.TbD0.Text, Main.TbRemarks.Text}))
    End Sub
End Class
