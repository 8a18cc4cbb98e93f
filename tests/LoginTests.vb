''' <summary>
''' Logging in, and the windows of the system menu.
''' </summary>
Public Class LoginTests

    <Fact>
    Public Sub Shipped_user_opens_the_main_window_with_its_rights()
        If Spawned() Then Return
        ' Login passes through the login window as the shipped admin user.
        Dim main As Form1 = Login()
        Assert.Equal("admin", usernow)
        ' With admin rights, all four controls are enabled; And evaluates each of them.
        Assert.True(Ui.Do(Function() main.MenuStrip1.Enabled And main.ToolStrip1.Enabled And main.btnuser.Enabled And main.Button_addacl.Enabled))
        Assert.True(shiyong)
        ' The login window is hidden, not closed: it is still in OpenForms. Single would fail on
        ' none or two.
        Assert.False(Ui.Do(Function() Application.OpenForms.OfType(Of LoginForm2)().Single().Visible))
        ' The hidden preset button is not clicked: no connection is made at start.
        Assert.Equal("", Ui.Do(Function() main.ComboBox1.Text))
    End Sub

    <Fact>
    Public Sub Wrong_password_is_refused_and_the_login_window_stays()
        If Spawned() Then Return
        ' StartProgram stops at the login window, whereas Login goes on into the main window.
        Dim form As LoginForm2 = StartProgram()
        ' The click is posted; the refusal appears as a message box, which Message reads.
        Ui.Post(Sub()
                    form.UsernameTextBox.Text = "admin"
                    form.PasswordTextBox.Text = "wrong"
                    form.OK.PerformClick()
                End Sub)
        Assert.Equal("用户名或密码错误。", Message())
        ' The login window is still shown, and no main window was ever created.
        Assert.True(Ui.Do(Function() form.Visible And Not Application.OpenForms.OfType(Of Form1)().Any()))
    End Sub

    <Fact>
    Public Sub Cancel_ends_the_program()
        If Spawned() Then Return
        Dim form As LoginForm2 = StartProgram()
        Ui.Post(Sub() form.Cancel.PerformClick())
        Assert.True(Ended())
    End Sub

    <Fact>
    Public Sub A_user_added_in_user_management_can_log_in()
        If Spawned() Then Return
        Dim main As Form1 = Login()
        ' Each call reopens the user window through the btnuser drop-down and returns the new
        ' instance. It is used three times below.
        Dim open As Func(Of Formuser) = Function()
                                            Ui.Post(Sub()
                                                        ' The drop-down is shown first so that its menu item
                                                        ' can be clicked.
                                                        main.btnuser.ShowDropDown()
                                                        Ui.Click(main.用户管理ToolStripMenuItem)
                                                    End Sub)
                                            Return WaitForForm(Of Formuser)()
                                        End Function
        Dim users As Formuser = open()
        Ui.Do(Sub()
                  Dim grid As DataGridView = users.DataGridView1
                  Assert.Equal({"admin", "admin", "True", "True"}, grid.Rows(0).Cells.Cast(Of DataGridViewCell)().Select(Function(c) CStr(c.Value)))
                  Assert.Equal({"admin", ""}, grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value)))
                  ' Typed on the blank row, as a user types.
                  grid.CurrentCell = grid.Rows(1).Cells(0)
                  ' The username goes into column 0 first. Moving CurrentCell after each EndEdit
                  ' puts the password into column 1 of the same row.
                  For Each text As String In {"operator", "op123"}
                      grid.BeginEdit(True)
                      grid.EditingControl.Text = text
                      grid.EndEdit()
                      grid.CurrentCell = grid.CurrentRow.Cells(1)
                  Next
                  ' The file check below shows the new user saved by this pair. Button3 alone is
                  ' what ends each later use of the window.
                  users.Button2.PerformClick()
                  users.Button3.PerformClick()
              End Sub)
        Dim data As New DataSet
        data.ReadXml(Path.Combine(Application.StartupPath, "data.xml"))
        Assert.Equal({"admin", "operator"}, data.Tables("user").Select().Select(Function(r) CStr(r("username"))))
        ' Shown again, the window lists both.
        users = open()
        ' ToArray reads the cells inside Ui.Do; a lazy query would be evaluated later, off the UI
        ' thread.
        Assert.Equal({"admin", "operator", ""}, Ui.Do(Function() users.DataGridView1.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value)).ToArray()))
        Ui.Do(Sub() users.Button3.PerformClick())
        ' Each login uses a new LoginForm2 and replaces usernow, first with operator and then with
        ' admin.
        For Each user As String() In {New String() {"operator", "op123"}, New String() {"admin", "admin"}}
            Ui.Do(Sub()
                      Dim again As New LoginForm2
                      again.Show()
                      again.UsernameTextBox.Text = user(0)
                      again.PasswordTextBox.Text = user(1)
                      again.OK.PerformClick()
                  End Sub)
            Assert.Equal(user(0), usernow)
            ' Only admin must hold both readon and role_admin. operator, added with just a name
            ' and password, must not.
            Assert.Equal(user(0) = "admin", readon And role_admin)
        Next
        ' The user whose row is selected at its header is the one deleted.
        users = open()
        Ui.Do(Sub()
                  ' The selection is cleared first, so Button1 deletes only row 1, the operator.
                  users.DataGridView1.ClearSelection()
                  users.DataGridView1.Rows(1).Selected = True
                  users.Button1.PerformClick()
                  users.Button2.PerformClick()
                  users.Button3.PerformClick()
              End Sub)
        data = New DataSet
        data.ReadXml(Path.Combine(Application.StartupPath, "data.xml"))
        Assert.Equal({"admin"}, data.Tables("user").Select().Select(Function(r) CStr(r("username"))))
    End Sub

    <Fact>
    Public Sub Log_window_shows_log_txt()
        If Spawned() Then Return
        File.WriteAllText(Beside("log.txt"), "日期：2026-12-01 10:00:00  登录用户：admin  操作命令：conf t")
        Dim main As Form1 = Login()
        Ui.Post(Sub() main.日志ToolStripMenuItem.PerformClick())
        Dim log As Formlog = WaitForForm(Of Formlog)()
        ' Only the user and command part of the seeded line is checked.
        Assert.Contains("登录用户：admin  操作命令：conf t", Ui.Do(Function() log.TextBox1.Text))
        Ui.Do(Sub() log.Button1.PerformClick())
    End Sub

    <Fact>
    Public Sub About_window_shows_the_version()
        If Spawned() Then Return
        Dim main As Form1 = Login()
        Ui.Post(Sub() main.关于ToolStripMenuItem.PerformClick())
        Dim about As Formabout = WaitForForm(Of Formabout)()
        ' My.Application.Info describes the running program: here, the test's own exe.
        Dim program As Reflection.Assembly = Reflection.Assembly.GetEntryAssembly()
        ' The child's entry assembly is the test exe run by Harness.Main, so the expected version
        ' comes from it.
        Assert.Equal("版本：" & program.GetName().Version.ToString(), Ui.Do(Function() about.Label2.Text))
        ' Single fails if the entry assembly carries no product attribute.
        Assert.Equal(program.GetCustomAttributes(GetType(Reflection.AssemblyProductAttribute), False).Cast(Of Reflection.AssemblyProductAttribute)().Single().Product, Ui.Do(Function() about.Label1.Text))
    End Sub
End Class
