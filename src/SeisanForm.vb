' Builds a worksheet grid from the ledger table of the selected tab, and can export that grid as
' CSV or post closing journal entries from it. On load, ledger rows sorted by kamoku are summed
' per account, and AddZandakaDGV places each balance into the trial balance, income statement and
' balance sheet column pairs according to the account's kanjo value. Totals, a net profit row and
' a closing totals row follow, and then the amounts are reformatted as currency text. Button1
' writes the grid to a file, turning that currency text back into numbers through ToInteger.
' Button2 reads the same grid through GetKanjo and ToInteger to insert closing entries, stamps the
' closing date through SetKessanDate, and relies on GetKessanDate to refuse a second run.
' Form1.TabControl1.SelectedIndex is read again at every step to choose tables, the kessan column
' and the closing account codes, rather than being stored.
Imports System.IO
Public Class SeisanForm

    ''' <summary>
    ''' Receives the ledger rows from FillTablePartial; they are stored under the table name held in
    ''' SELECTtable.
    ''' </summary>
    Dim ds As New DataSet
    ''' <summary>
    ''' AddZandakaDGV sets this when an expense account named 減価償却費 is added, SeisanForm_Load clears
    ''' it, and Button2_Click asks for confirmation when it is still False.
    ''' </summary>
    Dim includeGenkasyokyakuFlag As Boolean

    ''' <summary>
    ''' Adds one grid row for an account whose net balance is debits minus credits. The code is
    ''' looked up in Form1.ds0's kanjokamoku table, and drArray(0) is read without checking that a
    ''' row came back. Kinds 1 and 4 keep the sign and go to the debit side; kinds 2, 3 and 5 are
    ''' negated and go to the credit side. For example, a liability with debits 100 and credits 400
    ''' arrives as -300 and shows 300 in columns 3 and 7. Any other kind adds no row.
    ''' </summary>
    Private Sub AddZandakaDGV(ByVal zandaka As Integer, ByVal code As Integer)

        Dim workTable As New DataTable
        Dim drArray() As DataRow
        Dim zdr, zcr, sdr, scr, bdr, bcr As String
        Dim kanjo As Object

        workTable = Form1.ds0.Tables("kanjokamoku")

        ' The code is concatenated as a bare number, so the filter compares against the numeric
        ' column value.
        drArray = workTable.Select("code = " & code.ToString)

        zdr = ""
        zcr = ""
        sdr = ""
        scr = ""
        bdr = ""
        bcr = ""
        kanjo = drArray(0)("kanjo")
        ' Every kind fills the trial balance pair (columns 2 and 3) and exactly one pair from
        ' either the income statement (columns 4 and 5) or the balance sheet (columns 6 and 7).
        If kanjo = 1 Then '資産科目
            '残高試算表の借方へ
            zdr = zandaka.ToString
            bdr = zandaka.ToString
            Dgv.Rows.Add(code.ToString, drArray(0)("kamokumei"), zdr, zcr, sdr, scr, bdr, bcr)
        ElseIf kanjo = 2 Then '負債科目
            '残高試算表の貸方へ
            zandaka = zandaka * (-1)
            zcr = zandaka.ToString
            bcr = zandaka.ToString
            Dgv.Rows.Add(code.ToString, drArray(0)("kamokumei"), zdr, zcr, sdr, scr, bdr, bcr)
        ElseIf kanjo = 3 Then '資本科目
            '残高試算表の貸方へ
            zandaka = zandaka * (-1)
            zcr = zandaka.ToString
            bcr = zandaka.ToString
            Dgv.Rows.Add(code.ToString, drArray(0)("kamokumei"), zdr, zcr, sdr, scr, bdr, bcr)
        ElseIf kanjo = 4 Then '費用科目
            zdr = zandaka.ToString
            sdr = zandaka.ToString
            If drArray(0)("kamokumei") = "減価償却費" Then
                includeGenkasyokyakuFlag = True
            End If

            Dgv.Rows.Add(code.ToString, drArray(0)("kamokumei"), zdr, zcr, sdr, scr, bdr, bcr)

        ElseIf kanjo = 5 Then '収益科目
            zandaka = zandaka * (-1)
            zcr = zandaka.ToString
            scr = zandaka.ToString
            Dgv.Rows.Add(code.ToString, drArray(0)("kamokumei"), zdr, zcr, sdr, scr, bdr, bcr)
        Else
            ' A kind outside 1 to 5 leaves the grid unchanged.
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Builds the whole worksheet as a control-break pass over ledger rows sorted by kamoku. Each
    ''' change of account flushes the running debit and credit totals through AddZandakaDGV. Two
    ''' further passes then total the grid columns and convert the amounts to currency strings, and
    ''' the buttons later depend on those strings.
    ''' </summary>
    Private Sub SeisanForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim cellValue As Integer
        Dim bdrSum As Integer, bcrSum As Integer
        Dim tsdrSum As Integer, tscrSum As Integer
        Dim kamoku As Integer
        Dim drAmount As Integer, crAmount As Integer
        Dim ctr As Integer '送りカウンタ
        Dim zandaka As Integer '残高
        Dim kariKaku As Integer, kashiKaku As Integer
        Dim josuu As Integer '要素の数
        Dim currentKamoku As Integer
        Dim amount As Integer
        Dim junriekiAmount As Integer

        Dim amountNew As Integer, junriekiNew As Integer

        Dim SELECTtable As String '読み込むテーブル
        Dim SELECTfield As String '読み込むフィールド
        Dim SELECTwhere As String '条件


        ' TableMotocho, kaikeikubun and later TableShiwake are indexed by the same tab position,
        ' so each tab maps to its own ledger.
        SELECTtable = Form1.TableMotocho(Form1.TabControl1.SelectedIndex)
        ' Sorting by kamoku first is what makes the change-of-account test in the loop below
        ' correct; rows of one account must be contiguous.
        SELECTwhere = "order by kamoku, yyyymmdd, id"
        SELECTfield = "*"
        zandaka = 0
        drAmount = 0
        crAmount = 0
        includeGenkasyokyakuFlag = False

        Label1.Text = Form1.LbNendo.Text
        Label2.Text = Form1.kaikeikubun(Form1.TabControl1.SelectedIndex)

        ' Columns 2 to 7 are the three debit/credit pairs written by AddZandakaDGV: trial balance,
        ' income statement, balance sheet.
        Dgv.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Dgv.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Dgv.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Dgv.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Dgv.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Dgv.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        '会計台帳テーブルから対象事業年度のデータのうち必要部分だけ取り出す
        '借方金額と貸方金額の統計をとる。

        If Not FillTablePartial(ds, SELECTtable, SELECTfield, SELECTwhere, Form1.conFY) Then
            MsgBox("テーブル(" & SELECTtable & ")の行数がゼロでしたので処理を中止します")
            Me.Close()
            Exit Sub
        End If


        ' The first row seeds currentKamoku so the loop does not flush an empty total at its start.
        kamoku = CInt(ds.Tables(SELECTtable).Rows(0)("kamoku"))
        currentKamoku = kamoku

        josuu = ds.Tables(SELECTtable).Rows.Count
        For ctr = 0 To josuu - 1
            kamoku = CInt(ds.Tables(SELECTtable).Rows(ctr)("kamoku"))
            ' On a new kamoku the totals so far belong entirely to currentKamoku, so they are
            ' flushed before this row is counted.
            If kamoku <> currentKamoku Then
                zandaka = drAmount - crAmount
                AddZandakaDGV(zandaka, currentKamoku)
                currentKamoku = kamoku
                drAmount = 0
                crAmount = 0
            End If


            ' DBNull amounts are skipped, so a row with only one side filled adds to that side
            ' alone.
            If IsDBNull(ds.Tables(SELECTtable).Rows(ctr)("DrAmount")) = False Then
                drAmount = drAmount + ds.Tables(SELECTtable).Rows(ctr)("DrAmount")
            End If

            If IsDBNull(ds.Tables(SELECTtable).Rows(ctr)("CrAmount")) = False Then
                crAmount = crAmount + ds.Tables(SELECTtable).Rows(ctr)("CrAmount")
            End If

        Next

        ' The last account never meets a change of code, so it is flushed here; kamoku equals
        ' currentKamoku at this point.
        zandaka = drAmount - crAmount
        AddZandakaDGV(zandaka, kamoku)

        '資産合計・負債資本合計を計算する
        tsdrSum = 0
        tscrSum = 0
        kariKaku = 0
        kashiKaku = 0
        bdrSum = 0
        bcrSum = 0

        ' Taken before the totals rows are added, so the count covers only account rows; the
        ' reformat loop below reuses it.
        josuu = Dgv.Rows.Count
        For row As Integer = 0 To (josuu - 1)

            ' At this point account cells hold plain integer strings or empty strings; empty cells
            ' fail TryParse and add nothing.
            If Integer.TryParse(CStr(Dgv.Rows(row).Cells(2).Value), cellValue) Then
                tsdrSum = tsdrSum + cellValue
            End If
            If Integer.TryParse(CStr(Dgv.Rows(row).Cells(3).Value), cellValue) Then
                tscrSum = tscrSum + cellValue
            End If
            If Integer.TryParse(CStr(Dgv.Rows(row).Cells(4).Value), cellValue) Then
                kariKaku = kariKaku + cellValue
            End If

            If Integer.TryParse(CStr(Dgv.Rows(row).Cells(5).Value), cellValue) Then
                kashiKaku = kashiKaku + cellValue
            End If
            If Integer.TryParse(CStr(Dgv.Rows(row).Cells(6).Value), cellValue) Then
                bdrSum = bdrSum + cellValue
            End If

            If Integer.TryParse(CStr(Dgv.Rows(row).Cells(7).Value), cellValue) Then
                bcrSum = bcrSum + cellValue
            End If
        Next row

        ' The trial balance totals row has no code and no name, so GetKanjo finds nothing for it
        ' in Button2_Click.
        Dgv.Rows.Add("", "", tsdrSum.ToString("C"), tscrSum.ToString("C"), "", "", "", "")

        ' Net profit measured two ways: income statement credits minus debits, and balance sheet
        ' debits minus credits. For example, revenue 500 and expense 300 give 200, placed on the
        ' debit side of the income statement and the credit side of the balance sheet.
        amount = kashiKaku - kariKaku
        junriekiAmount = bdrSum - bcrSum
        ' Button2_Click finds this row by the name 純利益 in column 1 and reads the profit from
        ' column 4.
        Dgv.Rows.Add("", "純利益", "", "", amount.ToString("C"), "", "", junriekiAmount.ToString("C"))

        ' amountNew adds the income statement debit total back to net profit, so it always equals
        ' kashiKaku and both income statement columns show the same total; junriekiNew likewise
        ' equals bdrSum. Example: debit 300 and credit 500 give net profit 200, and 200 + 300
        ' = 500.
        amountNew = amount + kariKaku
        junriekiNew = junriekiAmount + bcrSum

        Dgv.Rows.Add("", "", "", "", amountNew.ToString("C"), kashiKaku.ToString("C"), bdrSum.ToString("C"), junriekiNew.ToString("C"))

        ' Only the account rows counted before the totals are reformatted, because the totals rows
        ' were already written as currency. After this pass every amount is currency text, which
        ' is why the buttons parse the cells with ToInteger instead of Integer.TryParse.
        For row As Integer = 0 To (josuu - 1)
            If Integer.TryParse(CStr(Dgv.Rows(row).Cells(2).Value), cellValue) Then
                Dgv.Rows(row).Cells(2).Value = cellValue.ToString("C")
            End If
            If Integer.TryParse(CStr(Dgv.Rows(row).Cells(3).Value), cellValue) Then
                Dgv.Rows(row).Cells(3).Value = cellValue.ToString("C")
            End If
            If Integer.TryParse(CStr(Dgv.Rows(row).Cells(4).Value), cellValue) Then
                Dgv.Rows(row).Cells(4).Value = cellValue.ToString("C")
            End If
            If Integer.TryParse(CStr(Dgv.Rows(row).Cells(5).Value), cellValue) Then
                Dgv.Rows(row).Cells(5).Value = cellValue.ToString("C")
            End If

            If Integer.TryParse(CStr(Dgv.Rows(row).Cells(6).Value), cellValue) Then
                Dgv.Rows(row).Cells(6).Value = cellValue.ToString("C")
            End If
            If Integer.TryParse(CStr(Dgv.Rows(row).Cells(7).Value), cellValue) Then
                Dgv.Rows(row).Cells(7).Value = cellValue.ToString("C")
            End If
        Next row

    End Sub
    ''' <summary>
    ''' Reverses the currency text made by ToString("C") when it is marked with a backslash currency
    ''' sign. A minus sign before the mark makes the result negative, the text after the mark has
    ''' its commas removed, and the rest goes to Integer.Parse. For example, "-\1,234" gives 1234
    ''' and then -1234. Text without the mark is parsed whole, so "-50" gives -50.
    ''' </summary>
    Private Function ToInteger(ByVal strInteger As String, ByRef value As Integer) As Boolean
        Dim parse As Boolean = False
        Dim foundDelimita As Integer, foundMinus As Integer
        Dim forMinus As Boolean = False
        Dim work As String = ""

        ' Empty text returns False with value 0; a parse exception, including one from Nothing, is
        ' caught and also returns False.
        ToInteger = False

        value = 0

        Try
            If (strInteger.Length = 0) Then
                Exit Function
            End If
            foundMinus = strInteger.IndexOf("-")
            foundDelimita = strInteger.IndexOf("\")
            ' When there is no mark, foundDelimita is -1, so forMinus stays False and
            ' Integer.Parse handles any sign itself.
            If foundMinus >= 0 Then
                If foundMinus < foundDelimita Then
                    forMinus = True
                End If
            End If

            If foundDelimita < 0 Then
                work = strInteger
            Else
                work = strInteger.Substring(foundDelimita + 1)
            End If
            work = work.Replace(",", "")
            value = Integer.Parse(work)

            If forMinus Then
                value = value * (-1)
            End If

            parse = True
        Catch ex As Exception
            Debug.Print("整数として不適切な値のため変換できませんでした。" & work)
        End Try

        ToInteger = parse
    End Function


    ''' <summary>
    ''' Exports the grid as Shift_JIS CSV: a title line, two header lines, then one line per grid
    ''' row with the name followed by six amount fields. Account codes in column 0 are not written.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim value As Integer

        Dim strHead As String = ""
        Dim line As String = ""
        Dim field As String = ""
        Dim josuu As Integer
        Dim row As Integer

        '１行ごとにカンマで項目を連結したのち、改行文字を付加
        '1行として書き込む

        SaveFileDialog1.FileName = ""
        SaveFileDialog1.Filter = _
            "CSV files (*.csv)|*.csv|All files (*.*)|*.*"

        If SaveFileDialog1.ShowDialog() = _
            DialogResult.OK Then

            '書き込むファイルが既に存在している場合は、上書きする
            Dim sw As New StreamWriter _
                (SaveFileDialog1.FileName, False, _
                 System.Text.Encoding.GetEncoding("shift_jis"))

            'ヘッダを書き込み
            strHead = "精算表," & Label1.Text & "," & Label2.Text
            sw.WriteLine(strHead)
            line = ",残高試算表,,損益計算書,,貸借対照表"
            sw.WriteLine(line)
            line = "勘定科目,借方,貸方,借方,貸方,借方,貸方"
            sw.WriteLine(line)

            josuu = Dgv.Rows.Count
            ' The loop stops one row short of Rows.Count, so the last grid row is not written to
            ' the file.
            For row = 0 To (josuu - 2)
                field = CStr(Dgv.Rows(row).Cells(1).Value)
                For i As Integer = 2 To 7
                    ' Only cells holding currency text, marked by a backslash, become numbers;
                    ' empty cells, or cells ToInteger cannot parse, produce an empty field, which
                    ' keeps every line at seven columns.
                    If Dgv.Rows(row).Cells(i).Value.IndexOf("\") >= 0 _
                        Then
                        If ToInteger(CStr(Dgv.Rows(row).Cells(i).Value), value) Then
                            field = field & "," & value.ToString
                        Else
                            field = field & ","
                        End If
                    Else
                        field = field & ","
                    End If
                Next

                sw.WriteLine(field)
            Next

            '閉じる
            sw.Close()
            ' After the loop, row is josuu - 1, the number of rows written.
            MsgBox(row.ToString & "行分のデータを書き出しました")

        End If

    End Sub

    ''' <summary>
    ''' Returns True and sets kanjo when the code exists in kanjokamoku; otherwise kanjo is left
    ''' unchanged. The code is compared as a quoted string literal.
    ''' </summary>
    Public Function GetKanjo(ByVal code As String, ByRef kanjo As Integer) As Boolean

        Dim drArray() As DataRow
        Dim rt As Boolean = False

        drArray = Form1.ds0.Tables("kanjokamoku").Select("code = '" & code & "'")
        If drArray.Count > 0 Then
            rt = True
            kanjo = CInt(drArray(0)("kanjo"))
        End If
        GetKanjo = rt
    End Function
    ''' <summary>
    ''' Reads the kimatsu date of the current Form1.nendo row and replaces slashes with dashes, so
    ''' "yyyy/MM/dd" becomes "yyyy-MM-dd" for use in the insert statements.
    ''' </summary>
    Public Function GetKimatsuDate(ByVal nendo As Integer, ByRef hizuke As String) As Boolean

        Dim drArray() As DataRow
        Dim rt As Boolean = False

        drArray = Form1.ds0.Tables("kaikeinendo").Select("nendo = '" & Form1.nendo.ToString & "'")
        If drArray.Count > 0 Then
            rt = True
            hizuke = CStr(drArray(0)("kimatsu"))
            hizuke = hizuke.Replace("/"c, "-"c)

        End If
        GetKimatsuDate = rt
    End Function

    ''' <summary>
    ''' Writes hizuke into kessan1, kessan2 or kessan3 depending on the selected tab, through
    ''' Form1.conStr rather than Form1.conFY. The text "NULL" is written as SQL NULL, which is the
    ''' same sentinel GetKessanDate returns for an unset date. It returns False when the command
    ''' fails or throws.
    ''' </summary>
    Public Function SetKessanDate(ByVal nendo As Integer, ByVal hizuke As String) As Boolean

        SetKessanDate = False
        Dim strSql As String = "update kaikeinendo SET "
        Try

            Select Case Form1.TabControl1.SelectedIndex
                Case 0
                    strSql = strSql & "kessan1 = "
                Case 1
                    strSql = strSql & "kessan2 = "
                Case 2
                    strSql = strSql & "kessan3 = "
            End Select
            If hizuke = "NULL" Then
                strSql = strSql & "NULL"
            Else
                strSql = strSql & "'" & hizuke & "'"
            End If
            strSql = strSql & " where nendo = '" & nendo.ToString & "';"

            If Not NonQueryCommand(Form1.conStr, strSql) Then
                Debug.Print("SQL: " & strSql)
                Exit Function
            End If

            SetKessanDate = True
        Catch ex As Exception
            Debug.Print(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Returns True whenever the year row exists, and sets hizuke to the tab's kessan column, or to
    ''' "NULL" when that column is DBNull. Button2_Click treats any other value as already closed.
    ''' </summary>
    Public Function GetKessanDate(ByVal nendo As Integer, ByRef hizuke As String) As Boolean

        Dim drArray() As DataRow
        Dim rt As Boolean = False

        drArray = Form1.ds0.Tables("kaikeinendo").Select("nendo = '" & Form1.nendo.ToString & "'")
        If drArray.Count > 0 Then
            Select Case Form1.TabControl1.SelectedIndex
                Case 0
                    If IsDBNull(drArray(0)("kessan1")) = False Then
                        hizuke = CStr(drArray(0)("kessan1"))
                    Else
                        hizuke = "NULL"
                    End If
                Case 1
                    If IsDBNull(drArray(0)("kessan2")) = False Then
                        hizuke = CStr(drArray(0)("kessan2"))
                    Else
                        hizuke = "NULL"
                    End If
                Case 2
                    If IsDBNull(drArray(0)("kessan3")) = False Then
                        hizuke = CStr(drArray(0)("kessan3"))
                    Else
                        hizuke = "NULL"
                    End If

            End Select
            rt = True

        End If
        GetKessanDate = rt
    End Function

    ''' <summary>
    ''' Posts closing entries dated at period end into the journal table for the selected tab.
    ''' Expense and revenue accounts are closed into the sonekiCodes account, net profit is moved to
    ''' the motoirekinCodes account, and then balance sheet accounts are closed into the
    ''' zandakaCodes account. Each step reads the currency text in the grid back through ToInteger.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim josuu As Integer
        Dim kanjo As Integer
        Dim amount As Integer
        Dim strSql As String


        Dim kimatsuDate As String

        ' Counts every grid row, including the totals rows; those have no account code, so
        ' GetKanjo skips them, except the 純利益 row, which is handled in the Else branch.
        josuu = Dgv.Rows.Count

        Dim tableShiwake As String
        Dim retVal As Windows.Forms.DialogResult
        Dim junRiekiAmount As Integer
        Dim kessanDate As String
        Dim ymd As DateTime

        tableShiwake = Form1.TableShiwake(Form1.TabControl1.SelectedIndex)
        strSql = ""

        ' Each array is indexed by the tab position, parallel to Form1.TableShiwake.
        Dim sonekiCodes As String() = {"1001", "2001", "3001"}
        Dim zandakaCodes As String() = {"1002", "2002", "3002"}
        Dim motoirekinCodes() As String = {"1301", "2301", "3301"}

        kimatsuDate = ""
        kessanDate = ""
        If Not includeGenkasyokyakuFlag Then
            retVal = MsgBox("減価償却費が見当たりませんが、決算処理を続行しますか？", MsgBoxStyle.OkCancel)
            If retVal = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
        End If

        ' The closed-check comes before any insert, so a period whose kessan column is already set
        ' is never posted twice.
        If Not GetKessanDate(Form1.nendo, kessanDate) Then
            MsgBox("決算日の取得に失敗しました")
            Exit Sub
        End If

        If kessanDate <> "NULL" Then
            MsgBox("既に決算処理により帳簿類が締め切られています　" & kessanDate)
            Exit Sub
        End If

        If Not GetKimatsuDate(Form1.nendo, kimatsuDate) Then
            MsgBox("期末日の取得に失敗しました")
            Exit Sub
        End If


        For row As Integer = 0 To (josuu - 1)

            If GetKanjo(CStr(Dgv.Rows(row).Cells(0).Value), kanjo) Then
                ' Kind 4 sits on the debit side, so it is credited against the sonekiCodes
                ' account; kind 5 is the mirror.
                If kanjo = 4 Then '費用科目の場合
                    ' An expense closes for its trial balance debit (column 2); a revenue closes
                    ' for its trial balance credit (column 3). Both are the positive figures
                    ' placed by AddZandakaDGV.
                    If ToInteger(CStr(Dgv.Rows(row).Cells(2).Value), amount) Then
                        strSql = "insert into " & tableShiwake & _
                        "(yyyymmdd, DrCode, DrAmount, CrCode, CrAmount, remarks)" & _
                        " values('" & kimatsuDate & "', '" & sonekiCodes(Form1.TabControl1.SelectedIndex) & "', '" & amount & _
                        "', '" & Dgv.Rows(row).Cells(0).Value & "', '" & amount & "', '" & _
                        "決算" & "');"

                    Else
                        MsgBox("精算表の値が異常なため決算処理を中止しました")
                        Exit Sub
                    End If
                    ' A failed insert is only logged to Debug, and the loop carries on with the
                    ' next row.
                    If Not NonQueryCommand(Form1.conFY, strSql) Then
                        Debug.Print("SQL: " & strSql)
                    End If
                ElseIf kanjo = 5 Then '収益科目の場合
                    If ToInteger(CStr(Dgv.Rows(row).Cells(3).Value), amount) Then
                        strSql = "insert into " & tableShiwake & _
                        "(yyyymmdd, DrCode, DrAmount, CrCode, CrAmount, remarks)" & _
                        " values('" & kimatsuDate & "', '" & Dgv.Rows(row).Cells(0).Value & "', '" & amount & _
                        "', '" & sonekiCodes(Form1.TabControl1.SelectedIndex) & "', '" & amount & "', '" & _
                        "決算" & "');"

                    Else
                        MsgBox("精算表の値が異常なため決算処理を中止しました")
                        Exit Sub
                    End If
                    If Not NonQueryCommand(Form1.conFY, strSql) Then
                        Debug.Print("SQL: " & strSql)
                    End If

                End If
            Else
                '勘定科目でない場合（注釈などの行）
                If Dgv.Rows(row).Cells(1).Value = "純利益" Then
                    ' Column 4 of this row holds the income statement net profit, which the
                    ' transfer entry below uses.
                    If Not ToInteger(CStr(Dgv.Rows(row).Cells(4).Value), junRiekiAmount) Then
                        MsgBox("精算表の値が異常な(純利益が見当たらない）ため決算処理を中止しました")
                        Exit Sub
                    End If
                    Debug.Print("純利益=" & junRiekiAmount.ToString)

                End If

            End If
        Next

        ' Moves net profit from the sonekiCodes account into motoirekinCodes before the balance
        ' sheet accounts are closed against zandakaCodes.
        strSql = "insert into " & tableShiwake & _
           "(yyyymmdd, DrCode, DrAmount, CrCode, CrAmount, remarks) values('" & kimatsuDate & "', '" & _
              sonekiCodes(Form1.TabControl1.SelectedIndex) & "', '" & junRiekiAmount & "', '" & _
                motoirekinCodes(Form1.TabControl1.SelectedIndex) & "', '" & junRiekiAmount & _
             "', '決算');"
        If Not NonQueryCommand(Form1.conFY, strSql) Then
            Debug.Print("SQL: " & strSql)
        End If
        ' Kind 1 sits on the debit side and is credited against zandakaCodes; kinds 2 and 3 are
        ' debited against it.
        For row As Integer = 0 To (josuu - 1)

            If GetKanjo(CStr(Dgv.Rows(row).Cells(0).Value), kanjo) Then
                Select Case kanjo
                    Case 1 '資産の場合
                        If ToInteger(CStr(Dgv.Rows(row).Cells(2).Value), amount) Then
                            strSql = "insert into " & tableShiwake & _
                            "(yyyymmdd, DrCode, DrAmount, CrCode, CrAmount, remarks)" & _
                            " values('" & kimatsuDate & "', '" & zandakaCodes(Form1.TabControl1.SelectedIndex) & "', '" & amount & _
                            "', '" & Dgv.Rows(row).Cells(0).Value & "', '" & amount & "', '" & _
                            "決算" & "');"

                        Else
                            MsgBox("精算表の値が異常なため決算処理を中止しました")
                            Exit Sub
                        End If
                        If Not NonQueryCommand(Form1.conFY, strSql) Then
                            Debug.Print("SQL: " & strSql)
                        End If
                    Case 2, 3 '負債・資本の場合
                        If ToInteger(CStr(Dgv.Rows(row).Cells(3).Value), amount) Then
                            ' The capital account named by motoirekinCodes is closed for its
                            ' balance plus the profit just transferred to it. For example, a
                            ' credit of 1000 plus profit 200 posts 1200.
                            If Dgv.Rows(row).Cells(0).Value = motoirekinCodes(Form1.TabControl1.SelectedIndex) Then
                                amount = amount + junRiekiAmount
                            End If
                            strSql = "insert into " & tableShiwake & _
                                "(yyyymmdd, DrCode, DrAmount, CrCode, CrAmount, remarks)" & _
                                " values('" & kimatsuDate & "', '" & Dgv.Rows(row).Cells(0).Value & "', '" & amount & _
                                "', '" & zandakaCodes(Form1.TabControl1.SelectedIndex) & "', '" & amount & "', '" & _
                                "決算" & "');"
                        Else
                            MsgBox("精算表の値が異常なため決算処理を中止しました")
                            Exit Sub
                        End If
                        If Not NonQueryCommand(Form1.conFY, strSql) Then
                            Debug.Print("SQL: " & strSql)
                        End If

                End Select

            End If

        Next
        MsgBox("決算処理を終了し、帳簿類を締め切りました。" & vbCrLf & _
             "念のために精算表をファイルに出力することをお勧めします。")

        ' The date stamped is the day processing ran, while the entries themselves carry
        ' kimatsuDate.
        ymd = Now()
        kessanDate = ymd.ToString("yyyy-MM-dd")

        If Not SetKessanDate(Form1.nendo, kessanDate) Then
            Debug.Print("kaikeinendoテーブルの決算日付の更新に失敗しました")
        End If

        ' Reloading Form1's common tables refreshes kaikeinendo, so a later GetKessanDate sees the
        ' new kessan date and blocks another run.
        Form1.ds0.Clear()
        Form1.ReadCommonTable()

    End Sub
End Class
