' Exports one of three bookkeeping tables for the tab selected on Form1 to a Shift_JIS CSV file
' chosen in a save dialog. The three tables are the cash book, the journal and the general ledger,
' and radio buttons pick which one. The button handler asks for a path and passes it to
' FileOutput. FileOutput fills the form-level DataSet through FillTablePartial, writes a title
' line and a column header, then writes one line per row, resolving account names through
' Form1.ds0's kanjokamoku table. Cash book and ledger lines carry a running balance held in one
' accumulator, which the ledger resets at each change of account.
Imports System.IO

Public Class FileOutForm
    ''' <summary>
    ''' Shared across exports; each branch of FileOutput clears it before refilling, so rows from an
    ''' earlier run never reach the file.
    ''' </summary>
    Dim ds As New DataSet
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Emptying the name makes the dialog open without a prefilled file name from a previous
        ' use.
        SaveFileDialog1.FileName = ""
        SaveFileDialog1.Filter = "CSV files (*.csv)|*.csv|All files (*.*)|*.*"
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            FileOutput(SaveFileDialog1.FileName)
            ' The form closes whenever the dialog returns OK, including when FileOutput stopped
            ' early on an empty table.
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' The branch is chosen by RbGenkin, then RbShiwake, and otherwise falls to the ledger. Every
    ''' table name and section label is indexed by Form1's selected tab.
    ''' </summary>
    Private Sub FileOutput(ByVal filename As String)
        Dim tablenum As Integer
        Dim tablename, drcode, crcode, kamoku, ColHed, code As String
        Dim drAmount, crAmount, syunyu, shisyutsu, counter As Integer
        Dim TaishakuMark, tekiyo, kamokufilter, sortfield, StrToFile As String
        Dim lastKamoku As String = ""
        Dim drarray() As DataRow
        code = ""
        drcode = ""
        crcode = ""
        kamoku = ""
        tekiyo = ""
        TaishakuMark = ""
        ColHed = ""
        kamokufilter = "*"
        sortfield = ""
        StrToFile = ""
        ' Each branch returns before the writer is created when FillTablePartial reports no rows,
        ' so an empty table leaves no file behind.
        If RbGenkin.Checked Then
            tablename = Form1.TableGenkin(Form1.TabControl1.SelectedIndex)
            tablenum = 1
            ds.Clear()
            ' Date-then-id order makes the running balance follow entry order.
            sortfield = "order by hizuke, id"
            If FillTablePartial(ds, tablename, kamokufilter, sortfield, Form1.conFY) = False Then
                MsgBox("テーブル(" & tablename & ")の行数がゼロでしたので処理を中止します")
                Exit Sub
            End If
            StrToFile = Form1.LbNendo.Text & "," & Form1.kaikeikubun(Form1.TabControl1.SelectedIndex) & ",現金出納帳"
            ColHed = "日付, 勘定＃, 勘定科目, 収入,  支出, 残高, 摘要"
        ElseIf RbShiwake.Checked Then
            tablename = Form1.TableShiwake(Form1.TabControl1.SelectedIndex)
            tablenum = 2
            ds.Clear()
            sortfield = "order by yyyymmdd, id"
            If FillTablePartial(ds, tablename, kamokufilter, sortfield, Form1.conFY) = False Then
                MsgBox("テーブル(" & tablename & ")の行数がゼロでしたので処理を中止します")
                Exit Sub
            End If
            StrToFile = ",," & Form1.LbNendo.Text & "," & Form1.kaikeikubun(Form1.TabControl1.SelectedIndex) & ",仕訳帳"
            ColHed = "仕丁, 日付, 借方＃, 借方勘定科目,  借方金額, 貸方＃, 貸方勘定科目, 貸方金額, 摘要"
        Else
            tablename = Form1.TableMotocho(Form1.TabControl1.SelectedIndex)
            tablenum = 3
            ds.Clear()
            ' Sorting by account first keeps each account's rows contiguous, which the group break
            ' in Case 3 depends on.
            sortfield = "order by kamoku, yyyymmdd, id"
            If FillTablePartial(ds, tablename, kamokufilter, sortfield, Form1.conFY) = False Then
                MsgBox("テーブル(" & tablename & ")の行数がゼロでしたので処理を中止します")
                Exit Sub
            End If
            ' The fill above aborts on an empty table, so row 0 exists here. Seeding lastKamoku with
            ' the first account stops a second header being written before the first group.
            kamoku = ds.Tables(tablename).Rows(0)("kamoku").ToString
            lastKamoku = kamoku
            ' The two embedded line breaks, plus the one WriteLine adds, put blank lines between
            ' the title and the first header.
            StrToFile = ",," & Form1.LbNendo.Text & "," & Form1.kaikeikubun(Form1.TabControl1.SelectedIndex) & ",総勘定元帳" & vbCrLf & vbCrLf
            ColHed = "勘定＃, 勘定, 日付, 摘要＃, 摘要,  仕丁, 借方金額, 貸方金額, 貸借, 残高"
        End If

        ' Passing False overwrites any existing file instead of appending.
        Dim sw As New StreamWriter(filename, False, System.Text.Encoding.GetEncoding("shift_jis"))
        sw.WriteLine(StrToFile)
        sw.WriteLine(ColHed)
        Dim recordcount As Integer
        recordcount = ds.Tables(tablename).Rows.Count
        ' Running balance. For the cash book it is income minus expense over all rows, so income
        ' 1000 followed by expense 300 prints balances 1000 and then 700.
        Dim sum As Integer = 0
        For counter = 0 To recordcount - 1 Step 1
            Select Case tablenum
                Case 1
                    code = ds.Tables(tablename).Rows(counter).Item("code").ToString
                    If Not IsDBNull(ds.Tables(tablename).Rows(counter).Item("syunyu")) Then
                        syunyu = ds.Tables(tablename).Rows(counter).Item("syunyu")
                        sum = sum + syunyu
                    End If
                    If Not IsDBNull(ds.Tables(tablename).Rows(counter).Item("shisyutsu")) Then
                        shisyutsu = ds.Tables(tablename).Rows(counter).Item("shisyutsu")
                        sum = sum - shisyutsu
                    End If
                    StrToFile = ds.Tables(tablename).Rows(counter).Item("hizuke") & ","
                    StrToFile = StrToFile & code & ","
                    ' The code is joined into the filter text as given, and drarray(0) requires a
                    ' matching kanjokamoku row for every code; an empty result throws.
                    drarray = Form1.ds0.Tables("kanjokamoku").Select("code = " + code)
                    StrToFile = StrToFile & drarray(0).Item("kamokumei") & ","
                    ' Raw column values are written, so the income and expense columns mirror the
                    ' table while the balance column uses the null-checked amounts.
                    StrToFile = StrToFile & ds.Tables(tablename).Rows(counter).Item("syunyu") & ","
                    StrToFile = StrToFile & ds.Tables(tablename).Rows(counter).Item("shisyutsu") & ","
                    StrToFile = StrToFile & sum.ToString & ","
                    StrToFile = StrToFile & ds.Tables(tablename).Rows(counter).Item("tekiyo")
                Case 2
                    drcode = ds.Tables(tablename).Rows(counter).Item("DrCode").ToString
                    crcode = ds.Tables(tablename).Rows(counter).Item("CrCode").ToString
                    StrToFile = ds.Tables(tablename).Rows(counter).Item("id") & ","
                    StrToFile = StrToFile & ds.Tables(tablename).Rows(counter).Item("yyyymmdd") & ","
                    StrToFile = StrToFile & drcode & ","
                    drarray = Form1.ds0.Tables("kanjokamoku").Select("code = " + drcode)
                    StrToFile = StrToFile & drarray(0).Item("kamokumei") & ","
                    StrToFile = StrToFile & ds.Tables(tablename).Rows(counter).Item("DrAmount") & ","
                    StrToFile = StrToFile & crcode & ","
                    drarray = Form1.ds0.Tables("kanjokamoku").Select("code = " + crcode)
                    StrToFile = StrToFile & drarray(0).Item("kamokumei") & ","
                    StrToFile = StrToFile & ds.Tables(tablename).Rows(counter).Item("CrAmount") & ","
                    StrToFile = StrToFile & ds.Tables(tablename).Rows(counter).Item("remarks")
                Case 3
                    kamoku = ds.Tables(tablename).Rows(counter).Item("kamoku").ToString
                    tekiyo = ds.Tables(tablename).Rows(counter).Item("tekiyo").ToString
                    ' A new account writes two near-empty lines and repeats the header, then
                    ' restarts the balance at zero, giving each account its own block.
                    If kamoku <> lastKamoku Then
                        sw.WriteLine(" ")
                        sw.WriteLine(" ")
                        sw.WriteLine(ColHed)
                        lastKamoku = kamoku
                        sum = 0
                    End If
                    ' Null amounts count as zero in the balance but are still written raw further
                    ' down.
                    If IsDBNull(ds.Tables(tablename).Rows(counter).Item("DrAmount")) Then
                        drAmount = 0
                    Else
                        drAmount = ds.Tables(tablename).Rows(counter).Item("DrAmount")
                    End If
                    If IsDBNull(ds.Tables(tablename).Rows(counter).Item("CrAmount")) Then
                        crAmount = 0
                    Else
                        crAmount = ds.Tables(tablename).Rows(counter).Item("CrAmount")
                    End If
                    sum = sum + drAmount - crAmount
                    ' A zero or positive balance is marked debit, a negative one credit, and only
                    ' its magnitude is printed. For example, debit 500 then credit 800 gives 500
                    ' debit, then −300, printed as credit 300.
                    If sum >= 0 Then
                        TaishakuMark = "借"
                    Else
                        TaishakuMark = "貸"
                    End If
                    StrToFile = kamoku & ","
                    drarray = Form1.ds0.Tables("kanjokamoku").Select("code = " + kamoku)
                    StrToFile = StrToFile & drarray(0).Item("kamokumei") & ","
                    StrToFile = StrToFile & ds.Tables(tablename).Rows(counter).Item("yyyymmdd") & ","
                    StrToFile = StrToFile & tekiyo & ","
                    ' The tekiyo value is used as an account code here, so it too must exist in
                    ' kanjokamoku.
                    drarray = Form1.ds0.Tables("kanjokamoku").Select("code = " + tekiyo)
                    StrToFile = StrToFile & drarray(0).Item("kamokumei") & ","
                    StrToFile = StrToFile & ds.Tables(tablename).Rows(counter).Item("id") & ","
                    StrToFile = StrToFile & ds.Tables(tablename).Rows(counter).Item("DrAmount") & ","
                    StrToFile = StrToFile & ds.Tables(tablename).Rows(counter).Item("CrAmount") & ","
                    StrToFile = StrToFile & TaishakuMark & ","
                    StrToFile = StrToFile & System.Math.Abs(sum).ToString

            End Select
            ' One line is written per source row in every mode; the ledger's group headers are
            ' written separately, before their first row.
            sw.WriteLine(StrToFile)
        Next
        sw.Close()
        ' After the loop completes, counter equals recordcount, so the message reports the number
        ' of data rows written, excluding title and header lines.
        MsgBox(counter.ToString & "行分のデータを書き出しました")
    End Sub
End Class
