Imports System.Reflection
Imports System.Threading

''' <summary>
''' The test's hands on the program: it starts the program as its own Main does, on a UI thread
''' of its own, and clicks, types and reads through that thread, as a user would; it answers
''' message boxes and file dialogs, and fails at once on an unhandled exception's dialog.
''' </summary>
Public Module Ui
    Private anchor As Form
    Private program As Thread
    Private failure As Exception

    ''' <summary>
    ''' Starts the program through its entry point and returns its login window.
    ''' </summary>
    Public Function StartProgram() As LoginForm2
        program = New Thread(Sub() GetType(LoginForm2).Assembly.EntryPoint.Invoke(Nothing, New Object() {New String() {}}))
        program.SetApartmentState(ApartmentState.STA)
        program.IsBackground = True
        program.Start()
        Dim deadline As Date = Now.AddSeconds(60)
        Do While anchor Is Nothing
            If Now > deadline Then Throw New TimeoutException("the login window did not open")
            Thread.Sleep(100)
            Try
                anchor = Application.OpenForms.OfType(Of LoginForm2)().FirstOrDefault(Function(f) f.IsHandleCreated)
            Catch ex As InvalidOperationException
            End Try
        Loop
        Return DirectCast(anchor, LoginForm2)
    End Function

    ''' <summary>
    ''' Whether the program's Main has returned.
    ''' </summary>
    Public Function Ended(Optional ByVal seconds As Integer = 30) As Boolean
        Return program.Join(seconds * 1000)
    End Function

    ''' <summary>
    ''' Logs in and returns the main window once its Load has read the saved files (the parsers
    ''' let other clicks in while they read).
    ''' </summary>
    Public Function Login(Optional ByVal user As String = "admin", Optional ByVal password As String = "admin") As Form1
        Dim form As LoginForm2 = StartProgram()
        Post(Sub()
                 form.UsernameTextBox.Text = user
                 form.PasswordTextBox.Text = password
                 form.OK.PerformClick()
             End Sub)
        Return WaitFor(Function() If(kaishi_total, Application.OpenForms.OfType(Of Form1)().FirstOrDefault(Function(f) f.Visible), Nothing))
    End Function

    ''' <summary>
    ''' Runs f on the program's UI thread and returns its result.
    ''' </summary>
    Public Function [Do](Of T)(ByVal f As Func(Of T)) As T
        Dim r As IAsyncResult = anchor.BeginInvoke(f)
        If Not r.AsyncWaitHandle.WaitOne(60000) Then Throw New TimeoutException("the program's UI thread stayed busy")
        Return DirectCast(anchor.EndInvoke(r), T)
    End Function

    Public Sub [Do](ByVal a As Action)
        [Do](Function()
                 a()
                 Return True
             End Function)
    End Sub

    ''' <summary>
    ''' Starts a on the UI thread without waiting: for a click that opens a modal window.
    ''' </summary>
    Public Sub Post(ByVal a As Action)
        anchor.BeginInvoke(Sub()
                               Try
                                   a()
                               Catch ex As Exception
                                   failure = ex
                                   Console.Error.WriteLine(ex.ToString())
                               End Try
                           End Sub)
    End Sub

    ''' <summary>
    ''' Waits until f, run on the UI thread, gives something (not Nothing, not False).
    ''' </summary>
    Public Function WaitFor(Of T)(ByVal f As Func(Of T), Optional ByVal seconds As Integer = 60) As T
        Dim deadline As Date = Now.AddSeconds(seconds)
        Do
            If failure IsNot Nothing Then Throw New Exception("the program failed", failure)
            Dim dialog As String = [Do](Function() Application.OpenForms.OfType(Of ThreadExceptionDialog)().Select(Function(d) AllText(d)).FirstOrDefault())
            If dialog IsNot Nothing Then Throw New Exception("the program failed: " & dialog)
            Dim result As T = [Do](f)
            If result IsNot Nothing AndAlso Not result.Equals(False) Then Return result
            If Now > deadline Then Throw New TimeoutException("waited in vain for " & f.Method.Name)
            Thread.Sleep(200)
        Loop
    End Function

    Public Function WaitForForm(Of T As Form)(Optional ByVal seconds As Integer = 60) As T
        Return WaitFor(Function() Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible), seconds)
    End Function

    ''' <summary>
    ''' Waits for a message box, answers it and returns its text.
    ''' </summary>
    Public Function Message(Optional ByVal answer As DialogResult = DialogResult.OK, Optional ByVal seconds As Integer = 60) As String
        Dim box As Form = WaitFor(Function() Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm" And f.Visible), seconds)
        Return [Do](Function()
                        Dim text As String = CStr(Field(box, "msgbox_text"))
                        Dim buttons As Button() = DirectCast(Field(box, "buttons"), Button())
                        buttons.First(Function(b) b IsNot Nothing AndAlso b.Text = answer.ToString()).PerformClick()
                        Return text
                    End Function)
    End Function

    ''' <summary>
    ''' Answers an open or save dialog with a file name, as typed into it.
    ''' </summary>
    Public Sub AnswerFileDialog(ByVal dialog As FileDialog, ByVal fileName As String)
        Dim form As Form = WaitFor(Function() TryCast(Field(dialog, "form"), Form), 30)
        WaitFor(Function() form.Visible)
        [Do](Sub()
                 DirectCast(Field(dialog, "fileNameComboBox"), ComboBox).Text = fileName
                 DirectCast(Field(dialog, "openSaveButton"), Button).PerformClick()
             End Sub)
    End Sub

    ''' <summary>
    ''' A mouse button pressed on a grid's cell; to be run on the UI thread.
    ''' </summary>
    Public Sub MouseDown(ByVal grid As DataGridView, ByVal column As Integer, ByVal row As Integer, ByVal button As MouseButtons)
        grid.CurrentCell = grid.Rows(row).Cells(column)
        Raise(grid, "OnCellMouseDown", New DataGridViewCellMouseEventArgs(column, row, 1, 1, New MouseEventArgs(button, 1, 1, 1, 0)))
    End Sub

    ''' <summary>
    ''' A click on the content of a grid's cell (a check box, a button); to be run on the UI thread.
    ''' </summary>
    Public Sub ContentClick(ByVal grid As DataGridView, ByVal column As Integer, ByVal row As Integer)
        grid.CurrentCell = grid.Rows(row).Cells(column)
        Raise(grid, "OnCellContentClick", New DataGridViewCellEventArgs(column, row))
    End Sub

    ''' <summary>
    ''' A mouse click on a tool strip's item, moved onto, pressed and let go; to be run on the UI thread.
    ''' </summary>
    Public Sub Click(ByVal item As ToolStripItem)
        Dim centre As Point = item.Bounds.Location + New Size(item.Bounds.Width \ 2, item.Bounds.Height \ 2)
        For Each method As String In {"OnMouseMove", "OnMouseDown", "OnMouseUp"}
            Raise(item.Owner, method, New MouseEventArgs(MouseButtons.Left, 1, centre.X, centre.Y, 0))
        Next
    End Sub

    Private Sub Raise(ByVal control As Control, ByVal method As String, ByVal e As EventArgs)
        control.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, New Object() {e})
    End Sub

    Private Function Field(ByVal target As Object, ByVal name As String) As Object
        Dim type As Type = target.GetType()
        Do Until type.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance) IsNot Nothing
            type = type.BaseType
        Loop
        Return type.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(target)
    End Function

    Private Function AllText(ByVal control As Control) As String
        Return control.Text & " " & String.Join(" ", control.Controls.Cast(Of Control)().Select(Function(c) AllText(c)))
    End Function
End Module
