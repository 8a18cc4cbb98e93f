Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts a hidden command shell with redirected input and output, types a scripted login
    ''' session into it line by line, and shows everything the shell printed once it closes.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click



        Dim p As New Process
        p.StartInfo.FileName = "cmd.exe"                        'Create command process
        p.StartInfo.WorkingDirectory = Environment.SystemDirectory
        p.StartInfo.Arguments = " " & "10.20.10.1"         'and put the arguments
        p.StartInfo.UseShellExecute = False
        p.StartInfo.RedirectStandardOutput = True
        p.StartInfo.RedirectStandardInput = True
        p.StartInfo.CreateNoWindow = True
        p.Start()
        ' AutoFlush sends each Write to the shell immediately instead of holding it in the
        ' writer's buffer.
        p.StandardInput.AutoFlush = True
        p.StandardInput.Write("telnet 10.20.10.1" & Environment.NewLine) 'insert user and password
        p.StandardInput.Write("<password>" & Environment.NewLine)
        p.StandardInput.Write("en" & Environment.NewLine)
        p.StandardInput.Write("<enable password>" & Environment.NewLine)

        p.StandardInput.Write("sh run" & Environment.NewLine)
        ' The first exit ends the telnet session and the second the shell, so that its output
        ' stream reaches its end.
        p.StandardInput.Write("exit" & Environment.NewLine)
        p.StandardInput.Write("exit" & Environment.NewLine)

        ' ReadToEnd blocks the UI thread until the shell exits and closes its output, so the two
        ' exits written above are needed for this call to return.
        Dim result As String = p.StandardOutput.ReadToEnd
        MsgBox(result)
        p.Close()

    End Sub

    ''' <summary>
    ''' Writes a telnet command and an exit to a hidden shell, reads all its output, and judges from
    ''' that text whether a login prompt appeared.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click


        Dim p As New Process
        p.StartInfo.FileName = "cmd.exe"                        'Create command process
        p.StartInfo.UseShellExecute = False                     'and put the arguments
        p.StartInfo.CreateNoWindow = True
        p.StartInfo.RedirectStandardInput = True
        p.StartInfo.RedirectStandardOutput = True
        p.StartInfo.RedirectStandardError = True
        p.Start()
        Dim input As StreamWriter = p.StandardInput
        input.AutoFlush = True
        Dim output As StreamReader = p.StandardOutput
        Dim errs As StreamReader = p.StandardError
        input.Write("telnet 10.20.10.1" & Environment.NewLine)  'Telnet to the router
        input.Write("exit" & Environment.NewLine)

        ' This waits until the shell closes standard output, which the exit written above brings
        ' about.
        Dim outstr As String = output.ReadToEnd
        ' Contains is case-sensitive, so only a lowercase "password" in the output counts as a
        ' prompt.
        If outstr.Contains("password") Then           'Check if username/password are requested
            input.Write("<here i put the username>" & Environment.NewLine)
            input.Write("<here i put the password>" & Environment.NewLine)
        Else
            MsgBox("Cant't connect ROUTER-EXT! Check your connection!", MsgBoxStyle.Information, "Error")
        End If

        ' HasExited keeps Kill from being called on a shell that has already ended.
        If Not p.HasExited Then
            p.Kill()
        End If

        ' The three redirected streams are closed before Close releases the process resources.
        input.Close()
        output.Close()
        errs.Close()

        p.Close()


    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The echo pipes a single y into the tool's standard input; -l and -pw pass the login name
        ' and password, and df -m is the command run on the remote host.
        Dim command As String = "echo y |plink  -batch -ssh -l <username> -pw <password> 10.20.10.1 df -m "
        Dim proc As New Process
        proc.StartInfo.FileName = "cmd.exe"
        proc.StartInfo.UseShellExecute = False
        proc.StartInfo.RedirectStandardInput = True
        proc.StartInfo.RedirectStandardOutput = True
        proc.StartInfo.RedirectStandardError = True
        proc.StartInfo.CreateNoWindow = True
        proc.Start()
        ' cmd searches the current folder first, so changing drive and folder here decides where
        ' the command below is looked up.
        proc.StandardInput.WriteLine("I:")
        proc.StandardInput.WriteLine("cd\vision_console\vision_console")
        proc.StandardInput.WriteLine(command) 'Here you can add more command
        proc.StandardInput.WriteLine("exit")
        ' The exit written above lets this return; error output is redirected but not read here.
        Dim result As String = proc.StandardOutput.ReadToEnd
        MsgBox(result)
        proc.Close()

    End Sub

End Class
