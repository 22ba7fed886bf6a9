' Shows the journal table for the selected tab of Form1 in a grid, and lets the user delete the
' selected rows or save the current row back to MySQL. On load, the closing date for the fiscal
' year is checked first; if one is recorded, both buttons are disabled. The table is then loaded
' into ds2, and the seven columns get their widths and captions. Delete and edit both build SQL
' against the same table name, escape each cell through SqlText, and run it on Form1.conFY.
Imports MySql.Data.MySqlClient

Public Class ShiwakeEditForm
    ''' <summary>
    ''' Holds the loaded journal table, keyed by its table name, for as long as the form is open;
    ''' the grid binds directly to it.
    ''' </summary>
    Dim ds2 As New DataSet
    Private Sub ShiwakeEditForm_Load(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles MyBase.Load

        Dim tbl As String = Form1.TableShiwake(Form1.TabControl1.SelectedIndex)

        Dim sort As String = "order by yyyymmdd desc, id desc"
        ' Widths and captions pair with grid columns by index, so the table must not have more
        ' than seven columns or the loop below indexes past these arrays.
        Dim tblWidth() As Integer = New Integer() {50, 70, 60, 80, 60, 80, 300}
        Dim captionArr() As String = New String() {"仕丁", "日付", "借方#", "借方金額", _
            "貸方#", "貸方金額", "摘要"}

        Dim kessanDate As String = ""
        If Not SeisanForm.GetKessanDate(Form1.nendo, kessanDate) Then
            MsgBox("決算日の取得に失敗しました")
            Exit Sub
        End If
        ' Any value other than the text NULL counts as a recorded closing date; loading still
        ' continues so the journal stays viewable.
        If kessanDate <> "NULL" Then

            MsgBox("既に決算処理により帳簿類が締め切られています　" & kessanDate & vbCrLf & _
            "削除ボタンや編集ボタンは使用できません")
            BtnDelete.Enabled = False
            BtnEdit.Enabled = False
        End If
        If Not FillTablePartial(ds2, tbl, "*", sort, Form1.conFY) Then
            MsgBox("仕訳帳テーブルが開けませんでした")
            ds2.Dispose()
            Exit Sub
        End If

        Me.DataGridView1.DataSource = ds2.Tables(tbl)

        For i As Integer = 0 To Me.DataGridView1.Columns.Count - 1
            Me.DataGridView1.Columns(i).Width = tblWidth(i)
            Me.DataGridView1.Columns(i).HeaderText = captionArr(i)
        Next

        ' Columns 2 to 5 hold account codes and amounts, so they are right-aligned.
        Me.DataGridView1.Columns(2).DefaultCellStyle.Alignment = _
                DataGridViewContentAlignment.MiddleRight
        Me.DataGridView1.Columns(3).DefaultCellStyle.Alignment = _
                DataGridViewContentAlignment.MiddleRight
        Me.DataGridView1.Columns(4).DefaultCellStyle.Alignment = _
                DataGridViewContentAlignment.MiddleRight
        Me.DataGridView1.Columns(5).DefaultCellStyle.Alignment = _
                DataGridViewContentAlignment.MiddleRight
        Me.ActiveControl = Me.DataGridView1
    End Sub

    ''' <summary>
    ''' Turns any cell value into a string and escapes it, so it can sit inside a single-quoted SQL
    ''' literal.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As Object) As String
        Return MySqlHelper.EscapeString(Convert.ToString(value))
    End Function

    Private Sub BtnDelete_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles BtnDelete.Click

        Dim tbl As String = Form1.TableShiwake(Form1.TabControl1.SelectedIndex)
        Dim sql As String = ""
        For Each R As DataGridViewRow In Me.DataGridView1.SelectedRows

            If Not R.IsNewRow Then
                ' Column 0 is the row id used as the delete key.
                sql = "delete from " & tbl & _
                    " where id = '" & SqlText(R.Cells(0).Value) & "';"
                ' The row leaves the grid only when the delete succeeded.
                If Not NonQueryCommand(Form1.conFY, sql) Then
                    Debug.Print("SQL: " & sql)
                    MsgBox("仕訳帳の削除に失敗しました")
                Else
                    Me.DataGridView1.Rows.Remove(R)
                End If
            End If
        Next
    End Sub

    Private Sub BtnEdit_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles BtnEdit.Click

        Dim tbl As String = Form1.TableShiwake(Form1.TabControl1.SelectedIndex)
        Dim sql As String = "update " & tbl & " set "
        Dim R As DataGridViewRow
        ' Only the row holding the current cell is saved; an empty grid has none.
        If Me.DataGridView1.CurrentCell Is Nothing Then Exit Sub
        R = DataGridView1.Rows(Me.DataGridView1.CurrentCell.RowIndex)

        If Not R.IsNewRow Then
            Dim dt As String = R.Cells(1).Value
            ' The grid shows dates with slashes; they are sent with hyphens, so y/m/d becomes
            ' y-m-d.
            dt = dt.Replace("/", "-")
            sql = sql & "yyyymmdd = '" & SqlText(dt) & "', "
            sql = sql & "DrCode = '" & SqlText(R.Cells(2).Value) & "', "
            sql = sql & "DrAmount = '" & SqlText(R.Cells(3).Value) & "', "
            sql = sql & "CrCode = '" & SqlText(R.Cells(4).Value) & "', "
            sql = sql & "CrAmount = '" & SqlText(R.Cells(5).Value) & "', "
            sql = sql & "remarks = '" & SqlText(R.Cells(6).Value) & "' "
            sql = sql & "where id = '" & SqlText(R.Cells(0).Value) & "';"
            ' On failure the grid keeps the edited values even though the database is unchanged.
            If Not NonQueryCommand(Form1.conFY, sql) Then
                Debug.Print("SQL: " & sql)
                MsgBox("仕訳帳の更新に失敗しました")
            Else
                MsgBox("仕訳帳を更新しました")
            End If
        End If
    End Sub
End Class
