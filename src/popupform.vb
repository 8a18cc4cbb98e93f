' Shows one policy's route-map setup as a tree and lets the user rewrite or delete a single
' route-map entry through a redirected cmd.exe session. The load and reload routines split the
' shared policysetting text on carriage returns. Each "route-map" line becomes a top-level node,
' and the lines after it become its children until a "!" line. A node click sets currentnode,
' Button1 puts the selected entry's header in currentnodetxt and its body in TextBox1, and Button3
' sends that text back, while Button2 only negates the header and removes the node. Both writers
' start Form1's background worker, send constr, wait for echoed marker lines, save the "sh run"
' output to txt_showrunning.txt and append the audit text built in rz to log.txt.
Imports System.Net
Public Class popupform

    ''' <summary>
    ''' Disposes the form as soon as it has closed, so its controls and data components are released
    ''' along with it.
    ''' </summary>
    Private Sub popupform_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dispose()
    End Sub

    ''' <summary>
    ''' Emptying the tree on close drops the nodes built from policysetting before FormClosed
    ''' disposes the form.
    ''' </summary>
    Private Sub popupform_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        TreeView1.Nodes.Clear()
    End Sub

    ''' <summary>
    ''' Builds the tree with the same parse as reload and also fills the log table and sets the
    ''' button state. For example, with policyname "P1" the line "route-map P1 permit 10" becomes
    ''' the key "10", and that full line becomes the first child of node "10".
    ''' </summary>
    Private Sub popupform_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.LogTableAdapter.Fill(Me.DataDataSet.log)
        Dim fugeton As Boolean = False
        Dim sname As String
        ' Splitting only on Cr leaves a leading Lf on each following line; Trim removes it from
        ' headers, but child text keeps it.
        For Each s As String In policysetting.Split(ControlChars.Cr)
            Dim sline As String = s
            ' A "!" line ends the current entry, so later lines are ignored until the next
            ' route-map header.
            If s.ToLower.Contains("!") Then
                fugeton = False
            End If
            If s.ToLower.Contains("route-map") Then
                fugeton = True
                s = s.Replace("route-map", "")
                s = s.Replace(policyname, "")
                s = s.Replace(" deny ", "")
                s = s.Replace(" permit ", "")

                s = s.Trim()
                sname = s
                TreeView1.Nodes.Add(sname, sname)
                TreeView1.Nodes(sname).Nodes.Add(sline, sline)
            Else
                If fugeton = True Then
                    ' Blank or whitespace-only lines inside an entry add no child nodes.
                    If (sline.Trim.Length <> 0) Then
                        ' Children are added under the entry whose key was set by the most recent
                        ' header, found through Nodes(sname).
                        TreeView1.Nodes(sname).Nodes.Add(sline, sline)
                    End If
                End If
            End If
        Next
        TreeView1.ExpandAll()
        TreeView1.EndUpdate()
        System.Windows.Forms.Application.DoEvents()
        ' This needs at least one route-map header in policysetting, because the first top-level
        ' node becomes the default selection.
        currentnode = TreeView1.Nodes(0)
        GroupBox1.Visible = False
        ' The readon flag alone decides whether the edit and delete buttons can be used.
        If readon = True Then
            Button1.Enabled = True
            Button2.Enabled = True
        Else
            Button1.Enabled = False
            Button2.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the tree from policysetting after Button3 has refreshed it. Clearing the tree first
    ''' keeps the old keys out of the lookups, and unlike Load this leaves the buttons and the log
    ''' table alone.
    ''' </summary>
    Private Sub reload()
        Dim sname As String
        TreeView1.Nodes.Clear()
        Dim fugeton As Boolean = False
        For Each s As String In policysetting.Split(ControlChars.Cr)
            Dim sline As String = s
            If s.ToLower.Contains("!") Then
                fugeton = False
            End If
            If s.ToLower.Contains("route-map") Then
                fugeton = True
                s = s.Replace("route-map", "")
                s = s.Replace(policyname, "")
                s = s.Replace(" deny ", "")
                s = s.Replace(" permit ", "")

                s = s.Trim()
                sname = s
                TreeView1.Nodes.Add(sname, sname)
                TreeView1.Nodes(sname).Nodes.Add(sline, sline)
            Else
                If fugeton = True Then
                    If (sline.Trim.Length <> 0) Then
                        TreeView1.Nodes(sname).Nodes.Add(sline, sline)
                    End If

                End If

            End If
        Next
        TreeView1.ExpandAll()
        TreeView1.EndUpdate()
        System.Windows.Forms.Application.DoEvents()
        currentnode = TreeView1.Nodes(0)
        GroupBox1.Visible = False


    End Sub

    ''' <summary>
    ''' Any click selects the node and hides the editor, so an edit in progress must be reopened
    ''' with Button1.
    ''' </summary>
    Private Sub TreeView1_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
        currentnode = e.Node

        GroupBox1.Visible = False

    End Sub

    ''' <summary>
    ''' Works from the entry whether a header node or one of its lines was clicked. The first child,
    ''' which is always the full route-map line added by the parse, becomes currentnodetxt and the
    ''' label. Every later child is joined with CrLf into TextBox1, so children header, "match ip
    ''' address 1" and "set metric 5" give a two-line text box.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If currentnode Is Nothing Then
            Exit Sub
        End If
        GroupBox1.Visible = True
        TextBox1.Text = ""
        Dim n As Integer = 0
        Dim zn As TreeNode
        If currentnode.Level > 0 Then
            zn = currentnode.Parent
        Else
            zn = currentnode
        End If

        For Each c As TreeNode In zn.Nodes
            If n = 0 Then
                Label1.Text = "当前节点：" + c.Text
                currentnodetxt = c.Text
            End If
            If n > 0 Then
                TextBox1.Text = TextBox1.Text + c.Text + vbCrLf
            End If
            n = n + 1
        Next


    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' The button stays disabled during the write because the DoEvents calls below would
        ' otherwise let it be clicked again.
        Button3.Enabled = False
        Me.Cursor = System.Windows.Forms.Cursors.AppStarting
        Label13.Visible = True
        Label13.Text = "正在写入请稍候！"
        System.Windows.Forms.Application.DoEvents()
        Dim s As String = ""
        Dim entireoutput As String = ""
        ' A hidden shell with redirected input and output carries the whole session; commands are
        ' written to stdin and replies are read line by line.
        p_Test = New System.Diagnostics.Process()
        p_Test.StartInfo.FileName = "cmd.exe"
        p_Test.StartInfo.UseShellExecute = False
        p_Test.StartInfo.WorkingDirectory = System.Windows.Forms.Application.StartupPath
        p_Test.StartInfo.RedirectStandardInput = True
        p_Test.StartInfo.RedirectStandardOutput = True
        p_Test.StartInfo.RedirectStandardError = True
        p_Test.StartInfo.CreateNoWindow = True
        System.Environment.CurrentDirectory = System.Windows.Forms.Application.StartupPath
        success1 = False
        timeout1 = False
        ' The audit record holds the time, user, first local address, host and the commands sent,
        ' and it is only written to log.txt at the end.
        rz = "日期：" + Format(Now, "yyyy-MM-dd HH:mm:ss") + "  "
        rz = rz + "登录用户：" + usernow + "  " + "登录用户IP：" + System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName()).AddressList(0).ToString() + "  "
        rz = rz + "登录主机：" + hostip + "  "
        rz = rz + "操作命令：" + vbCrLf
        rz = rz + "conf t" + vbCrLf
        rz = rz + "no " + currentnodetxt + vbCrLf
        Try
            ' RunWorkerAsync throws while the worker is still busy from a previous write, so that
            ' case is shown as "retry later", before the shell is started.
            Form1.BackgroundWorker1.RunWorkerAsync()
        Catch ex As Exception
            MsgBox("系统写入间隔时间过短，请5秒后重试。")

            Label13.Visible = False
            Me.Cursor = System.Windows.Forms.Cursors.Arrow
            Button3.Enabled = True
            Exit Sub
        End Try
        ' constr is the shell's first input line, and every later command depends on the session
        ' it opens.
        p_Test.Start()
        p_Test.StandardInput.WriteLine(constr)


        s = ""
        ' The marker command is sent after "show version", so the loop reads until the marker text
        ' comes back and all earlier output has been consumed. Each ReadLine blocks until a line
        ' or end of stream; Nothing or the timeout1 flag ends the attempt and clears constr, which
        ' forces a new connection.
        p_Test.StandardInput.Write("show version" + vbCr)
        p_Test.StandardInput.Write("show hello_dalvezo_version" + vbCr)
        Do While Not (s.ToLower.Contains("hello_dalvezo_version"))
            System.Windows.Forms.Application.DoEvents()
            s = p_Test.StandardOutput.ReadLine()
            If timeout1 Or s Is Nothing Then
                MsgBox("连接超时失败,请重新建立连接。")
                constr = ""
                Form1.BackgroundWorker1.CancelAsync()
                Me.Cursor = System.Windows.Forms.Cursors.Arrow
                Label13.Visible = False
                Button3.Enabled = True
                Exit Sub
            End If
        Loop
        ' success1 is raised only after the version marker has been read.
        success1 = True
        Dim cmd As String
        ' The existing entry is negated first, then the header and edited body are entered again,
        ' so the entry is rebuilt from the text box contents.
        cmd = "no " + currentnodetxt
        ' The stored header text can carry Cr or Lf from the Cr-only split, and a stray break
        ' would split the command in two.
        cmd = cmd.Replace(vbCr, "")
        cmd = cmd.Replace(vbLf, "")
        p_Test.StandardInput.Write("conf t" + vbCr)
        p_Test.StandardInput.Write(cmd + vbCr)
        cmd = currentnodetxt
        cmd = cmd.Replace(vbCr, "")
        cmd = cmd.Replace(vbLf, "")
        p_Test.StandardInput.Write(cmd + vbCr)
        Dim s1 As String
        s1 = TextBox1.Text
        rz = rz + s1 + vbCrLf
        ' The text box is written in one piece, and its CrLf separators turn each body line into
        ' its own command before "end".
        p_Test.StandardInput.Write(s1 + vbCr)
        p_Test.StandardInput.Write("end" + vbCr)
        ' Output is skipped until the second marker, which shows that the configuration commands
        ' have been echoed.
        p_Test.StandardInput.Write("sh hello_dalvezo_sh_running" + vbCr)
        Do While Not (s.ToLower.Contains("hello_dalvezo_sh_running"))
            System.Windows.Forms.Application.DoEvents()
            s = p_Test.StandardOutput.ReadLine()
            If s Is Nothing Then sessionlost() : Exit Sub
        Loop
        ' The full running configuration is collected until its end marker, and the marker line is
        ' included in entireoutput.
        p_Test.StandardInput.WriteLine("terminal length  0")
        p_Test.StandardInput.Write("sh run" + vbCr)
        p_Test.StandardInput.Write("sh hello_dalvezo_show_running_end" + vbCr)
        s = ""
        entireoutput = ""
        Do While Not (s.ToLower.Contains("hello_dalvezo_show_running_end"))
            System.Windows.Forms.Application.DoEvents()
            s = p_Test.StandardOutput.ReadLine()
            If s Is Nothing Then sessionlost() : Exit Sub
            entireoutput = entireoutput + s + vbCrLf
        Loop
        ' txt_showrunning.txt is replaced each time, so it holds only the latest "sh run" output.
        If My.Computer.FileSystem.FileExists(System.Windows.Forms.Application.StartupPath + "\txt_showrunning.txt") Then
            My.Computer.FileSystem.DeleteFile(System.Windows.Forms.Application.StartupPath + "\txt_showrunning.txt")
        End If

        My.Computer.FileSystem.WriteAllText(System.Windows.Forms.Application.StartupPath + "\txt_showrunning.txt", entireoutput, False)
        p_Test.StandardInput.WriteLine("exit")
        p_Test.StandardInput.WriteLine("exit")
        p_Test.StandardInput.WriteLine("exit")
        p_Test.StandardInput.WriteLine("exit")

        p_Test.Close()
        p_Test.Dispose()
        ' The policy list is reloaded and the binding source is positioned on this policy by name,
        ' so its "setting" column refreshes policysetting before reload redraws the tree.
        Form_policy.getpolicy()
        Form_policy.bs.Position = Form_policy.bs.Find("name", policyname)
        Dim rowView As DataRowView = Form_policy.bs.Current
        policysetting = rowView.Row("setting")
        reload()

        Button3.Enabled = True
        Me.Cursor = System.Windows.Forms.Cursors.Arrow
        Label13.Visible = False

        ' The log is appended only here, so the early exits for timeout or a lost session record
        ' nothing.
        My.Computer.FileSystem.WriteAllText(System.Windows.Forms.Application.StartupPath + "\log.txt", rz, True)
    End Sub

    ''' <summary>
    ''' Deletes the whole selected entry by sending "no" plus its header line, which is the entry's
    ''' first child. The header is read before any connection is made, so the log and the command
    ''' both use it.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Cursor = System.Windows.Forms.Cursors.AppStarting
        GroupBox1.Visible = False
        Label13.Visible = True
        Label13.Text = "正在写入请稍候！"
        System.Windows.Forms.Application.DoEvents()
        Dim s As String = ""
        Dim zn1 As String
        Dim entireoutput As String = ""
        ' With nothing selected, for example right after a previous delete, the busy indicators
        ' are undone and nothing is sent.
        If currentnode Is Nothing Then
            Me.Cursor = System.Windows.Forms.Cursors.Arrow
            Label13.Visible = False
            Exit Sub
        End If
        Dim zn As TreeNode
        If currentnode.Level > 0 Then
            zn = currentnode.Parent
        Else
            zn = currentnode
        End If
        zn1 = zn.Nodes(0).Text
        rz = "日期：" + Format(Now, "yyyy-MM-dd HH:mm:ss") + "  "
        rz = rz + "登录用户：" + usernow + "  " + "登录用户IP：" + System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName()).AddressList(0).ToString() + "  "
        rz = rz + "登录主机：" + hostip + "  "
        rz = rz + "操作命令：" + vbCrLf
        rz = rz + "conf t" + vbCrLf
        rz = rz + zn1 + vbCrLf
        p_Test = New System.Diagnostics.Process()
        p_Test.StartInfo.FileName = "cmd.exe"
        p_Test.StartInfo.UseShellExecute = False
        p_Test.StartInfo.WorkingDirectory = System.Windows.Forms.Application.StartupPath
        p_Test.StartInfo.RedirectStandardInput = True
        p_Test.StartInfo.RedirectStandardOutput = True
        p_Test.StartInfo.RedirectStandardError = True
        p_Test.StartInfo.CreateNoWindow = True
        System.Environment.CurrentDirectory = System.Windows.Forms.Application.StartupPath
        success1 = False
        timeout1 = False
        Try
            Form1.BackgroundWorker1.RunWorkerAsync()
        Catch ex As Exception
            MsgBox("系统写入间隔时间过短，请5秒后重试。")
            Me.Cursor = System.Windows.Forms.Cursors.Arrow
            Label13.Visible = False
            Exit Sub
        End Try
        p_Test.Start()
        p_Test.StandardInput.WriteLine(constr)

        s = ""
        p_Test.StandardInput.Write("show version" + vbCr)
        p_Test.StandardInput.Write("show hello_dalvezo_version" + vbCr)
        Do While Not (s.ToLower.Contains("hello_dalvezo_version"))
            System.Windows.Forms.Application.DoEvents()
            s = p_Test.StandardOutput.ReadLine()
            If timeout1 Or s Is Nothing Then
                MsgBox("连接超时失败,请重新建立连接。")
                constr = ""
                Form1.BackgroundWorker1.CancelAsync()
                Me.Cursor = System.Windows.Forms.Cursors.Arrow
                Label13.Visible = False
                Exit Sub
            End If
        Loop
        success1 = True
        p_Test.StandardInput.Write("conf t" + vbCr)
        ' For a header "route-map P1 permit 10" this sends "no route-map P1 permit 10", with line
        ' breaks removed.
        zn1 = "no " + zn1
        zn1 = zn1.Replace(vbCr, "")
        zn1 = zn1.Replace(vbLf, "")

        p_Test.StandardInput.Write(zn1 + vbCr)
        p_Test.StandardInput.Write("end" + vbCr)
        p_Test.StandardInput.Write("sh hello_dalvezo_sh_running" + vbCr)
        ' The log stores the cleaned negated command rather than the raw header.
        rz = rz + zn1 + vbCrLf
        s = ""
        entireoutput = ""
        Do While Not (s.ToLower.Contains("hello_dalvezo_sh_running"))
            System.Windows.Forms.Application.DoEvents()
            s = p_Test.StandardOutput.ReadLine()
            If s Is Nothing Then sessionlost() : Exit Sub
            entireoutput = entireoutput + s + vbCrLf
        Loop
        p_Test.StandardInput.WriteLine("terminal length  0")
        p_Test.StandardInput.Write("sh run" + vbCr)
        p_Test.StandardInput.Write("sh hello_dalvezo_show_running_end" + vbCr)
        s = ""
        entireoutput = ""
        Do While Not (s.ToLower.Contains("hello_dalvezo_show_running_end"))
            System.Windows.Forms.Application.DoEvents()
            s = p_Test.StandardOutput.ReadLine()
            If s Is Nothing Then sessionlost() : Exit Sub
            entireoutput = entireoutput + s + vbCrLf
        Loop
        If My.Computer.FileSystem.FileExists(System.Windows.Forms.Application.StartupPath + "\txt_showrunning.txt") Then
            My.Computer.FileSystem.DeleteFile(System.Windows.Forms.Application.StartupPath + "\txt_showrunning.txt")
        End If
        My.Computer.FileSystem.WriteAllText(System.Windows.Forms.Application.StartupPath + "\txt_showrunning.txt", entireoutput, False)
        p_Test.StandardInput.WriteLine("exit")
        p_Test.StandardInput.WriteLine("exit")
        p_Test.StandardInput.WriteLine("exit")
        p_Test.StandardInput.WriteLine("exit")

        p_Test.Close()
        p_Test.Dispose()
        ' The node is removed locally instead of rebuilding from policysetting, and clearing
        ' currentnode makes both buttons do nothing until another node is clicked.
        Form_policy.getpolicy()
        zn.Remove()
        currentnode = Nothing
        Me.Cursor = System.Windows.Forms.Cursors.Arrow
        Label13.Visible = False


        My.Computer.FileSystem.WriteAllText(System.Windows.Forms.Application.StartupPath + "\log.txt", rz, True)
    End Sub

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        ' The menu item opens the same editor as Button1.
        Button1.PerformClick()
    End Sub

    ''' <summary>
    ''' The session ended before its marker: the form is given back and a new connection asked for.
    ''' </summary>
    Private Sub sessionlost()
        MsgBox("连接失败，请重新建立连接")
        ' Clearing constr here, as on timeout, means the next write must use a newly set
        ' connection string.
        constr = ""
        Me.Cursor = System.Windows.Forms.Cursors.Arrow
        Label13.Visible = False
        Button3.Enabled = True
        p_Test.Close()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Closing runs FormClosing, which clears the tree, and then FormClosed, which disposes the
        ' form.
        Me.Close()
    End Sub


End Class
