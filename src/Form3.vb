' Lets the user switch the current fiscal year to one already registered. Form3_Load lists the
' kaikeinendo rows cached in Form1.ds0. Button1_Click writes the chosen year into lastused row id
' 1 through Form1.conStr, reloads lastused, and updates Form1's year, label and connection before
' closing.
Imports MySql.Data.MySqlClient

Public Class Form3

    Private Sub Form3_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim rowCount As Integer = Form1.ds0.Tables("kaikeinendo").Rows.Count
        Me.ComboBox1.Items.Clear()
        ' Items are added in row order, so a combo index equals the kaikeinendo row index that
        ' Button1_Click uses. The table must already be loaded in ds0.
        For row = 0 To rowCount - 1
            Dim nendo As String = Form1.ds0.Tables("kaikeinendo").Rows(row).Item("nendo").ToString
            Dim nameDB As String = Form1.ds0.Tables("kaikeinendo").Rows(row).Item("nameDB")
            Me.ComboBox1.Items.Add(nendo + "  " + nameDB)
        Next
    End Sub


    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Try
            If Me.ComboBox1.SelectedItem IsNot Nothing AndAlso Me.ComboBox1.SelectedItem.Length > 0 Then
                Dim idx As Integer = Me.ComboBox1.SelectedIndex

                Dim sql As String = "update lastused SET "
                sql += "nendo = '" + MySqlHelper.EscapeString(Form1.ds0.Tables("kaikeinendo").Rows(idx).Item("nendo").ToString) + "', "
                sql &= "nameDB = '" & MySqlHelper.EscapeString(Form1.ds0.Tables("kaikeinendo").Rows(idx).Item("nameDB").ToString) & "' "
                sql += "where id = 1;"
                ' When the update fails, the handler exits before touching Form1, so the current
                ' year stays in effect.
                If Not DataBaseModule.NonQueryCommand(Form1.conStr, sql) Then
                    Debug.Print("SQL: " & sql)
                    MsgBox("テーブル(lastused)の更新に失敗しました")
                    Exit Sub
                End If

                With Form1.ds0.Tables("lastused")
                    .Clear()
                End With
                FillTable(Form1.ds0, "lastused", Form1.conStr)

                Form1.nendo = Form1.ds0.Tables("kaikeinendo").Rows(idx).Item("nendo")
                Form1.LbNendo.Text = Form1.nendo.ToString + "年度"
                ' The connection comes from the reloaded lastused row rather than the combo
                ' selection, so it follows what the server now stores. Rows(0) needs the refill to
                ' return at least one row.
                Form1.makeConFY(Form1.ds0.Tables("lastused").Rows(0).Item("nameDB"))
                Form1.GamenShokika()
                Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
End Class
