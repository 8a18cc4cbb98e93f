Imports System.Net
''' <summary>
''' Settings of the interface chosen in the main window's grid (current_int). The edited lines
''' are written under "int current_int"; the device's block then replaces the row's setting.
''' rz holds the operation for the caller's log, and stays empty when nothing is written.
''' </summary>
Public Class Form_int_edit

    ''' <summary>
    ''' Clearing rz first means a dialog closed without writing hands nothing to the log, and the
    ''' write button follows readon, which the login window copies from the user's row.
    ''' </summary>
    Private Sub Form_int_edit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        rz = ""
        Label1.Text = "端口：" & current_int
        TextBox1.Text = current_int_setting
        Button1.Enabled = readon
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' An empty constr means there is no session, which is also how the timeout branch below
        ' leaves it.
        If constr = "" Then MsgBox("请重新建立连接。") : Exit Sub
        Me.Cursor = Cursors.AppStarting
        Label13.Text = "正在写入请稍候！"
        Label13.Visible = True
        ' DoEvents lets the label and cursor repaint before the reads below hold the UI thread.
        Application.DoEvents()
        p_Test = New Process()
        p_Test.StartInfo.FileName = "cmd.exe"
        p_Test.StartInfo.UseShellExecute = False
        p_Test.StartInfo.WorkingDirectory = Application.StartupPath
        p_Test.StartInfo.RedirectStandardInput = True
        p_Test.StartInfo.RedirectStandardOutput = True
        p_Test.StartInfo.RedirectStandardError = True
        p_Test.StartInfo.CreateNoWindow = True
        Environment.CurrentDirectory = Application.StartupPath
        ' Both flags are reset before the worker starts, so values left by an earlier write cannot
        ' end this one.
        success1 = False
        timeout1 = False
        p_Test.Start()
        Try
            ' RunWorkerAsync throws while the worker is still busy with an earlier run, which the
            ' message reports as writing too soon.
            Form1.BackgroundWorker1.RunWorkerAsync()
        Catch ex As Exception
            MsgBox("系统写入间隔时间过短，请5秒后重试。")
            Me.Cursor = Cursors.Arrow
            Label13.Visible = False
            Exit Sub
        End Try
        Dim lines As String = ""
        ' Blank and whitespace-only lines are dropped, and each kept line gets a vbNewLine; for
        ' example "a", " ", "b" becomes "a" & vbNewLine & "b" & vbNewLine.
        For Each line As String In TextBox1.Lines
            If line.Trim <> "" Then lines &= line & vbNewLine
        Next
        rz = "日期：" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "  " & "登录用户：" & usernow & "  登录用户IP：" & Dns.GetHostEntry(Dns.GetHostName()).AddressList(0).ToString() & "  "
        rz &= "登录主机：" & hostip & "  "
        rz &= "操作命令：" & vbNewLine & "conf t" & vbNewLine & "int " & current_int & vbNewLine & lines

        ' Only the connection command ends with WriteLine; each device command after it ends with
        ' a bare vbCr, and the edited lines are converted to that ending too.
        p_Test.StandardInput.WriteLine(constr)
        p_Test.StandardInput.Write("conf t" & vbCr)
        p_Test.StandardInput.Write("int " & current_int & vbCr)
        p_Test.StandardInput.Write(lines.Replace(vbNewLine, vbCr))
        p_Test.StandardInput.Write("end" & vbCr)
        p_Test.StandardInput.Write("show run interface " & current_int & vbCr)
        ' The echo of this command is the marker that ends the read loop below.
        p_Test.StandardInput.Write("sh end_dalvezo" & vbCr)
        ' As in the main window: the lines after the first "!" are the interface's block.
        Dim tmline1 As String = ""
        Dim begin As Boolean = False
        current_int_setting = ""
        ' For output "x", "!", "a", "b", "!", "c", then the marker line, the setting becomes "a",
        ' "b", "c": begin stays true after the first "!", and lines holding "!" or "dalvezo" are
        ' skipped.
        While tmline1.Contains("sh end_dalvezo") = False
            tmline1 = p_Test.StandardOutput.ReadLine()
            ' timeout1 is checked after each line, so a timeout clears constr and rz and leaves
            ' the grid row untouched.
            If timeout1 = True Then
                MsgBox("连接超时失败,请重新建立连接。")
                constr = ""
                rz = ""
                Form1.BackgroundWorker1.CancelAsync()
                Me.Cursor = Cursors.Arrow
                Label13.Visible = False
                Exit Sub
            End If
            If tmline1.Contains("!") Then begin = True
            If begin = True And tmline1.Contains("dalvezo") = False And tmline1.Contains("!") = False Then
                current_int_setting += tmline1 & vbNewLine
            End If
        End While
        success1 = True
        p_Test.StandardInput.WriteLine("exit")
        p_Test.StandardInput.WriteLine("exit")
        p_Test.Close()
        p_Test.Dispose()

        ' The row and the text box take the device's own reply, not the typed lines.
        dv_int.Row("setting") = current_int_setting
        TextBox1.Text = current_int_setting
        Me.Cursor = Cursors.Arrow
        Label13.Visible = False
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
