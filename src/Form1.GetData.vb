' Pulls a router's command output over telnet and turns it into rows of the form's data set. plink
' runs inside a hidden cmd.exe whose standard input and output are redirected through p_Test. Each
' command is followed by a marker line, and a loop reads output until that marker shows up.
' getdata logs in, saves each command's text to a file beside the executable, and then calls
' getinterface, getiproute, getacl and getarp, which rebuild their tables from those files.
' shiproute instead parses one show ip route session straight into bsroute. The flags success1 and
' timeout1 and the BackgroundWorker1 and Timer1 controls are shared across these runs, and the
' loops poll timeout1 to leave early.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens a telnet session to the address in TextBox2 and queues show ip route, the marker and
    ''' exit before reading anything. It then reads line by line until the marker comes back, adding
    ''' a bsroute row for each connected or via route, and shows the raw text in RichTextBox1.
    ''' </summary>
    Private Sub shiproute()
        '创建conn连接路由器
        Dim dr As DataRowView, shipe As Integer
        Dim ms As Boolean = False
        shipe = 1
        Dim result
        Dim id As String = ""
        Dim mask As String = ""
        Dim ra As String = ""
        Dim str As String = ""

        Dim telnetcmd As String
        telnetcmd = "plink -telnet " + TextBox2.Text
        Timer1.Enabled = True
        p_Test = New Process

        p_Test.StartInfo.FileName = "cmd.exe"
        ' UseShellExecute must be False for .NET to allow the stream redirection set below.
        p_Test.StartInfo.UseShellExecute = False
        p_Test.StartInfo.RedirectStandardInput = True
        p_Test.StartInfo.RedirectStandardOutput = True
        p_Test.StartInfo.RedirectStandardError = True
        p_Test.StartInfo.CreateNoWindow = True
        Timer1.Enabled = True
        '导入数据
        success1 = False
        timeout1 = False

        Try
            ' plink is started by bare name, so the current directory is set to the executable's
            ' folder, where cmd.exe looks first.
            Environment.CurrentDirectory = Application.StartupPath
            p_Test.Start()
            BackgroundWorker1.RunWorkerAsync()
            ' The marker is not a router command; its appearance in the output is the only thing
            ' that ends the read loop below.
            p_Test.StandardInput.WriteLine(telnetcmd)
            ' Paging is turned off so long output arrives without --More-- pauses that would stall
            ' the blocking reads.
            p_Test.StandardInput.WriteLine("terminal length  0")
            p_Test.StandardInput.WriteLine("show ip route")
            p_Test.StandardInput.WriteLine("hello_dalvezo")
            p_Test.StandardInput.WriteLine("exit")
            StaticrouTableAdapter.Fill(DataDataSet.staticrou)
            ' str starts as "", so the loop always runs at least once.
            Do While Not str.ToLower.Contains("hello_dalvezo")
                shipe = shipe + 1
                ' DoEvents keeps the form responsive between the blocking ReadLine calls on the UI
                ' thread.
                Application.DoEvents()
                str = p_Test.StandardOutput.ReadLine
                If str.ToLower.Contains("password") Then
                    ms = True
                End If
                If Not str.ToLower.Contains("hello_dalvezo") Then
                    ' ra gathers every line except the marker, for display once the loop ends.
                    ra = ra + str + vbCrLf
                End If
                If str.ToLower.Contains("subnetted") Then
                    result = InStr(str, " is")
                    str = str.Substring(0, result - 1)
                    result = InStr(str, "/")
                    str = str.Substring(result - 1, Len(str) - result + 1)
                    mask = str
                End If
                If str.ToLower.Contains("is directly connected") Then
                    result = InStr(str, " ")
                    bsroute.AddNew()
                    bsroute.MoveLast()
                    dr = CType(bsroute.Current, DataRowView)
                    dr.Row.Item("type") = str.Substring(0, result - 1)
                    str = str.Substring(result, Len(str) - result)
                    str = str.TrimStart(" ")
                    result = InStr(str, "is directly connected,")
                    dr.Row.Item("next") = str.Substring(result + 22, Len(str) - result - 22)
                    str = str.Substring(0, result - 2)

                    result = InStr(str, "/")
                    ' With no "/" in the destination, the mask from the last subnetted header is
                    ' used.
                    If result = 0 Then
                        dr.Row.Item("des") = str
                        dr.Row.Item("mask") = mask
                    Else
                        dr.Row.Item("des") = str.Substring(0, result - 1)
                        dr.Row.Item("mask") = str.Substring(result - 1, Len(str) - result + 1)
                    End If
                End If
                If str.ToLower.Contains(" via ") Then
                    Try
                        Dim subStr As String = str
                        result = InStr(subStr, " ")

                        str = subStr.Substring(0, result - 1)
                        subStr = subStr.Substring(result, Len(subStr) - result)
                        subStr = subStr.TrimStart(" ")
                        ' Continuation lines start with spaces and give an empty type, so they
                        ' leave before any row is added.
                        If str = "" Then Exit Try
                        ' A two-part code such as "O IA" keeps its second part in the type.
                        If Not Char.IsDigit(subStr, 0) Then
                            result = InStr(subStr, " ")
                            str = str & " " & subStr.Substring(0, result - 1)
                            subStr = subStr.Substring(result).TrimStart(" ")
                        End If

                        bsroute.AddNew()
                        bsroute.MoveLast()
                        dr = CType(bsroute.Current, DataRowView)
                        dr.Row.Item("type") = str
                        result = InStr(subStr, " ")
                        str = subStr.Substring(0, result - 1)
                        subStr = subStr.Substring(result, Len(subStr) - result)
                        result = InStr(str, "/")

                        If result = 0 Then
                            dr.Row.Item("des") = str
                            dr.Row.Item("mask") = mask
                        Else
                            dr.Row.Item("des") = str.Substring(0, result - 1)
                            dr.Row.Item("mask") = str.Substring(result - 1, Len(str) - result + 1)
                        End If

                        result = InStr(subStr, " ")
                        str = subStr.Substring(0, result - 1)
                        subStr = subStr.Substring(result, Len(subStr) - result)
                        dr.Row.Item("ad") = str
                        result = InStr(subStr, " ")

                        subStr = subStr.Substring(result, Len(subStr) - result)
                        result = InStr(subStr, " ")
                        If result = 0 Then
                            dr.Row.Item("next") = subStr
                            subStr = ""
                        Else
                            str = subStr.Substring(0, result - 1)
                            subStr = subStr.Substring(result, Len(subStr) - result)
                            dr.Row.Item("next") = str.Replace(",", "")
                        End If
                        If subStr <> "" Then
                            dr.Row.Item("time") = subStr.Trim
                        End If

                    Catch ex As Exception
                        ' The row added for a line that does not fit is taken back.
                        bsroute.CancelEdit()
                    End Try

                End If
            Loop

            ' Text before the echoed command, such as plink's and the login's lines, is dropped
            ' from the display.
            result = InStr(ra, "show ip route")
            ra = ra.Substring(result - 1, Len(ra) - result + 1)
            RichTextBox1.Text = ra
            p_Test.Close()

            ' The buttons below are enabled only on this path, because the Catch leaves the sub
            ' first.
            success1 = True
            BackgroundWorker1.CancelAsync()
        Catch ex As Exception
            BackgroundWorker1.CancelAsync()
            ' cmd.exe is killed only if it is still running, since Kill on an exited process
            ' throws.
            If Not p_Test.HasExited Then p_Test.Kill()
            MsgBox("连接失败，请重新建立连接")
            Exit Sub


        End Try
        Button13.Enabled = True

        Button14.Enabled = True

    End Sub

    ''' <summary>
    ''' Logs in, runs show version, running, ip route, interface, environment temperature and arp in
    ''' that order, and gets each one's output by its own marker. Each output replaces a txt file in
    ''' the startup folder, and then the four parsers rebuild their tables from those files.
    ''' </summary>
    Private Sub getdata()
        ' On success constr ends as the plink command plus the login keystrokes; every failure
        ' path resets it to "".
        constr = ""
        Try
            '创建conn连接路由器
            Dim str1 As String = ""

            Dim mm As Boolean = False
            btngetdata.Enabled = False

            Environment.CurrentDirectory = Application.StartupPath
            Dim shipe As Integer = 1
            Dim result
            Dim id As String = ""
            Dim mask As String = ""
            Dim ra As String = ""
            Dim str As String = ""

            Dim constr1 As String
            constr1 = "plink -telnet " + ComboBox1.Text
            constr0 = "plink -telnet " + ComboBox1.Text

            p_Test = New Process

            p_Test.StartInfo.FileName = "cmd.exe"
            p_Test.StartInfo.UseShellExecute = False
            p_Test.StartInfo.WorkingDirectory = Application.StartupPath
            p_Test.StartInfo.RedirectStandardInput = True
            p_Test.StartInfo.RedirectStandardOutput = True
            p_Test.StartInfo.RedirectStandardError = True
            p_Test.StartInfo.CreateNoWindow = True
            ' Timer1 stays off during the capture, and each exit path, including the Catch, turns
            ' it back on.
            Timer1.Enabled = False
            '导入数据
            success1 = False
            timeout1 = False

            Try
                ' RunWorkerAsync throws while the previous run is still busy, so the user is asked
                ' to retry, before cmd.exe is started.
                BackgroundWorker1.RunWorkerAsync()
            Catch ex As Exception
                MsgBox("系统写入间隔时间过短，请5秒后重试。")
                constr = ""
                Timer1.Enabled = True
                Exit Sub
            End Try
            p_Test.Start()

            Environment.CurrentDirectory = Application.StartupPath
            p_Test.StandardInput.WriteLine(constr1)

            ' The answers are joined with vbCr and sent with Write, since each already ends its
            ' own line. The optional username comes first, then the password, then "en" and the
            ' enable password for privileged mode.
            If CheckBox1.Checked = True Then '有用户名密码登陆
                constr = usernametext.Text + vbCr + passwordtext.Text + vbCr + "en" + vbCr + enablepasswordtext.Text + vbCr
                p_Test.StandardInput.Write(constr)
            Else '无用户名密码登陆
                constr = passwordtext.Text + vbCr + "en" + vbCr + enablepasswordtext.Text + vbCr
                p_Test.StandardInput.Write(constr)

            End If
            constr = constr0 + vbCrLf + constr
            p_Test.StandardInput.WriteLine("terminal length  0")
            p_Test.StandardInput.WriteLine("show version")
            p_Test.StandardInput.WriteLine("hello_dalvezo_show version")
            Do While Not str.ToLower.Contains("hello_dalvezo_show version")
                shipe = shipe + 1
                Application.DoEvents()
                ' timeout1 is checked both before and after the blocking ReadLine, so a timeout
                ' flagged while waiting is seen at once.
                If timeout1 = True Then
                    MsgBox("超时失败！")
                    constr = ""

                    Timer1.Enabled = True
                    BackgroundWorker1.CancelAsync()
                    Exit Sub
                End If
                str = p_Test.StandardOutput.ReadLine

                str1 = str1 + str + vbCrLf
                If timeout1 = True Then
                    MsgBox("超时失败！")
                    constr = ""
                    BackgroundWorker1.CancelAsync()

                    Timer1.Enabled = True
                    Exit Sub
                End If
                ' A line holding "#" is taken as the privileged prompt, which proves the login and
                ' enable step worked.
                If str.ToLower.Contains("#") Then
                    success1 = True
                End If

                ra = ra + str + vbCrLf
            Loop

            ' Reaching the marker without a "#" line means the login failed, so the session is
            ' killed before any file is written.
            If success1 = False Then
                p_Test.Kill()
                MsgBox("连接失败，请重新建立连接")
                constr = ""

                BackgroundWorker1.CancelAsync()
                Timer1.Enabled = True
                Exit Sub
            End If

            p_Test.StandardInput.WriteLine("terminal length  0")

            p_Test.StandardInput.WriteLine("show running")
            p_Test.StandardInput.WriteLine("hello_dalvezo_show running")
            ra = ""
            ' Each command has its own marker, so the previous marker still in str never satisfies
            ' the next loop's test.
            Do While Not str.ToLower.Contains("hello_dalvezo_show running")
                Application.DoEvents()
                str = p_Test.StandardOutput.ReadLine
                If timeout1 = True Then
                    MsgBox("超时失败！")
                    constr = ""

                    BackgroundWorker1.CancelAsync()
                    Timer1.Enabled = True
                    Exit Sub
                End If
                ' Here the marker line itself is appended before the loop test stops, so it ends
                ' up in txt_showrunning.txt.
                ra = ra + str + vbCrLf
            Loop
            If My.Computer.FileSystem.FileExists(Application.StartupPath + "\txt_showrunning.txt") Then
                My.Computer.FileSystem.DeleteFile((Application.StartupPath + "\txt_showrunning.txt"))
            End If
            ' Any old file is deleted and the text is written with append False, so each run fully
            ' replaces the saved output.
            My.Computer.FileSystem.WriteAllText(Application.StartupPath + "\txt_showrunning.txt", ra, False)

            p_Test.StandardInput.WriteLine("terminal length  0")
            p_Test.StandardInput.WriteLine("show ip route")
            p_Test.StandardInput.WriteLine("hello_dalvezo_show ip route")
            ra = ""
            Do While Not str.ToLower.Contains("hello_dalvezo_show ip route")
                Application.DoEvents()
                If timeout1 = True Then
                    MsgBox("超时失败！")
                    constr = ""
                    BackgroundWorker1.CancelAsync()
                    Timer1.Enabled = True
                    Exit Sub
                End If
                str = p_Test.StandardOutput.ReadLine
                ra = ra + str + vbCrLf
            Loop
            If My.Computer.FileSystem.FileExists(Application.StartupPath + "\txt_showiproute.txt") Then
                My.Computer.FileSystem.DeleteFile((Application.StartupPath + "\txt_showiproute.txt"))
            End If
            My.Computer.FileSystem.WriteAllText(Application.StartupPath + "\txt_showiproute.txt", ra, False)


            p_Test.StandardInput.WriteLine("terminal length  0")
            p_Test.StandardInput.WriteLine("show interface")
            p_Test.StandardInput.WriteLine("hello_dalvezo_show interface")
            ra = ""
            Do While Not str.ToLower.Contains("hello_dalvezo_show interface")
                Application.DoEvents()
                str = p_Test.StandardOutput.ReadLine
                If timeout1 = True Then
                    MsgBox("超时失败！")
                    constr = ""
                    BackgroundWorker1.CancelAsync()

                    Timer1.Enabled = True
                    Exit Sub
                End If
                ' Unlike show running, the marker is left out of this file.
                If str.ToLower.Contains("hello_dalvezo_show interface") Then
                    Exit Do
                End If
                ra = ra + str + vbCrLf
            Loop
            If My.Computer.FileSystem.FileExists(Application.StartupPath + "\txt_showinterface.txt") Then
                My.Computer.FileSystem.DeleteFile((Application.StartupPath + "\txt_showinterface.txt"))
            End If
            My.Computer.FileSystem.WriteAllText(Application.StartupPath + "\txt_showinterface.txt", ra, False)



            p_Test.StandardInput.WriteLine("terminal length  0")
            p_Test.StandardInput.WriteLine("show environment temperature")
            p_Test.StandardInput.WriteLine("hello_dalvezo_show environment temperature")
            ra = ""
            Do While Not str.ToLower.Contains("hello_dalvezo_show environment temperature")
                Application.DoEvents()
                str = p_Test.StandardOutput.ReadLine
                If timeout1 = True Then
                    MsgBox("超时失败！")
                    constr = ""

                    BackgroundWorker1.CancelAsync()
                    Timer1.Enabled = True
                    Exit Sub
                End If
                If str.ToLower.Contains("hello_dalvezo_show environment temperature") Then
                    Exit Do
                End If
                ' Only lines that mention temperature are kept, and the echoed command line is
                ' left out.
                If str.ToLower.Contains("temperature") And Not str.ToLower.Contains("show environment temperature") Then
                    ra = ra + str + vbCrLf
                End If

            Loop
            If My.Computer.FileSystem.FileExists(Application.StartupPath + "\txt_showenvironmenttemperature.txt") Then
                My.Computer.FileSystem.DeleteFile((Application.StartupPath + "\txt_showenvironmenttemperature.txt"))
            End If
            My.Computer.FileSystem.WriteAllText(Application.StartupPath + "\txt_showenvironmenttemperature.txt", ra, False)

            Dim begin As Boolean = False
            p_Test.StandardInput.WriteLine("terminal length  0")

            p_Test.StandardInput.WriteLine("show arp")
            p_Test.StandardInput.WriteLine("hello_dalvezo_show arp")
            ' The exit lines are queued after the last marker so the session can close once the
            ' reads are done.
            p_Test.StandardInput.WriteLine("exit")
            p_Test.StandardInput.WriteLine("exit")
            p_Test.StandardInput.WriteLine("exit")
            p_Test.StandardInput.WriteLine("exit")
            ra = ""
            Do While Not str.ToLower.Contains("hello_dalvezo_show arp")
                Application.DoEvents()
                str = p_Test.StandardOutput.ReadLine
                If timeout1 = True Then
                    MsgBox("超时失败！")
                    constr = ""

                    BackgroundWorker1.CancelAsync()
                    Timer1.Enabled = True
                    Exit Sub
                End If
                ' Lines are kept only after the echoed show arp line appears, and that line is
                ' excluded. Leftover prompt lines from earlier commands are dropped this way.
                If str.ToLower.Contains("show arp") Then
                    begin = True
                End If

                If str.ToLower.Contains("hello_dalvezo_show arp") Then
                    Exit Do
                End If
                If begin = True And Not str.ToLower.Contains("show arp") Then
                    ra = ra + str + vbCrLf
                End If

            Loop
            If My.Computer.FileSystem.FileExists(Application.StartupPath + "\txt_showarp.txt") Then
                My.Computer.FileSystem.DeleteFile((Application.StartupPath + "\txt_showarp.txt"))
            End If
            My.Computer.FileSystem.WriteAllText(Application.StartupPath + "\txt_showarp.txt", ra, False)

            ' The time of this successful capture is saved in the settings and shown in label4.
            My.Settings.lasttime = Now
            My.Settings.Save()
            label4.Text = "上次获取数据时间：" + Format(My.Settings.lasttime, "yyyy-MM-dd HH:mm:ss")

            BackgroundWorker1.CancelAsync()
            p_Test.Dispose()
            p_Test.Close()
            Timer1.Enabled = True


            ' Each parser reads only the saved files, so they can also run alone on an earlier
            ' capture.
            getinterface()
            getiproute()
            getacl()
            getarp()

        Catch ex As Exception
            ' Such as the session ending before its marker, when ReadLine gives Nothing. cmd.exe
            ' is stopped only if it is still running. A failure to update the
            ' status text is ignored.
            If Not p_Test.HasExited Then
                p_Test.Kill()

                Try
                    StatusStrip1.Text = StatusStrip1.Text + Format(Now, "yyyy-MM-dd HH:mm:ss出现错误")
                Catch ex1 As Exception

                End Try

            End If


            MsgBox("连接失败，请重新建立连接")
            constr = ""
            BackgroundWorker1.CancelAsync()
            Timer1.Enabled = True
            Exit Sub
        End Try


    End Sub

    ''' <summary>
    ''' Refills the route table from the routes that getdata saved, by Button10_Click's rules.
    ''' </summary>
    Public Sub getiproute()
        ' The box is cleared first, so a missing file leaves it empty rather than showing older
        ' output.
        RichTextBox1.Text = ""
        ' Mono's DeleteFile fails when asked for the recycle bin, as Button10_Click asks for its
        ' scratch file; so that file is deleted here first.
        If My.Computer.FileSystem.FileExists(Application.StartupPath & "\temp.txt") Then My.Computer.FileSystem.DeleteFile(Application.StartupPath & "\temp.txt")
        If My.Computer.FileSystem.FileExists(Application.StartupPath + "\txt_showiproute.txt") Then
            RichTextBox1.Text = My.Computer.FileSystem.ReadAllText(Application.StartupPath + "\txt_showiproute.txt")
        End If
        ' Nothing is passed for sender and e because the handler is called directly.
        Button10_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Refills the interface table from the saved "show interface" output; each interface's
    ''' block of the running configuration goes into setting, as shint collects it.
    ''' </summary>
    Public Sub getinterface()
        ' The table is filled from its adapter first, and parsed rows are then added to it.
        InterfaceTableAdapter.Fill(DataDataSet._interface)
        If Not My.Computer.FileSystem.FileExists(Application.StartupPath + "\txt_showinterface.txt") Then Exit Sub
        Dim row As DataRow = Nothing
        For Each str As String In IO.File.ReadAllLines(Application.StartupPath + "\txt_showinterface.txt")
            ' An unindented line holding " line protocol is " starts an interface. "Serial0/1 is
            ' administratively down, line protocol is down" gives interface "Serial0/1", stat_boo
            ' False and admin_boo False.
            If str.Contains(" line protocol is ") And Not str.StartsWith(" ") Then
                row = DataDataSet._interface.Rows.Add()
                row("interface") = str.Substring(0, InStr(str, " is ") - 1)
                row("stat_boo") = str.Contains("line protocol is up")
                row("admin_boo") = Not str.Contains("administratively down")
            ElseIf row IsNot Nothing Then
                str = str.Trim
                If str.StartsWith("Description: ") Then row("description") = str.Substring(13)
                If str.StartsWith("Internet address is ") Then row("ipaddress") = str.Substring(20)
                ' Val reads only the leading number, so "5 minute input rate 2000 bits/sec, 3
                ' packets/sec" gives 2000 / 1000000 = 0.002. The output prefix is one character
                ' longer, hence 21.
                If str.StartsWith("5 minute input rate ") Then row("inputrate") = Val(str.Substring(20)) / 1000000
                If str.StartsWith("5 minute output rate ") Then row("outputrate") = Val(str.Substring(21)) / 1000000
            End If
        Next
        If Not My.Computer.FileSystem.FileExists(Application.StartupPath + "\txt_showrunning.txt") Then Exit Sub
        row = Nothing
        For Each str As String In IO.File.ReadAllLines(Application.StartupPath + "\txt_showrunning.txt")
            ' A "!" line ends the current interface block, so the lines after it are not attached
            ' to any row.
            If str.Contains("!") Then
                row = Nothing
            ElseIf InStr(str, "interface ") = 1 Then
                row = Nothing
                For Each r As DataRow In DataDataSet._interface.Rows
                    If r("interface") = str.Substring(10) Then row = r
                Next
            ElseIf row IsNot Nothing Then
                row("setting") = row("setting") & str & vbCrLf
            End If
        Next
    End Sub

    ''' <summary>
    ''' Refills the ACL table from the saved running configuration: a row for each numbered list
    ''' (access-list N) and for each named one (ip access-list standard|extended NAME).
    ''' </summary>
    Public Sub getacl()
        AccesslistTableAdapter.Fill(DataDataSet.accesslist)
        If Not My.Computer.FileSystem.FileExists(Application.StartupPath + "\txt_showrunning.txt") Then Exit Sub
        Dim names As New List(Of String)
        For Each str As String In IO.File.ReadAllLines(Application.StartupPath + "\txt_showrunning.txt")
            Dim words() As String = str.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            Dim row As DataRow = Nothing
            ' The names list keeps one row per numbered list, because each entry repeats the
            ' number. "access-list 10 permit any" followed by "access-list 10 deny any" gives a
            ' single row "10" with mingming False.
            If words.Length > 2 AndAlso words(0) = "access-list" AndAlso Not names.Contains(words(1)) Then
                names.Add(words(1))
                row = DataDataSet.accesslist.Rows.Add()
                row("name") = words(1)
                row("mingming") = False
            ElseIf words.Length = 4 AndAlso str.StartsWith("ip access-list ") AndAlso (words(2) = "standard" Or words(2) = "extended") Then
                row = DataDataSet.accesslist.Rows.Add()
                row("name") = words(3)
                row("mingming") = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' Refills the ARP table from the saved "show arp" output, a row for each Internet entry.
    ''' </summary>
    Public Sub getarp()
        ArpTableAdapter.Fill(DataDataSet.arp)
        If Not My.Computer.FileSystem.FileExists(Application.StartupPath + "\txt_showarp.txt") Then Exit Sub
        For Each str As String In IO.File.ReadAllLines(Application.StartupPath + "\txt_showarp.txt")
            Dim words() As String = str.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            If words.Length >= 5 AndAlso words(0) = "Internet" Then
                Dim row As DataRow = DataDataSet.arp.Rows.Add()
                row("Protocol") = words(0)
                row("Address") = words(1)
                row("Age") = words(2)
                row("mac") = words(3)
                row("Type") = words(4)
                ' The interface column is set only when a sixth word exists; five-word lines leave
                ' it unset.
                If words.Length > 5 Then row("Interface") = words(5)
            End If
        Next
    End Sub

End Class
