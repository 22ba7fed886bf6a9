Imports System.Reflection
Imports System.Threading
Imports MySql.Data.MySqlClient

''' <summary>
''' Runs kaikei3 as its exe starts it, on a UI thread of its own, and answers its message boxes
''' and file dialogs the way a user would.
''' </summary>
Public Module App
    Public Const Common As String = "Database=kaikei3;User ID=kaikei3;Password=kaikei3;Data Source=localhost"
    Public Const Year As String = "Database=FY2014;User ID=kaikei3;Password=kaikei3;Data Source=localhost"
    Private ReadOnly Limit As TimeSpan = TimeSpan.FromSeconds(30)
    Private uiThread As Thread
    Private mainForm As Form1

    ''' <summary>Drops the program's databases and loads the shipped schema, as on a new machine.</summary>
    Public Sub ResetDatabase()
        Dim schema = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "src", "kaikei3.sql"))
        Dim p = Process.Start(New ProcessStartInfo("mysql", "-uroot") With {.UseShellExecute = False, .RedirectStandardInput = True})
        p.StandardInput.WriteLine("DROP DATABASE IF EXISTS kaikei3; DROP DATABASE IF EXISTS FY2014; DROP DATABASE IF EXISTS FY2015; source " & schema & ";")
        p.StandardInput.Close()
        p.WaitForExit()
        If p.ExitCode <> 0 Then Throw New InvalidOperationException("mysql failed")
    End Sub

    ''' <summary>Calls the exe's entry point on a new UI thread.</summary>
    Public Sub Start()
        Dim entry = GetType(Form1).Assembly.EntryPoint
        mainForm = Nothing
        uiThread = New Thread(Sub() entry.Invoke(Nothing, New Object() {New String() {}}))
        uiThread.SetApartmentState(ApartmentState.STA)
        uiThread.IsBackground = True
        uiThread.Start()
    End Sub

    ''' <summary>True once the program's thread has ended.</summary>
    Public Function Ended() As Boolean
        Return uiThread.Join(Limit)
    End Function

    ''' <summary>Closes every window of the program, again until its thread has ended.</summary>
    Public Sub Quit()
        Dim until = Date.Now + Limit
        While Not uiThread.Join(500)
            If Date.Now > until Then Throw New TimeoutException("the program did not end")
            Dim shown = OpenForms().Where(Function(f) f.IsHandleCreated AndAlso f.InvokeRequired)
            Dim target = If(shown.OfType(Of Form1).FirstOrDefault(), shown.FirstOrDefault())
            If target IsNot Nothing Then
                target.BeginInvoke(New Action(AddressOf Application.Exit))
            Else
                ' No window is left to take the message, as when Form1 closed itself in its Load.
                uiThread.Abort()
            End If
        End While
    End Sub

    Public Sub Restart()
        Quit()
        Start()
    End Sub

    Private Function OpenForms() As Form()
        For tries = 1 To 10
            Try
                Return Application.OpenForms.Cast(Of Form).ToArray()
            Catch ex As InvalidOperationException
            End Try
        Next
        Return New Form() {}
    End Function

    ''' <summary>
    ''' Waits until a form is shown and matches the condition. InvokeRequired is set only once the
    ''' form's handle is made and its Load has run; until then Invoke would run on this thread.
    ''' </summary>
    Public Function WaitFor(Of T As Form)(Optional ByVal condition As Func(Of T, Boolean) = Nothing) As T
        Dim until = Date.Now + Limit
        Do
            For Each f In OpenForms().OfType(Of T)()
                If f.InvokeRequired AndAlso f.Visible AndAlso (condition Is Nothing OrElse condition(f)) Then Return f
            Next
            Thread.Sleep(50)
        Loop While Date.Now < until
        Throw New TimeoutException("no " & GetType(T).Name & " was shown")
    End Function

    ''' <summary>The main window, once Form1_Load has set the fiscal year.</summary>
    Public ReadOnly Property Main As Form1
        Get
            If mainForm Is Nothing Then mainForm = WaitFor(Of Form1)(Function(f) f.nendo > 0)
            Return mainForm
        End Get
    End Property

    ''' <summary>Runs the action on the UI thread and returns at once, for actions that open dialogs.</summary>
    Public Sub Post(ByVal action As Action, Optional ByVal form As Form = Nothing)
        Using ExecutionContext.SuppressFlow()
            Call If(form, Main).BeginInvoke(action)
        End Using
    End Sub

    ''' <summary>Runs the function on the UI thread and returns its result.</summary>
    Public Function OnUi(Of T)(ByVal f As Func(Of T), Optional ByVal form As Form = Nothing) As T
        Using ExecutionContext.SuppressFlow()
            Return CType(If(form, Main).Invoke(f), T)
        End Using
    End Function

    Public Sub OnUi(ByVal action As Action, Optional ByVal form As Form = Nothing)
        OnUi(Function()
                 action()
                 Return 0
             End Function, form)
    End Sub

    ''' <summary>Waits for a message box, presses the button with that text and returns the message.</summary>
    Public Function Answer(Optional ByVal button As String = "OK") As String
        Dim box = WaitFor(Of Form)(Function(f) f.GetType().Name = "MessageBoxForm")
        Dim text = CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
        box.Invoke(New Action(Sub() box.Controls.OfType(Of Button).First(Function(b) b.Text = button).PerformClick()))
        WaitGone(box)
        Return text
    End Function

    ''' <summary>Waits for a file dialog, types the file name and presses its Open or Save button.</summary>
    Public Sub ChooseFile(ByVal fileName As String)
        Dim dialog = WaitFor(Of Form)(Function(f) f.GetType().Name = "DialogForm")
        dialog.Invoke(New Action(Sub()
                                     Dim owner = dialog.GetType().GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog)
                                     Dim field = Function(name As String) GetType(FileDialog).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(owner)
                                     CType(field("fileNameComboBox"), ComboBox).Text = fileName
                                     CType(field("openSaveButton"), Button).PerformClick()
                                 End Sub))
        WaitGone(dialog)
    End Sub

    ''' <summary>
    ''' Waits until the form's handle is gone: a modal form destroys it only once its loop has
    ''' ended, so what is posted next runs in the loop beneath.
    ''' </summary>
    Public Sub WaitGone(ByVal f As Form)
        Dim until = Date.Now + Limit
        While f.IsHandleCreated
            If Date.Now > until Then Throw New TimeoutException("the dialog stayed open")
            Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>
    ''' Fills Form2 (shown at the first start or from the menu) and returns its answer; after
    ''' the one that reports the new database, Form2 closes itself.
    ''' </summary>
    Public Function CreateYear(ByVal nendo As String, ByVal nameDB As String) As String
        Dim f2 = WaitFor(Of Form2)()
        Post(Sub()
                 f2.TbNendo.Text = nendo
                 f2.TbNameDB.Text = nameDB
                 f2.Button1.PerformClick()
             End Sub, f2)
        Dim text = Answer()
        If text.StartsWith("データベース(") Then WaitGone(f2)
        Return text
    End Function

    Public ReadOnly ShiftJis As Text.Encoding = Text.Encoding.GetEncoding("shift_jis")

    Public Function NewFile() As String
        Return IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & ".csv")
    End Function

    ''' <summary>Writes the chosen book through ファイル → ファイルに出力 and returns the file's lines.</summary>
    Public Function ExportBook(ByVal book As Func(Of FileOutForm, RadioButton)) As String()
        Post(Sub() Main.ファイルに出力PToolStripMenuItem.PerformClick())
        Dim f = WaitFor(Of FileOutForm)()
        Dim file = NewFile()
        Post(Sub()
                 book(f).Checked = True
                 f.Button1.PerformClick()
             End Sub, f)
        ChooseFile(file)
        Answer()
        WaitGone(f)
        Return IO.File.ReadAllLines(file, ShiftJis)
    End Function

    ''' <summary>
    ''' Writes the lines as a Shift-JIS file and imports it with a button of オプション →
    ''' ファイルインポート; the form stays open for the messages that follow.
    ''' </summary>
    Public Sub Import(ByVal button As Func(Of FileInportForm, Button), ByVal ParamArray lines() As String)
        Dim file = NewFile()
        IO.File.WriteAllLines(file, lines, ShiftJis)
        If Not OpenForms().OfType(Of FileInportForm).Any(Function(f) f.Visible) Then Post(Sub() Main.ファイルインポートIToolStripMenuItem.PerformClick())
        Dim form = WaitFor(Of FileInportForm)()
        Post(Sub() button(form).PerformClick(), form)
        ChooseFile(file)
    End Sub

    ''' <summary>Reads a query's result from the database, apart from the program.</summary>
    Public Function Query(ByVal conStr As String, ByVal sql As String) As DataTable
        Return MySqlHelper.ExecuteDataset(conStr, sql).Tables(0)
    End Function

    ''' <summary>The query's rows, each as its values joined by commas.</summary>
    Public Function Rows(ByVal conStr As String, ByVal sql As String) As String()
        Return Query(conStr, sql).Rows.Cast(Of DataRow).Select(Function(r) String.Join(",", r.ItemArray)).ToArray()
    End Function

    Public Sub Execute(ByVal conStr As String, ByVal sql As String)
        MySqlHelper.ExecuteNonQuery(conStr, sql)
    End Sub
End Module

''' <summary>
''' A test that starts from a new common database and a fiscal year 2014 (database FY2014), made
''' through the first start's question and Form2, with the main window open.
''' </summary>
Public MustInherit Class ProgramTest
    Implements IDisposable

    Protected Sub New()
        ResetDatabase()
        Start()
        Answer("Yes")
        CreateYear("2014", "FY2014")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Quit()
    End Sub
End Class
