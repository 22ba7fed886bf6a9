' Runs the main window of a three-division bookkeeping program backed by MySQL, with one tab per
' division. On load it reads user, password and server from an INI file beside the executable and
' loads the shared account, fiscal-year and last-used tables into ds0 from the common database. It
' then points conFY at the year database named in the last-used row. A cash entry is checked,
' inserted into the tab's cash-book table with a running balance, and copied into the journal
' boxes so the matching journal entry can be posted next. The journal can be rewritten into the
' tab's ledger table, and both posting buttons refuse input once the year has a closing date.
Imports MySql.Data.MySqlClient
Imports System.IO
Public Class Form1
    ''' <summary>
    ''' Appended directly to the executable's folder path, so the leading backslash serves as the
    ''' path separator.
    ''' </summary>
    Private Const InitFileName As String = "\kaikei3.ini"
    ''' <summary>
    ''' Connection string for the common kaikei3 database, built in Form1_Load from the INI values.
    ''' </summary>
    Public conStr As String = ""
    ''' <summary>
    ''' Connection string for the fiscal-year database, rebuilt by makeConFY whenever a year
    ''' database is selected.
    ''' </summary>
    Public conFY As String = ""
    Public conDB As New MySqlConnection         '接続オブジェクト
    Private MyCommand As MySqlCommand           'コマンドオブジェクト宣言
    ''' <summary>
    ''' Holds the per-tab cash-book and journal tables (genkin1..3, shiwake1..3), filled from conFY.
    ''' </summary>
    Dim ds As New DataSet
    ''' <summary>
    ''' Holds kanjokamoku, kaikeinendo and lastused read from conStr by ReadCommonTable; every
    ''' account lookup filters its kanjokamoku table.
    ''' </summary>
    Public ds0 As New DataSet
    Public KamokuCode As String
    ''' <summary>
    ''' Year from the last-used row; hizukeCheck prefixes it to every typed month/day, and the
    ''' closing-date checks are keyed on it.
    ''' </summary>
    Public nendo As Integer
    Public inpData As inpDataT
    Public shiwakeData As shiwakeT
    Public kaikeikubun() As String = {"農業", "事業", "家計"}
    'INIファイルから取り込む変数
    Dim sUSER As String = ""
    Dim sPASS As String = ""
    Dim sSERVER As String = ""

    '現金出納帳の入力データを記憶する変数１式
    Public Structure inpDataT
        Dim dateStrGenkin As String '日付： "yyyy-mm-dd"
        Dim syushi As Integer
        Dim zandaka As Integer
        ''' <summary>
        ''' Set True after a successful cash post and back to False when the date or account box is
        ''' left, so the clear button asks for confirmation only on unposted input.
        ''' </summary>
        Dim wrote As Boolean        '記録済みならtrue
    End Structure
    '仕訳入力データを記憶する変数１式
    Public Structure shiwakeT
        Dim dateStrShiwake As String '日付："yyyy-mm-dd"
        Dim gyosu As Integer
        Dim wrote As Boolean
    End Structure
    ''' <summary>
    ''' Selects the first tab, re-reads its cash table, sums it into the balance, then clears the
    ''' journal boxes. Each row adds syunyu when it is not null and otherwise subtracts shisyutsu,
    ''' so rows of 1000 income and 300 expense give 700. A row holding both counts only as income.
    ''' </summary>
    Public Sub GamenShokika() '現金出納帳の残高表示と画面の初期化
        Dim zandaka As Integer = 0              '残額は０

        ' If another tab was showing, this assignment also raises SelectedIndexChanged, which
        ' reloads the same table.
        TabControl1.SelectedIndex = 0
        Dim tableName As String
        tableName = TableGenkin(TabControl1.SelectedIndex)

        ' Emptied before refilling so the balance is summed only over the rows just read.
        If ds.Tables.Contains(tableName) = True Then
            ds.Tables(tableName).Clear()
        End If

        If Not FillTable(ds, tableName, conFY) Then
            ' On a failed read only the label is zeroed; inpData.zandaka keeps its previous value.
            lblZandaka.Text = "\0"
        Else
            Dim recCount As Integer
            recCount = ds.Tables(tableName).Rows.Count
            For i = 0 To recCount - 1
                If Not IsDBNull(ds.Tables(tableName).Rows(i)("syunyu")) Then
                    zandaka += ds.Tables(tableName).Rows(i)("syunyu")
                ElseIf Not IsDBNull(ds.Tables(tableName).Rows(i)("shisyutsu")) Then
                    zandaka -= ds.Tables(tableName).Rows(i)("shisyutsu")
                End If
            Next

            inpData.zandaka = zandaka
            lblZandaka.Text = zandaka.ToString("C")

        End If

        Me.ActiveControl = TextBox1

        shiwakeGamenClear()
        shiwakeData.gyosu = 1
    End Sub

    ''' <summary>
    ''' Loads the three common tables into ds0 in order and returns True only when all three are
    ''' read. A missing kaikeinendo table is treated as a first run: on Yes, Form2 is shown and the
    ''' table is read once more. Each failure path disposes ds0 and returns False, after which
    ''' Form1_Load closes the window.
    ''' </summary>
    Public Function ReadCommonTable() As Boolean
        Dim result As Boolean = False
        Dim button As DialogResult
        If Not FillTable(ds0, "kanjokamoku", conStr) Then
            Debug.Print("conStr = " & conStr)
            MsgBox("テーブル(kanjokamoku)が開けませんでした")
            ds0.Dispose()
        Else
            If Not FillTable(ds0, "kaikeinendo", conStr) Then
                button = MsgBox("テーブル(kaikeinendo)が開けませんでした初めてkaikei3を起動しましたか？", MsgBoxStyle.YesNo)
                If button = DialogResult.Yes Then
                    Form2.ShowDialog()
                    ' Empties anything left from the failed read before trying again.
                    If ds0.Tables.Contains("kaikeinendo") Then ds0.Tables("kaikeinendo").Clear()
                    If Not FillTable(ds0, "kaikeinendo", conStr) Then
                        MsgBox("再びテーブル(kaikeinedo)開けませんでした")
                        ds0.Dispose()
                        ' Jumps past the lastused read to the return, with result still False.
                        GoTo skip_read_CommonTable
                    End If
                Else
                    ds0.Dispose()
                    GoTo skip_read_CommonTable
                End If
            End If
            If Not FillTable(ds0, "lastused", conStr) Then
                MsgBox("テーブル(lastused)が開けませんでした")
                ds0.Dispose()
            Else

                result = True
            End If
        End If
skip_read_CommonTable:
        Return result
    End Function
    ''' <summary>
    ''' Both calls in this class pass the nameDB of lastused row 0. User, password and server come
    ''' from the INI values read at load.
    ''' </summary>
    Public Sub makeConFY(ByVal dbName As String)
        conFY = "Database=" & dbName & " ;User ID=" & sUSER & " ;Password=" & sPASS & " ;Data Source=" & sSERVER
    End Sub
    ''' <summary>
    ''' Any failure while reading the INI file or the common tables closes the form before
    ''' GamenShokika runs.
    ''' </summary>
    Private Sub Form1_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim sr As StreamReader = Nothing
        Dim str As String
        str = ""
        Debug.Print("program started: " & Now())
        Dim exeFolder As String
        Try
            exeFolder = System.IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location)
            sr = New StreamReader(exeFolder & InitFileName)
            Do
                str = sr.ReadLine
                If IsNothing(str) Then Exit Do
                ' Each line is split at its first colon, so "[SERVER]:host" yields key "[SERVER]"
                ' and value "host". Unknown keys are ignored. A line with no colon makes Substring
                ' throw, and the Catch below then handles it like a missing file.
                Select Case str.Substring(0, InStr(str, ":") - 1)
                    Case "[USER]"
                        sUSER = Mid(str, InStr(str, ":") + 1)
                    Case "[PASS]"
                        sPASS = Mid(str, InStr(str, ":") + 1)
                    Case "[SERVER]"
                        sSERVER = Mid(str, InStr(str, ":") + 1)
                    Case Else
                End Select
            Loop
            sr.Close()
            conStr = "Database=kaikei3;User ID=" & sUSER & ";Password=" & sPASS & ";Data Source=" & sSERVER
        Catch ex As Exception
            If sr IsNot Nothing Then sr.Close()
            MsgBox("INIファイル(kaikei3.ini)が見当たりません")
            Me.Close()
            Exit Sub
        End Try


        If Not ReadCommonTable() Then
            Me.Close()            'ds0はReadCommonTable()が破棄する
        Else
            ' Row 0 of lastused gives the year database and the year opened at startup.
            makeConFY(ds0.Tables("lastused").Rows(0).Item("nameDB"))
            nendo = ds0.Tables("lastused").Rows(0).Item("nendo")
            LbNendo.Text = nendo.ToString() & "年度"

            GamenShokika()
        End If
    End Sub

    ''' <summary>
    ''' Lists each row as code, CD and kamokumei separated by spaces; the list is cleared first, so
    ''' each call replaces it.
    ''' </summary>
    Public Sub FillLbKamoku(ByRef dr() As DataRow)
        ListBox1.Items.Clear()
        For i = 0 To dr.Count - 1
            ListBox1.Items.Add(dr(i).Item("code") & " " & dr(i).Item("CD") & " " & dr(i).Item("kamokumei"))
        Next
    End Sub
    ''' <summary>
    ''' Builds a kanjokamoku filter from the text typed so far. Empty text lists the current tab's
    ''' division (tab 2 gives kaikei='2'). One character filters on division. Two or three
    ''' characters filter on division and kanjo ("12" gives kaikei='1' and kanjo='2'). Four
    ''' characters match the whole code. Longer text leaves the filter empty, and DataTable.Select
    ''' with an empty filter returns every row.
    ''' </summary>
    Private Sub showKamoku(ByRef textbox As TextBox)
        Dim dr() As DataRow
        Dim strSentence As String = ""

        If textbox.Text.Length = 0 Then
            strSentence = "kaikei='" & (TabControl1.SelectedIndex + 1).ToString & "'"
        ElseIf textbox.Text.Length = 1 Then
            ' Single quotes are doubled so typed text stays inside the filter's string literal.
            strSentence = "kaikei='" & textbox.Text.Replace("'", "''") & "'"
        ElseIf textbox.Text.Length = 2 Or textbox.Text.Length = 3 Then
            strSentence = "kaikei='" & textbox.Text.Substring(0, 1).Replace("'", "''") & "' and kanjo='" & textbox.Text.Substring(1, 1).Replace("'", "''") & "'"
        ElseIf textbox.Text.Length = 4 Then
            strSentence = "code='" & textbox.Text.Replace("'", "''") & "'"
        End If
        dr = ds0.Tables("kanjokamoku").Select(strSentence)
        FillLbKamoku(dr)
    End Sub
    ''' <summary>
    ''' A division digit of "0" is accepted on every tab; any other character must be the digit of
    ''' the tab index + 1.
    ''' </summary>
    Public Function kamokuInitialCheck(ByVal kaikei As String) As Boolean
        If kaikei = "0" Then
            Return True
        ElseIf kaikei = (TabControl1.SelectedIndex + 1).ToString Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Returns True only for a non-empty code whose first digit passes kamokuInitialCheck and which
    ''' exists in kanjokamoku. Each failure shows its own message.
    ''' </summary>
    Public Function kamokuCheck(ByVal strCode As String) As Boolean
        Dim result As Boolean = False

        If String.IsNullOrEmpty(strCode) Then
            MsgBox("不正な勘定科目コードです")
            Return result
        End If

        If Not kamokuInitialCheck(strCode.Substring(0, 1)) Then
            MsgBox("勘定科目コードが選択されているタブと不一致です")
            Return result
        End If

        Dim dr() As DataRow = ds0.Tables("kanjokamoku").Select("code = '" & strCode.Replace("'", "''") & "'")
        If dr.Count > 0 Then
            result = True
        Else
            MsgBox("不正な勘定科目コードです")
        End If

        Return result
    End Function

    ''' <summary>
    ''' Parses an amount typed with or without a currency mark and thousands separators. For
    ''' "\1,234", everything up to the backslash is dropped, commas are removed, and 1234 is
    ''' returned. Empty text returns 0 without a message, the same as "0". A negative number returns
    ''' -1 and unparsable text returns -2, each after a message.
    ''' </summary>
    Public Function isValidAsInteger(strInteger As String) As Integer
        '成功結果は 0 以上を返す
        '失敗は -1 または -2を返す
        Dim code As Integer = 0     '返り値
        Dim str As String = ""              'パースする内容
        Dim yenPos As Integer               '「\」表示の位置
        Dim result As Integer               'パースの結果

        Try
            If strInteger.Length = 0 Then
                GoTo retit
            End If
            ' Only the first backslash counts; anything before it is discarded.
            yenPos = strInteger.IndexOf("\")

            If yenPos < 0 Then
                str = strInteger
            Else
                str = strInteger.Substring(yenPos + 1)
            End If
            str = str.Replace(",", "")
            result = Integer.Parse(str)
            If result >= 0 Then
                code = result
            Else
                code = -1
                MsgBox("正整数を入力してください")
            End If
        Catch ex As Exception
            code = -2
            MsgBox("整数として適切な値を入力してください" & str)
        End Try
retit:
        Return code
    End Function

    ''' <summary>
    ''' Fills the name box from kanjokamoku when the code box holds a valid account. With a code
    ''' that is not four characters long, OK leaves without filling. Cancel moves focus back to the
    ''' code box, and kamokuCheck still runs and shows its own message.
    ''' </summary>
    Private Sub kamokuDainyu(ByRef TxbCode As TextBox, ByRef TxbName As TextBox)
        Dim dr() As DataRow

        '科目コードが4桁でなければ、確認のうえ補完せずにリターン
        If TxbCode.Text.Length <> 4 Then
            If MsgBox("勘定科目が未入力です", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
                Exit Sub
            Else
                Me.ActiveControl = TxbCode
            End If
        End If
        '科目補完
        If kamokuCheck(TxbCode.Text) Then
            ' kamokuCheck has just matched this code, so dr(0) exists.
            dr = ds0.Tables("kanjokamoku").Select("code = '" & TxbCode.Text & "'")
            TxbName.Text = dr(0).Item("kamokumei")
        Else
            Me.ActiveControl = TxbCode
        End If
    End Sub
    Private Sub TextBox2_Enter(sender As System.Object, e As System.EventArgs) Handles TextBox2.Enter
        showKamoku(TextBox2)
    End Sub

    Private Sub TextBox2_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox2.TextChanged
        showKamoku(TextBox2)
    End Sub

    Private Sub TextBox2_Leave(sender As System.Object, e As System.EventArgs) Handles TextBox2.Leave
        ' Leaving the account box marks the cash entry as unposted.
        inpData.wrote = False

        kamokuDainyu(TextBox2, TextBox3)

    End Sub

    Public Sub genkinGamenClear()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""

        Me.ActiveControl = TextBox1
    End Sub
    Private Sub BtnGenkinClear_Click(sender As System.Object, e As System.EventArgs) Handles BtnGenkinClear.Click
        ' Only unposted input asks for confirmation before it is wiped.
        If Not inpData.wrote Then
            If MsgBox("まだ記帳されていませんが、本当にクリアしますか？", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
                genkinGamenClear()
            End If
        Else
            genkinGamenClear()
        End If
    End Sub
    ''' <summary>
    ''' Posts one cash-book line. The checks run in order: no closing date for the year, a valid
    ''' month/day, a valid account for this tab, then the amounts. Exactly one of income or expense
    ''' must be filled, and the memo needs at least two characters. On success the line is copied
    ''' into the journal boxes and focus moves to the journal post button.
    ''' </summary>
    Private Sub BtnGenkinKicho_Click(sender As System.Object, e As System.EventArgs) Handles BtnGenkinKicho.Click
        Dim shisyutsu As Integer
        Dim kessanDate As String = ""
        Dim cmdstr As String
        Dim syunyu As Integer

        If Not SeisanForm.GetKessanDate(nendo, kessanDate) Then
            MsgBox("決算日の取得に失敗しました")
        ElseIf kessanDate <> "NULL" Then
            MsgBox("既に決算処理により帳簿類が締め切られています　" & kessanDate)
        ElseIf Not hizukeCheck(TextBox1.Text, inpData.dateStrGenkin) Then
            Me.ActiveControl = TextBox1
        ElseIf Not kamokuCheck(TextBox2.Text) Then
            Me.ActiveControl = TextBox2
        Else '正常な入力が得られた
            '収入と支出のチェック
            syunyu = isValidAsInteger(TextBox4.Text)
            ' syushi is signed: positive for income, negative for expense, and 0 when both amounts
            ' are empty or zero.
            inpData.syushi = 0
            If syunyu > 0 Then
                '収入
                inpData.syushi = syunyu
            ElseIf syunyu < 0 Then
                Me.ActiveControl = TextBox4
                Exit Sub
            End If
            '支出
            shisyutsu = isValidAsInteger(TextBox5.Text)
            ' When both boxes hold amounts the expense overwrites syushi, but the both-filled
            ' check below rejects the entry anyway.
            If shisyutsu > 0 Then
                inpData.syushi = -1 * shisyutsu
            ElseIf shisyutsu < 0 Then
                Me.ActiveControl = TextBox5
                Exit Sub
            End If
            ' These checks look at text length, not value, so a box holding "0" counts as filled.
            If TextBox4.Text.Length = 0 And TextBox5.Text.Length = 0 Then
                MsgBox("収入と支出の両方がブランクです")
                Me.ActiveControl = TextBox4
            ElseIf TextBox4.Text.Length <> 0 And TextBox5.Text.Length <> 0 Then
                MsgBox("収入と支出の両方に数値があります")
                Me.ActiveControl = TextBox5
            ElseIf TextBox6.Text.Length < 2 Then
                If MsgBox("摘要欄が空白です", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then Me.ActiveControl = TextBox6
            Else
                'データベース書き込み開始
                Dim sTableName As String
                sTableName = TableGenkin(TabControl1.SelectedIndex)
                cmdstr = "insert into " & sTableName & "(hizuke, code, syunyu, shisyutsu, zandaka, tekiyo) " & _
                    "values('" & inpData.dateStrGenkin & "', '" & TextBox2.Text & "', "

                ' Exactly one of syunyu and shisyutsu gets a value and the other is SQL null,
                ' which the balance sums in GamenShokika and the tab handler depend on.
                If TextBox4.Text.Length = 0 Then '出金処理
                    cmdstr += ("null, '" & Math.Abs(inpData.syushi).ToString & "', '")
                Else     '収入処理
                    cmdstr += ("'" & Math.Abs(inpData.syushi).ToString & "', null, '")
                End If
                ' The stored zandaka is the balance after this line: a balance of 700 with an
                ' expense of 200 stores 500.
                inpData.zandaka += inpData.syushi
                lblZandaka.Text = inpData.zandaka.ToString("C")
                cmdstr += (inpData.zandaka.ToString & "', '" & MySqlHelper.EscapeString(TextBox6.Text) & "');")
                If Not NonQueryCommand(conFY, cmdstr) Then
                    Debug.Print("SQL: " & cmdstr)
                    ' The entry stays in the boxes, and the balance goes back to what is stored.
                    inpData.zandaka -= inpData.syushi
                    lblZandaka.Text = inpData.zandaka.ToString("C")
                    MsgBox("現金出納帳への記帳に失敗しました")
                    Exit Sub
                End If

                '仕訳帳用の変数へ更新
                TbDate.Text = TextBox1.Text
                TbRemarks.Text = TextBox6.Text
                ' Income puts the tab's cash account on the debit side and the typed account on
                ' the credit side; an expense swaps the two sides. Both amount boxes get the same
                ' text.
                If inpData.syushi > 0 Then
                    TbA0.Text = kamokuCodeGenkin(TabControl1.SelectedIndex)
                    TbB0.Text = "現金"
                    TbC0.Text = TextBox4.Text
                    TbD0.Text = TextBox2.Text
                    TbE0.Text = TextBox3.Text
                    TbF0.Text = TextBox4.Text
                Else
                    TbA0.Text = TextBox2.Text
                    TbB0.Text = TextBox3.Text
                    TbC0.Text = TextBox5.Text
                    TbD0.Text = kamokuCodeGenkin(TabControl1.SelectedIndex)
                    TbE0.Text = "現金"
                    TbF0.Text = TextBox5.Text
                End If

                ' TextBox1 keeps its date so the next line for the same day need not retype it.
                TextBox2.Text = ""
                TextBox3.Text = ""
                TextBox4.Text = ""
                TextBox5.Text = ""
                TextBox6.Text = ""
                ListBox1.Items.Clear()
                ' Focus goes to the journal post button so the copied entry can be posted next.
                Me.ActiveControl = BtnShiwakeKicho
                inpData.wrote = True

            End If

        End If
    End Sub
    ''' <summary>
    ''' Prefixes the fiscal year to the typed month/day and parses the result with DateTime.Parse,
    ''' so "4/1" becomes the year followed by -04-01. On failure it shows a message, empties the
    ''' output and returns False.
    ''' </summary>
    Private Function hizukeCheck(strMM_DD As String, ByRef strYYYY_MM_DD As String) As Boolean
        Dim result As Boolean = False
        Dim parsed As DateTime

        Try
            parsed = DateTime.Parse(nendo.ToString & "/" & strMM_DD)
            strYYYY_MM_DD = parsed.ToString("yyyy-MM-dd")
            result = True
        Catch ex As Exception
            MsgBox("日付が不正です")
            strYYYY_MM_DD = ""
        End Try
        Return result
    End Function

    Private Sub TextBox1_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                ' The Down arrow jumps to the journal date box; TbDate_KeyDown sends Up back here.
                Me.ActiveControl = TbDate
        End Select
    End Sub

    Private Sub TextBox1_Leave(sender As System.Object, e As System.EventArgs) Handles TextBox1.Leave
        ' An empty cash date is taken as moving on to the journal, so focus passes to its date
        ' box.
        If TextBox1.Text.Length = 0 Then
            Me.ActiveControl = TbDate
        Else
            inpData.wrote = False
            If Not hizukeCheck(TextBox1.Text, inpData.dateStrGenkin) Then
                Me.ActiveControl = TextBox1
            End If
        End If
    End Sub
    ''' <summary>
    ''' Maps tab index 0, 1 and 2 to that division's cash table; any other index gives an empty
    ''' name.
    ''' </summary>
    Public Function TableGenkin(ByVal index As Integer) As String
        Dim result As String = ""
        Select Case index
            Case 0
                result = "genkin1"
            Case 1
                result = "genkin2"
            Case 2
                result = "genkin3"
        End Select
        Return result
    End Function
    ''' <summary>
    ''' Cash account code per tab. Its first digit equals the tab index + 1, so it passes
    ''' kamokuInitialCheck on its own tab.
    ''' </summary>
    Public Function kamokuCodeGenkin(ByVal index As Integer) As String
        Dim result As String = ""
        Select Case index
            Case 0
                result = "1101"
            Case 1
                result = "2101"
            Case 2
                result = "3101"
        End Select
        Return result
    End Function

    ''' <summary>
    ''' Reloads the selected tab's cash table and recomputes the balance in the same way as
    ''' GamenShokika. On a failed read, both the stored balance and the label go to 0.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Dim zandaka As Integer = 0              '残額は０

        Dim tableName As String
        tableName = TableGenkin(TabControl1.SelectedIndex)

        If ds.Tables.Contains(tableName) = True Then
            ds.Tables(tableName).Clear()
        End If

        If Not FillTable(ds, tableName, conFY) Then
            inpData.zandaka = 0
            lblZandaka.Text = "\0"
        Else
            Dim recCount As Integer
            recCount = ds.Tables(tableName).Rows.Count
            For i = 0 To recCount - 1
                If Not IsDBNull(ds.Tables(tableName).Rows(i)("syunyu")) Then
                    zandaka += ds.Tables(tableName).Rows(i)("syunyu")
                ElseIf Not IsDBNull(ds.Tables(tableName).Rows(i)("shisyutsu")) Then
                    zandaka -= ds.Tables(tableName).Rows(i)("shisyutsu")
                End If
            Next

            inpData.zandaka = zandaka
            lblZandaka.Text = zandaka.ToString("C")
        End If
    End Sub

    ''' <summary>
    ''' Rewrites a valid non-negative amount in currency format; invalid text stays as typed after
    ''' isValidAsInteger shows its message.
    ''' </summary>
    Private Sub ToCurrency(ByRef textbox As TextBox)
        Dim amount As Integer

        If textbox.Text.Length > 0 Then
            amount = isValidAsInteger(textbox.Text)
            If amount >= 0 Then
                textbox.Text = amount.ToString("C")
            End If
        End If
    End Sub
    Private Sub TextBox4_Leave(sender As System.Object, e As System.EventArgs) Handles TextBox4.Leave
        ToCurrency(TextBox4)

    End Sub

    Private Sub TextBox5_Leave(sender As System.Object, e As System.EventArgs) Handles TextBox5.Leave
        ToCurrency(TextBox5)

    End Sub


    ''' <summary>
    ''' Clears every journal box; shiwakeData is left as it is.
    ''' </summary>
    Public Sub shiwakeGamenClear()
        TbDate.Text = ""
        TbA0.Text = ""
        TbB0.Text = ""
        TbC0.Text = ""
        TbD0.Text = ""
        TbE0.Text = ""
        TbF0.Text = ""
        TbRemarks.Text = ""
    End Sub
    Private Sub BtnShiwakeClear_Click(sender As System.Object, e As System.EventArgs) Handles BtnShiwakeClear.Click
        shiwakeGamenClear()
    End Sub
    Public Function TableShiwake(ByVal index As Integer) As String
        Dim result As String = ""
        Select Case index
            Case 0
                result = "shiwake1"
            Case 1
                result = "shiwake2"
            Case 2
                result = "shiwake3"
        End Select
        Return result
    End Function
    ''' <summary>
    ''' Posts one journal line. TbA0 is the debit account, TbD0 the credit account and TbC0 the
    ''' amount, which is written to both DrAmount and CrAmount. The closing-date, date and account
    ''' checks run before the amount is parsed.
    ''' </summary>
    Private Sub BtnShiwakeKicho_Click(sender As System.Object, e As System.EventArgs) Handles BtnShiwakeKicho.Click
        Dim tmp As String
        Dim kessanDate As String = ""
        Dim cmdstr As String
        Dim amount As Integer
        Dim tableName As String

        If Not SeisanForm.GetKessanDate(nendo, kessanDate) Then
            MsgBox("決算日の取得に失敗しました")
        ElseIf kessanDate <> "NULL" Then
            MsgBox("既に決算処理により帳簿類が締め切られています　" & kessanDate)
        ElseIf Not hizukeCheck(TbDate.Text, shiwakeData.dateStrShiwake) Then
            Me.ActiveControl = TbDate
        ElseIf Not kamokuCheck(TbA0.Text) Then
            Me.ActiveControl = TbA0
        ElseIf Not kamokuCheck(TbD0.Text) Then
            Me.ActiveControl = TbD0
        Else '正常な入力が得られた
            '金額のチェック
            amount = isValidAsInteger(TbC0.Text)
            ' Empty amount text parses as 0 and passes this check.
            If amount < 0 Then
                Me.ActiveControl = TbA0
            ElseIf TbRemarks.Text.Length < 2 Then
                If MsgBox("摘要欄が空白です", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then Me.ActiveControl = TbRemarks
            Else
                'データベース書き込み開始
                tableName = TableShiwake(TabControl1.SelectedIndex)
                cmdstr = "insert into " & tableName & "(yyyymmdd, DrCode, DrAmount, CrCode, CrAmount, remarks) " & _
                    "values('" & shiwakeData.dateStrShiwake & "', '" & TbA0.Text & "', '" & amount.ToString & "', '" & _
                    TbD0.Text & "', '" & amount.ToString & "', '" & MySqlHelper.EscapeString(TbRemarks.Text) & "');"
                If Not NonQueryCommand(conFY, cmdstr) Then
                    Debug.Print("SQL: " & cmdstr)
                    MsgBox("仕訳帳への記帳に失敗しました")
                    Exit Sub
                End If

                ' The date is kept so several lines for one day can be entered in a row.
                tmp = TbDate.Text
                shiwakeGamenClear()
                TbDate.Text = tmp       '日付は次の入力のために残す

                Me.ActiveControl = TbDate
                shiwakeData.wrote = True

            End If
        End If
    End Sub

    Private Sub TbDate_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TbDate.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.ActiveControl = TextBox1
        End Select

    End Sub

    Private Sub TbA0_TextChanged(sender As System.Object, e As System.EventArgs) Handles TbA0.TextChanged
        showKamoku(TbA0)

    End Sub

    Private Sub TbA0_Leave(sender As System.Object, e As System.EventArgs) Handles TbA0.Leave
        kamokuDainyu(TbA0, TbB0)
    End Sub

    Private Sub TbC0_Leave(sender As System.Object, e As System.EventArgs) Handles TbC0.Leave
        ToCurrency(TbC0)
        ' The credit amount box mirrors the debit amount; the insert uses only the parsed TbC0
        ' value for both columns.
        TbF0.Text = TbC0.Text
    End Sub

    Private Sub TbD0_TextChanged(sender As System.Object, e As System.EventArgs) Handles TbD0.TextChanged
        showKamoku(TbD0)

    End Sub

    Private Sub TbD0_Leave(sender As System.Object, e As System.EventArgs) Handles TbD0.Leave
        kamokuDainyu(TbD0, TbE0)
    End Sub

    Private Sub データベースDToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles データベースDToolStripMenuItem.Click
        Form2.ShowDialog()                              '新規データベースの作成
        ' Form2 points conFY at the new database to make its tables; the window stays on the year it shows.
        makeConFY(ds0.Tables("lastused").Rows(0).Item("nameDB"))
    End Sub

    Private Sub 開くOToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 開くOToolStripMenuItem.Click
        Form3.ShowDialog()
    End Sub

    Public Function TableMotocho(ByVal index As Integer) As String
        Dim result As String = ""
        Select Case index
            Case 0
                result = "motocho1"
            Case 1
                result = "motocho2"
            Case 2
                result = "motocho3"
        End Select
        Return result
    End Function
    ''' <summary>
    ''' Rebuilds the tab's ledger table from its journal. The ledger is truncated, then each journal
    ''' row becomes two rows. One is filed under the debit code with the credit code as tekiyo and
    ''' DrAmount. The other is filed under the credit code with the debit code as tekiyo and
    ''' CrAmount. Both carry the journal id, DorC '-' and zandaka 0. A journal row 1101/4101 for
    ''' 5000 gives a 1101 debit of 5000 and a 4101 credit of 5000.
    ''' </summary>
    Private Sub 総勘定元帳へ転記ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 総勘定元帳へ転記ToolStripMenuItem.Click
        Dim DrAmount, CrAmount As Integer
        Dim DrCode, CrCode As String
        Dim Id As Integer
        Dim rCount As Integer
        Dim ymd As DateTime
        Dim sqltext, sourceTable, destnTable As String
        Try
            sourceTable = TableShiwake(TabControl1.SelectedIndex)       '仕訳帳
            destnTable = TableMotocho(TabControl1.SelectedIndex)        '元帳
            ' ds.Clear empties every table in ds, including the cash table behind the balance; the
            ' balance label keeps its value.
            ds.Clear()
            If Not FillTable(ds, sourceTable, conFY) Then
                Debug.Print("conFY= " & conFY)
                MsgBox("テーブル(" & sourceTable & ")が開けませんでした")
            Else
                rCount = ds.Tables(sourceTable).Rows.Count
                ' Truncating first means each run rewrites the ledger wholly from the current
                ' journal.
                sqltext = "truncate table " & destnTable & ";"
                If Not NonQueryCommand(conFY, sqltext) Then
                    Debug.Print("SQL: " & sqltext)
                    MsgBox("テーブル(" & destnTable & ")が開けませんでした")
                    Exit Sub
                End If
                For i = 0 To rCount - 1
                    Id = ds.Tables(sourceTable).Rows(i).Item("id")
                    ymd = ds.Tables(sourceTable).Rows(i).Item("yyyymmdd")
                    DrCode = ds.Tables(sourceTable).Rows(i).Item("DrCode")
                    DrAmount = ds.Tables(sourceTable).Rows(i).Item("DrAmount")
                    CrCode = ds.Tables(sourceTable).Rows(i).Item("CrCode")
                    CrAmount = ds.Tables(sourceTable).Rows(i).Item("CrAmount")
                    '借方
                    sqltext = "insert into " & destnTable & "(kamoku, yyyymmdd, tekiyo, id, DrAmount, CrAmount, DorC, zandaka) "
                    sqltext += "values ("
                    ' Codes and amounts are inserted unquoted, as numbers.
                    sqltext += DrCode & ", '" & ymd.ToString("yyyy-MM-dd") & "', "
                    sqltext += CrCode & ", " & Id.ToString() & ", "
                    sqltext += DrAmount.ToString() & ", NULL, '-', 0);"
                    ' A failed insert is only logged and the loop goes on, so the count shown at
                    ' the end is journal rows read, not rows written.
                    If Not NonQueryCommand(conFY, sqltext) Then
                        Debug.Print("motochoDr SQL: " & sqltext)
                    End If
                    '貸方
                    sqltext = "insert into " & destnTable & "(kamoku, yyyymmdd, tekiyo, id, DrAmount, CrAmount, DorC, zandaka) "
                    sqltext += "values ("
                    sqltext += CrCode & ", '" & ymd.ToString("yyyy-MM-dd") & "', "
                    sqltext += DrCode & ", " & Id.ToString() & ", "
                    sqltext += "NULL, " & CrAmount.ToString() & ", '-', 0);"
                    If Not NonQueryCommand(conFY, sqltext) Then
                        Debug.Print("motochoCr SQL: " & sqltext)
                    End If
                Next
                MsgBox("仕訳帳から総勘定元帳へ転記が終了しました （" & rCount.ToString() & "件）")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Debug.Print("Form1.総勘定元帳へ転記")
        End Try
    End Sub

    Private Sub ファイルに出力PToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ファイルに出力PToolStripMenuItem.Click
        FileOutForm.ShowDialog()
    End Sub

    Private Sub 精算表の表示SToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 精算表の表示SToolStripMenuItem.Click
        ' Shown modeless, so the main window stays usable while it is open.
        SeisanForm.Show()
    End Sub
    ''' <summary>
    ''' Order matters here. The closing date is reset to "NULL" before anything is deleted, so a
    ''' failed reset leaves the journal untouched, and a failed delete puts the date back. Only rows
    ''' whose remarks are exactly '決算' in the current tab's journal are removed.
    ''' </summary>
    Private Sub 決算処理の取消DToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 決算処理の取消DToolStripMenuItem.Click
        Dim kessanDate As String = ""
        Dim cmdstr As String
        Dim tableName As String

        If Not SeisanForm.GetKessanDate(nendo, kessanDate) Then
            MsgBox("決算日の取得に失敗しました")
        ElseIf kessanDate = "NULL" Then
            MsgBox("決算処理は未処理です")
        ElseIf Not SeisanForm.SetKessanDate(nendo, "NULL") Then
            MsgBox("データベース上の決算日の書換えに失敗しました")
        Else
            ' ds0 is emptied and re-read so its cached common tables match the database after the
            ' closing date changes.
            ds0.Clear()
            ReadCommonTable()

            tableName = TableShiwake(TabControl1.SelectedIndex)
            ' Rows are matched on the exact remarks text, so closing entries with any other
            ' remarks stay.
            cmdstr = "delete from " & tableName & " where remarks = '決算'"
            If Not NonQueryCommand(conFY, cmdstr) Then
                Debug.Print("SQL: " & cmdstr)
                ' Restores the old closing date, then re-reads the common tables to match.
                SeisanForm.SetKessanDate(nendo, kessanDate)
                ds0.Clear()
                ReadCommonTable()
                MsgBox("仕訳帳から決算に関連する項目を削除できませんでした")
            Else
                MsgBox("仕訳帳から決算に関連する項目を削除し、決算日を未記入にしました")
            End If

        End If


    End Sub

    Private Sub 現金出納帳ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 現金出納帳ToolStripMenuItem.Click
        GenkinEditForm.Show()
    End Sub

    Private Sub 仕訳帳ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 仕訳帳ToolStripMenuItem.Click
        ShiwakeEditForm.Show()
    End Sub

    Private Sub 終了XToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 終了XToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub アバウトAToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles アバウトAToolStripMenuItem.Click
        MsgBox("会計さん = kaikei3 " & vbCrLf & vbTab & "version 1.0 " & vbCrLf & vbTab & "2014.02.05" & vbCrLf & vbTab & "by A.SAMPLE")
    End Sub


    Private Sub ファイルインポートIToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ファイルインポートIToolStripMenuItem.Click
        FileInportForm.ShowDialog()
    End Sub

End Class
