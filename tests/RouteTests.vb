''' <summary>
''' The static-route and policy-route dialogs.
''' </summary>
Public Class RouteTests

    Private Const Running As String = "Building configuration..." & vbCrLf & "!" & vbCrLf &
        "ip route 192.168.5.0 255.255.255.0 10.0.0.2" & vbCrLf & "ip route 172.16.0.0 255.255.0.0 10.0.0.3" & vbCrLf & "!" & vbCrLf &
        "route-map PBR1 permit 10" & vbCrLf & " match ip address 10" & vbCrLf & " set ip next-hop 10.0.0.2" & vbCrLf & "!" & vbCrLf &
        "R1#sh hello_dalvezo" & vbCrLf

    ''' <summary>
    ''' The click is posted so that a dialog opened from it does not hold the caller; the wait on
    ''' Label1's 设备IP: prefix lets callers act on the dialog only after it has set that label.
    ''' </summary>
    Private Shared Function StaticRoutes(ByVal main As Form1) As Form_static_route
        Ui.Post(Sub() main.btn_jingtailuyou.PerformClick())
        Dim dialog As Form_static_route = WaitForForm(Of Form_static_route)()
        WaitFor(Function() dialog.Label1.Text.StartsWith("设备IP:"))
        Return dialog
    End Function

    Private Shared Function Routes(ByVal dialog As Form_static_route) As String()
        Return Ui.Do(Function() dialog.bs.Cast(Of DataRowView)().Select(Function(r) CStr(r("sroute"))).ToArray())
    End Function

    ''' <summary>
    ''' Clearing first leaves exactly one selected row; Single throws unless exactly one row's first
    ''' cell contains text, so text must be unique among the listed routes.
    ''' </summary>
    Private Shared Sub SelectRoute(ByVal dialog As Form_static_route, ByVal text As String)
        Ui.Do(Sub()
                  dialog.DataGridView1.ClearSelection()
                  dialog.DataGridView1.Rows.Cast(Of DataGridViewRow)().Single(Function(r) Convert.ToString(r.Cells(0).Value).Contains(text)).Selected = True
              End Sub)
    End Sub

    ''' <summary>
    ''' Opens the add form, types a /24 route via 10.0.0.2 and clicks 确定.
    ''' </summary>
    Private Shared Sub AddRoute(ByVal dialog As Form_static_route, ByVal destination As String)
        Ui.Do(Sub()
                  dialog.Button7.PerformClick()
                  dialog.TextBox1.Text = destination
                  dialog.ComboBox1.Text = "255.255.255.0 /24 "
                  dialog.TextBox2.Text = "10.0.0.2"
              End Sub)
        ' Posted, not run with Ui.Do, because the write can end in a message box that waits for an
        ' answer.
        Ui.Post(Sub() dialog.Button5.PerformClick())
    End Sub

    <Fact>
    Public Sub Static_route_is_added_and_the_route_view_follows()
        If Spawned(router:=True) Then Return
        Dim main As Form1 = WriteTests.ReadyToWrite()
        Dim dialog As Form_static_route = StaticRoutes(main)
        ' Once connected, the list holds only the one route the device has.
        Assert.Equal({"ip route 192.168.5.0 255.255.255.0 10.0.0.2"}, Routes(dialog))
        AddRoute(dialog, "10.9.9.0")
        ' The add panel hides once the write has finished, so this marks when the list and log can
        ' be read.
        WaitFor(Function() Not dialog.GroupBox1.Visible)
        Assert.Contains("ip route 10.9.9.0 255.255.255.0 10.0.0.2", Routes(dialog))
        ' The log spaces the command's fields with two blanks, while the list row has single
        ' spaces.
        Assert.Contains("ip route  10.9.9.0  255.255.255.0", File.ReadAllText(Beside("log.txt")))
        ' A device gone since the connect.
        StopRouter()
        ' Waiting out BackgroundWorker1 makes the next add a real attempt at the stopped device
        ' instead of a refusal for writing too soon.
        WaitFor(Function() Not main.BackgroundWorker1.IsBusy, 30)
        AddRoute(dialog, "10.8.8.0")
        ' The longer wait covers the connection attempt timing out.
        Assert.Equal("连接超时失败,请重新建立连接。", Message(seconds:=30))
        Ui.Do(Sub() dialog.Button3.PerformClick())
        WaitFor(Function() main.bsroute.Cast(Of DataRowView)().Any(Function(r) r("des") = "10.9.9.0" And r("mask") = "/24"))
    End Sub

    <Fact>
    Public Sub Menus_open_after_the_static_route_window_has_closed()
        If Spawned() Then Return
        ' One saved route and no connect: the dialog here only reads.
        File.WriteAllText(Beside("txt_showiproute.txt"), "S    192.168.5.0/24 [1/0] via 10.0.0.2" & vbCrLf)
        Dim main As Form1 = Login()
        Dim dialog As Form_static_route = StaticRoutes(main)
        Ui.Do(Sub() dialog.Button3.PerformClick())
        Ui.Do(Sub() main.btnuser.ShowDropDown())
        ' The log item is clicked with mouse events on the opened drop-down, after the
        ' static-route window has closed; posted because it opens a window.
        Ui.Post(Sub() Ui.Click(main.日志ToolStripMenuItem))
        WaitForForm(Of Formlog)()
        ' Single throws unless bsroute still holds exactly one row, so the main window must still
        ' show its one route.
        Assert.True(Ui.Do(Function() main.Visible And main.bsroute.Cast(Of DataRowView)().Single()("des") = "192.168.5.0"))
    End Sub

    <Fact>
    Public Sub Selected_static_route_is_deleted()
        If Spawned(router:=True) Then Return
        Dim dialog As Form_static_route = StaticRoutes(WriteTests.ReadyToWrite())
        SelectRoute(dialog, "192.168.5.0")
        ' The delete item acts on the row SelectRoute chose; log.txt appearing marks the end of
        ' the write.
        Ui.Post(Sub() dialog.ToolStripMenuItem2.PerformClick())
        WaitFor(Function() File.Exists(Beside("log.txt")))
        Assert.Empty(Routes(dialog))
        ' The removal is sent as the full route line with "no" before it.
        Assert.Contains("no ip route 192.168.5.0 255.255.255.0 10.0.0.2", File.ReadAllText(Beside("log.txt")))
    End Sub

    <Fact>
    Public Sub Static_routes_are_imported_from_a_text_file()
        If Spawned(router:=True) Then Return
        Dim dialog As Form_static_route = StaticRoutes(WriteTests.ReadyToWrite())
        Dim list As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".txt")
        ' The line that is not a route sits between two routes; both routes must still arrive, so
        ' the import goes on past it.
        File.WriteAllText(list, "ip route 10.7.7.0 255.255.255.0 10.0.0.2" & vbCrLf & "not a route" & vbCrLf & "ip route 10.6.6.0 255.255.255.0 10.0.0.2" & vbCrLf)
        Ui.Post(Sub() dialog.Button4.PerformClick())
        ' Button4 opens the open dialog od, which AnswerFileDialog fills with the temp file's
        ' name.
        AnswerFileDialog(dialog.od, list)
        WaitFor(Function() File.Exists(Beside("log.txt")))
        Assert.Contains("ip route 10.7.7.0 255.255.255.0 10.0.0.2", Routes(dialog))
        Assert.Contains("ip route 10.6.6.0 255.255.255.0 10.0.0.2", Routes(dialog))
    End Sub

    <Fact>
    Public Sub Static_routes_are_exported_and_found()
        If Spawned() Then Return
        File.WriteAllText(Beside("txt_showrunning.txt"), Running)
        Dim dialog As Form_static_route = StaticRoutes(Login())
        Dim all As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".txt")
        Ui.Post(Sub() dialog.Button8.PerformClick())
        AnswerFileDialog(dialog.sd, all)
        WaitFor(Function() File.Exists(all))
        ' Routes are written in running-config order, each ended by CRLF, so the split leaves a
        ' trailing empty string.
        Assert.Equal({"ip route 192.168.5.0 255.255.255.0 10.0.0.2", "ip route 172.16.0.0 255.255.0.0 10.0.0.3", ""}, File.ReadAllText(all).Split({vbCrLf}, StringSplitOptions.None))
        ' 查找 selects the matching route; the context menu exports the selection.
        Ui.Post(Sub() dialog.查询ToolStripMenuItem.PerformClick())
        Dim search As Formroute_search = WaitForForm(Of Formroute_search)()
        Ui.Do(Sub()
                  search.TextBox1.Text = "172.16"
                  search.Button1.PerformClick()
                  ' Both search buttons are pressed in one UI call, after the filter "172.16" is
                  ' typed.
                  search.Button2.PerformClick()
              End Sub)
        ' A second unique name, because the first export's file already exists and File.Exists on
        ' it would pass at once.
        Dim chosen As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".txt")
        Ui.Post(Sub() dialog.导出选定路由ToolStripMenuItem.PerformClick())
        AnswerFileDialog(dialog.sd, chosen)
        WaitFor(Function() File.Exists(chosen))
        ' Only the route the search selected is exported, with its CRLF.
        Assert.Equal("ip route 172.16.0.0 255.255.0.0 10.0.0.3" & vbCrLf, File.ReadAllText(chosen))
    End Sub

    ''' <summary>
    ''' Same pattern as StaticRoutes, for the policy-route dialog.
    ''' </summary>
    Private Shared Function Policies(ByVal main As Form1) As Form_policy
        Ui.Post(Sub() main.btn_celueluyou.PerformClick())
        Dim dialog As Form_policy = WaitForForm(Of Form_policy)()
        WaitFor(Function() dialog.Label1.Text.StartsWith("设备IP:"))
        Return dialog
    End Function

    <Fact>
    Public Sub Policy_route_is_added()
        If Spawned(router:=True) Then Return
        Dim main As Form1 = WriteTests.ReadyToWrite()
        Dim dialog As Form_policy = Policies(main)
        Ui.Do(Sub()
                  dialog.Button2.PerformClick()
                  dialog.TextBox1.Text = "PBR2"
                  dialog.ComboBox2.Text = "20"
              End Sub)
        Ui.Post(Sub() dialog.Button4.PerformClick())
        WaitFor(Function() Not dialog.GroupBox1.Visible)
        ' No action is chosen, yet permit is expected; the log again spaces fields with two
        ' blanks, while the policy table's setting holds single-spaced text.
        Assert.Contains("route-map PBR2  permit  20", File.ReadAllText(Beside("log.txt")))
        Assert.Contains(Ui.Do(Function() dialog.DataDataSet.policy.Select()), Function(r) r("name") = "PBR2" And CStr(r("setting")).Contains("route-map PBR2 permit 20"))
        ' A device gone since the connect.
        StopRouter()
        ' Waited out as for static routes, so the next add reaches the stopped device.
        WaitFor(Function() Not main.BackgroundWorker1.IsBusy, 30)
        Ui.Do(Sub()
                  dialog.Button2.PerformClick()
                  dialog.TextBox1.Text = "PBR3"
              End Sub)
        Ui.Post(Sub() dialog.Button4.PerformClick())
        ' The timeout message shows the add tried the device rather than failing a local check.
        Assert.Equal("连接超时失败,请重新建立连接。", Message(seconds:=30))
    End Sub

    <Fact>
    Public Sub Policy_statement_that_exists_is_refused()
        If Spawned() Then Return
        File.WriteAllText(Beside("txt_showrunning.txt"), Running)
        Dim dialog As Form_policy = Policies(Login())
        Ui.Do(Sub()
                  dialog.Button2.PerformClick()
                  dialog.TextBox1.Text = "PBR1"
                  dialog.ComboBox2.Text = "10"
              End Sub)
        Ui.Post(Sub() dialog.Button4.PerformClick())
        ' PBR1 sequence 10 already stands in the saved running text, so the add is refused on the
        ' parsed entry and p_Test stays Nothing.
        Assert.Equal("已存在相同语句。", Message())
        Assert.Null(p_Test)
    End Sub

    ''' <summary>
    ''' Opens popupform on PBR1 through the 编辑 column of the policy grid.
    ''' </summary>
    Private Shared Function EditPbr1(ByVal dialog As Form_policy) As popupform
        ' Column 2 is the grid's 编辑 column; Single throws unless exactly one row is named PBR1.
        ' The click is posted because popupform opens from it, and the wait on currentnode lets
        ' callers act only once it is set.
        Ui.Post(Sub() ContentClick(dialog.DataGridView1, 2, dialog.DataGridView1.Rows.Cast(Of DataGridViewRow)().Single(Function(r) r.Cells(0).Value = "PBR1").Index))
        Dim popup As popupform = WaitForForm(Of popupform)()
        WaitFor(Function() currentnode IsNot Nothing)
        Return popup
    End Function

    <Fact>
    Public Sub Policy_entry_is_edited_and_written()
        If Spawned(router:=True) Then Return
        Dim popup As popupform = EditPbr1(Policies(WriteTests.ReadyToWrite()))
        Ui.Do(Sub()
                  popup.Button1.PerformClick()
                  ' TextBox1 then holds the entry's statements, whose next hop is swapped before
                  ' Button3 writes them.
                  Assert.Equal("当前节点：route-map PBR1 permit 10", popup.Label1.Text)
                  popup.TextBox1.Text = popup.TextBox1.Text.Replace("10.0.0.2", "10.0.0.9")
              End Sub)
        Ui.Post(Sub() popup.Button3.PerformClick())
        WaitFor(Function() File.Exists(Beside("log.txt")))
        ' The write refreshes the saved running text beside the program, and the tree's first node
        ' shows the new next hop.
        Assert.Contains(" set ip next-hop 10.0.0.9", File.ReadAllText(Beside("txt_showrunning.txt")))
        Assert.Contains(Ui.Do(Function() popup.TreeView1.Nodes(0).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).ToArray()), Function(t) t.Contains("set ip next-hop 10.0.0.9"))
    End Sub

    <Fact>
    Public Sub Policy_entry_is_deleted()
        If Spawned(router:=True) Then Return
        Dim dialog As Form_policy = Policies(WriteTests.ReadyToWrite())
        Dim popup As popupform = EditPbr1(dialog)
        Ui.Post(Sub() popup.Button2.PerformClick())
        WaitFor(Function() File.Exists(Beside("log.txt")))
        Assert.DoesNotContain("route-map PBR1 permit 10", File.ReadAllText(Beside("txt_showrunning.txt")))
        ' Deleting empties both the popup's tree and the policy table, so their counts sum to
        ' zero.
        Assert.Equal(0, Ui.Do(Function() popup.TreeView1.Nodes.Count + dialog.DataDataSet.policy.Rows.Count))
    End Sub

    <Fact>
    Public Sub Policy_menu_item_edits_the_chosen_entry()
        If Spawned() Then Return
        File.WriteAllText(Beside("txt_showrunning.txt"), Running)
        Dim popup As popupform = EditPbr1(Policies(Login()))
        ' The menu item opens the same editing panel as Button1, filled from the saved running
        ' text with no device.
        Ui.Do(Sub() popup.ToolStripMenuItem1.PerformClick())
        Ui.Do(Sub()
                  Assert.True(popup.GroupBox1.Visible)
                  Assert.Contains("set ip next-hop 10.0.0.2", popup.TextBox1.Text)
              End Sub)
    End Sub
End Class
