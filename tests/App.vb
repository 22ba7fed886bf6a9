Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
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

    ''' <summary>Drops the program's databases and loads the shipped schema, as on a new machine.</summary>
    Public Sub ResetDatabase()
        Dim schema = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "src", "kaikei3.sql")
        Dim p = Process.Start(New ProcessStartInfo("mysql", "-uroot") With {.UseShellExecute = False, .RedirectStandardInput = True})
        p.StandardInput.WriteLine("DROP DATABASE IF EXISTS kaikei3; DROP DATABASE IF EXISTS FY2014; source " & IO.Path.GetFullPath(schema) & ";")
        p.StandardInput.Close()
        p.WaitForExit()
        If p.ExitCode <> 0 Then Throw New InvalidOperationException("mysql failed")
    End Sub

    ''' <summary>Calls the exe's entry point on a new UI thread.</summary>
    Public Sub Start()
        Dim entry = GetType(Form1).Assembly.EntryPoint
        uiThread = New Thread(Sub() entry.Invoke(Nothing, New Object() {New String() {}}))
        uiThread.SetApartmentState(ApartmentState.STA)
        uiThread.IsBackground = True
        uiThread.Start()
    End Sub

    ''' <summary>Closes every window of the program and waits for its thread to end.</summary>
    Public Sub Quit()
        Dim main = OpenForms.OfType(Of Form1).FirstOrDefault()
        If main IsNot Nothing Then main.BeginInvoke(New Action(AddressOf Application.Exit))
        If uiThread IsNot Nothing AndAlso Not uiThread.Join(Limit) Then Throw New TimeoutException("program did not end")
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

    ''' <summary>Waits until a shown form matches the condition.</summary>
    Public Function WaitFor(Of T As Form)(Optional ByVal condition As Func(Of T, Boolean) = Nothing) As T
        Dim until = Date.Now + Limit
        Do
            For Each f In OpenForms().OfType(Of T)()
                If f.IsHandleCreated AndAlso f.Visible AndAlso (condition Is Nothing OrElse condition(f)) Then Return f
            Next
            Thread.Sleep(50)
        Loop While Date.Now < until
        Throw New TimeoutException("no " & GetType(T).Name & " was shown")
    End Function

    ''' <summary>The main window, once Form1_Load has set the fiscal year.</summary>
    Public ReadOnly Property Main As Form1
        Get
            Return WaitFor(Of Form1)(Function(f) f.nendo > 0)
        End Get
    End Property

    ''' <summary>Runs the action on the UI thread and returns at once, for actions that open dialogs.</summary>
    Public Function Post(ByVal action As Action, Optional ByVal form As Form = Nothing) As IAsyncResult
        Return If(form, Main).BeginInvoke(action)
    End Function

    ''' <summary>Runs the function on the UI thread and returns its result.</summary>
    Public Function OnUi(Of T)(ByVal f As Func(Of T)) As T
        Return CType(Main.Invoke(f), T)
    End Function

    Public Sub OnUi(ByVal action As Action)
        Main.Invoke(action)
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

    Private Sub WaitGone(ByVal f As Form)
        Dim until = Date.Now + Limit
        While OpenForms().Contains(f) AndAlso f.Visible
            If Date.Now > until Then Throw New TimeoutException("dialog stayed open")
            Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>Reads a query's result from the database, apart from the program.</summary>
    Public Function Query(ByVal conStr As String, ByVal sql As String) As DataTable
        Return MySqlHelper.ExecuteDataset(conStr, sql).Tables(0)
    End Function
End Module
