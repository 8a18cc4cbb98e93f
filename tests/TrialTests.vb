''' <summary>
''' Registration and trial. The trial files are the test's own (see Harness), so that a test may
''' close the main window, whose closing counts a use.
''' </summary>
Public Class TrialTests

    <Fact>
    Public Sub Registration_window_shows_the_machine_code_and_the_uses_left()
        If Spawned() Then Return
        Dim main As Form1 = Login()
        Ui.Post(Sub() main.注册ToolStripMenuItem1.PerformClick())
        Dim zhuce As Formzhuce = WaitForForm(Of Formzhuce)()
        Assert.Equal("该软件授权信息：试用版。剩余次数：50", Ui.Do(Function() zhuce.Label1.Text))
        Assert.EndsWith(Reflection.Assembly.GetEntryAssembly().GetName().Version.ToString(), Ui.Do(Function() zhuce.TextBox2.Text))
    End Sub

    <Fact>
    Public Sub Wrong_registration_code_is_refused()
        If Spawned() Then Return
        ' The code's check reads the program beside it, by its own file name.
        File.Copy(GetType(Form1).Assembly.Location, Beside("visual_telnet.exe"))
        Dim main As Form1 = Login()
        Ui.Post(Sub() main.现在购买ToolStripMenuItem.PerformClick())
        Dim zhuce As Formzhuce = WaitForForm(Of Formzhuce)()
        Ui.Post(Sub()
                    zhuce.TextBox1.Text = "AAAAAAAABBBBBBBB"
                    zhuce.Button1.PerformClick()
                End Sub)
        Assert.Equal("注册失败！", Message())
        Assert.Equal("AAAAAAAABBBBBBBB", File.ReadAllText(Environment.SystemDirectory & "\vtelpai.dll"))
        Assert.True(Ui.Do(Function() shiyong And zhuce.Visible And zhuce.Label1.Text.StartsWith("该软件授权信息：试用版")))
    End Sub

    <Fact>
    Public Sub Used_up_trial_opens_registration_and_disables_the_bars()
        If Spawned() Then Return
        ' Mono saves the settings that were not read yet as empty: all are read first.
        Dim settings As vision_console.My.MySettings = vision_console.My.MySettings.Default
        For Each setting As Configuration.SettingsProperty In settings.Properties
            Assert.NotNull(settings(setting.Name))
        Next
        settings.vtelsor = "sorry"
        settings.Save()
        Dim login As LoginForm2 = StartProgram()
        Ui.Post(Sub()
                    login.UsernameTextBox.Text = "admin"
                    login.PasswordTextBox.Text = "admin"
                    login.OK.PerformClick()
                End Sub)
        Dim zhuce As Formzhuce = WaitForForm(Of Formzhuce)()
        Ui.Do(Sub() zhuce.Button2.PerformClick())
        Dim main As Form1 = WaitForForm(Of Form1)()
        Assert.False(Ui.Do(Function() main.MenuStrip1.Enabled Or main.ToolStrip1.Enabled))
        Assert.True(shiyong)
    End Sub

    <Fact>
    Public Sub Exit_ends_the_program_and_counts_one_use()
        If Spawned() Then Return
        Dim main As Form1 = Login()
        Ui.Post(Sub()
                    main.文件ToolStripMenuItem.ShowDropDown()
                    Ui.Click(main.退出ToolStripMenuItem)
                End Sub)
        Assert.True(Ended())
        ' 98650 is 50 uses of 1973 each.
        Assert.Equal(CStr(98650 - 1973), File.ReadAllText(Environment.SystemDirectory & "\vtelcis.dll"))
    End Sub
End Class
