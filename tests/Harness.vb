Imports System.Net.Sockets
Imports System.Reflection
Imports System.Runtime.CompilerServices

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test runs again in a child process whose program is this exe, beside visual_telnet.exe:
''' there Application.StartupPath is this folder, so that the program keeps its data file, the
''' device's saved output and log.txt here. The child has a HOME of its own (My.Settings) and no
''' MONO_IOMAP: under Mono, Environment.SystemDirectory is empty, so the trial files that the
''' program keeps beside it stay in this folder too, never the machine's.
''' </summary>
Public Module Harness
    Private ReadOnly Here As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c)
    Private Const Passed As String = "-- the test has passed --"
    Private ReadOnly Root As String = Path.GetFullPath(Path.Combine(Here, "..", "..", "..", ".."))

    ''' <summary>
    ''' In the test run: runs the calling test in a child process (with a fresh router stand-in
    ''' when asked), fails when it fails, and returns True. In the child: returns False, so that
    ''' the test's body runs there.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Public Function Spawned(Optional ByVal router As Boolean = False) As Boolean
        If Environment.GetEnvironmentVariable("VT_TEST") IsNot Nothing Then Return False
        Dim caller As MethodBase = New StackFrame(1).GetMethod()
        Clean()
        Dim device As Process = If(router, StartRouter(), Nothing)
        Try
            Dim child As New Process
            With child.StartInfo
                .FileName = "mono"
                .Arguments = """" & Assembly.GetExecutingAssembly().Location & """ " & caller.DeclaringType.FullName & " " & caller.Name
                .UseShellExecute = False
                .RedirectStandardOutput = True
                .RedirectStandardError = True
                .WorkingDirectory = Here
                .EnvironmentVariables("VT_TEST") = "1"
                .EnvironmentVariables("HOME") = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "vt-home-" & Guid.NewGuid().ToString("N"))).FullName
                .EnvironmentVariables("PATH") = Path.Combine(Root, "stubs", "bin") & ":" & .EnvironmentVariables("PATH")
                .EnvironmentVariables.Remove("MONO_IOMAP")
                If device IsNot Nothing Then .EnvironmentVariables("VT_ROUTER") = CStr(device.Id)
            End With
            child.Start()
            Dim output = child.StandardOutput.ReadToEndAsync()
            Dim errors = child.StandardError.ReadToEndAsync()
            If Not child.WaitForExit(240000) Then
                child.Kill()
                Assert.Fail("the test did not end within 4 minutes" & vbLf & output.Result & errors.Result)
            End If
            child.WaitForExit()
            ' Mono may still fail while the program's windows go down at exit: the child says
            ' itself when the test has passed.
            Assert.True(output.Result.Contains(Passed), errors.Result & output.Result)
        Finally
            If device IsNot Nothing AndAlso Not device.HasExited Then
                device.Kill()
                device.WaitForExit()
            End If
        End Try
        Return True
    End Function

    ''' <summary>
    ''' The child: runs the test named by the arguments.
    ''' </summary>
    Public Sub Main(ByVal args As String())
        Dim type As Type = GetType(Harness).Assembly.GetType(args(0))
        Try
            type.GetMethod(args(1)).Invoke(Activator.CreateInstance(type), Nothing)
            Console.WriteLine(Passed)
            Console.Out.Flush()
            Environment.Exit(0)
        Catch ex As TargetInvocationException
            Console.Error.WriteLine(ex.InnerException.ToString())
            Environment.Exit(1)
        End Try
    End Sub

    ''' <summary>
    ''' In the child: takes the router stand-in away, as a device that goes down after the connect.
    ''' </summary>
    Public Sub StopRouter()
        Dim device As Process = Process.GetProcessById(CInt(Environment.GetEnvironmentVariable("VT_ROUTER")))
        device.Kill()
        device.WaitForExit()
    End Sub

    ''' <summary>
    ''' The program's own file names for what it keeps beside itself.
    ''' </summary>
    Public Function Beside(ByVal name As String) As String
        Return Application.StartupPath & "\" & name
    End Function

    ''' <summary>
    ''' Takes away what an earlier test left: the saved device output, log.txt, the trial files,
    ''' and the data file, which starts again as shipped.
    ''' </summary>
    Private Sub Clean()
        For Each file As String In Directory.GetFiles(Path.GetDirectoryName(Here)).Concat(Directory.GetFiles(Here))
            Dim name As String = Path.GetFileName(file)
            If name.StartsWith(Path.GetFileName(Here) & "\") Or name.StartsWith("\vtel") Then IO.File.Delete(file)
        Next
        IO.File.Copy(Path.Combine(Root, "src", "data.xml"), Path.Combine(Here, "data.xml"), True)
    End Sub

    Private Function StartRouter() As Process
        Dim device As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(Root, "stubs", "bin", "router.exe") & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        For i As Integer = 1 To 100
            Try
                Using probe As New TcpClient("127.0.0.1", 23)
                End Using
                Return device
            Catch ex As SocketException
                If device.HasExited Then Exit For
                Threading.Thread.Sleep(100)
            End Try
        Next
        Assert.Fail("the router stand-in did not start (is another one holding port 23?)")
        Return Nothing
    End Function
End Module
