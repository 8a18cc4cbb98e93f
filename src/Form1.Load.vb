Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Logs in to a router over telnet through a hidden cmd.exe, runs "sh run", and shows the
    ''' output in RichTextBox1. Each wait loop compares the output received so far with the next
    ''' expected prompt and only then writes the next command, so the order of the steps follows the
    ''' router's login sequence.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim i As Integer = 1
        Dim directory, msg, returnmsg, recvmsg As String
        directory = ""
        returnmsg = ""
        recvmsg = ""

        msg = "plink -telnet 10.20.10.1 "

        Dim myProcess As New Process
        myProcess.StartInfo.FileName = "cmd.exe"
        myProcess.StartInfo.UseShellExecute = False
        myProcess.StartInfo.RedirectStandardInput = True
        myProcess.StartInfo.RedirectStandardOutput = True
        myProcess.StartInfo.RedirectStandardError = True
        myProcess.StartInfo.CreateNoWindow = True
        myProcess.Start()
        ' The shell first switches to drive I: and to the directory holding the telnet client, so
        ' msg runs from there.
        myProcess.StandardInput.WriteLine("I:")
        myProcess.StandardInput.WriteLine("cd\vision_console\vision_console")
        myProcess.StandardInput.WriteLine(msg)
        recvmsg = ""
        ' Startup and banner lines are read whole until the login banner text appears; the
        ' comparison ignores case on both sides.
        Do Until (recvmsg.ToLower.Contains("User Access Verification".ToLower))
            Application.DoEvents()
            recvmsg = myProcess.StandardOutput.ReadLine()
            returnmsg = returnmsg + recvmsg + vbCrLf
        Loop
        recvmsg = ""
        ' The password prompt is not followed by a line break, so output is read one character at
        ' a time and the prompt is searched for in the growing string; ReadLine would wait for a
        ' line end that does not come here.
        Do Until (recvmsg.ToLower.Contains("password:"))
            i += 1
            Application.DoEvents()
            recvmsg = recvmsg + Convert.ToChar(myProcess.StandardOutput.Read())
            Application.DoEvents()
        Loop
        myProcess.StandardInput.WriteLine("ROUTER_A_PASSWORD")
        ' returnmsg is emptied here, so the connection lines read so far are never shown.
        returnmsg = ""
        recvmsg = ""
        ' Lines are read until one holds ">", the unprivileged prompt, before "en" is sent.
        Do Until (recvmsg.ToLower.Contains(">"))
            Application.DoEvents()
            recvmsg = myProcess.StandardOutput.ReadLine
            returnmsg = returnmsg & recvmsg
        Loop
        myProcess.StandardInput.WriteLine("en")
        recvmsg = ""
        ' The enable password prompt is also unterminated, so it is again matched character by
        ' character.
        Do Until (recvmsg.ToLower.Contains("password:"))
            Application.DoEvents()
            recvmsg = recvmsg + Convert.ToChar(myProcess.StandardOutput.Read())
        Loop
        returnmsg += "enable" + vbCrLf
        myProcess.StandardInput.WriteLine("ENABLE_PASSWORD")
        recvmsg = ""
        Do Until (recvmsg.ToLower.Contains("#"))
            Application.DoEvents()
            recvmsg = myProcess.StandardOutput.ReadLine
        Loop

        ' Turning paging off makes the router send the whole listing without pausing for a key, so
        ' the collection loop below sees it straight through to the next "#" prompt.
        myProcess.StandardInput.WriteLine("terminal length  0")
        recvmsg = ""
        Do Until (recvmsg.ToLower.Contains("#"))
            Application.DoEvents()
            recvmsg = myProcess.StandardOutput.ReadLine
        Loop
        ' One line is read and dropped before "sh run" is sent, and another after it, so these
        ' lines never reach returnmsg.
        myProcess.StandardOutput.ReadLine()
        myProcess.StandardInput.WriteLine("sh run")
        myProcess.StandardOutput.ReadLine()
        recvmsg = ""
        ' Every line up to and including the one holding the next "#" prompt is added with a line
        ' break; that prompt line is therefore the last line shown.
        Do Until (recvmsg.ToLower.Contains("#"))
            Application.DoEvents()
            recvmsg = myProcess.StandardOutput.ReadLine
            returnmsg = returnmsg & recvmsg + vbCrLf
        Loop
        RichTextBox1.Text = returnmsg
        ' The first exit ends the session and the second the shell, before the handle is closed.
        myProcess.StandardInput.WriteLine("exit")
        myProcess.StandardInput.WriteLine("exit")
        myProcess.Close()
    End Sub

    ''' <summary>
    ''' Same sequence as Button4_Click, with a different host and login password, and also ends by
    ''' showing "sh run" in RichTextBox1.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim i As Integer = 1
        Dim directory, msg, returnmsg, recvmsg As String
        directory = ""
        returnmsg = ""
        recvmsg = ""

        msg = "plink -telnet 10.20.10.253 "
        Dim myProcess As New Process
        myProcess.StartInfo.FileName = "cmd.exe"
        myProcess.StartInfo.UseShellExecute = False
        myProcess.StartInfo.RedirectStandardInput = True
        myProcess.StartInfo.RedirectStandardOutput = True
        myProcess.StartInfo.RedirectStandardError = True
        myProcess.StartInfo.CreateNoWindow = True
        myProcess.Start()
        myProcess.StandardInput.WriteLine("I:")
        myProcess.StandardInput.WriteLine("cd\vision_console\vision_console")
        myProcess.StandardInput.WriteLine(msg)
        recvmsg = ""
        Do Until (recvmsg.ToLower.Contains("User Access Verification".ToLower))
            Application.DoEvents()
            recvmsg = myProcess.StandardOutput.ReadLine()
            returnmsg = returnmsg + recvmsg + vbCrLf
        Loop
        recvmsg = ""
        Do Until (recvmsg.ToLower.Contains("password:"))
            i += 1
            Application.DoEvents()
            recvmsg = recvmsg + Convert.ToChar(myProcess.StandardOutput.Read())
            Application.DoEvents()
        Loop
        myProcess.StandardInput.WriteLine("ROUTER_B_PASSWORD")
        returnmsg = ""
        recvmsg = ""
        Do Until (recvmsg.ToLower.Contains(">"))
            Application.DoEvents()
            recvmsg = myProcess.StandardOutput.ReadLine
            returnmsg = returnmsg & recvmsg
        Loop
        myProcess.StandardInput.WriteLine("en")
        recvmsg = ""
        Do Until (recvmsg.ToLower.Contains("password:"))
            Application.DoEvents()
            recvmsg = recvmsg + Convert.ToChar(myProcess.StandardOutput.Read())
        Loop
        returnmsg += "enable" + vbCrLf
        myProcess.StandardInput.WriteLine("ENABLE_PASSWORD")
        recvmsg = ""
        Do Until (recvmsg.ToLower.Contains("#"))
            Application.DoEvents()
            recvmsg = myProcess.StandardOutput.ReadLine
        Loop

        myProcess.StandardInput.WriteLine("terminal length  0")
        recvmsg = ""
        Do Until (recvmsg.ToLower.Contains("#"))
            Application.DoEvents()
            recvmsg = myProcess.StandardOutput.ReadLine
        Loop
        myProcess.StandardOutput.ReadLine()
        myProcess.StandardInput.WriteLine("sh run")
        myProcess.StandardOutput.ReadLine()
        recvmsg = ""
        Do Until (recvmsg.ToLower.Contains("#"))
            Application.DoEvents()
            recvmsg = myProcess.StandardOutput.ReadLine
            returnmsg = returnmsg & recvmsg + vbCrLf
        Loop
        RichTextBox1.Text = returnmsg
        ' The first exit ends the session and the second the shell, before the handle is closed.
        myProcess.StandardInput.WriteLine("exit")
        myProcess.StandardInput.WriteLine("exit")
        myProcess.Close()
    End Sub

    ''' <summary>
    ''' Closing this form ends the whole application, including any other open forms.
    ''' </summary>
    Private Sub Form1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Lowers the counter checked in Form1_Load once per close. The smaller of the settings value
    ''' and the file value is kept; k2 stays 1000 when the file cannot be read or parsed. Example:
    ''' both at 98650 gives 98650 - 1973 = 96677, written back to both places. A setting of 98650
    ''' with an unreadable file gives 1000 - 1973 = -973.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim k1, k2 As Integer
        Dim x As String
        k1 = My.Settings.vtelci
        k2 = 1000
        Try
            x = My.Computer.FileSystem.ReadAllText(Environment.SystemDirectory & "\vtelcis.dll")
            k2 = CInt(x)
        Catch ex As Exception
        End Try
        If k1 > k2 Then
            k1 = k2
        End If
        ' Once the value is -2000 or below it is stored again unchanged.
        If k1 > -2000 Then
            k1 = k1 - 1973
        End If
        Try
            My.Computer.FileSystem.WriteAllText(Environment.SystemDirectory & "\vtelcis.dll", CStr(k1), False)
        Catch ex As Exception

        End Try

        My.Settings.vtelci = CStr(k1)
        My.Settings.Save()
    End Sub


    ''' <summary>
    ''' Loads every table the form shows, fills the host list from the current user's history,
    ''' enables buttons by role, then runs the licence check. A registration code matching this
    ''' machine and executable clears shiyong and returns early. Otherwise shiyong is set and a
    ''' counter, kept both in a file in the system directory and in My.Settings, is checked. A
    ''' counter that fails the check locks the menu and toolbar behind the Formzhuce dialog.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Mono resolves bsarp's member while DataDataSetBindingSource, set later in
        ' InitializeComponent, has no data set yet, and the ARP grid stays empty; naming the
        ' member again now binds it to the arp table.
        Me.bsarp.DataMember = ""
        Me.bsarp.DataMember = "arp"
        Me.HistoryTableAdapter.Fill(Me.DataDataSet.history)
        Me.UserTableAdapter.Fill(Me.DataDataSet.user)
        Me.ComboBox1.Items.Clear()

        ' Single quotes are doubled so the user name stays one string literal inside the filter
        ' expression.
        Me.bshistory.Filter = "usernow = '" + Replace(usernow, "'", "''") + "'"
        If Me.bshistory.Count > 0 Then
            Dim i As Integer
            Dim drv As DataRowView
            Me.bshistory.MoveFirst()
            ' Walks the filtered rows from the first, adding each host to ComboBox1, so the list
            ' holds only hosts in this user's history.
            For i = 1 To bshistory.Count
                drv = Me.bshistory.Current
                Me.ComboBox1.Items.Add(drv.Row.Item("host"))
                Me.bshistory.MoveNext()
            Next
        End If
        ' The filter is cleared so bshistory shows every row again after this.
        Me.bshistory.Filter = ""
        Me.LogTableAdapter.Fill(Me.DataDataSet.log)
        If role_admin Then
            Me.btnuser.Enabled = True
        Else
            Me.btnuser.Enabled = False
        End If
        If readon Then
            Me.Button_addacl.Enabled = True
            Me.Button_delacl.Enabled = True
        Else
            Me.Button_addacl.Enabled = False
            Me.Button_delacl.Enabled = False
        End If
        ' kaishi_total stays False through the table fills, the get routines and the preset click
        ' below, and becomes True only after them.
        kaishi_total = False
        Me.ArpTableAdapter.Fill(Me.DataDataSet.arp)
        Me.AccesslistTableAdapter.Fill(Me.DataDataSet.accesslist)
        Me.InterfaceTableAdapter.Fill(Me.DataDataSet._interface)
        Me.StaticrouTableAdapter.Fill(Me.DataDataSet.staticrou)

        datagridview4col = -1
        label4.Text = "上次连接成功时间：" & Format(My.Settings.lasttime, "yyyy-MM-dd HH:mm:ss")
        getinterface()
        getiproute()
        getacl()
        getarp()
        current_int = ""
        constr = ""
        ' The Framework clicks only an available item; this preset button is hidden.
        If Me.ToolStripButton7.Available Then Me.ToolStripButton7.PerformClick()
        kaishi_total = True
        jiqima()

        Dim yonghu, zhuce As String
        ' "13" is the fallback value the catch blocks below assign. The registration check runs
        ' only when the code file exists or the setting holds something other than "13".
        If My.Computer.FileSystem.FileExists(Environment.SystemDirectory & "\vtelpai.dll") Or My.Settings.vtelpai <> "13" Then
            Try
                zhuce = My.Computer.FileSystem.ReadAllText(Environment.SystemDirectory & "\vtelpai.dll")
            Catch ex As Exception
                zhuce = "13"
            End Try
            Try
                yonghu = My.Settings.vtelpai   'vtelpai 存储的是用户注册码
            Catch ex As Exception
                yonghu = "13"
            End Try
            ' A readable code file that differs from the setting takes precedence over it.
            If zhuce <> yonghu And zhuce <> "13" Then
                yonghu = zhuce
            End If
            Dim sha1 As System.Security.Cryptography.SHA1CryptoServiceProvider
            sha1 = New System.Security.Cryptography.SHA1CryptoServiceProvider
            Dim data, result, macode1, fileinfo, fileinfo1 As String
            Dim u1(), u2() As Byte
            ' The expected code is 16 characters: the first 8 Base64 characters of the SHA-1 of
            ' macode, then the first 8 of the SHA-1 of the executable's Base64 text.
            u1 = System.Text.Encoding.UTF8.GetBytes(macode)  '网卡地址的utf8数组
            u2 = sha1.ComputeHash(u1)                        'utf数组的hash值
            result = Convert.ToBase64String(u2)
            macode1 = Mid(result, 1, 8)
            fileinfo = My.Computer.FileSystem.GetFileInfo(Application.StartupPath & "\visual_telnet.exe").Length().ToString()
            Dim fl() As Byte
            fl = My.Computer.FileSystem.ReadAllBytes(Application.StartupPath & "\visual_telnet.exe")
            fileinfo = Convert.ToBase64String(fl)
            u1 = System.Text.Encoding.UTF8.GetBytes(fileinfo)  'utf8数组
            u2 = sha1.ComputeHash(u1)                          'utf8hash值
            result = Convert.ToBase64String(u2)
            fileinfo1 = Mid(result, 1, 8)
            data = macode1 + fileinfo1

            ' A matching code clears shiyong and skips all the trial checks below.
            If String.Compare(yonghu, data) = 0 Then
                shiyong = False
                Exit Sub
            Else
                yonghu = ""
                data = ""
            End If
        End If
        shiyong = True
        ' A "sorry" marker, in the file or in the setting, means an earlier check failed; the menu
        ' and toolbar are disabled and the dialog is shown modally.
        If My.Computer.FileSystem.FileExists(Environment.SystemDirectory & "\vtelsor.dll") Or My.Settings.vtelsor = "sorry" Then
            Dim p As New Formzhuce
            Me.MenuStrip1.Enabled = False
            Me.ToolStrip1.Enabled = False
            p.ShowDialog()
        Else
            Dim k1, k2, kd As Integer
            Dim x, ame As String
            Dim exists As Boolean
            Dim xiaoshu As Single
            k2 = 13
            exists = False
            ' When the counter file is absent and the setting still holds 98650, the else branch
            ' writes 98650 to both places. Otherwise the stored counter is validated.
            If My.Computer.FileSystem.FileExists(Environment.SystemDirectory & "\vtelcis.dll") Or My.Settings.vtelci <> "98650" Then
                ame = My.User.Name
                Try
                    x = My.Computer.FileSystem.ReadAllText(Environment.SystemDirectory & "\vtelcis.dll")
                    k1 = Val(x)
                Catch ex As Exception
                    k1 = 13
                End Try
                Try
                    k2 = Val(My.Settings.vtelci)
                Catch ex As Exception
                    k2 = 13
                End Try
                ' The file value wins unless it is the fallback 13, in which case the setting is
                ' used.
                If k1 <> k2 And k1 <> 13 Then
                    k2 = k1
                End If

                ' kd is k2 / 1973 rounded to an integer, and xiaoshu keeps the difference, so it
                ' is zero only for exact multiples. Example: 96677 / 1973 = 49 passes; 1000 / 1973
                ' ≈ 0.507 leaves -0.493 and fails. Values above 98650 or below zero also fail, so
                ' -1973, reached after 51 closes from 98650, fails.
                kd = k2 / 1973
                xiaoshu = k2 / 1973
                xiaoshu = xiaoshu - kd
                If xiaoshu <> 0 Or (k2 > 98650) Or (k2 < 0) Then

                    ' On failure the "sorry" marker is written to both the file and the setting,
                    ' so later loads take the branch at the top.
                    Try
                        My.Computer.FileSystem.WriteAllText(Environment.SystemDirectory & "\vtelsor.dll", "sorry", False)
                    Catch ex As Exception

                    End Try

                    My.Settings.vtelsor = "sorry"
                    My.Settings.Save()
                    Dim p As New Formzhuce
                    Me.MenuStrip1.Enabled = False
                    Me.ToolStrip1.Enabled = False
                    p.ShowDialog()
                End If
            Else
                Try
                    My.Computer.FileSystem.WriteAllText(Environment.SystemDirectory & "\vtelcis.dll", "98650", False)
                    My.Settings.vtelci = "98650"
                    My.Settings.Save()
                Catch ex As Exception


                End Try

            End If
        End If

    End Sub

    ''' <summary>
    ''' Parses "ip route" lines from RichTextBox1 into new rows of bsroute, after reloading the
    ''' static route table.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.StaticrouTableAdapter.Fill(Me.DataDataSet.staticrou)
        Dim drv As DataRowView
        Dim r, l, y, l1 As Integer
        Dim s1, s2, s3 As String
        ' temp.txt is removed first so the append below starts from an empty file.
        If My.Computer.FileSystem.FileExists(Application.StartupPath & "\temp.txt") Then

            My.Computer.FileSystem.DeleteFile(Application.StartupPath & "\temp.txt", FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
        End If

        My.Computer.FileSystem.WriteAllText(Application.StartupPath + "\temp.txt", Me.RichTextBox1.Text, True)
        Dim sr As New System.IO.StreamReader(Application.StartupPath & "\temp.txt")
        Do While (Not sr.EndOfStream)
            s1 = sr.ReadLine
            ' For a line "ip route D M N", r = 9 skips the prefix, leaving "D M N". InStr is
            ' 1-based and Substring is 0-based, so for the first space at position l, Substring(0,
            ' l - 1) is the text before it and Substring(l, y - l) is the text after it. The steps
            ' give des "D", then mask "M", then "N" as the rest.
            If s1.StartsWith("ip route ") Then
                y = Len(s1)
                r = 9
                l = y - r
                s2 = s1.Substring(r, l)
                s3 = s2
                l = InStr(s2, " ")
                s3 = s2
                s2 = s2.Substring(0, l - 1)
                y = Len(s3)
                l1 = y - l
                s3 = s3.Substring(l, l1)
                ' Each matching line adds a new row and makes it current, so the fields set below
                ' go into that row.
                Me.bsroute.AddNew()
                Me.bsroute.MoveLast()
                drv = Me.bsroute.Current
                drv.Row("type") = "静态路由"
                drv.Row("des") = s2
                l = InStr(s3, " ")
                s2 = s3
                s2 = s2.Substring(0, l - 1)
                y = Len(s3)
                l1 = y - l
                s3 = s3.Substring(l, l1)
                drv.Row("mask") = s2

                l = InStr(s3, " ")
                ' Without another space the remaining text is the whole next hop. Any further
                ' words after it, such as in "N X", are left out and "next" gets "N".
                If l = 0 Then
                    s2 = s3
                    drv.Row("next") = s2
                Else
                    s2 = s3
                    s2 = s2.Substring(0, l - 1)
                    y = Len(s3)
                    l1 = y - l
                    s3 = s3.Substring(l, l1)
                    drv.Row("next") = s2
                End If

            End If

        Loop
        sr.Close()

    End Sub

    ''' <summary>
    ''' Same login sequence as Button4_Click on the second host, but runs "sh ip route" and shows
    ''' the routing table in RichTextBox1.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim i As Integer = 1
        Dim directory, msg, returnmsg, recvmsg As String
        directory = ""
        returnmsg = ""
        recvmsg = ""

        msg = "plink -telnet 10.20.10.253 "
        Dim myProcess As New Process
        myProcess.StartInfo.FileName = "cmd.exe"
        myProcess.StartInfo.UseShellExecute = False
        myProcess.StartInfo.RedirectStandardInput = True
        myProcess.StartInfo.RedirectStandardOutput = True
        myProcess.StartInfo.RedirectStandardError = True
        myProcess.StartInfo.CreateNoWindow = True
        myProcess.Start()
        myProcess.StandardInput.WriteLine("I:")
        myProcess.StandardInput.WriteLine("cd\vision_console\vision_console")
        myProcess.StandardInput.WriteLine(msg)
        recvmsg = ""
        Do Until (recvmsg.ToLower.Contains("User Access Verification".ToLower))
            Application.DoEvents()
            recvmsg = myProcess.StandardOutput.ReadLine()
            returnmsg = returnmsg + recvmsg + vbCrLf
        Loop
        recvmsg = ""
        Do Until (recvmsg.ToLower.Contains("password:"))
            i += 1
            Application.DoEvents()
            recvmsg = recvmsg + Convert.ToChar(myProcess.StandardOutput.Read())
            Application.DoEvents()
        Loop
        myProcess.StandardInput.WriteLine("ROUTER_B_PASSWORD")
        returnmsg = ""
        recvmsg = ""
        Do Until (recvmsg.ToLower.Contains(">"))
            Application.DoEvents()
            recvmsg = myProcess.StandardOutput.ReadLine
            returnmsg = returnmsg & recvmsg
        Loop
        myProcess.StandardInput.WriteLine("en")
        recvmsg = ""
        Do Until (recvmsg.ToLower.Contains("password:"))
            Application.DoEvents()
            recvmsg = recvmsg + Convert.ToChar(myProcess.StandardOutput.Read())
        Loop
        returnmsg += "enable" + vbCrLf
        myProcess.StandardInput.WriteLine("ENABLE_PASSWORD")
        recvmsg = ""
        Do Until (recvmsg.ToLower.Contains("#"))
            Application.DoEvents()
            recvmsg = myProcess.StandardOutput.ReadLine
        Loop

        myProcess.StandardInput.WriteLine("terminal length  0")
        recvmsg = ""
        Do Until (recvmsg.ToLower.Contains("#"))
            Application.DoEvents()
            recvmsg = myProcess.StandardOutput.ReadLine
        Loop
        myProcess.StandardOutput.ReadLine()
        myProcess.StandardInput.WriteLine("sh ip route")
        myProcess.StandardOutput.ReadLine()
        recvmsg = ""
        Do Until (recvmsg.ToLower.Contains("#"))
            Application.DoEvents()
            recvmsg = myProcess.StandardOutput.ReadLine
            returnmsg = returnmsg & recvmsg + vbCrLf
        Loop
        RichTextBox1.Text = returnmsg
        ' The first exit ends the session and the second the shell, before the handle is closed.
        myProcess.StandardInput.WriteLine("exit")
        myProcess.StandardInput.WriteLine("exit")
        myProcess.Close()
    End Sub

End Class
