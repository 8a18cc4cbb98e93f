''' <summary>
''' Dialog that adds an access list to the connected device and then refreshes the saved running
''' configuration. Button1_Click checks the name against Form1.bsacl and builds a hidden cmd.exe
''' process in the shared p_Test. It starts Form1.BackgroundWorker1 alongside that process, sends
''' the shared constr and then device commands, and uses echoed marker commands to tell when each
''' stage's output is complete. After the final marker it rewrites txt_showrunning.txt, calls
''' Form1.getacl and appends the command log kept in rz to log.txt. sessionlost and the timeout
''' branch instead clear constr and give the dialog back.
''' </summary>
Public Class form_addacl
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim i As Integer
        ' Controls are disabled and the label shown, then DoEvents repaints them before the
        ' blocking work starts.
        Button1.Enabled = False
        Me.Cursor = Cursors.AppStarting
        Label13.Visible = True
        Label13.Text = "正在写入请稍侯！"
        Application.DoEvents()

        ' Every row in bsacl is checked from the first, comparing names case-insensitively, so
        ' "ACL1" and "acl1" count as the same name.
        Form1.bsacl.MoveFirst()
        For i = 1 To Form1.bsacl.Count

            Dim dv_acl As DataRowView = DirectCast(Form1.bsacl.Current, DataRowView)
            If TextBox1.Text.ToLower = dv_acl.Row("name").ToString.ToLower Then
                MsgBox("存在该acl名称或编号。")
                Button1.Enabled = True
                Me.Cursor = Cursors.Arrow
                Label13.Visible = False
                Exit Sub
            End If
            Form1.bsacl.MoveNext()
        Next
        ' With RadioButton1 unticked the ACL is numbered, so its name must pass IsNumeric.
        If RadioButton1.Checked = False And IsNumeric(TextBox1.Text) = False Then
            MsgBox("非命名ACL名称只能是数字。")
            Label13.Visible = False
            Button1.Enabled = True
            Me.Cursor = Cursors.Arrow
            Exit Sub
        End If
        ' The log header holds the time, the user, the first address that the local host name
        ' resolves to, and the host; the commands sent are appended below it.
        rz = "日期：" & Format(Now(), "yyyy-MM-dd HH:mm:ss") & "  " & "登录用户：" & usernow & "  " & "登录用户IP：" & System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName).AddressList(0).ToString() & "  "
        rz = rz & "登录主机：" & hostip & "  "
        rz = rz & "操作命令：" & vbCrLf


        rz = rz & "conf t" & vbCrLf

        ' cmd.exe runs without a window and with all three streams redirected, so commands are
        ' written to its input and replies are read line by line from its output.
        p_Test = New Process()
        p_Test.StartInfo.FileName = "cmd.exe"
        p_Test.StartInfo.UseShellExecute = False
        p_Test.StartInfo.WorkingDirectory = System.Windows.Forms.Application.StartupPath
        p_Test.StartInfo.RedirectStandardInput = True
        p_Test.StartInfo.RedirectStandardOutput = True
        p_Test.StartInfo.RedirectStandardError = True
        p_Test.StartInfo.CreateNoWindow = True
        System.Environment.CurrentDirectory = System.Windows.Forms.Application.StartupPath
        ' Both shared flags are reset before the worker starts; timeout1 is not set in this file
        ' and is polled in the read loop below.
        success1 = False
        timeout1 = False


        Try
            ' RunWorkerAsync throws while the worker is still busy from an earlier run, and the
            ' catch reports this before p_Test is ever started.
            Form1.BackgroundWorker1.RunWorkerAsync()
        Catch ex As Exception '不能连续操作，系统间隔的，防止点击过快，没有间隔导致混乱
            MsgBox("系统写入间隔时间过短，请5秒后重试。")
            Label13.Visible = False
            Button1.Enabled = True
            Me.Cursor = Cursors.Arrow
            Exit Sub
        End Try
        p_Test.Start()
        ' constr is written first; sessionlost and the timeout branch clear it, so the next
        ' attempt needs a new connection.
        p_Test.StandardInput.WriteLine(constr)

        Dim readstring As String = ""
        p_Test.StandardInput.Write("show version" & vbCr) ''会出现分页，空格设计为全设为0.
        p_Test.StandardInput.Write("show hello_dalvezo_version" & vbCr)
        ' Lines are read until one contains the marker, meaning the device has echoed the marker
        ' command sent after "show version".
        While readstring.ToLower.Contains("hello_dalvezo_version") = False  '（方法）

            Application.DoEvents()
            readstring = p_Test.StandardOutput.ReadLine

            ' The output ends without the marker when the session is gone.
            If timeout1 = True Or readstring Is Nothing Then
                MsgBox("连接超时失败,请重新建立连接。")
                constr = ""
                Form1.BackgroundWorker1.CancelAsync()
                Me.Cursor = Cursors.Arrow
                Button1.Enabled = True
                Label13.Visible = False
                p_Test.Close()
                Exit Sub
            End If
        End While
        ' success1 is set only once the marker has come back, before any configuration is sent.
        success1 = True


        p_Test.StandardInput.Write("conf t" & vbCr)

        Dim tcstring1 As String
        Dim tcstring2 As String
        ' Example: named, standard, name "web" gives "ip access-list standard web"; numbered "10"
        ' gives "access-list 10 permit  any"; "150" gives "access-list 150 permit  ip any any".
        ' Numbers from 1 to 99 take the first numbered form and all others the second.
        If RadioButton1.Checked = True Then
            tcstring1 = "ip access-list "
            If RadioButton3.Checked = True Then
                tcstring1 = tcstring1 & "standard "
            Else
                tcstring1 = tcstring1 & "extended "
            End If
            tcstring2 = tcstring1 & TextBox1.Text
        Else
            If Val(TextBox1.Text) < 100 And Val(TextBox1.Text) > 0 Then
                tcstring1 = "access-list "

                tcstring2 = tcstring1 & TextBox1.Text & " permit  any"
            Else
                tcstring1 = "access-list "
                tcstring2 = tcstring1 & TextBox1.Text & " permit  ip any any"
            End If
        End If

        ' The log keeps the command as built, while the copy that is sent has CR and LF stripped,
        ' so it goes out as one line ended by the single vbCr.
        rz = rz & tcstring2 & vbCrLf
        tcstring2 = tcstring2.Replace(vbCr, "")
        tcstring2 = tcstring2.Replace(vbLf, "")
        p_Test.StandardInput.Write(tcstring2 & vbCr)

        p_Test.StandardInput.Write("end" & vbCr)

        ' Paging is turned off and the begin marker sent; the loop below discards output until
        ' that marker's echo.
        p_Test.StandardInput.WriteLine("terminal length  0")
        p_Test.StandardInput.Write("sh hello_dalvezo_show_running_begin" & vbCr)


        readstring = ""
        While readstring.ToLower.Contains("hello_dalvezo_show_running_begin") = False  '（方法）
            Application.DoEvents()
            readstring = p_Test.StandardOutput.ReadLine
            If readstring Is Nothing Then sessionlost() : Exit Sub

        End While


        p_Test.StandardInput.WriteLine("terminal length  0")
        p_Test.StandardInput.Write("sh run" & vbCr)
        p_Test.StandardInput.Write("sh hello_dalvezo_show_running_end" & vbCr)
        p_Test.StandardInput.WriteLine("exit")
        p_Test.StandardInput.WriteLine("exit")
        p_Test.StandardInput.WriteLine("exit")
        p_Test.StandardInput.WriteLine("exit")
        readstring = ""
        Dim line As String
        line = ""
        ' Every line after the begin marker, up to and including the end marker line, is collected
        ' into readstring.
        While line.ToLower.Contains("hello_dalvezo_show_running_end") = False  '（方法）
            Application.DoEvents()
            line = p_Test.StandardOutput.ReadLine
            If line Is Nothing Then sessionlost() : Exit Sub
            readstring = readstring & line & vbCrLf

        End While


        ' The old file is deleted and the new text is written with append off, so the file holds
        ' only this run's output.
        If My.Computer.FileSystem.FileExists(Application.StartupPath & "\txt_showrunning.txt") = True Then
            My.Computer.FileSystem.DeleteFile(Application.StartupPath & "\txt_showrunning.txt")
        End If
        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\txt_showrunning.txt", readstring, False)

        p_Test.Close()
        p_Test.Dispose()
        ' getacl is called only after the file has been rewritten and p_Test closed.
        Form1.getacl()

        Button1.Enabled = True
        Me.Cursor = Cursors.Arrow
        Label13.Visible = False


        ' log.txt is appended to only here, so the early exits above leave it unchanged.
        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\log.txt", rz, True)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The session ended before its marker: the dialog is given back and a new connection asked for.
    ''' </summary>
    Private Sub sessionlost()
        MsgBox("连接失败，请重新建立连接")
        ' As in the timeout branch, clearing constr means the next attempt must be given a new
        ' connection.
        constr = ""
        Me.Cursor = Cursors.Arrow
        Button1.Enabled = True
        Label13.Visible = False
        p_Test.Close()
    End Sub

    Private Sub form_addacl_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

    Private Sub form_addacl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Fills the log table of this form's DataDataSet when the dialog opens.
        Me.LogTableAdapter.Fill(Me.DataDataSet.log)

    End Sub
End Class
