Imports MySql.Data.MySqlClient
Public Class GenkinEditForm
    Private ds2 As New DataSet
    ''' <summary>
    ''' The closing date is checked before anything loads. If that lookup fails, the form stays
    ''' empty. If the books are already closed, Delete and Edit are disabled, but the rows are still
    ''' shown for viewing.
    ''' </summary>
    Private Sub GenkinEditForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim tblGenkin As String = Form1.TableGenkin(Form1.TabControl1.SelectedIndex)
        Dim sqlSort As String = "order by hizuke desc, id desc"
        ' The wt and tH arrays are indexed by column position. The loop below expects the table to
        ' yield seven columns in this order.
        Dim wt() As Integer = {50, 70, 50, 60, 60, 60, 300}
        Dim tH() As String = {"id", "日付", "#", "収入", "支出", "残高", "摘要"}
        Dim dateKessan As String = ""
        If Not SeisanForm.GetKessanDate(Form1.nendo, dateKessan) Then
            MsgBox("決算日の取得に失敗しました")
            Exit Sub
        End If
        ' Any closing value other than the literal text "NULL" is treated as a set closing date.
        If dateKessan <> "NULL" Then
            MsgBox("既に決算処理により帳簿類が締め切られています　" & dateKessan & vbCrLf & _
                   "削除ボタンや編集ボタンは使用できません")
            BtnDelete.Enabled = False
            BtnEdit.Enabled = False
        End If
        ' When the load fails, ds2 is disposed and the grid is left without a data source.
        If Not FillTablePartial(ds2, tblGenkin, "*", sqlSort, Form1.conFY) Then
            MsgBox("現金出納帳テーブルが開けませんでした")
            ds2.Dispose()
            Exit Sub
        End If
        DataGridView1.DataSource = ds2.Tables(tblGenkin)
        For i As Integer = 0 To DataGridView1.Columns.Count - 1
            DataGridView1.Columns(i).Width = wt(i)
            DataGridView1.Columns(i).HeaderText = tH(i)
        Next
        ' Columns 2 to 5 hold the code and the money columns, so they are right-aligned.
        DataGridView1.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        Me.ActiveControl = DataGridView1
    End Sub

    ''' <summary>
    ''' Nothing and DBNull become an empty string, so a quoted literal becomes '' rather than SQL
    ''' NULL. Every other value is converted with CStr and escaped before it is placed inside single
    ''' quotes.
    ''' </summary>
    Private Function SqlText(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then
            Return ""
        End If
        Return MySqlHelper.EscapeString(CStr(value))
    End Function

    Private Sub BtnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDelete.Click
        Dim tblGenkin As String = Form1.TableGenkin(Form1.TabControl1.SelectedIndex)
        Dim sqlStr As String = ""
        ' A failed delete is reported, and its row stays in the grid.
        For Each row As DataGridViewRow In DataGridView1.SelectedRows
            If Not row.IsNewRow Then
                ' The table name comes from the selected tab and is not escaped. Only the id value
                ' goes through SqlText.
                sqlStr = "delete from " & tblGenkin & " where id = '" & SqlText(row.Cells(0).Value) & "';"
                If Not NonQueryCommand(Form1.conFY, sqlStr) Then
                    Debug.Print("SQL: " & sqlStr)
                    MsgBox("現金出納帳の削除に失敗しました")
                Else
                    ' A grid row is dropped only after its database delete succeeds, so the grid
                    ' never hides a row that still exists.
                    DataGridView1.Rows.Remove(row)
                End If

            End If
        Next
    End Sub

    Private Sub BtnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEdit.Click
        Dim tblGenkin As String = Form1.TableGenkin(Form1.TabControl1.SelectedIndex)
        ' One UPDATE statement rewrites every column of a single row from the values in the grid.
        Dim sqlStr As String = "update " & tblGenkin & " set "
        Dim editRow As DataGridViewRow

        ' Only the row holding the current cell is saved; an empty grid has none.
        If DataGridView1.CurrentCell Is Nothing Then Exit Sub
        editRow = DataGridView1.Rows(DataGridView1.CurrentCell.RowIndex)
        If Not editRow.IsNewRow Then
            Dim dateYMD As String = editRow.Cells(1).Value
            ' Slashes in the displayed date become hyphens before the date is written to hizuke.
            dateYMD = dateYMD.Replace("/", "-")
            sqlStr = sqlStr & "hizuke = '" & SqlText(dateYMD) & "', "
            sqlStr = sqlStr & "code = '" & SqlText(editRow.Cells(2).Value) & "', "
            ' An empty income or expense cell is saved as SQL NULL, because SqlText would
            ' otherwise send ''.
            If IsDBNull(editRow.Cells(3).Value) Then
                sqlStr = sqlStr & "syunyu = NULL, "
            Else
                sqlStr = sqlStr & "syunyu = '" & SqlText(editRow.Cells(3).Value) & "', "
            End If
            If IsDBNull(editRow.Cells(4).Value) Then
                sqlStr = sqlStr & "shisyutsu = NULL, "
            Else
                sqlStr = sqlStr & "shisyutsu = '" & SqlText(editRow.Cells(4).Value) & "', "
            End If

            ' The balance is saved exactly as the cell holds it. Nothing here recalculates it from
            ' income and expense.
            sqlStr = sqlStr & "zandaka = '" & SqlText(editRow.Cells(5).Value) & "', "
            sqlStr = sqlStr & "tekiyo = '" & SqlText(editRow.Cells(6).Value) & "' "
            sqlStr = sqlStr & "where id = '" & SqlText(editRow.Cells(0).Value) & "';"

            ' Whether the update succeeds or fails, the grid keeps the edited values.
            If Not NonQueryCommand(Form1.conFY, sqlStr) Then
                Debug.Print("SQL: " & sqlStr)
                MsgBox("現金出納帳の更新に失敗しました")
            Else
                MsgBox("現金出納帳を更新しました")
            End If
        End If
    End Sub
End Class
