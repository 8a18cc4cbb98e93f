' Handles the main form's grid clicks, toolbar buttons and menu items for a device reached through
' a cmd.exe process. Interface and ACL changes start cmd.exe with redirected streams, write constr
' first, then lines ending in a carriage return, then a marker line whose echo tells the read
' loops where output ends; a log entry is then appended to log.txt. The shared field p_Test holds
' that process, and BackgroundWorker1 is started before each change, so a busy worker blocks a
' second one while timeout1 ends the read loops. cal_next_int and cal_buzzy_int turn addresses
' into bit strings with erjin-style code, match them against bsroute rows to set buzzy_int, and
' colour that interface's row in DataGridView2, which the Sorted handler colours again. showview
' and checkbutton keep one toolbar button checked and only the chosen controls visible.
Imports System.Net
Imports System.Net.NetworkInformation
Imports System.Management
Imports System.Runtime.InteropServices
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only column 7 and column 8 act. Column 7 sends shutdown or no shutdown for the current row's
    ''' interface, then rereads its running configuration and line protocol state; column 8 opens
    ''' Form_int_edit after current_int and current_int_setting are reloaded from
    ''' InterfaceBindingSource.Current.
    ''' </summary>
    Private Sub DataGridView2_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellContentClick
        Dim Formerstate As Boolean
        If e.ColumnIndex <> 7 And e.ColumnIndex <> 8 Then
            Return
        End If
        ' Nothing happens until kaishi_total is True.
        If Not (kaishi_total) Then Return
        dv_int = InterfaceBindingSource.Current
        current_int_setting = dv_int.Row("setting")
        current_int = dv_int.Row("interface")
        If e.ColumnIndex = 7 Then
            dv_int = InterfaceBindingSource.Current
            ' Formerstate keeps admin_boo as it was, and the readon, buzzy_int, busy worker and
            ' timeout exits write it back, so the row does not show a change that was never sent.
            Formerstate = dv_int.Row("admin_boo")
            If readon = False Then
                dv_int.Row("admin_boo") = Formerstate
                Exit Sub
            End If
            ' The interface in buzzy_int is refused with a message that changing it would drop the
            ' current link.
            If current_int = buzzy_int Then
                MsgBox("该端口为telnet通信端口，修改设置会断开当前链接，因此禁止修改。")
                dv_int.Row("admin_boo") = Formerstate
                Exit Sub
            End If
            ' An empty constr means the user must reconnect before any command is sent.
            If constr = "" Then MsgBox("请重新建立连接。") : Exit Sub
            p_Test = New Process()
            p_Test.StartInfo.FileName = "cmd.exe"
            p_Test.StartInfo.UseShellExecute = False
            p_Test.StartInfo.WorkingDirectory = Application.StartupPath

            ' All three streams are redirected so lines can be written to cmd.exe and its replies
            ' read one by one; CreateNoWindow keeps the console hidden.
            p_Test.StartInfo.RedirectStandardInput = True
            p_Test.StartInfo.RedirectStandardOutput = True
            p_Test.StartInfo.RedirectStandardError = True
            p_Test.StartInfo.CreateNoWindow = True
            Environment.CurrentDirectory = Application.StartupPath
            ' These must be reset before the run, because the first read loop below stops early on
            ' timeout1.
            success1 = False
            timeout1 = False
            Try
                ' RunWorkerAsync throws while the worker is still busy. This allows only one
                ' device operation at a time, and the user is asked to retry before cmd.exe is
                ' started.
                BackgroundWorker1.RunWorkerAsync()
            Catch ex As Exception
                MsgBox("系统写入间隔时间过短，请5秒后重试。")
                dv_int.Row("admin_boo") = Formerstate
                Me.Cursor = Cursors.Arrow
                Exit Sub
            End Try
            p_Test.Start()

            ' The log entry starts with the time, usernow, the first address DNS gives for this
            ' host and hostip; on a timeout exit it is never written.
            rz = "日期：" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "  " & "登录用户：" & usernow & "  登录用户IP：" & Dns.GetHostEntry(Dns.GetHostName()).AddressList(0).ToString() & "  "

            rz &= "登录主机：" & hostip & "  "



            rz &= "操作命令：" & vbNewLine & "conf t" & vbNewLine & "int " & current_int & vbNewLine


            ' constr is written first as a full command line, and every later line is written
            ' after it.
            p_Test.StandardInput.WriteLine(constr)

            ' A carriage return (vbCr) is the device's line ending, used instead of
            ' WriteLine's CR LF.
            p_Test.StandardInput.Write("conf t" & vbCr)
            p_Test.StandardInput.Write("int " & current_int & vbCr)
            ' A cell holding True leads to shutdown and admin_boo set to False; any other value
            ' leads to no shutdown and admin_boo set to True. The same command is added to the log
            ' text.
            If (Me.DataGridView2.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = True) Then
                p_Test.StandardInput.Write("shutdown " & vbCr)
                rz &= "shutdown " & vbNewLine

                dv_int.Row("admin_boo") = False
            Else
                p_Test.StandardInput.Write("no shutdown " & vbCr)
                rz &= "no shutdown " & vbNewLine
                dv_int.Row("admin_boo") = True
            End If
            ' The marker goes out as one more line, and the loop below reads until a line contains
            ' it.
            p_Test.StandardInput.Write("end_dalvezo" & vbCr)
            Dim tmline1 As String = ""

            While Not tmline1.Contains("end_dalvezo")


                tmline1 = p_Test.StandardOutput.ReadLine()

                ' The output ends without the marker when the session is gone.
                If timeout1 = True Or tmline1 Is Nothing Then

                    MsgBox("连接超时失败,请重新建立连接。")
                    constr = ""
                    BackgroundWorker1.CancelAsync()
                    Me.Cursor = Cursors.Arrow
                    dv_int.Row("admin_boo") = Formerstate
                    p_Test.Close()
                    Exit Sub
                End If
            End While
            tmline1 = ""
            ' current_int_setting is rebuilt from the configuration read next.
            current_int_setting = ""

            p_Test.StandardInput.Write("end" & vbCr)
            p_Test.StandardInput.Write("show run interface " & current_int & vbCr)

            ' The sh prefix is part of the marker line; the loop stops at the line that holds "sh
            ' end_dalvezo".
            p_Test.StandardInput.Write("sh end_dalvezo" & vbCr)
            Dim begin As Boolean = False
            While tmline1.Contains("sh end_dalvezo") = False
                tmline1 = p_Test.StandardOutput.ReadLine()
                ' Lines are kept from the first line containing "!" on, leaving out any line with
                ' "!" or "dalvezo". For example, the four lines "!", "interface X", " shutdown",
                ' "!" keep only the middle two, each followed by a new line.
                If tmline1.Contains("!") Then begin = True
                If begin = True And tmline1.Contains("dalvezo") = False And tmline1.Contains("!") = False Then
                    current_int_setting += tmline1 & vbNewLine
                End If

            End While
            ' success1 marks that the interface change and the configuration read both finished.
            success1 = True

            p_Test.StandardInput.Write("show  interface " & current_int & vbCr)
            p_Test.StandardInput.Write("sh end_dalvezo_shin" & vbCr)
            tmline1 = ""

            ' Reply lines are joined without separators until the shin marker shows up, so the
            ' phrase test below looks at the whole reply.
            While tmline1.Contains("end_dalvezo_shin") = False

                tmline1 += p_Test.StandardOutput.ReadLine
            End While

            ' The test is case-insensitive; any reply without "line protocol is up" sets stat_boo
            ' to False.
            If tmline1.ToLower.Contains("line protocol is up") Then
                dv_int.Row("stat_boo") = True
            Else
                dv_int.Row("stat_boo") = False

            End If

            p_Test.StandardInput.WriteLine("exit")
            p_Test.StandardInput.WriteLine("exit")
            p_Test.StandardInput.WriteLine("exit")
            p_Test.StandardInput.WriteLine("exit")

            p_Test.Close()
            p_Test.Dispose()

        End If
        ' For column 8, current_int_setting still holds the row's own setting, so the same text is
        ' written back.
        dv_int.Row("setting") = current_int_setting

        dv_int = InterfaceBindingSource.Current
        current_int_setting = dv_int.Row("setting")
        current_int = dv_int.Row("interface")
        If e.ColumnIndex = 8 Then
            Form_int_edit.ShowDialog()
        End If
        ' The text in rz is appended to log.txt after either column.
        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\log.txt", rz, True)
    End Sub
    Private Sub ToolStripButton7_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton7.Click
        ComboBox1.Text = "203.0.113.1"
        CheckBox1.Checked = True
        usernametext.Text = "netadmin"
        passwordtext.Text = "<PASSWORD>"
        enablepasswordtext.Text = "<PASSWORD>"
        btngetdata.PerformClick()
    End Sub
    ''' <summary>
    ''' Finds the route for this machine's own address: the first IPv4 address of the first adapter
    ''' becomes 32 bits and is matched against bsroute rows. If the matched next value holds a dot,
    ''' cal_buzzy_int looks up the route for that address; otherwise the value itself becomes
    ''' buzzy_int. On Error Resume Next lets any failing statement fall through to the next one.
    ''' </summary>
    Private Sub cal_next_int()
        On Error Resume Next
        Dim nas As NetworkInterface() = NetworkInterface.GetAllNetworkInterfaces
        ' Only the first IPv4 unicast address of the first network interface is used.
        For Each u As UnicastIPAddressInformation In nas(0).GetIPProperties.UnicastAddresses
            If u.Address.AddressFamily = Sockets.AddressFamily.InterNetwork Then ip_add_str = u.Address.ToString : Exit For
        Next


        ' The address is cut at each dot in turn; InStr is 1-based, so for a three-digit octet it
        ' returns 4, the octet is the first 3 characters and the rest starts at index 4.
        Dim address1 As Integer = ip_add_str.Substring(0, InStr(ip_add_str, ".") - 1)
        ip_add_str = ip_add_str.Substring(InStr(ip_add_str, "."), ip_add_str.Length - InStr(ip_add_str, "."))
        Dim address2 As Integer = ip_add_str.Substring(0, InStr(ip_add_str, ".") - 1)
        ip_add_str = ip_add_str.Substring(InStr(ip_add_str, "."), ip_add_str.Length - InStr(ip_add_str, "."))
        Dim address3 As Integer = ip_add_str.Substring(0, InStr(ip_add_str, ".") - 1)
        ip_add_str = ip_add_str.Substring(InStr(ip_add_str, "."), ip_add_str.Length - InStr(ip_add_str, "."))
        Dim address4 As Integer = ip_add_str

        ' Each octet is written in base 2, read back by Val and padded to eight digits, so an
        ' octet of 5 becomes "101" and then "00000101"; the four parts give a 32-character bit
        ' string.
        Dim address_erjin As String = Format(Val(Convert.ToString(address1, 2)), "00000000") & Format(Val(Convert.ToString(address2, 2)), "00000000") & Format(Val(Convert.ToString(address3, 2)), "00000000") & Format(Val(Convert.ToString(address4, 2)), "00000000")
        ' MoveFirst starts the walk, and MoveNext after each miss moves Current along, so bsroute
        ' is left on the matched row or the last row.
        bsroute.MoveFirst()
        For i As Integer = 1 To bsroute.Count
            Dim dvrow As DataRowView = bsroute.Current
            Dim route_erjin As String = erjin(dvrow.Row("des"))
            ' Rows are walked in the binding source's current order, and the first row whose
            ' leading mask bits match wins. A mask of "/24" is trimmed to 24, so the first 24
            ' characters of both bit strings are compared. A row that fails to compare does not
            ' match.
            Dim match As Boolean = False
            match = address_erjin.Substring(0, dvrow.Row("mask").ToString.Trim("/")) = route_erjin.Substring(0, dvrow.Row("mask").ToString.Trim("/"))
            If match Then
                next_str = dvrow.Row("next")
                Exit For
            End If


            bsroute.MoveNext()

        Next
        ' A dot means the next value is an address, so its own route is looked up to find the
        ' interface.
        If next_str.Contains(".") Then
            cal_buzzy_int()
            Exit Sub
        End If
        ' Otherwise next_str is compared with column 1 of DataGridView2, and the first equal row
        ' is coloured DarkSalmon.
        If True Then
            buzzy_int = next_str
            For i As Integer = 1 To DataGridView2.Rows.Count
                If DataGridView2.Rows(i - 1).Cells(1).Value = buzzy_int Then DataGridView2.Rows(i - 1).DefaultCellStyle.BackColor = Color.DarkSalmon : Exit For

            Next
        End If

    End Sub
    ''' <summary>
    ''' Does the same match as cal_next_int for the address in next_str, cutting it in place, so
    ''' next_str holds only its last octet afterwards. The matched row's next value becomes
    ''' buzzy_int, and the first grid row whose column 1 equals it is coloured and stored in lockrow
    ''' as a 1-based position.
    ''' </summary>
    Private Sub cal_buzzy_int()

        Dim address1 As Integer = next_str.Substring(0, InStr(next_str, ".") - 1)
        next_str = next_str.Substring(InStr(next_str, "."), next_str.Length - InStr(next_str, "."))
        Dim address2 As Integer = next_str.Substring(0, InStr(next_str, ".") - 1)
        next_str = next_str.Substring(InStr(next_str, "."), next_str.Length - InStr(next_str, "."))
        Dim address3 As Integer = next_str.Substring(0, InStr(next_str, ".") - 1)
        next_str = next_str.Substring(InStr(next_str, "."), next_str.Length - InStr(next_str, "."))
        Dim address4 As Integer = next_str

        Dim address_erjin As String = Format(Val(Convert.ToString(address1, 2)), "00000000") & Format(Val(Convert.ToString(address2, 2)), "00000000") & Format(Val(Convert.ToString(address3, 2)), "00000000") & Format(Val(Convert.ToString(address4, 2)), "00000000")
        bsroute.MoveFirst()
        For i As Integer = 1 To bsroute.Count
            Dim dvrow As DataRowView = bsroute.Current
            Dim route_erjin As String = erjin(dvrow.Row("des"))
            If address_erjin.Substring(0, dvrow.Row("mask").ToString.Trim("/")) = route_erjin.Substring(0, dvrow.Row("mask").ToString.Trim("/")) Then
                buzzy_int = dvrow.Row("next")
                Exit For
            End If
            bsroute.MoveNext()

        Next
        For i As Integer = 1 To DataGridView2.Rows.Count
            If DataGridView2.Rows(i - 1).Cells(1).Value = buzzy_int Then DataGridView2.Rows(i - 1).DefaultCellStyle.BackColor = Color.DarkSalmon : lockrow = i : Exit Sub

        Next

    End Sub
    ''' <summary>
    ''' Same conversion as in cal_next_int; the argument is changed only locally because it is
    ''' passed ByVal.
    ''' </summary>
    Private Function erjin(ByVal ipadd1 As String) As String
        Dim address1 As Integer = ipadd1.Substring(0, InStr(ipadd1, ".") - 1)
        ipadd1 = ipadd1.Substring(InStr(ipadd1, "."), ipadd1.Length - InStr(ipadd1, "."))
        Dim address2 As Integer = ipadd1.Substring(0, InStr(ipadd1, ".") - 1)
        ipadd1 = ipadd1.Substring(InStr(ipadd1, "."), ipadd1.Length - InStr(ipadd1, "."))
        Dim address3 As Integer = ipadd1.Substring(0, InStr(ipadd1, ".") - 1)
        ipadd1 = ipadd1.Substring(InStr(ipadd1, "."), ipadd1.Length - InStr(ipadd1, "."))
        Dim address4 As Integer = ipadd1
        ' An octet of 0 gives "00000000" and 255 gives "11111111".
        Return Format(Val(Convert.ToString(address1, 2)), "00000000") & Format(Val(Convert.ToString(address2, 2)), "00000000") & Format(Val(Convert.ToString(address3, 2)), "00000000") & Format(Val(Convert.ToString(address4, 2)), "00000000")
    End Function

    Private Sub Button_addacl_Click(sender As System.Object, e As System.EventArgs) Handles Button_addacl.Click
        form_addacl.ShowDialog()
    End Sub


    ''' <summary>
    ''' Deletes one selected ACL from the grid and then from the device. Column 2 picks the command:
    ''' True gives both a standard and an extended "no ip access-list" line, anything else gives a
    ''' "no access-list" line.
    ''' </summary>
    Private Sub Button_delacl_Click(sender As System.Object, e As System.EventArgs) Handles Button_delacl.Click
        Dim a As String = ""
        Dim ac As String = ""
        ' Exactly one row must be selected; none or several stop with a message.
        If DataGridView3.SelectedRows.Count > 1 Then MsgBox("请选择单条acl.") : Exit Sub
        If DataGridView3.SelectedRows.Count = 0 Then MsgBox("请先选择行，方法是通过行的最左端选择，再点击删除按钮或delete键。", , "删除") : Exit Sub

        If MsgBox("确定删除该条acl吗？", MsgBoxStyle.YesNo, "删除") = MsgBoxResult.No Then
            Exit Sub
        End If
        If constr = "" Then MsgBox("请重新建立连接。") : Exit Sub
        Try
            ' The same busy check is used here, and it runs before cmd.exe is started and before
            ' the row is taken off the grid.
            BackgroundWorker1.RunWorkerAsync()
        Catch ex As Exception
            MsgBox("系统写入间隔时间过短，请5秒后重试。")
            Me.Cursor = Cursors.Arrow
            Exit Sub

        End Try
        For Each r As DataGridViewRow In Me.DataGridView3.SelectedRows
            If r.Cells(2).Value = True Then
                a &= "no ip access-list " & "standard " & r.Cells(1).Value
                ' CR and LF are stripped from the name so each command stays one line ending in a
                ' single vbCr.
                a = a.Replace(vbCr, "")
                a = a.Replace(vbLf, "")
                a &= vbCr
                ac = "no ip access-list extended " & r.Cells(1).Value
                ac = ac.Replace(vbCr, "")
                ac = ac.Replace(vbLf, "") & vbCr
                a &= ac
            Else
                a &= "no access-list " & r.Cells(1).Value
                a = a.Replace(vbCr, "")
                a = a.Replace(vbLf, "")
                a &= vbCr

            End If
            ' The row leaves bsacl before any command is sent, so a later timeout still leaves it
            ' off the grid.
            bsacl.RemoveAt(r.Index)
        Next


        ' The AppStarting cursor and Label13 show the write in progress until the method resets
        ' them.
        Me.Cursor = Cursors.AppStarting

        Label13.Visible = True
        Label13.Text = "正在写入请稍候！"
        p_Test = New Process()
        p_Test.StartInfo.FileName = "cmd.exe"
        p_Test.StartInfo.UseShellExecute = False
        p_Test.StartInfo.WorkingDirectory = Application.StartupPath

        p_Test.StartInfo.RedirectStandardInput = True
        p_Test.StartInfo.RedirectStandardOutput = True
        p_Test.StartInfo.RedirectStandardError = True
        p_Test.StartInfo.CreateNoWindow = True
        Environment.CurrentDirectory = Application.StartupPath



        success1 = False
        timeout1 = False
        p_Test.Start()

        p_Test.StandardInput.WriteLine(constr)
        p_Test.StandardInput.Write("conf t" & vbCr)

        ' a already ends with vbCr, so this adds an empty line after the commands.
        p_Test.StandardInput.Write(a & vbCr)


        p_Test.StandardInput.Write("end_dalvezo" & vbCr)

        ' Here the exit lines go out before reading, and the loop below reads the whole reply
        ' until the marker appears.
        p_Test.StandardInput.WriteLine("exit")
        p_Test.StandardInput.WriteLine("exit")
        p_Test.StandardInput.WriteLine("exit")
        p_Test.StandardInput.WriteLine("exit")

        ' a is reused to collect the reply, joined without separators, and that reply is what the
        ' log entry records after "conf t".
        a = ""
        While a.Contains("end_dalvezo") = False

            a &= p_Test.StandardOutput.ReadLine

            ' timeout1 is checked after each read; on timeout constr is cleared so the next change
            ' asks for a reconnect.
            If timeout1 = True Then
                MsgBox("连接超时失败,请重新建立连接。")
                constr = ""
                BackgroundWorker1.CancelAsync()
                Me.Cursor = Cursors.Arrow
                Label13.Visible = False
                p_Test.Close()
                Exit Sub
            End If
        End While
        rz = "日期：" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "  " & "登录用户：" & usernow & "  登录用户IP：" & Dns.GetHostEntry(Dns.GetHostName()).AddressList(0).ToString() & "  "
        rz &= "登录主机：" & hostip & "  "

        rz &= "操作命令：" & vbNewLine & "conf t" & vbNewLine & a & vbNewLine

        p_Test.Dispose()
        p_Test.Close()
        Me.Cursor = Cursors.Arrow
        Label13.Visible = False
        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\log.txt", rz, True)
    End Sub

    Private Sub 静态路由ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub 策略路由ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub DataGridView2_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles DataGridView2.Paint

    End Sub

    ''' <summary>
    ''' A sort reorders rows, so the row whose column 1 equals buzzy_int is coloured again and
    ''' lockrow takes its new 1-based position.
    ''' </summary>
    Private Sub DataGridView2_Sorted(sender As System.Object, e As System.EventArgs) Handles DataGridView2.Sorted
        For i As Integer = 1 To DataGridView2.Rows.Count
            If DataGridView2.Rows(i - 1).Cells(1).Value = buzzy_int Then DataGridView2.Rows(i - 1).DefaultCellStyle.BackColor = Color.DarkSalmon : lockrow = i : Exit Sub

        Next
    End Sub

    ''' <summary>
    ''' Fills the connection fields with fixed values and runs btngetdata's click; CheckBox1 off
    ''' disables the username box through CheckedChanged.
    ''' </summary>
    Private Sub ToolStripButton9_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton9.Click
        ComboBox1.Text = "203.0.113.2"
        CheckBox1.Checked = False
        passwordtext.Text = "<PASSWORD_2>"
        enablepasswordtext.Text = "<PASSWORD>"
        btngetdata.PerformClick()
    End Sub

    ''' <summary>
    ''' Unchecks the other six toolbar buttons and opens Form_static_route modally.
    ''' </summary>
    Private Sub btn_jingtailuyou_Click(sender As System.Object, e As System.EventArgs) Handles btn_jingtailuyou.Click
        btn_duankou.Checked = False
        btn_luyoubiao.Checked = False
        btn_wendu.Checked = False
        btn_acl.Checked = False
        btn_arp.Checked = False
        btn_jingtailuyou.Checked = True
        btn_celueluyou.Checked = False
        Form_static_route.ShowDialog()
    End Sub

    ''' <summary>
    ''' Checks the toolbar button alone, as btn_jingtailuyou_Click does.
    ''' </summary>
    Private Sub checkbutton(ByVal button As ToolStripButton)
        ' Each of the seven buttons is checked only when it is the same object as button, so
        ' passing one outside the list unchecks them all.
        For Each b As ToolStripButton In New ToolStripButton() {btn_duankou, btn_luyoubiao, btn_wendu, btn_acl, btn_arp, btn_jingtailuyou, btn_celueluyou}
            b.Checked = b Is button
        Next
    End Sub

    ''' <summary>
    ''' Checks the view's button alone and shows the given views alone.
    ''' </summary>
    Private Sub showview(ByVal button As ToolStripButton, ByVal ParamArray views() As Control)
        ' A control is shown only if Array.IndexOf finds it among views; any of the seven not
        ' passed is hidden.
        checkbutton(button)
        For Each c As Control In New Control() {DataGridView1, DataGridView2, DataGridView3, DataGridView4, RichTextBox1, Button_addacl, Button_delacl}
            c.Visible = Array.IndexOf(views, c) >= 0
        Next
    End Sub

    Private Sub btn_duankou_Click(sender As System.Object, e As System.EventArgs) Handles btn_duankou.Click
        showview(btn_duankou, DataGridView2)
    End Sub

    Private Sub btn_luyoubiao_Click(sender As System.Object, e As System.EventArgs) Handles btn_luyoubiao.Click
        showview(btn_luyoubiao, DataGridView1)
    End Sub

    Private Sub btn_acl_Click(sender As System.Object, e As System.EventArgs) Handles btn_acl.Click
        showview(btn_acl, DataGridView3, Button_addacl, Button_delacl)
    End Sub

    Private Sub btn_arp_Click(sender As System.Object, e As System.EventArgs) Handles btn_arp.Click
        showview(btn_arp, DataGridView4)
    End Sub

    Private Sub btn_wendu_Click(sender As System.Object, e As System.EventArgs) Handles btn_wendu.Click
        RichTextBox1.Text = ""
        ' The text comes from a file beside the program; if it is missing the box stays empty.
        If My.Computer.FileSystem.FileExists(Application.StartupPath + "\txt_showenvironmenttemperature.txt") Then
            RichTextBox1.Text = My.Computer.FileSystem.ReadAllText(Application.StartupPath + "\txt_showenvironmenttemperature.txt")
        End If
        showview(btn_wendu, RichTextBox1)
    End Sub

    Private Sub btn_celueluyou_Click(sender As System.Object, e As System.EventArgs) Handles btn_celueluyou.Click
        checkbutton(btn_celueluyou)
        Form_policy.ShowDialog()
    End Sub

    Private Sub DataGridView4_CellMouseDown(sender As System.Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView4.CellMouseDown
        ' Header clicks have index -1 and are ignored. Setting the current cell on any button
        ' makes a right-click pick the cell the filter menu uses, and datagridview4col keeps its
        ' column.
        If e.RowIndex < 0 Or e.ColumnIndex < 0 Then Exit Sub
        DataGridView4.CurrentCell = DataGridView4.Rows(e.RowIndex).Cells(e.ColumnIndex)
        datagridview4col = e.ColumnIndex
    End Sub

    Private Sub DataGridView4_VisibleChanged(sender As System.Object, e As System.EventArgs) Handles DataGridView4.VisibleChanged
        ' The context menu is attached only while the grid is visible.
        DataGridView4.ContextMenuStrip = If(DataGridView4.Visible, ContextMenuStrip1, Nothing)
    End Sub

    Private Sub 按点击列筛选ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 按点击列筛选ToolStripMenuItem.Click
        ' datagridview4col is -1 after the filter is cleared, so the menu does nothing until a
        ' cell is clicked again.
        If datagridview4col < 0 Or DataGridView4.CurrentCell Is Nothing Then Exit Sub
        ' The filter compares the column's data property as text; a single quote in the value is
        ' doubled, so ab'c becomes 'ab''c' in the expression.
        bsarp.Filter = "[" & DataGridView4.Columns(datagridview4col).DataPropertyName & "] = '" & Replace(CStr(DataGridView4.CurrentCell.Value), "'", "''") & "'"
    End Sub

    Private Sub 取消筛选ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 取消筛选ToolStripMenuItem.Click
        ' Clearing also resets datagridview4col, which disables filtering until the next cell
        ' click.
        bsarp.RemoveFilter()
        datagridview4col = -1
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' Username entry is enabled only while CheckBox1 is checked.
        usernametext.Enabled = CheckBox1.Checked
    End Sub

    Private Sub ToolStripButton8_Click(sender As System.Object, e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Same pattern as ToolStripButton9: fixed connection values, then btngetdata's click.
    ''' </summary>
    Private Sub ToolStripButton1_Click_1(sender As System.Object, e As System.EventArgs) Handles ToolStripButton1.Click
        ComboBox1.Text = "203.0.113.3"
        CheckBox1.Checked = False
        passwordtext.Text = "<PASSWORD_3>"
        enablepasswordtext.Text = "<PASSWORD>"
        btngetdata.PerformClick()
    End Sub

    ''' <summary>
    ''' Same pattern with another set of fixed connection values.
    ''' </summary>
    Private Sub ToolStripButton2_Click_1(sender As System.Object, e As System.EventArgs) Handles ToolStripButton2.Click
        ComboBox1.Text = "10.20.20.2"
        CheckBox1.Checked = False
        passwordtext.Text = "<PASSWORD_4>"
        enablepasswordtext.Text = "<PASSWORD>"
        btngetdata.PerformClick()
    End Sub

    Private Sub btnuser_Click(sender As System.Object, e As System.EventArgs) Handles btnuser.Click

    End Sub

    Private Sub 退出ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 退出ToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub 日志ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 日志ToolStripMenuItem.Click
        Formlog.ShowDialog()
    End Sub

    Private Sub 用户管理ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 用户管理ToolStripMenuItem.Click
        Formuser.ShowDialog()
    End Sub

    Private Sub 注册ToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles 注册ToolStripMenuItem1.Click
        Formzhuce.ShowDialog()
    End Sub

    Private Sub Button3_Click_2(sender As System.Object, e As System.EventArgs)


    End Sub

    Private Sub 关于ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 关于ToolStripMenuItem.Click
        Formabout.ShowDialog()
    End Sub



End Class
