' Imports CSV files into MySQL tables. Button1 replaces the account definition table kanjokamoku,
' and Button2 and Button3 replace the cash book or journal table that Form1.TableGenkin or
' Form1.TableShiwake picks for the selected tab of Form1.TabControl1. Each handler follows the
' same path: pick a file, read every line as Shift_JIS, split lines with AnalyzeCsvLine, reject
' the file unless its widest row has the expected field count, validate rows, confirm and
' truncate, then send one insert per qualifying row. Values are escaped with
' MySqlHelper.EscapeString and quoted into the statement text. Form1 supplies the shared state:
' ds0 holds the definitions that codes are checked against, conStr and conFY are connection
' strings, and nendo is the year that dates must match.
Imports MySql.Data.MySqlClient

Public Class FileInportForm
    ''' <summary>
    ''' Used only as the target of FillTable in Button2 and Button3, whose Boolean result decides
    ''' whether the overwrite prompt is shown; its rows are not read anywhere in this form.
    ''' </summary>
    Dim ds As New DataSet

    ''' <summary>
    ''' Splits one line on commas into col, without treating quotes specially. Empty input adds
    ''' nothing, and a trailing comma adds no last empty field, so "1,a," gives 2 columns and "1,,a"
    ''' gives 3. Spaces are trimmed from the text left before each field, so " 1, 2" gives "1", "2".
    ''' </summary>
    Private Sub AnalyzeCsvLine(ByVal csvText As String, ByRef col As ArrayList)
        ' Each pass removes one field and its comma from the front of csvText. csvText is ByVal,
        ' so the caller's string is unchanged, while col collects the fields in order.
        Do While csvText.Length > 0

            ' Only spaces are trimmed, and only from the ends of the remainder, so spaces before a
            ' comma stay in the field: "1 ,2" gives "1 " and "2", and "1 " then fails the callers'
            ' comparisons with "1". A line of only spaces trims to "" and still adds one empty
            ' field, so its count is 1, not 0.
            csvText = csvText.Trim(" "c)
            Dim pos = csvText.IndexOf(","c)

            ' No comma is left, so the remainder is the last field.
            If pos < 0 Then
                col.Add(csvText)
                Exit Sub
            End If

            ' A leading comma means the field before it was empty, as in the middle of "1,,a"; the
            ' comma is dropped and scanning goes on.
            If pos = 0 Then
                col.Add("")
                If csvText.Length > 0 Then
                    csvText = csvText.Substring(1)
                Else
                    Exit Sub
                End If
            Else
                ' The text after the comma keeps its leading spaces here; the Trim at the top of
                ' the next pass removes them.
                col.Add(csvText.Substring(0, pos))
                csvText = csvText.Substring(pos + 1)
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Replaces all of kanjokamoku with the 7-field rows whose first field is "1", "2" or "3", then
    ''' reloads Form1.ds0 so the rest of the program sees the new definitions.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' 勘定科目定義を更新する

        ' CSVファイルの中身を格納するArrayList
        Dim contentsDicArray As New ArrayList

        ' CSVファイルの1行を格納するArrayList
        Dim contentsLineArray As New ArrayList

        ' SQL文を作成する
        Dim SQL As String = ""

        Dim i, j As Integer
        Dim errcount As Integer = 0

        ' Suffix written after each of the seven values by the loop below: the first six close the
        ' quote and add a comma, and the last closes the quote, the values list and the statement.
        Dim sets As String() = {"', ", _
                                "', ", _
                                "', ", _
                                "', ", _
                                "', ", _
                                "', ", _
                                "');"}

        ' ファイルを開くダイアログの設定をする
        OpenFileDialog1.Filter = "CSVファイル(*.csv)|*.csv"

        ' Only reading is guarded. After a read error the message is shown and the handler goes on
        ' with the lines read so far; with none, colmax stays 0 and the column check stops the
        ' import.
        Try

            ' Cancelling the dialog returns before anything is checked or changed.
            If OpenFileDialog1.ShowDialog = DialogResult.OK Then

                ' CSVファイルを開く
                Using sr As New System.IO.StreamReader( _
                    OpenFileDialog1.FileName, _
                    System.Text.Encoding.GetEncoding("Shift_JIS"))

                    ' CSVファイルのカラムの内容を保存
                    Dim tmp As String = sr.ReadLine()
                    ' ReadLine returns Nothing at end of file. Each stored line has its line break
                    ' removed, and blank lines are kept as empty strings.
                    Do While Not tmp Is Nothing
                        contentsDicArray.Add(tmp)
                        tmp = sr.ReadLine()
                    Loop
                End Using
            Else
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox("ファイル読込み中にエラーが起きました。" & vbCrLf & ex.Message)
        End Try

        '１行目を見てカラム数を調べる
        Dim colmax As Integer = 0

        ' Every line is measured, header included, and the largest field count wins, so one row
        ' with 8 fields fails the check below even if all others have 7.
        For i = 0 To contentsDicArray.Count - 1
            contentsLineArray.Clear()
            AnalyzeCsvLine(contentsDicArray.Item(i), contentsLineArray)
            If contentsLineArray.Count > colmax Then
                colmax = contentsLineArray.Count
            End If
        Next

        ' カラム数が７でないときはエラーにする
        If colmax <> 7 Then
            MsgBox("指定されたファイルのカラム数が所定の値と異なりますので処理を中止します。")
            Exit Sub
        End If

        ' 中味をチェックする

        ' 会計分類が1,2,3のデータの行数をカウント
        Dim linecount As Integer = 0

        ' A row counts only if its first field is exactly "1", "2" or "3"; a header, or a row with
        ' a space before its first comma, is ignored.
        For i = 0 To contentsDicArray.Count - 1
            contentsLineArray.Clear()
            AnalyzeCsvLine(contentsDicArray.Item(i), contentsLineArray)
            If contentsLineArray.Count = 0 Then Continue For

            If contentsLineArray.Item(0) = "1" Or contentsLineArray.Item(0) = "2" Or contentsLineArray.Item(0) = "3" Then
                linecount += 1
            End If
        Next

        ' 有効なデータがない場合はエラー
        If linecount = 0 Then
            MsgBox("指定されたファイルの内容が無効なので処理を中止します。")
            Exit Sub
        End If

        ' 既存のデータがある場合に画面で確認する
        If Form1.ds0.Tables("kanjokamoku").Rows.Count > 0 Then
            ' MsgBox returns a MsgBoxResult whose Cancel shares the value 2 with
            ' DialogResult.Cancel, so the comparison matches a Cancel click. With no rows loaded,
            ' the table is replaced without asking.
            Dim answer = MsgBox("既存の勘定科目定義を消去して更新します。宜しいですか？", MsgBoxStyle.OkCancel)
            If answer = DialogResult.Cancel Then
                ' キャンセルを選んだときは処理を中止する
                Exit Sub
            End If
        End If

        ' テーブルの内容をクリア（クリアしないと重複エラーが出る）
        SQL = "truncate table kanjokamoku;"
        ' The table is emptied before any insert. A failed statement is written to debug output
        ' and the import goes on; failed inserts are counted and reported at the end.
        If Not NonQueryCommand(Form1.conStr, SQL) Then
            Debug.Print("SQL: " & SQL)
        End If

        ' テーブル更新

        For i = 0 To contentsDicArray.Count - 1

            ' ArrayListの初期化
            contentsLineArray.Clear()

            ' 1行を解析してArrayListへ格納
            AnalyzeCsvLine(contentsDicArray.Item(i), contentsLineArray)
            ' Blank lines give no fields and are skipped. A line of only spaces gives one empty
            ' field and fails the class check below.
            If contentsLineArray.Count = 0 Then Continue For

            ' 会計分類が1,2,3のデータを処理する
            If contentsLineArray.Item(0) = "1" Or contentsLineArray.Item(0) = "2" Or contentsLineArray.Item(0) = "3" Then
                ' Rows of the right class but another width are skipped and are not counted in
                ' errcount.
                If contentsLineArray.Count = 7 Then

                    ' SQL文を成形する

                    SQL = "insert into kanjokamoku (kaikei, kanjo, kamoku, code, kamokumei, zeimutenkisaki, CD) values("

                    ' カラムごとに処理（７カラム必要だがチェックゆるい）
                    j = 0
                    ' Fields 0 to 6 fill kaikei, kanjo, kamoku, code, kamokumei, zeimutenkisaki
                    ' and CD in that order. Escaping keeps a quote inside a value from ending its
                    ' quoted string.
                    Do
                        SQL = SQL & "'" & MySqlHelper.EscapeString(CStr(contentsLineArray(j))) & sets(j)
                        j += 1
                    Loop While j <= 6

                    ' Each row is a separate statement, so a failing row does not stop later rows,
                    ' and rows inserted before it stay in the table.
                    If Not NonQueryCommand(Form1.conStr, SQL) Then
                        Debug.Print("SQL: " & SQL)
                        errcount += 1
                    End If

                Else

                End If
            End If
        Next

        ' データセットのクリア（クリアしないと重複エラーが映る）
        Form1.ds0.Tables("kanjokamoku").Clear()

        ' After the in-memory table is cleared, it is refilled from the database so Form1.ds0
        ' matches the rows just written. If the refill fails, its message is shown instead of the
        ' insert error count.
        If Not FillTable(Form1.ds0, "kanjokamoku", Form1.conStr) Then
            MsgBox("テーブル(kanjokamoku)が開けませんでした")
            Exit Sub
        ElseIf errcount > 0 Then
            MsgBox(errcount.ToString & "行分のデータを登録できませんでした")
        Else
            MsgBox("勘定科目定義を更新しました")
        End If
        Exit Sub
    End Sub


    ''' <summary>
    ''' Replaces the cash book table for the selected tab with 7-field rows whose field 0 has the
    ''' yyyy/mm/dd shape. Every row must first pass the year and account code checks.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        ' CSVファイルの中身を格納するArrayList
        Dim contentsDicArray As New ArrayList

        ' CSVファイルの1行を格納するArrayList
        Dim contentsLineArray As New ArrayList

        ' SQL文を作成する
        Dim SQL As String = ""

        Dim drArray As DataRow()

        Dim i As Integer
        Dim errcount As Integer = 0
        Dim tableName As String
        Dim col As String

        Dim yyyymmdd As String

        ' ファイルを開くダイアログの設定をする
        OpenFileDialog1.Filter = "CSVファイル(*.csv)|*.csv"

        Try

            If OpenFileDialog1.ShowDialog = DialogResult.OK Then

                ' CSVファイルを開く
                Using sr As New System.IO.StreamReader( _
                    OpenFileDialog1.FileName, _
                    System.Text.Encoding.GetEncoding("Shift_JIS"))

                    ' CSVファイルのカラムの内容を保存
                    Dim tmp As String = sr.ReadLine()
                    Do While Not tmp Is Nothing
                        contentsDicArray.Add(tmp)
                        tmp = sr.ReadLine()
                    Loop
                End Using
            Else
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox("ファイル読込み中にエラーが起きました。" & vbCrLf & ex.Message)
        End Try

        '１行目を見てカラム数を調べる
        Dim colmax As Integer = 0

        For i = 0 To contentsDicArray.Count - 1
            contentsLineArray.Clear()
            AnalyzeCsvLine(contentsDicArray.Item(i), contentsLineArray)
            If contentsLineArray.Count > colmax Then
                colmax = contentsLineArray.Count
            End If
        Next

        ' カラム数が7でないときはエラーにする
        If colmax <> 7 Then
            MsgBox("指定されたファイルのカラム数が所定の値と異なりますので処理を中止します。")
            Exit Sub
        End If

        ' 中味をチェックする

        Dim linecount As Integer

        ' Validation stops at the first bad row. It shows the reason, sets linecount to 0 and
        ' leaves the loop, so one bad row aborts the whole import even after valid ones.
        For i = 0 To contentsDicArray.Count - 1
            contentsLineArray.Clear()
            AnalyzeCsvLine(contentsDicArray.Item(i), contentsLineArray)
            If contentsLineArray.Count <> 7 Then Continue For

            yyyymmdd = contentsLineArray.Item(0)

            ' A date must be 10 characters with "/" at index 4, as in yyyy/mm/dd. Rows that do not
            ' match, such as a header, and rows of another width are skipped and not checked.
            If yyyymmdd.Length = 10 And yyyymmdd.IndexOf("/") = 4 Then

                ' 会計年度のチェック
                If Not (Form1.nendo.ToString = yyyymmdd.Substring(0, 4)) Then
                    MsgBox("1カラム目の内容(日付）が会計年度と異なります")
                    linecount = 0
                    Exit For
                End If

                ' CSV第2カラム（勘定科目コード）のチェック

                col = contentsLineArray.Item(1)
                ' 長さは4であること
                If Not col.Length = 4 Then
                    MsgBox("2カラム目が勘定科目コードではありません" & "(" & col & ")")
                    linecount = 0
                    Exit For
                End If
                ' 会計分類が一致すること
                If Not col.Substring(0, 1) = (Form1.TabControl1.SelectedIndex + 1).ToString Then
                    MsgBox("勘定科目コードが選択されている会計分類と一致しません")
                    linecount = 0
                    Exit For
                End If
                ' 勘定科目が定義されている勘定科目コードであること
                drArray = Form1.ds0.Tables("kanjokamoku").Select("code = '" & col.Replace("'", "''") & "'")
                If drArray Is Nothing OrElse drArray.Length = 0 Then
                    MsgBox("未定義の勘定科目コードが含まれています")
                    linecount = 0
                    Exit For
                End If

                ' Only rows that passed every check are counted; rows not shaped like a date are
                ' neither counted nor rejected.
                linecount += 1
            End If
        Next

        ' 有効なデータがない場合はエラー
        If linecount = 0 Then
            MsgBox("指定されたファイルの内容が無効なので処理を中止します。")
            Exit Sub
        End If

        ' テーブルの内容をクリア

        ' 更新先のテーブル名を選定する
        tableName = Form1.TableGenkin(Form1.TabControl1.SelectedIndex)

        ' 既存のデータがある場合に画面で確認する
        If FillTable(ds, tableName, Form1.conFY) Then
            ' The prompt appears when FillTable returns True. OK truncates the destination, and
            ' Cancel returns before any insert; MsgBoxResult.Ok and DialogResult.OK both have the
            ' value 1.
            Dim answer = MsgBox("既存の現金出納帳を消去して更新します。宜しいですか？", MsgBoxStyle.OkCancel)
            If answer = DialogResult.OK Then

                ' テーブル内容のクリア（クリアしないと重複エラー）

                SQL = "truncate table " & tableName & ";"
                ' A failed truncate is only written to debug output. The inserts still run on top
                ' of any rows left in the table.
                If Not NonQueryCommand(Form1.conFY, SQL) Then
                    Debug.Print("SQL: " & SQL)
                End If
            Else
                Exit Sub
            End If
        End If

        ' テーブル更新

        For i = 0 To contentsDicArray.Count - 1

            ' ArrayListの初期化
            contentsLineArray.Clear()

            ' 1行を解析してArrayListへ格納
            AnalyzeCsvLine(contentsDicArray.Item(i), contentsLineArray)
            ' This loop checks the date shape on every non-empty row, whatever its width, before
            ' requiring 7 fields.
            If contentsLineArray.Count = 0 Then Continue For

            ' CSV第1カラムの書式チェック
            yyyymmdd = contentsLineArray.Item(0)

            If yyyymmdd.Length = 10 And yyyymmdd.IndexOf("/") = 4 Then
                ' Slashes become hyphens, so yyyy/mm/dd is sent as yyyy-mm-dd.
                yyyymmdd = yyyymmdd.Replace("/", "-")

                ' カラム数のチェック
                If contentsLineArray.Count = 7 Then


                    ' SQL文を作成する

                    SQL = "insert into " & tableName
                    ' hizuke gets the converted date, and code, syunyu, shisyutsu, zandaka and
                    ' tekiyo get fields 1, 3, 4, 5 and 6. Field 2 is not stored.
                    SQL = SQL & " (hizuke, code, syunyu, shisyutsu, zandaka, tekiyo) values("
                    SQL = SQL & "'" & MySqlHelper.EscapeString(yyyymmdd) & "', "
                    SQL = SQL & "'" & MySqlHelper.EscapeString(CStr(contentsLineArray(1))) & "', "
                    ' An empty field or "0" is sent as NULL instead of a quoted value: "0" in
                    ' field 3 gives NULL for syunyu, and "1500" gives '1500'. Field 4 follows the
                    ' same rule, while fields 5 and 6 are always quoted, even when empty.
                    If contentsLineArray(3) = "" Or contentsLineArray(3) = "0" Then
                        SQL = SQL & "NULL, "
                    Else
                        SQL = SQL & "'" & MySqlHelper.EscapeString(CStr(contentsLineArray(3))) & "', "
                    End If
                    If contentsLineArray(4) = "" Or contentsLineArray(4) = "0" Then
                        SQL = SQL & "NULL, "
                    Else
                        SQL = SQL & "'" & MySqlHelper.EscapeString(CStr(contentsLineArray(4))) & "', "
                    End If
                    SQL = SQL & "'" & MySqlHelper.EscapeString(CStr(contentsLineArray(5))) & "', "
                    SQL = SQL & "'" & MySqlHelper.EscapeString(CStr(contentsLineArray(6))) & "'); "

                    ' A failed row is logged and counted, and later rows still run.
                    If Not NonQueryCommand(Form1.conFY, SQL) Then
                        Debug.Print("SQL: " & SQL)
                        errcount += 1
                    End If

                Else

                End If

            End If

        Next

        ' No dataset is reloaded here; the message only reports how many inserts failed.
        If errcount > 0 Then
            MsgBox(errcount.ToString & "行分のデータを登録できませんでした")
        Else
            MsgBox("現金出納帳を更新しました")
        End If
        Exit Sub

    End Sub

    ''' <summary>
    ''' Replaces the journal table for the selected tab with 9-field rows. Field 1 holds the
    ''' yyyy/mm/dd date, and fields 2 and 5 hold account codes, each checked as in Button2.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        ' CSVファイルの中身を格納するArrayList
        Dim contentsDicArray As New ArrayList

        ' CSVファイルの1行を格納するArrayList
        Dim contentsLineArray As New ArrayList

        ' SQL文を作成する
        Dim SQL As String = ""

        Dim drArray As DataRow()

        Dim i As Integer
        Dim errcount As Integer = 0
        Dim tableName As String
        Dim col As String

        Dim yyyymmdd As String


        ' ファイルを開くダイアログの設定をする
        OpenFileDialog1.Filter = "CSVファイル(*.csv)|*.csv"

        Try

            If OpenFileDialog1.ShowDialog = DialogResult.OK Then

                ' CSVファイルを開く
                Using sr As New System.IO.StreamReader( _
                    OpenFileDialog1.FileName, _
                    System.Text.Encoding.GetEncoding("Shift_JIS"))

                    ' CSVファイルのカラムの内容を保存
                    Dim tmp As String = sr.ReadLine()
                    Do While Not tmp Is Nothing
                        contentsDicArray.Add(tmp)
                        tmp = sr.ReadLine()
                    Loop
                End Using
            Else
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox("ファイル読込み中にエラーが起きました。" & vbCrLf & ex.Message)
        End Try

        '１行目を見てカラム数を調べる
        Dim colmax As Integer = 0

        For i = 0 To contentsDicArray.Count - 1
            contentsLineArray.Clear()
            AnalyzeCsvLine(contentsDicArray.Item(i), contentsLineArray)
            If contentsLineArray.Count > colmax Then
                colmax = contentsLineArray.Count
            End If
        Next

        ' カラム数が9でないときはエラーにする
        If colmax <> 9 Then
            ' Journal files must be 9 fields wide; as in the other handlers, the widest line
            ' decides.
            MsgBox("指定されたファイルのカラム数が所定の値と異なりますので処理を中止します。")
            Exit Sub
        End If

        ' 中味をチェックする

        Dim linecount As Integer

        For i = 0 To contentsDicArray.Count - 1
            contentsLineArray.Clear()
            AnalyzeCsvLine(contentsDicArray.Item(i), contentsLineArray)
            If contentsLineArray.Count <> 9 Then Continue For

            ' In this layout the date is field 1, not field 0.
            yyyymmdd = contentsLineArray.Item(1)

            If yyyymmdd.Length = 10 And yyyymmdd.IndexOf("/") = 4 Then

                ' 会計年度のチェック
                If Not (Form1.nendo.ToString = yyyymmdd.Substring(0, 4)) Then
                    MsgBox("1カラム目の内容(日付）が会計年度と異なります")
                    linecount = 0
                    Exit For
                End If

                ' CSV第3カラム（勘定科目コード）のチェック

                col = contentsLineArray.Item(2)
                ' 長さは4であること
                If Not col.Length = 4 Then
                    MsgBox("3カラム目が勘定科目コードではありません" & "(" & col & ")")
                    linecount = 0
                    Exit For
                End If
                ' 会計分類が一致すること
                If Not col.Substring(0, 1) = (Form1.TabControl1.SelectedIndex + 1).ToString Then
                    MsgBox("勘定科目コードが選択されている会計分類と一致しません")
                    linecount = 0
                    Exit For
                End If
                ' 勘定科目が定義されている勘定科目コードであること
                drArray = Form1.ds0.Tables("kanjokamoku").Select("code = '" & col.Replace("'", "''") & "'")
                If drArray Is Nothing OrElse drArray.Length = 0 Then
                    MsgBox("未定義の勘定科目コードが含まれています")
                    linecount = 0
                    Exit For
                End If

                ' CSV第6カラム（勘定科目コード）のチェック

                col = contentsLineArray.Item(5)
                ' 長さは4であること
                If Not col.Length = 4 Then
                    MsgBox("6カラム目が勘定科目コードではありません" & "(" & col & ")")
                    linecount = 0
                    Exit For
                End If
                ' 会計分類が一致すること
                If Not col.Substring(0, 1) = (Form1.TabControl1.SelectedIndex + 1).ToString Then
                    MsgBox("勘定科目コードが選択されている会計分類と一致しません")
                    linecount = 0
                    Exit For
                End If
                ' 勘定科目が定義されている勘定科目コードであること
                drArray = Form1.ds0.Tables("kanjokamoku").Select("code = '" & col.Replace("'", "''") & "'")
                If drArray Is Nothing OrElse drArray.Length = 0 Then
                    MsgBox("未定義の勘定科目コードが含まれています")
                    linecount = 0
                    Exit For
                End If

                ' Counts rows that passed all checks on both codes.
                linecount += 1
            End If
        Next

        ' 有効なデータがない場合はエラー
        If linecount = 0 Then
            MsgBox("指定されたファイルの内容が無効なので処理を中止します。")
            Exit Sub
        End If

        ' テーブルの内容をクリア

        ' 更新先のテーブル名を選定する
        tableName = Form1.TableShiwake(Form1.TabControl1.SelectedIndex)

        ' 既存のデータがある場合に画面で確認する
        If FillTable(ds, tableName, Form1.conFY) Then
            Dim answer = MsgBox("既存の仕訳帳を消去して更新します。宜しいですか？", MsgBoxStyle.OkCancel)
            If answer = DialogResult.OK Then

                ' テーブル内容のクリア（クリアしないと重複エラー）

                SQL = "truncate table " & tableName & ";"
                If Not NonQueryCommand(Form1.conFY, SQL) Then
                    Debug.Print("SQL: " & SQL)
                End If
            Else
                Exit Sub
            End If
        End If

        ' テーブル更新

        For i = 0 To contentsDicArray.Count - 1

            ' ArrayListの初期化
            contentsLineArray.Clear()

            ' 1行を解析してArrayListへ格納
            AnalyzeCsvLine(contentsDicArray.Item(i), contentsLineArray)
            ' A row needs at least 2 fields before field 1 can be read as a date.
            If contentsLineArray.Count < 2 Then Continue For

            ' CSV第2カラムの書式チェック
            yyyymmdd = contentsLineArray.Item(1)

            If yyyymmdd.Length = 10 And yyyymmdd.IndexOf("/") = 4 Then
                yyyymmdd = yyyymmdd.Replace("/", "-")

                ' カラム数のチェック
                If contentsLineArray.Count = 9 Then

                    ' SQL文を作成する

                    SQL = "insert into " & tableName
                    ' yyyymmdd, DrCode, DrAmount, CrCode, CrAmount and remarks get fields 1, 2, 4,
                    ' 5, 7 and 8; fields 0, 3 and 6 are not stored. Every value is quoted,
                    ' including empty amounts, unlike the NULL rule in Button2.
                    SQL = SQL & " (yyyymmdd, DrCode, DrAmount, CrCode, CrAmount, remarks) values("
                    SQL = SQL & "'" & MySqlHelper.EscapeString(yyyymmdd) & "', "
                    SQL = SQL & "'" & MySqlHelper.EscapeString(CStr(contentsLineArray(2))) & "', "
                    SQL = SQL & "'" & MySqlHelper.EscapeString(CStr(contentsLineArray(4))) & "', "
                    SQL = SQL & "'" & MySqlHelper.EscapeString(CStr(contentsLineArray(5))) & "', "
                    SQL = SQL & "'" & MySqlHelper.EscapeString(CStr(contentsLineArray(7))) & "', "
                    SQL = SQL & "'" & MySqlHelper.EscapeString(CStr(contentsLineArray(8))) & "'); "

                    If Not NonQueryCommand(Form1.conFY, SQL) Then
                        Debug.Print("SQL: " & SQL)
                        errcount += 1
                    End If
                    ' Every statement is also written to debug output here, so a failed one
                    ' appears twice.
                    Debug.Print("SQL: " & SQL)

                Else

                End If

            End If

        Next

        ' Only failed inserts are counted; rows skipped for their date shape or width are not
        ' reported.
        If errcount > 0 Then
            MsgBox(errcount.ToString & "行分のデータを登録できませんでした")
        Else
            MsgBox("仕訳帳を更新しました")
        End If


        Exit Sub

    End Sub

End Class
