Imports System.Net.Sockets

''' <summary>
''' The jobs that write to the device, run from the main window against the router stand-in:
''' the device's configuration, the window and log.txt show each change.
''' </summary>
Public Class WriteTests

    ''' <summary>
    ''' The stand-in's running configuration, read in a session of the test's own.
    ''' </summary>
    Private Shared Function RunningConfig() As String
        ' Opens its own telnet session and sends every line at once, each ended by CR: login,
        ' enable, show running-config, exit. ReadToEnd returns once exit closes the connection, so
        ' the text holds the login prompts and echo as well as the configuration, read from the
        ' device rather than from the program.
        Using client As New TcpClient("127.0.0.1", 23)
            Dim stream As NetworkStream = client.GetStream()
            Dim lines As Byte() = Text.Encoding.ASCII.GetBytes("admin" & vbCr & "cisco" & vbCr & "en" & vbCr & "cisco" & vbCr & "show running-config" & vbCr & "exit" & vbCr)
            stream.Write(lines, 0, lines.Length)
            Return New StreamReader(stream).ReadToEnd()
        End Using
    End Function

    ''' <summary>
    ''' Logs in, connects, and waits out BackgroundWorker1's 10 seconds, after which a write is taken.
    ''' </summary>
    Public Shared Function ReadyToWrite() As Form1
        ' Waiting until BackgroundWorker1 is idle keeps the first write from being refused as too
        ' soon after connecting.
        Dim main As Form1 = DeviceTests.Connected()
        WaitFor(Function() Not main.BackgroundWorker1.IsBusy, 30)
        Return main
    End Function

    ''' <summary>
    ''' Returns False rather than failing while log.txt does not exist yet, so WaitFor can poll it.
    ''' </summary>
    Private Shared Function Logged(ByVal text As String) As Boolean
        Return File.Exists(Beside("log.txt")) AndAlso File.ReadAllText(Beside("log.txt")).Contains(text)
    End Function

    ''' <summary>
    ''' Column 1 holds the interface name; the result is the grid row index used with column 7, the
    ''' admin-state check box, and column 8, which opens the settings editor. Single throws unless
    ''' exactly one row matches.
    ''' </summary>
    Private Shared Function InterfaceRow(ByVal main As Form1, ByVal name As String) As Integer
        Return main.DataGridView2.Rows.Cast(Of DataGridViewRow)().Single(Function(r) r.Cells(1).Value = name).Index
    End Function

    <Fact>
    Public Sub Admin_state_brings_a_shut_interface_up()
        If Spawned(router:=True) Then Return
        Dim main As Form1 = ReadyToWrite()
        ' Posted since the click may end in a message box.
        Ui.Post(Sub() ContentClick(main.DataGridView2, 7, InterfaceRow(main, "FastEthernet0/1")))
        WaitFor(Function() Logged("no shutdown"))
        ' The config is cut at the interface's header and again at the next "!", leaving its
        ' block; the word shutdown must be gone from that block entirely.
        Assert.DoesNotContain("shutdown", RunningConfig().Split({"interface FastEthernet0/1"}, StringSplitOptions.None)(1).Split("!"c)(0))
        Ui.Do(Sub()
                  Dim row As DataRowView = main.DataGridView2.Rows(InterfaceRow(main, "FastEthernet0/1")).DataBoundItem
                  ' Both admin_boo and stat_boo must turn True once the interface is brought up.
                  Assert.True(row("admin_boo") And row("stat_boo"))
              End Sub)
    End Sub

    <Fact>
    Public Sub Admin_state_of_the_sessions_own_interface_is_refused()
        If Spawned(router:=True) Then Return
        Dim main As Form1 = ReadyToWrite()
        Ui.Post(Sub() ContentClick(main.DataGridView2, 7, InterfaceRow(main, "Loopback0")))
        ' Loopback0 is refused before any write, so no log.txt is made.
        Assert.Equal("该端口为telnet通信端口，修改设置会断开当前链接，因此禁止修改。", Message())
        Assert.False(File.Exists(Beside("log.txt")))
        ' A device gone since the connect: the state stays as it was.
        StopRouter()
        Ui.Post(Sub() ContentClick(main.DataGridView2, 7, InterfaceRow(main, "FastEthernet0/1")))
        Assert.Equal("连接超时失败,请重新建立连接。", Message(seconds:=30))
        ' After the timeout, admin_boo of FastEthernet0/1 must end False, as it was before the
        ' click.
        WaitFor(Function() Not DirectCast(main.DataGridView2.Rows(InterfaceRow(main, "FastEthernet0/1")).DataBoundItem, DataRowView)("admin_boo"))
        Assert.False(File.Exists(Beside("log.txt")))
    End Sub

    <Fact>
    Public Sub Admin_state_needs_a_connection_and_the_right_to_write()
        If Spawned() Then Return
        ' One shut interface from a saved file: it is row 0, and no connection exists.
        File.WriteAllText(Beside("txt_showinterface.txt"), "FastEthernet0/1 is administratively down, line protocol is down" & vbCrLf)
        Dim main As Form1 = Login()
        Ui.Post(Sub() ContentClick(main.DataGridView2, 7, 0))
        Assert.Equal("请重新建立连接。", Message())
        ' Without readon nothing is asked and nothing is sent.
        readon = False
        ' Run with Ui.Do, not posted, because no message box is expected to hold it.
        Ui.Do(Sub() ContentClick(main.DataGridView2, 7, 0))
        Assert.Null(p_Test)
        Assert.False(File.Exists(Beside("log.txt")))
    End Sub

    <Fact>
    Public Sub Interface_settings_are_written_and_read_back()
        If Spawned(router:=True) Then Return
        Dim main As Form1 = ReadyToWrite()
        Ui.Post(Sub() ContentClick(main.DataGridView2, 8, InterfaceRow(main, "FastEthernet0/1")))
        Dim edit As Form_int_edit = WaitForForm(Of Form_int_edit)()
        Ui.Do(Sub()
                  Assert.Contains("ip address 10.0.1.1 255.255.255.0", edit.TextBox1.Text)
                  ' The interface's block comes prefilled; the new line is appended with its
                  ' leading space and CRLF.
                  edit.TextBox1.Text &= " description to-lab" & vbCrLf
              End Sub)
        Ui.Post(Sub() edit.Button1.PerformClick())
        ' Button1's work is done once the text shows the new line and the wait cursor is off; only
        ' then is Button2 pressed to write.
        WaitFor(Function() edit.TextBox1.Text.Contains("description to-lab") And Not edit.UseWaitCursor)
        Ui.Do(Sub() edit.Button2.PerformClick())
        WaitFor(Function() Logged("description to-lab"))
        ' The device keeps the line indented under its interface, and the grid row's setting
        ' column follows the change.
        Assert.Contains(" description to-lab", RunningConfig())
        Assert.Contains("description to-lab", Ui.Do(Function() CStr(DirectCast(main.DataGridView2.Rows(InterfaceRow(main, "FastEthernet0/1")).DataBoundItem, DataRowView)("setting"))))
    End Sub

    <Fact>
    Public Sub Acl_is_added_with_its_name()
        If Spawned(router:=True) Then Return
        Dim main As Form1 = ReadyToWrite()
        ' Shows the ACL page directly; the add button is posted because it opens form_addacl.
        Ui.Do(Sub() main.btn_acl.PerformClick())
        Ui.Post(Sub() main.Button_addacl.PerformClick())
        Dim add As form_addacl = WaitForForm(Of form_addacl)()
        Ui.Post(Sub()
                    add.RadioButton1.Checked = True
                    add.RadioButton3.Checked = True
                    add.TextBox1.Text = "LAB"
                    ' RadioButton1 and RadioButton3 with the name LAB lead to a standard named
                    ' ACL, as the wait on the log shows.
                    add.Button1.PerformClick()
                End Sub)
        WaitFor(Function() Logged("ip access-list standard LAB"))
        Assert.Contains("ip access-list standard LAB", RunningConfig())
        Assert.Contains("LAB", Ui.Do(Function() main.DataDataSet.accesslist.Select().Select(Function(r) CStr(r("name"))).ToArray()))
    End Sub

    <Fact>
    Public Sub Acl_that_exists_or_a_number_that_is_none_is_refused()
        If Spawned(router:=True) Then Return
        Dim main As Form1 = ReadyToWrite()
        Ui.Do(Sub() main.btn_acl.PerformClick())
        Ui.Post(Sub() main.Button_addacl.PerformClick())
        Dim add As form_addacl = WaitForForm(Of form_addacl)()
        Ui.Post(Sub()
                    ' web is expected to be refused as an ACL that exists, though the device's
                    ' named ACL is written WEB.
                    add.TextBox1.Text = "web"
                    add.Button1.PerformClick()
                End Sub)
        Assert.Equal("存在该acl名称或编号。", Message())
        ' The click that showed the message enables the button again once the message has closed.
        WaitFor(Function() add.Button1.Enabled)
        Ui.Post(Sub()
                    add.RadioButton2.Checked = True
                    ' With RadioButton2 checked, a name that is not digits is refused.
                    add.TextBox1.Text = "abc"
                    add.Button1.PerformClick()
                End Sub)
        Assert.Equal("非命名ACL名称只能是数字。", Message())
        WaitFor(Function() add.Button1.Enabled)
        ' A device gone since the connect.
        StopRouter()
        Ui.Post(Sub()
                    ' 20 passes both checks, so the add reaches the stopped device and times out,
                    ' leaving no log.
                    add.TextBox1.Text = "20"
                    add.Button1.PerformClick()
                End Sub)
        Assert.Equal("连接超时失败,请重新建立连接。", Message(seconds:=30))
        Assert.False(File.Exists(Beside("log.txt")))
    End Sub

    <Fact>
    Public Sub Selected_acl_is_deleted()
        If Spawned(router:=True) Then Return
        Dim main As Form1 = ReadyToWrite()
        Ui.Do(Sub()
                  main.btn_acl.PerformClick()
                  main.DataGridView3.ClearSelection()
                  ' Not the last row: under Mono a row taken off the grid alone leaves its ACL shown.
                  main.DataGridView3.Rows.Cast(Of DataGridViewRow)().Single(Function(r) r.Cells(1).Value = "10").Selected = True
              End Sub)
        Ui.Post(Sub() main.Button_delacl.PerformClick())
        ' The delete asks for confirmation first; Yes lets it go on.
        Assert.Equal("确定删除该条acl吗？", Message(DialogResult.Yes))
        ' "conf t" in the log marks that the delete was sent.
        WaitFor(Function() Logged("conf t"))
        Assert.DoesNotContain("access-list 10", RunningConfig())
        ' Only WEB is left in the grid after ACL 10 goes.
        Assert.Equal({"WEB"}, Ui.Do(Function() main.DataGridView3.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(1).Value)).ToArray()))
    End Sub

    <Fact>
    Public Sub Acl_delete_needs_one_selected_row()
        If Spawned() Then Return
        ' Two ACLs, one numbered and one named, from a saved file with no device.
        File.WriteAllText(Beside("txt_showrunning.txt"), "access-list 10 permit any" & vbCrLf & "ip access-list extended WEB" & vbCrLf)
        Dim main As Form1 = Login()
        Ui.Do(Sub()
                  main.btn_acl.PerformClick()
                  main.DataGridView3.ClearSelection()
              End Sub)
        Ui.Post(Sub() main.Button_delacl.PerformClick())
        ' No selected row is refused, and so are two.
        Assert.StartsWith("请先选择行", Message())
        Ui.Do(Sub() main.DataGridView3.SelectAll())
        Ui.Post(Sub() main.Button_delacl.PerformClick())
        Assert.Equal("请选择单条acl.", Message())
        Assert.Equal(2, Ui.Do(Function() main.DataGridView3.Rows.Count))
        ' With no connection nothing is sent, and the ACL stays listed.
        Ui.Do(Sub()
                  main.DataGridView3.ClearSelection()
                  main.DataGridView3.Rows(0).Selected = True
              End Sub)
        Ui.Post(Sub() main.Button_delacl.PerformClick())
        ' The confirmation comes first, and only then is the missing connection reported.
        Message(DialogResult.Yes)
        Assert.Equal("请重新建立连接。", Message())
        Assert.Equal(2, Ui.Do(Function() main.DataGridView3.Rows.Count))
    End Sub

    <Fact>
    Public Sub A_second_write_within_ten_seconds_is_refused()
        If Spawned(router:=True) Then Return
        ' Connected but not waited out, so the delete falls within BackgroundWorker1's interval
        ' and is refused as too soon.
        Dim main As Form1 = DeviceTests.Connected()
        Ui.Do(Sub()
                  main.btn_acl.PerformClick()
                  main.DataGridView3.ClearSelection()
                  main.DataGridView3.Rows(0).Selected = True
              End Sub)
        Ui.Post(Sub() main.Button_delacl.PerformClick())
        Message(DialogResult.Yes)
        Assert.Equal("系统写入间隔时间过短，请5秒后重试。", Message())
        ' The refused delete leaves ACL 10 on the device and both rows in the grid.
        Assert.Contains("access-list 10", RunningConfig())
        Assert.Equal(2, Ui.Do(Function() main.DataGridView3.Rows.Count))
    End Sub
End Class
