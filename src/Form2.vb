' Registers a fiscal year typed on the form and builds a separate MySQL database for it.
' Button1_Click checks the year against the kaikeinendo table cached in Form1.ds0. When that table
' is not loaded, it first creates the kaikeinendo and lastused tables in the main database through
' Form1.conStr. It then inserts the year row, reloads the cache with FillTable, creates the year's
' database and calls Form1.makeConFY with its name, then creates nine tables through Form1.conFY.
' Each statement goes through DataBaseModule.NonQueryCommand, whose Boolean result decides the
' debug output and the final message.
Imports MySql.Data.MySqlClient

Public Class Form2
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Registers a new fiscal year and creates its database with empty cash book, journal and
    ''' ledger tables. A failed SQL step is printed to debug output, and the steps after it still
    ''' run. If the year's row, the database or a table failed, the form says so and stays open.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' The converted year is compared in the duplicate scan before any validation; the length
        ' and range checks come only in the If statements further down.
        Dim nendo As Integer = Form1.isValidAsInteger(Me.TbNendo.Text)
        ' IndexOf gives -1 when ds0 holds no table of that name, and that value later decides both
        ' which branch runs and whether the cached table can be cleared.
        Dim idx = Form1.ds0.Tables.IndexOf("kaikeinendo")
        Debug.Print("index = " & idx.ToString)
        Try
            ' Any cached row with the same year stops the handler before anything is written. For
            ' example, entering 2015 when a 2015 row exists shows the 'already exists' message and
            ' leaves the form open.
            If idx >= 0 Then
                For i As Integer = 0 To Form1.ds0.Tables("kaikeinendo").Rows.Count - 1
                    If Form1.ds0.Tables("kaikeinendo").Rows(i).Item("nendo") = nendo Then
                        MsgBox("指定された会計年度のデータベースは既に存在します")
                        Exit Sub
                    End If
                Next
            ElseIf (Me.TbNendo.TextLength = 4) And (nendo > 2013) Then
                ' With no year table loaded, the registry tables are created first, only for a year
                ' that passes the check below. The one lastused row inserted here gets id 1 in the
                ' new table, and that is the row Form3 updates.
                Dim sql As String
                sql = "create table kaikeinendo(nendo  INT(4) not null ,kisyu DATE not null, kimatsu DATE not null, nameDB CHAR(10) not null, kessan1 DATE default null, kessan2 DATE default null, kessan3 DATE default null, PRIMARY KEY (nendo) )CHARSET=sjis; "
                If Not DataBaseModule.NonQueryCommand(Form1.conStr, sql) Then
                    Debug.Print("SQL: " & sql)
                End If
                sql = "create table lastused(id INT(2) not null auto_increment ,nendo  INT(4) not null, nameDB CHAR(10) not null, PRIMARY KEY (id) )CHARSET=sjis; "
                If Not DataBaseModule.NonQueryCommand(Form1.conStr, sql) Then
                    Debug.Print("SQL: " & sql)
                End If
                ' The typed text is passed through MySqlHelper.EscapeString before it goes between
                ' the quotes, so a quote typed into either box is escaped inside the literal.
                sql = "INSERT INTO lastused (nendo, nameDB) values('" + MySqlHelper.EscapeString(Me.TbNendo.Text) + "', '" + MySqlHelper.EscapeString(Me.TbNameDB.Text) + "');"
                If Not DataBaseModule.NonQueryCommand(Form1.conStr, sql) Then
                    Debug.Print("SQL: " & sql)
                End If
            End If
            ' The check is repeated because the duplicate-scan branch above does no validation.
            ' The text must be exactly four characters and the value above 2013, so 2014 passes,
            ' while 2013 or 20150 reach the 'input unsuitable' message.
            If (Me.TbNendo.TextLength = 4) And (nendo > 2013) Then

                Dim sql As String
                ' This flag stays True only if the year insert, the database creation and all nine
                ' table creations succeed. Failures in the registry-table branch above do not
                ' clear it.
                Dim created As Boolean = True
                ' The year is inserted with calendar-year bounds and null kessan dates, in the
                ' column order of the kaikeinendo create statement. For year 2015 and name fy2015,
                ' the values are ('2015', '2015-01-01', '2015-12-31', 'fy2015', null, null, null).
                sql = "insert into kaikeinendo values('"
                sql = sql + MySqlHelper.EscapeString(Me.TbNendo.Text) + "', '" + MySqlHelper.EscapeString(Me.TbNendo.Text) + "-01-01', '"
                sql = sql + MySqlHelper.EscapeString(Me.TbNendo.Text) + "-12-31', '"
                sql = sql + MySqlHelper.EscapeString(Me.TbNameDB.Text) + "', null, null, null);"
                If Not DataBaseModule.NonQueryCommand(Form1.conStr, sql) Then
                    Debug.Print("SQL: " & sql)
                    created = False
                End If
                Debug.Print("SQL: " & sql)
                ' Tables(name) yields Nothing when ds0 lacks the table, so Clear is called only
                ' when the earlier lookup found it. This lets the following FillTable start from
                ' an empty table.
                If idx >= 0 Then
                    With Form1.ds0.Tables("kaikeinendo")
                        .Clear()
                    End With
                End If

                ' The refill runs whether or not the insert succeeded.
                FillTable(Form1.ds0, "kaikeinendo", Form1.conStr)

                ' Backticks in the typed name are doubled so the name stays a single quoted
                ' identifier; for example, ab`c becomes `ab``c`. IF NOT EXISTS lets an already
                ' existing database pass this step.
                sql = "CREATE DATABASE IF NOT EXISTS `" + Me.TbNameDB.Text.Replace("`", "``") + "` DEFAULT CHARACTER SET SJIS;"
                If Not DataBaseModule.NonQueryCommand(Form1.conStr, sql) Then
                    Debug.Print("SQL: " & sql)
                    created = False
                End If

                ' This is called after CREATE DATABASE and before the table statements, all of
                ' which run on Form1.conFY instead of Form1.conStr.
                Form1.makeConFY(Me.TbNameDB.Text)

                ' Three cash book tables share one layout. syunyu and shisyutsu may be null, while
                ' zandaka and tekiyo may not. The tab after code only separates the column name
                ' from its type.
                sql = "create table genkin1 ("
                sql = sql & "id INT(5) NOT NULL auto_increment,"
                sql = sql & "hizuke DATE not null,"
                sql = sql & "code" & vbTab & "CHAR(4) not null,"
                sql = sql & "syunyu INT(8),"
                sql = sql & "shisyutsu INT(8),"
                sql = sql & "zandaka INT(8) not null,"
                sql = sql & "tekiyo TEXT not null,"
                sql = sql & "PRIMARY KEY(id));"
                If Not DataBaseModule.NonQueryCommand(Form1.conFY, sql) Then
                    Debug.Print("SQL: " & sql)
                    created = False
                End If

                sql = "create table genkin2 ("
                sql = sql & "id INT(5) NOT NULL auto_increment,"
                sql = sql & "hizuke DATE not null,"
                sql = sql & "code" & vbTab & "CHAR(4) not null,"
                sql = sql & "syunyu INT(8),"
                sql = sql & "shisyutsu INT(8),"
                sql = sql & "zandaka INT(8) not null,"
                sql = sql & "tekiyo TEXT not null,"
                sql = sql & "PRIMARY KEY(id));"
                If Not DataBaseModule.NonQueryCommand(Form1.conFY, sql) Then
                    Debug.Print("SQL: " & sql)
                    created = False
                End If

                sql = "create table genkin3 ("
                sql = sql & "id INT(5) NOT NULL auto_increment,"
                sql = sql & "hizuke DATE not null,"
                sql = sql & "code" & vbTab & "CHAR(4) not null,"
                sql = sql & "syunyu INT(8),"
                sql = sql & "shisyutsu INT(8),"
                sql = sql & "zandaka INT(8) not null,"
                sql = sql & "tekiyo TEXT not null,"
                sql = sql & "PRIMARY KEY(id));"
                If Not DataBaseModule.NonQueryCommand(Form1.conFY, sql) Then
                    Debug.Print("SQL: " & sql)
                    created = False
                End If

                ' In the journal tables, both debit and credit code/amount pairs allow null, so a
                ' row need not fill both sides. Only the date is required.
                sql = "create table shiwake1 ("
                sql = sql & "id INT(5) NOT NULL auto_increment,"
                sql = sql & "yyyymmdd DATE not null,"
                sql = sql & "DrCode CHAR(4) default null,"
                sql = sql & "DrAmount INT(8) default null,"
                sql = sql & "CrCode CHAR(4) default null,"
                sql = sql & "CrAmount INT(8) default null,"
                sql = sql & "remarks TEXT default null,"
                sql = sql & "PRIMARY KEY(id));"
                If Not DataBaseModule.NonQueryCommand(Form1.conFY, sql) Then
                    Debug.Print("SQL: " & sql)
                    created = False
                End If

                sql = "create table shiwake2 ("
                sql = sql & "id INT(5) NOT NULL auto_increment,"
                sql = sql & "yyyymmdd DATE not null,"
                sql = sql & "DrCode CHAR(4) default null,"
                sql = sql & "DrAmount INT(8) default null,"
                sql = sql & "CrCode CHAR(4) default null,"
                sql = sql & "CrAmount INT(8) default null,"
                sql = sql & "remarks TEXT default null,"
                sql = sql & "PRIMARY KEY(id));"
                If Not DataBaseModule.NonQueryCommand(Form1.conFY, sql) Then
                    Debug.Print("SQL: " & sql)
                    created = False
                End If

                sql = "create table shiwake3 ("
                sql = sql & "id INT(5) NOT NULL auto_increment,"
                sql = sql & "yyyymmdd DATE not null,"
                sql = sql & "DrCode CHAR(4) default null,"
                sql = sql & "DrAmount INT(8) default null,"
                sql = sql & "CrCode CHAR(4) default null,"
                sql = sql & "CrAmount INT(8) default null,"
                sql = sql & "remarks TEXT default null,"
                sql = sql & "PRIMARY KEY(id));"
                If Not DataBaseModule.NonQueryCommand(Form1.conFY, sql) Then
                    Debug.Print("SQL: " & sql)
                    created = False
                End If

                ' The ledger tables are keyed by their own serial counter, not by id. Here id is a
                ' required column, subid is optional and DorC holds one character.
                sql = "create table motocho1 ("
                sql = sql & "serial INT(5) NOT NULL auto_increment,"
                sql = sql & "kamoku CHAR(4) default null,"
                sql = sql & "yyyymmdd DATE not null,"
                sql = sql & "tekiyo CHAR(4) not null,"
                sql = sql & "id INT(5) not null,"
                sql = sql & "subid INT(5) default null,"
                sql = sql & "DrAmount INT(8) default null,"
                sql = sql & "CrAmount INT(8) default null,"
                sql = sql & "DorC CHAR(1) not null,"
                sql = sql & "zandaka INT(8) not null,"
                sql = sql & "PRIMARY KEY(serial));"
                If Not DataBaseModule.NonQueryCommand(Form1.conFY, sql) Then
                    Debug.Print("SQL: " & sql)
                    created = False
                End If

                sql = "create table motocho2 ("
                sql = sql & "serial INT(5) NOT NULL auto_increment,"
                sql = sql & "kamoku CHAR(4) default null,"
                sql = sql & "yyyymmdd DATE not null,"
                sql = sql & "tekiyo CHAR(4) not null,"
                sql = sql & "id INT(5) not null,"
                sql = sql & "subid INT(5) default null,"
                sql = sql & "DrAmount INT(8) default null,"
                sql = sql & "CrAmount INT(8) default null,"
                sql = sql & "DorC CHAR(1) not null,"
                sql = sql & "zandaka INT(8) not null,"
                sql = sql & "PRIMARY KEY(serial));"
                If Not DataBaseModule.NonQueryCommand(Form1.conFY, sql) Then
                    Debug.Print("SQL: " & sql)
                    created = False
                End If

                sql = "create table motocho3 ("
                sql = sql & "serial INT(5) NOT NULL auto_increment,"
                sql = sql & "kamoku CHAR(4) default null,"
                sql = sql & "yyyymmdd DATE not null,"
                sql = sql & "tekiyo CHAR(4) not null,"
                sql = sql & "id INT(5) not null,"
                sql = sql & "subid INT(5) default null,"
                sql = sql & "DrAmount INT(8) default null,"
                sql = sql & "CrAmount INT(8) default null,"
                sql = sql & "DorC CHAR(1) not null,"
                sql = sql & "zandaka INT(8) not null,"
                sql = sql & "PRIMARY KEY(serial));"
                If Not DataBaseModule.NonQueryCommand(Form1.conFY, sql) Then
                    Debug.Print("SQL: " & sql)
                    created = False
                End If

                ' The form closes only while created is still True. Otherwise it stays open with
                ' the entered values in its boxes.
                If created Then
                    MsgBox("データベース(" + Me.TbNameDB.Text + ")を作成し空のテーブルを作成しました")
                    Me.Close()
                Else
                    MsgBox("会計年度の登録またはデータベースの作成に失敗しました")
                End If
            Else
                MsgBox("入力内容が不適切です")
            End If
        Catch ex As Exception
            ' Any exception, such as a failed lookup in ds0, is shown as its message and leaves
            ' the form open. Statements that already ran are not undone.
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
