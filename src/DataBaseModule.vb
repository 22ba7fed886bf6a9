Imports MySql.Data.MySqlClient

''' <summary>
''' Data access shared by the forms. Each call opens its own connection from the connection
''' string it is given and closes it before returning.
''' </summary>
Module DataBaseModule
    ''' <summary>
    ''' Fills the DataSet table tableName with the whole table. True only when the query ran and
    ''' returned at least one row.
    ''' </summary>
    Public Function FillTable(ByVal ds As DataSet, ByVal tableName As String, ByVal conStr As String) As Boolean
        Return FillTablePartial(ds, tableName, "*", "", conStr)
    End Function

    ''' <summary>
    ''' Runs "select fields from tableName tail" into the DataSet table tableName, where tail is
    ''' for example "order by hizuke, id". True only when the query ran and returned at least one
    ''' row.
    ''' </summary>
    Public Function FillTablePartial(ByVal ds As DataSet, ByVal tableName As String, ByVal fields As String, ByVal tail As String, ByVal conStr As String) As Boolean
        Try
            Using con As New MySqlConnection(conStr)
                Dim adapter As New MySqlDataAdapter("select " & fields & " from " & tableName & " " & tail, con)
                Return adapter.Fill(ds, tableName) > 0
            End Using
        Catch ex As Exception
            Debug.Print("FillTablePartial(" & tableName & "): " & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs one statement that returns no rows. False when it fails; the callers then print the SQL.
    ''' </summary>
    Public Function NonQueryCommand(ByVal conStr As String, ByVal sql As String) As Boolean
        Try
            Using con As New MySqlConnection(conStr)
                con.Open()
                Using cmd As New MySqlCommand(sql, con)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
            Return True
        Catch ex As Exception
            Debug.Print("NonQueryCommand: " & ex.Message)
            Return False
        End Try
    End Function
End Module
