''' <summary>
''' The connect job and the main window's views, against the router stand-in.
''' </summary>
Public Class DeviceTests

    ''' <summary>
    ''' Types the shipped login of the router stand-in and clicks 连接.
    ''' </summary>
    Public Shared Sub Connect(ByVal main As Form1, Optional ByVal enable As String = "cisco")
        ' Fills the main window's login fields on the UI thread. The device login is always
        ' admin/cisco; only the enable password varies, so the wrong-enable test can change just
        ' that. Both check boxes are set, as A_remembered_host_fills_its_login expects for a host
        ' saved with its login.
        Ui.Do(Sub()
                  main.ComboBox1.Text = "127.0.0.1"
                  main.CheckBox1.Checked = True
                  main.usernametext.Text = "admin"
                  main.passwordtext.Text = "cisco"
                  main.enablepasswordtext.Text = enable
                  main.CheckBox3.Checked = True
              End Sub)
        ' The click goes through Ui.Post, not Ui.Do. Callers then wait for the job's outcome
        ' themselves: WaitFor in Connected, Message in the failure tests.
        Ui.Post(Sub() main.btngetdata.PerformClick())
    End Sub

    ''' <summary>
    ''' Connects and waits until the session's own interface is found, the connect job's last step.
    ''' </summary>
    Public Shared Function Connected(Optional ByVal user As String = "admin", Optional ByVal password As String = "admin") As Form1
        Dim main As Form1 = Login(user, password)
        Connect(main)
        ' buzzy_int is set when the job's last step finds the session's interface, so a non-empty
        ' value means the views have been filled.
        WaitFor(Function() buzzy_int <> "")
        Return main
    End Function

    <Fact>
    Public Sub Connect_fills_the_views_from_the_device_and_remembers_the_host()
        If Spawned(router:=True) Then Return
        Dim main As Form1 = Connected()
        Ui.Do(Sub()
                  ' Rows are keyed by interface name so the checks below can address them
                  ' directly. ToDictionary throws if the table holds the same interface twice.
                  Dim interfaces = main.DataDataSet._interface.Select().ToDictionary(Function(r) CStr(r("interface")))
                  ' The keys are sorted before comparing because the table's row order is not part
                  ' of the check.
                  Assert.Equal({"FastEthernet0/0", "FastEthernet0/1", "Loopback0"}, interfaces.Keys.OrderBy(Function(k) k))
                  Assert.Equal("Uplink", interfaces("FastEthernet0/0")("description"))
                  Assert.Equal(2.0, interfaces("FastEthernet0/0")("inputrate"))
                  ' FastEthernet0/1 is expected down by admin_boo, yet its address still appears
                  ' in its setting text.
                  Assert.False(CBool(interfaces("FastEthernet0/1")("admin_boo")))
                  Assert.Contains("ip address 10.0.1.1 255.255.255.0", CStr(interfaces("FastEthernet0/1")("setting")))
                  Assert.Contains(main.DataDataSet.staticrou.Select(), Function(r) r("des") = "192.168.5.0" And r("next") = "10.0.0.2")
                  Assert.Equal({"10", "WEB"}, main.DataDataSet.accesslist.Select().Select(Function(r) CStr(r("name"))).OrderBy(Function(n) n))
                  Assert.Contains(main.DataDataSet.arp.Select(), Function(r) r("Address") = "10.0.0.2" And r("mac") = "0000.0c99.0002")
                  ' The session runs through Loopback0: its row is marked.
                  Assert.Equal("Loopback0", buzzy_int)
                  ' Single fails when no row, or more than one, shows Loopback0 in column 1.
                  Dim row As DataGridViewRow = main.DataGridView2.Rows.Cast(Of DataGridViewRow)().Single(Function(r) r.Cells(1).Value = "Loopback0")
                  Assert.Equal(Color.DarkSalmon, row.DefaultCellStyle.BackColor)
                  Assert.True(main.DataGridView2.Visible)
                  ' The host is remembered only after a successful connect; both failure tests
                  ' check that lasthost stays empty.
                  Assert.Equal("127.0.0.1", vision_console.My.MySettings.Default.lasthost)
              End Sub)
        ' Each show command's raw output must be saved beside the program. Beside builds these
        ' paths with a backslash, as the program names them.
        For Each saved As String In {"txt_showrunning.txt", "txt_showiproute.txt", "txt_showinterface.txt", "txt_showarp.txt"}
            Assert.True(File.Exists(Beside(saved)), saved)
        Next
        Assert.Contains("35 Degree Celsius", File.ReadAllText(Beside("txt_showenvironmenttemperature.txt")))
        Dim data As New DataSet
        ' The file is read into an untyped DataSet, so it is checked as written on disk.
        data.ReadXml(Path.Combine(Application.StartupPath, "data.xml"))
        Dim history As DataRow = data.Tables("history").Rows(0)
        ' The order is host, program user, device user, device password, enable password. The
        ' program user is admin, from Connected's defaults.
        Assert.Equal({"127.0.0.1", "admin", "admin", "cisco", "cisco"}, {history("host"), history("usernow"), history("usernametext"), history("passwordtext"), history("enable")})
    End Sub

    <Fact>
    Public Sub Wrong_enable_password_fails_and_saves_nothing()
        If Spawned(router:=True) Then Return
        Dim main As Form1 = Login()
        Connect(main, enable:="wrong")
        Assert.Equal("连接失败，请重新建立连接", Message())
        ' Waiting for constr to empty lets the job finish before the file checks, so a late save
        ' would still be caught.
        WaitFor(Function() constr = "")
        ' Clean removed every saved output before the test, so any file here would come from this
        ' failed connect.
        Assert.False(File.Exists(Beside("txt_showrunning.txt")))
        Assert.Equal("", vision_console.My.MySettings.Default.lasthost)
    End Sub

    <Fact>
    Public Sub Router_that_is_not_there_fails_with_a_message()
        ' No router is asked for, so nothing is started on port 23 for the connect to reach.
        If Spawned() Then Return
        Dim main As Form1 = Login()
        Connect(main)
        ' A longer wait is allowed here than for the refused enable password.
        Assert.Equal("连接失败，请重新建立连接", Message(seconds:=30))
        WaitFor(Function() constr = "")
        Assert.Equal("", vision_console.My.MySettings.Default.lasthost)
    End Sub

    ''' <summary>
    ''' The data file with history rows, as connects with 保存密码 leave them.
    ''' </summary>
    Private Shared Sub SeedHistory()
        ' The program's typed set is used, so each positional Add follows its column order: host,
        ' usernow, usernametext, passwordtext, enable. Two rows belong to admin and one to another
        ' user.
        Dim data As New dataDataSet
        data.history.Rows.Add("127.0.0.1", "admin", "admin", "cisco", "secret")
        data.history.Rows.Add("10.9.9.9", "admin", "", "pw", "")
        data.history.Rows.Add("10.8.8.8", "someone", "", "pw", "")
        ' The admin user row is written back so that Login still works once data.xml is replaced.
        data.user.Rows.Add("admin", "admin", True, True)
        data.WriteXml(Path.Combine(Application.StartupPath, "data.xml"))
    End Sub

    <Fact>
    Public Sub A_remembered_host_fills_its_login()
        If Spawned() Then Return
        SeedHistory()
        Dim main As Form1 = Login()
        Ui.Do(Sub()
                  Assert.Equal({"127.0.0.1", "10.9.9.9"}, main.ComboBox1.Items.Cast(Of String)())
                  main.ComboBox1.SelectedIndex = 0
                  Assert.Equal({"admin", "cisco", "secret"}, {main.usernametext.Text, main.passwordtext.Text, main.enablepasswordtext.Text})
                  Assert.True(main.CheckBox1.Checked And main.CheckBox3.Checked)
                  ' The second host was saved with an empty device username, so the field is
                  ' emptied and CheckBox1 is cleared.
                  main.ComboBox1.SelectedIndex = 1
                  Assert.Equal("", main.usernametext.Text)
                  Assert.False(main.CheckBox1.Checked)
              End Sub)
    End Sub

    <Fact>
    Public Sub Clearing_the_login_history_empties_the_list_for_this_user()
        If Spawned() Then Return
        SeedHistory()
        Dim main As Form1 = Login()
        Ui.Do(Sub() main.Button3.PerformClick())
        Assert.Equal(0, Ui.Do(Function() main.ComboBox1.Items.Count))
        Dim data As New DataSet
        data.ReadXml(Path.Combine(Application.StartupPath, "data.xml"))
        ' Only the other user's row survives, so clearing removes history for the logged-in user
        ' alone.
        Assert.Equal({"someone"}, data.Tables("history").Select().Select(Function(r) CStr(r("usernow"))))
    End Sub

    <Fact>
    Public Sub Each_view_button_shows_its_view_alone()
        If Spawned() Then Return
        Dim main As Form1 = Login()
        ' Each toolbar button is mapped to the view it should reveal.
        Dim views As New Dictionary(Of ToolStripButton, Control) From {
            {main.btn_duankou, main.DataGridView2}, {main.btn_luyoubiao, main.DataGridView1},
            {main.btn_acl, main.DataGridView3}, {main.btn_arp, main.DataGridView4}, {main.btn_wendu, main.RichTextBox1}}
        For Each view In views
            Ui.Do(Sub() view.Key.PerformClick())
            Ui.Do(Sub()
                      For Each other In views
                          Assert.Equal(other.Key Is view.Key, other.Key.Checked)
                          Assert.Equal(other.Key Is view.Key, other.Value.Visible)
                      Next
                      ' The ACL add and remove buttons must both be visible only while the ACL
                      ' view is shown.
                      Assert.Equal(view.Key Is main.btn_acl, main.Button_addacl.Visible And main.Button_delacl.Visible)
                  End Sub)
        Next
        ' The click is posted; the policy window is then picked up with WaitForForm.
        Ui.Post(Sub() main.btn_celueluyou.PerformClick())
        Dim policy As Form_policy = WaitForForm(Of Form_policy)()
        ' The temperature button was the last one checked in the loop; it must lose its check to
        ' the policy button.
        Assert.True(Ui.Do(Function() main.btn_celueluyou.Checked And Not main.btn_wendu.Checked))
        Ui.Do(Sub() policy.Button1.PerformClick())
    End Sub

    <Fact>
    Public Sub Arp_view_filters_by_the_clicked_cell_and_lifts_the_filter()
        If Spawned() Then Return
        ' With no router, the ARP view is filled from this saved output.
        File.WriteAllText(Beside("txt_showarp.txt"), String.Join(vbCrLf,
            "Protocol  Address          Age (min)  Hardware Addr   Type   Interface",
            "Internet  10.0.0.1                -   0000.0c00.0001  ARPA   FastEthernet0/0",
            "Internet  10.0.0.2                3   0000.0c99.0002  ARPA   FastEthernet0/0",
            "Internet  10.0.1.7                5   0000.0c99.0007  ARPA   FastEthernet0/1"))
        Dim main As Form1 = Login()
        Ui.Do(Sub() main.btn_arp.PerformClick())
        Ui.Do(Sub()
                  ' The context menu is attached while the ARP view is shown; the final check
                  ' expects it gone after leaving that view.
                  Assert.Same(main.ContextMenuStrip1, main.DataGridView4.ContextMenuStrip)
                  Dim row As Integer = main.DataGridView4.Rows.Cast(Of DataGridViewRow)().Single(Function(r) r.Cells(2).Value = "10.0.1.7").Index
                  MouseDown(main.DataGridView4, 6, row, MouseButtons.Right)
                  main.按点击列筛选ToolStripMenuItem.PerformClick()
                  Assert.Equal({"10.0.1.7"}, main.DataGridView4.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(2).Value)))
                  main.取消筛选ToolStripMenuItem.PerformClick()
                  ' A count of 3 means the grid shows no blank new-row line once the filter is
                  ' lifted.
                  Assert.Equal(3, main.DataGridView4.Rows.Count)
                  main.btn_duankou.PerformClick()
                  Assert.Null(main.DataGridView4.ContextMenuStrip)
              End Sub)
    End Sub
End Class
