Imports System.Text.RegularExpressions
Imports System.Net
Imports System.IO.File
Imports System.Text
Imports System.Security.Cryptography
Imports System.Security.Cryptography.CryptoStream


''' <summary>
''' Lists the static "ip route" lines from the device's saved running configuration and lets the
''' user add, delete, import and export them. Each change is written to the device through a hidden
''' cmd.exe session that is started with constr. A second session then reads "sh run" back into
''' txt_showrunning.txt, and getstaticroute rebuilds the grid rows from that file.
''' </summary>
Public Class Form_static_route

    Private Sub Form_static_route_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' Form1.getiproute runs while this form still exists, and the form is disposed after it.
        Form1.getiproute()

        Me.Dispose()


    End Sub

    Private Sub Form_static_route_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The sroute table is filled from the database first; getstaticroute then adds rows for
        ' the routes found in the saved configuration file.
        Me.LogTableAdapter.Fill(Me.DataDataSet.log)

        Me.SrouteTableAdapter.Fill(Me.DataDataSet.sroute)

        getstaticroute()

        ' The label shows the host saved in the lasthost setting.
        Label1.Text = "设备IP:" & My.Settings.lasthost
        DataGridView1.ContextMenuStrip = ContextMenuStrip1


        Dim fullversion As Boolean

        ' readon decides whether the three buttons that change the device (delete, add and import)
        ' start enabled. Their EnabledChanged handlers carry the same state to the context-menu
        ' items.
        If readon = True Then
            Button1.Enabled = True
            Button7.Enabled = True
            Button4.Enabled = True
        Else
            Button1.Enabled = False
            Button7.Enabled = False
            Button4.Enabled = False
        End If

        ' Both file dialogs open in the user's Documents folder.
        od.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        sd.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)

        ' jiqima is called before macode is read below.
        Call jiqima()
        '比较机器码
        Dim comm As String
        Dim comm1 As String
        Dim sha1 As SHA1CryptoServiceProvider
        Dim byteEncode1, byteEncode2 As Byte()

        Dim comh1, comh2 As String
        Dim tqd As Byte()

        ' The block runs when the system-directory file exists or the setting differs from "13".
        ' The same "13" is also used below as the fallback when a read fails.
        If My.Computer.FileSystem.FileExists(System.Environment.SystemDirectory + "\vtelpai.dll") Or My.Settings.vtelpai <> "13" Then
            Try
                comm = My.Computer.FileSystem.ReadAllText(System.Environment.SystemDirectory + "\vtelpai.dll")
            Catch ex As Exception
                comm = "13"
            End Try
            Try
                comm1 = My.Settings.vtelpai
            Catch ex As Exception
                comm1 = "13"
            End Try
            ' The file's value wins over the setting when the two disagree, unless the file read
            ' fell back to "13". For example, with "A" in the file and "B" in the setting, "A" is
            ' compared.
            If comm <> comm1 And comm <> "13" Then comm1 = comm

            ' The expected value is 16 characters long. It is the first 8 Base64 characters of the
            ' SHA-1 of macode, followed by the first 8 of the SHA-1 of the executable's Base64
            ' text. SHA-1 yields 20 bytes, whose Base64 form has 28 characters, so each half is a
            ' prefix of a longer string.
            sha1 = New SHA1CryptoServiceProvider
            byteEncode1 = Encoding.UTF8.GetBytes(macode)
            tqd = sha1.ComputeHash(byteEncode1)
            comh2 = Mid([Convert].ToBase64String(tqd), 1, 8)

            Dim fsize As String
            fsize = My.Computer.FileSystem.GetFileInfo(Application.StartupPath & "\visual_telnet.exe").Length
            ' The hash covers the executable's full contents, read as bytes and turned into Base64
            ' text before UTF-8 encoding, so any change to the file changes comh1.
            Dim bytes As Byte() = My.Computer.FileSystem.ReadAllBytes(Application.StartupPath & "\visual_telnet.exe")
            fsize = System.Convert.ToBase64String(bytes)

            byteEncode2 = Encoding.UTF8.GetBytes(fsize)
            tqd = sha1.ComputeHash(byteEncode2)

            comh1 = Mid([Convert].ToBase64String(tqd), 1, 8)

            Dim index As String
            index = comh2 + comh1

            ' An exact, case-sensitive match sets shiyong to False and ends Load here, skipping
            ' every check below. A mismatch falls through and sets shiyong to True.
            If String.Compare(comm1, index) = 0 Then
                shiyong = False
                Exit Sub
            Else
                comm1 = ""
                index = ""

            End If

        End If

        shiyong = True

        ' When the "sorry" marker exists in either place, the main form's menu and toolbar are
        ' disabled and Formzhuce is shown modally before Load finishes.
        If My.Computer.FileSystem.FileExists(System.Environment.SystemDirectory + "\vtelsor.dll") Or (My.Settings.vtelsor = "sorry") Then
            Dim f As New Formzhuce
            Form1.MenuStrip1.Enabled = False
            Form1.ToolStrip1.Enabled = False
            f.ShowDialog()
        Else

            Dim vv As Single

            Dim vvv As Integer
            vvv = 13

            fullversion = False

            If My.Computer.FileSystem.FileExists(System.Environment.SystemDirectory + "\vtelcis.dll") Or My.Settings.vtelci <> "98650" Then
                Dim areyouok As Integer
                Dim dc As String
                dc = My.User.Name


                Try
                    areyouok = Val(My.Computer.FileSystem.ReadAllText(System.Environment.SystemDirectory + "\vtelcis.dll"))
                Catch ex As Exception
                    areyouok = 13
                End Try
                Try
                    vvv = Val(My.Settings.vtelci)
                Catch ex As Exception
                    vvv = 13
                End Try
                If areyouok <> vvv And areyouok <> 13 Then vvv = areyouok

                Dim i As Integer

                ' The value passes only if it is a whole multiple of 1973 between 0 and 98650. i
                ' takes the rounded quotient and vv the fractional one, and their difference is
                ' zero only for a multiple. For 3946 the quotient is 2 and i is 2, so vv becomes 0
                ' and the value passes. For 4000 the quotient is about 2.027 and i is 2, so vv is
                ' about 0.027 and the value fails.
                i = vvv / 1973

                vv = vvv / 1973
                vv = vv - i

                If vv <> 0 Or vvv > 98650 Or vvv < 0 Then
                    ' A failure writes "sorry" to both the system-directory file and the setting,
                    ' so later loads take the earlier branch at once. A failed file write is
                    ' ignored, and the saved setting still triggers that branch.
                    Try
                        My.Computer.FileSystem.WriteAllText(System.Environment.SystemDirectory + "\vtelsor.dll", "sorry", False)
                    Catch ex As Exception
                    End Try

                    My.Settings.vtelsor = "sorry"
                    My.Settings.Save()

                    Dim f As New Formzhuce
                    Form1.MenuStrip1.Enabled = False
                    Form1.ToolStrip1.Enabled = False
                    f.ShowDialog()
                End If

            Else

                ' With neither a file nor a changed setting, both are set to "98650"; any failure
                ' here is ignored.
                Try
                    My.Computer.FileSystem.WriteAllText(System.Environment.SystemDirectory + "\vtelcis.dll", "98650", False)
                    My.Settings.vtelci = "98650"
                    My.Settings.Save()
                Catch ex As Exception

                End Try
            End If

        End If


    End Sub

    ''' <summary>
    ''' Rebuilds grid rows from the saved "sh run" text. Every line containing "ip route " becomes a
    ''' new row whose sroute column holds the line unchanged. Reading stops at the first line
    ''' containing the marker text that the writing methods request with "sh hello_dalvezo". A
    ''' missing file leaves the rows as they are.
    ''' </summary>
    Private Sub getstaticroute()

        Try
            If Not My.Computer.FileSystem.FileExists(Application.StartupPath + "\txt_showrunning.txt") Then
                Exit Sub
            End If

            Dim sr As IO.StreamReader
            sr = New IO.StreamReader(Application.StartupPath + "\txt_showrunning.txt")
            Dim tt As String
            tt = ""

            While Not tt.ToLower.Contains("hello_dalvezo")
                ' DoEvents keeps the form responsive while a long configuration is read.
                Application.DoEvents()
                tt = sr.ReadLine()
                ' ReadLine gives Nothing at the end of the file. Turning it into an empty string
                ' keeps the ToLower calls from failing.
                If tt = Nothing Then tt = ""


                If tt.ToLower.Contains("ip route ") Then
                    ' AddNew followed by MoveLast makes the new row current, so the line is stored
                    ' in it.
                    bs.AddNew()
                    bs.MoveLast()


                    Dim drv As DataRowView = Me.bs.Current
                    drv.Row.Item("sroute") = tt
                End If

            End While
            ' Errors while reading are swallowed, so the rows added before an error stay in place.
            sr.Close()

        Catch ex As Exception


        End Try


        ' EndEdit commits the last added row, and it runs even when the file was missing.
        Me.bs.EndEdit()

    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim tbuz As String
        tbuz = ""
        If Me.DataGridView1.SelectedRows.Count = 0 Then
            MsgBox("请先选择删除的行，点击行左侧更部可以选择行。")

            Exit Sub
        End If


        Me.Cursor = Cursors.AppStarting
        Label13.Text = "正在写入请稍侯！"
        Label13.Visible = True
        System.Windows.Forms.Application.DoEvents()


        Dim dgr As DataGridViewRow, str As String
        For Each dgr In Me.DataGridView1.SelectedRows
            str = dgr.Cells(0).Value
            ' Stored lines may carry CR or LF. Stripping both keeps each "no" command on one line,
            ' since tbuz supplies its own CRLF.
            str = str.Replace(vbCr, "")
            str = str.Replace(vbLf, "")
            tbuz = tbuz & ("no " & str & vbCrLf)
        Next


        ' success1 and timeout1 are cleared before Form1's background worker starts, so a timeout
        ' left from an earlier write cannot end this one.
        success1 = False
        timeout1 = False

        ' cmd.exe runs hidden with its input and output redirected. The device session is driven
        ' by writing constr and then commands to its input, and by reading its output line by
        ' line.
        p_Test = New System.Diagnostics.Process
        p_Test.StartInfo.FileName = "cmd.exe"
        p_Test.StartInfo.UseShellExecute = False
        Environment.CurrentDirectory = Application.StartupPath
        p_Test.StartInfo.WorkingDirectory = Application.StartupPath
        p_Test.StartInfo.RedirectStandardInput = True
        p_Test.StartInfo.RedirectStandardOutput = True
        p_Test.StartInfo.RedirectStandardError = True
        p_Test.StartInfo.CreateNoWindow = True


        Environment.CurrentDirectory = System.Windows.Forms.Application.StartupPath
        ' rz is the log entry: the time, the user, the first address of this PC, the device host
        ' and the commands sent. It is appended to log.txt only after the write is confirmed.
        rz = "日期：" & Strings.Format(Now, "yyyy-MM-dd HH:mm:ss") & "  "
        rz = rz & "登录用户：" & usernow & "  " & "登录用户IP：" & Dns.GetHostEntry(Dns.GetHostName).AddressList(0).ToString & "  "
        rz = rz & "登录主机：" & hostip & "  "
        rz = rz & "操作命令：" + vbCrLf
        rz = rz & "conf t" + vbCrLf
        rz = rz & tbuz + vbCrLf

        Try
            ' RunWorkerAsync throws while the worker is still busy. A write started too soon
            ' therefore shows a retry message and stops before any process is started.
            Form1.BackgroundWorker1.RunWorkerAsync()
        Catch ex As Exception
            MsgBox("系统写入间隔时间过短，请5秒后重试。")
            Me.Cursor = Cursors.Arrow
            Label13.Visible = False
            Exit Sub
        End Try
        p_Test.Start()
        ' constr goes first as a whole line. The device commands after it end in a bare CR rather
        ' than CRLF.
        p_Test.StandardInput.WriteLine(constr)
        Dim srs As String
        srs = ""
        ' "show version" and then the marker command are sent. The loop reads line by line until
        ' the marker text comes back, which shows the session answers before any change is sent.
        p_Test.StandardInput.Write("show version" & vbCr)
        p_Test.StandardInput.Write("show hello_dalvezo_version" & vbCr)

        While Not srs.ToLower.Contains("hello_dalvezo_version")
            Application.DoEvents()
            srs = p_Test.StandardOutput.ReadLine
            ' The output ends without the marker when the session is gone.
            If timeout1 = True Or srs Is Nothing Then
                MsgBox("连接超时失败,请重新建立连接。")
                constr = ""
                Form1.BackgroundWorker1.CancelAsync()
                Me.Cursor = Cursors.Arrow
                Label13.Visible = False
                p_Test.Close()

                Exit Sub
            End If

        End While

        ' success1 is set once the session has answered, and the configuration commands are sent
        ' only after that.
        success1 = True

        p_Test.StandardInput.Write("conf t" & vbCr)
        p_Test.StandardInput.Write(tbuz & vbCr)
        ' This marker is not read back; the process is closed after the exits below.
        p_Test.StandardInput.Write("sh hello_dalvezo_1" & vbCr)


        ' Four "exit" lines are written before Close so the session and the shell are told to end.
        p_Test.StandardInput.WriteLine("exit")
        p_Test.StandardInput.WriteLine("exit")
        p_Test.StandardInput.WriteLine("exit")
        p_Test.StandardInput.WriteLine("exit")
        p_Test.Close()
        p_Test.Dispose()
        ' The half-second pause separates the write session from the new session opened next to
        ' read the configuration back.
        System.Threading.Thread.Sleep(500)

        p_Test = New System.Diagnostics.Process
        p_Test.StartInfo.FileName = "cmd.exe"
        p_Test.StartInfo.UseShellExecute = False

        p_Test.StartInfo.WorkingDirectory = Application.StartupPath
        p_Test.StartInfo.RedirectStandardInput = True
        p_Test.StartInfo.RedirectStandardOutput = True
        p_Test.StartInfo.RedirectStandardError = True
        p_Test.StartInfo.CreateNoWindow = True

        Environment.CurrentDirectory = System.Windows.Forms.Application.StartupPath

        success1 = False
        timeout1 = False
        p_Test.Start()

        p_Test.StandardInput.WriteLine(constr)
        ' "terminal length 0" turns off paging on the device so "sh run" comes back whole. The
        ' marker command after it shows where that output ends.
        p_Test.StandardInput.WriteLine("terminal length  0")
        p_Test.StandardInput.Write("sh run" & vbCr)
        p_Test.StandardInput.Write("sh hello_dalvezo" & vbCr)

        srs = ""

        While Not srs.ToLower.Contains("hello_dalvezo")
            ' The output may end without the marker when the session is gone.
            If p_Test.StandardOutput.EndOfStream Then Exit While
            srs = srs & p_Test.StandardOutput.ReadLine() + vbCrLf
        End While

        ' A "#" in the text is taken as a device prompt. Without one, the grid rows are kept,
        ' constr is cleared so the user must reconnect, and log.txt is not written.
        If Not srs.ToLower.Contains("#") Then
            MsgBox("连接失败，请重新建立连接")
            constr = ""
            Form1.BackgroundWorker1.CancelAsync()
            Me.Cursor = Cursors.Arrow
            Label13.Visible = False

        Else
            success1 = True

            Dim dgr1 As DataGridViewRow
            ' Rows leave the grid only now, after the device has answered.
            For Each dgr1 In Me.DataGridView1.SelectedRows
                Me.DataGridView1.Rows.Remove(dgr1)
            Next

            ' The fresh "sh run" text replaces txt_showrunning.txt. The table is then refilled and
            ' getstaticroute rebuilds the rows from the new file.
            If My.Computer.FileSystem.FileExists(Application.StartupPath + "\txt_showrunning.txt") Then My.Computer.FileSystem.DeleteFile(Application.StartupPath + "\txt_showrunning.txt")
            My.Computer.FileSystem.WriteAllText(Application.StartupPath + "\txt_showrunning.txt", srs, False)

            p_Test.StandardInput.WriteLine("exit")
            p_Test.StandardInput.WriteLine("exit")
            p_Test.StandardInput.WriteLine("exit")
            p_Test.StandardInput.WriteLine("exit")
            p_Test.Close()
            p_Test.Dispose()

            Me.SrouteTableAdapter.Fill(Me.DataDataSet.sroute)
            getstaticroute()

            Me.Cursor = Cursors.Arrow
            Label13.Visible = False

            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\log.txt", rz, True)

        End If
    End Sub

    ''' <summary>
    ''' Adds one route typed as a full command, and the row appears in the grid at once. The command
    ''' is sent inside "conf t" without waiting for output, and a second session reads "sh run" back
    ''' into txt_showrunning.txt. Unlike the other writes, it does not start the background worker,
    ''' change the cursor or write log.txt.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim tbuz As String
        tbuz = InputBox("请添加路由语句： ", "路由添加")
        ' Cancel or an empty answer gives "", which stops before any row or session is made.
        If tbuz = "" Then Exit Sub


        bs.AddNew()
        bs.MoveLast()


        ' EndEdit commits the new empty row before its sroute column is set.
        bs.EndEdit()

        Dim drv As DataRowView = Me.bs.Current
        drv.Row.Item("sroute") = tbuz

        p_Test = New System.Diagnostics.Process
        p_Test.StartInfo.FileName = "cmd.exe"
        p_Test.StartInfo.UseShellExecute = False
        p_Test.StartInfo.WorkingDirectory = Application.StartupPath
        p_Test.StartInfo.RedirectStandardInput = True
        p_Test.StartInfo.RedirectStandardOutput = True
        p_Test.StartInfo.RedirectStandardError = True
        p_Test.StartInfo.CreateNoWindow = True

        Environment.CurrentDirectory = System.Windows.Forms.Application.StartupPath
        p_Test.Start()

        p_Test.StandardInput.WriteLine(constr)
        p_Test.StandardInput.Write("conf t" & vbCr)
        p_Test.StandardInput.Write(tbuz & vbCr)

        p_Test.StandardInput.WriteLine("exit")
        p_Test.StandardInput.WriteLine("exit")
        p_Test.StandardInput.WriteLine("exit")
        p_Test.StandardInput.WriteLine("exit")
        p_Test.Close()
        p_Test.Dispose()

        p_Test = New System.Diagnostics.Process
        p_Test.StartInfo.FileName = "cmd.exe"
        p_Test.StartInfo.UseShellExecute = False

        p_Test.StartInfo.WorkingDirectory = Application.StartupPath
        p_Test.StartInfo.RedirectStandardInput = True
        p_Test.StartInfo.RedirectStandardOutput = True
        p_Test.StartInfo.RedirectStandardError = True
        p_Test.StartInfo.CreateNoWindow = True

        Environment.CurrentDirectory = System.Windows.Forms.Application.StartupPath
        p_Test.Start()

        p_Test.StandardInput.WriteLine(constr)
        ' As in the other writes, paging is turned off and the marker closes the "sh run" output.
        p_Test.StandardInput.WriteLine("terminal length  0")
        p_Test.StandardInput.Write("sh run" & vbCr)
        p_Test.StandardInput.Write("sh hello_dalvezo" & vbCr)
        Dim srs As String
        srs = ""

        While Not srs.ToLower.Contains("hello_dalvezo")
            ' The output may end without the marker when the session is gone.
            If p_Test.StandardOutput.EndOfStream Then Exit While
            srs = srs & p_Test.StandardOutput.ReadLine() + vbCrLf
        End While

        ' Without a device prompt the session never reached the device: the saved routes are
        ' shown again, without the one typed.
        If Not srs.ToLower.Contains("#") Then
            MsgBox("连接失败，请重新建立连接")
            constr = ""
            Me.SrouteTableAdapter.Fill(Me.DataDataSet.sroute)
            getstaticroute()
            Exit Sub
        End If
        If My.Computer.FileSystem.FileExists(Application.StartupPath + "\txt_showrunning.txt") Then My.Computer.FileSystem.DeleteFile(Application.StartupPath + "\txt_showrunning.txt")
        My.Computer.FileSystem.WriteAllText(Application.StartupPath + "\txt_showrunning.txt", srs, False)

        p_Test.StandardInput.WriteLine("exit")
        p_Test.StandardInput.WriteLine("exit")
        p_Test.StandardInput.WriteLine("exit")
        p_Test.StandardInput.WriteLine("exit")
        p_Test.Close()
        p_Test.Dispose()


        ' Refilling the table and re-parsing the file replaces the typed row with what the device
        ' reported.
        Me.SrouteTableAdapter.Fill(Me.DataDataSet.sroute)
        getstaticroute()


    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text <> "" And Regex.IsMatch(TextBox1.Text, "^(\d{1,2}|1\d\d|2[0-4]\d|25[0-5])\." & "(\d{1,2}|1\d\d|2[0-4]\d|25[0-5])\." & "(\d{1,2}|1\d\d|2[0-4]\d|25[0-5])\." & "(\d{1,2}|1\d\d|2[0-4]\d|25[0-5])" & "$") = False Then
            MsgBox("目的地址输入错误，请检查。")
        End If
    End Sub

    Private Sub TextBox1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox1.Validating

    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' Opens the entry panel cleared, with a /32 mask preselected. Showing GroupBox1 disables
        ' the write buttons through its VisibleChanged handler.
        TextBox1.Text = ""
        ComboBox1.Text = "255.255.255.255 /32 "
        TextBox2.Text = ""
        TextBox3.Text = ""

        GroupBox1.Visible = True

    End Sub

    ''' <summary>
    ''' Shows the command being built as a preview in TextBox4. Button5 builds the same text itself
    ''' rather than reading TextBox4.
    ''' </summary>
    Private Sub text_cal()
        Dim maskstr As String
        maskstr = ComboBox1.Text.Substring(0, InStr(ComboBox1.Text & "/", "/") - 1) + "  "


        TextBox4.Text = "ip route  " + TextBox1.Text + "  " + maskstr + TextBox2.Text + "  " + TextBox3.Text
    End Sub

    ''' <summary>
    ''' Writes the route built from the entry panel. The write session waits for the version marker
    ''' before sending "conf t" and the route. One session then refreshes txt_showrunning.txt from
    ''' "sh run", and another refreshes txt_showiproute.txt from "sh ip route". Only when both show
    ''' a prompt are the rows rebuilt, the panel hidden and log.txt appended.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' An empty constr means no connection, so nothing is sent.
        If constr = "" Then
            MsgBox("请重新建立连接。")
            Exit Sub
        End If

        Me.Cursor = Cursors.AppStarting
        Label13.Visible = True
        Label13.Text = "正在写入请稍侯！"
        System.Windows.Forms.Application.DoEvents()

        ' TextBox1, ComboBox1 and TextBox2 are required; an empty TextBox3 only leaves trailing
        ' spaces on the command.
        If TextBox1.Text = "" Or ComboBox1.Text = "" Or TextBox2.Text = "" Then
            Me.Cursor = Cursors.Arrow
            Label13.Visible = False
            Exit Sub
        End If
        Dim routecmd, maskstr As String
        maskstr = ComboBox1.Text.Substring(0, InStr(ComboBox1.Text & "/", "/") - 1) + "  "


        routecmd = "ip route  " + TextBox1.Text + "  " + maskstr + TextBox2.Text + "  " + TextBox3.Text


        rz = "日期：" & Strings.Format(Now, "yyyy-MM-dd HH:mm:ss") & "  "
        rz = rz & "登录用户：" & usernow & "  " & "登录用户IP：" & Dns.GetHostEntry(Dns.GetHostName).AddressList(0).ToString & "  "
        rz = rz & "登录主机：" & hostip & "  "
        rz = rz & "操作命令：" + vbCrLf
        rz = rz & "conf t" + vbCrLf
        rz = rz & routecmd + vbCrLf

        p_Test = New System.Diagnostics.Process
        p_Test.StartInfo.FileName = "cmd.exe"
        p_Test.StartInfo.UseShellExecute = False
        p_Test.StartInfo.WorkingDirectory = Application.StartupPath
        p_Test.StartInfo.RedirectStandardInput = True
        p_Test.StartInfo.RedirectStandardOutput = True
        p_Test.StartInfo.RedirectStandardError = True
        p_Test.StartInfo.CreateNoWindow = True

        Environment.CurrentDirectory = System.Windows.Forms.Application.StartupPath

        success1 = False
        timeout1 = False
        Try
            Form1.BackgroundWorker1.RunWorkerAsync()
        Catch ex As Exception
            MsgBox("系统写入间隔时间过短，请5秒后重试。")
            Me.Cursor = Cursors.Arrow
            Label13.Visible = False
            Exit Sub
        End Try
        p_Test.Start()
        p_Test.StandardInput.WriteLine(constr)
        Dim srs As String
        srs = ""
        p_Test.StandardInput.Write("show version" & vbCr)
        p_Test.StandardInput.Write("show hello_dalvezo_version" & vbCr)

        While Not srs.ToLower.Contains("hello_dalvezo_version")
            Application.DoEvents()
            srs = p_Test.StandardOutput.ReadLine
            ' The output ends without the marker when the session is gone.
            If timeout1 = True Or srs Is Nothing Then
                MsgBox("连接超时失败,请重新建立连接。")
                constr = ""
                Form1.BackgroundWorker1.CancelAsync()
                Me.Cursor = Cursors.Arrow
                Label13.Visible = False
                p_Test.Close()
                Exit Sub
            End If
        End While

        success1 = True

        p_Test.StandardInput.Write("conf t" & vbCr)
        p_Test.StandardInput.Write(routecmd & vbCr)

        p_Test.StandardInput.WriteLine("exit")
        p_Test.StandardInput.WriteLine("exit")
        p_Test.StandardInput.WriteLine("exit")
        p_Test.StandardInput.WriteLine("exit")
        p_Test.Close()
        p_Test.Dispose()
        System.Threading.Thread.Sleep(500)

        p_Test = New System.Diagnostics.Process
        p_Test.StartInfo.FileName = "cmd.exe"
        p_Test.StartInfo.UseShellExecute = False

        p_Test.StartInfo.WorkingDirectory = Application.StartupPath
        p_Test.StartInfo.RedirectStandardInput = True
        p_Test.StartInfo.RedirectStandardOutput = True
        p_Test.StartInfo.RedirectStandardError = True
        p_Test.StartInfo.CreateNoWindow = True

        Environment.CurrentDirectory = System.Windows.Forms.Application.StartupPath
        success1 = False
        timeout1 = False
        p_Test.Start()

        p_Test.StandardInput.WriteLine(constr)
        p_Test.StandardInput.WriteLine("terminal length  0")
        p_Test.StandardInput.Write("sh run" & vbCr)
        p_Test.StandardInput.Write("sh hello_dalvezo" & vbCr)

        srs = ""

        ' Here a stream that ends without the marker also stops the loop, and the prompt test
        ' below decides the outcome.
        While Not srs.ToLower.Contains("hello_dalvezo")
            Application.DoEvents()
            If p_Test.StandardOutput.EndOfStream Then Exit While
            srs = srs & p_Test.StandardOutput.ReadLine() + vbCrLf
        End While

        If Not srs.ToLower.Contains("#") Then
            MsgBox("连接失败，请重新建立连接")
            constr = ""
            Form1.BackgroundWorker1.CancelAsync()
            Me.Cursor = Cursors.Arrow
            Label13.Visible = False

        Else
            success1 = True

            If My.Computer.FileSystem.FileExists(Application.StartupPath + "\txt_showrunning.txt") Then My.Computer.FileSystem.DeleteFile(Application.StartupPath + "\txt_showrunning.txt")
            My.Computer.FileSystem.WriteAllText(Application.StartupPath + "\txt_showrunning.txt", srs, False)
            p_Test.StandardInput.WriteLine("exit")
            p_Test.StandardInput.WriteLine("exit")
            p_Test.StandardInput.WriteLine("exit")
            p_Test.StandardInput.WriteLine("exit")
            p_Test.Close()
            p_Test.Dispose()

            p_Test = New System.Diagnostics.Process
            p_Test.StartInfo.FileName = "cmd.exe"
            p_Test.StartInfo.UseShellExecute = False
            p_Test.StartInfo.WorkingDirectory = Application.StartupPath
            p_Test.StartInfo.RedirectStandardInput = True
            p_Test.StartInfo.RedirectStandardOutput = True
            p_Test.StartInfo.RedirectStandardError = True
            p_Test.StartInfo.CreateNoWindow = True
            Environment.CurrentDirectory = System.Windows.Forms.Application.StartupPath

            p_Test.Start()

            p_Test.StandardInput.WriteLine(constr)
            p_Test.StandardInput.WriteLine("terminal length  0")
            ' The routing table is read in a third session and saved separately in
            ' txt_showiproute.txt.
            p_Test.StandardInput.Write("sh ip route" & vbCr)
            p_Test.StandardInput.Write("sh hello_dalvezo" & vbCr)

            srs = ""

            While Not srs.ToLower.Contains("hello_dalvezo")
                Application.DoEvents()
                If p_Test.StandardOutput.EndOfStream Then Exit While
                srs = srs & p_Test.StandardOutput.ReadLine() + vbCrLf
            End While

            If Not srs.ToLower.Contains("#") Then
                MsgBox("连接失败，请重新建立连接")
                constr = ""
                Form1.BackgroundWorker1.CancelAsync()
                Me.Cursor = Cursors.Arrow
                Label13.Visible = False

            Else
                success1 = True

                If My.Computer.FileSystem.FileExists(Application.StartupPath + "\txt_showiproute.txt") Then My.Computer.FileSystem.DeleteFile(Application.StartupPath + "\txt_showiproute.txt")
                My.Computer.FileSystem.WriteAllText(Application.StartupPath + "\txt_showiproute.txt", srs, False)

                p_Test.StandardInput.WriteLine("exit")
                p_Test.StandardInput.WriteLine("exit")
                p_Test.StandardInput.WriteLine("exit")
                p_Test.StandardInput.WriteLine("exit")
                p_Test.Close()
                p_Test.Dispose()

                Me.SrouteTableAdapter.Fill(Me.DataDataSet.sroute)

                getstaticroute()

                ' Hiding the panel re-enables the write buttons through GroupBox1_VisibleChanged.
                GroupBox1.Visible = False
                Me.Cursor = Cursors.Arrow
                Label13.Visible = False

                My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\log.txt", rz, True)

            End If
        End If

    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        GroupBox1.Visible = False
    End Sub

    ''' <summary>
    ''' Keeps the three write buttons off while the entry panel is open. Hiding the panel enables
    ''' them whatever readon set at load.
    ''' </summary>
    Private Sub GroupBox1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupBox1.VisibleChanged
        If GroupBox1.Visible = True Then
            Button1.Enabled = False
            Button4.Enabled = False
            Button7.Enabled = False
        Else
            Button1.Enabled = True
            Button4.Enabled = True
            Button7.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Each of the four inputs rebuilds the preview on every change.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        text_cal()
    End Sub

    Private Sub ComboBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        text_cal()
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        text_cal()
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
        text_cal()
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()


    End Sub

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Exports the sroute text of every row, one per line. It moves through the rows from the
    ''' first, and the loop runs Count times so each row is read once.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Dim stbuf As String
        stbuf = ""

        Dim i As Integer
        Me.bs.MoveFirst()
        For i = 1 To Me.bs.Count
            Dim drv3 As DataRowView = Me.bs.Current()
            stbuf = stbuf & drv3.Row.Item("sroute") & vbCrLf
            Me.bs.MoveNext()
        Next


        If sd.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
        ' An existing file is sent to the Recycle Bin rather than overwritten in place, and the
        ' text is then written as a new file.
        If My.Computer.FileSystem.FileExists(sd.FileName) Then My.Computer.FileSystem.DeleteFile(sd.FileName, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
        My.Computer.FileSystem.WriteAllText(sd.FileName, stbuf, False)


    End Sub

    ''' <summary>
    ''' Imports routes from a text file and writes them all in one "conf t" session, then re-reads
    ''' "sh run" and "sh ip route" like Button5. Only lines longer than two characters that contain
    ''' "ip route" are sent. A "no ip route" line is sent too, and it removes that route.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim srs As String
        Dim lines As String()
        Dim tbuz As String
        tbuz = ""

        ' The file is chosen and read before constr is checked, so a missing connection is
        ' reported only after a file has been picked.
        If od.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub

        srs = My.Computer.FileSystem.ReadAllText(od.FileName)
        Try
            lines = srs.Split(vbCrLf)
            For Each line As String In lines
                If line.Length > 2 And line.ToLower.Contains("ip route") Then

                    ' Line endings left by the split are stripped so each command stays on one
                    ' line with its own CRLF.
                    line = line.Replace(vbCr, "")
                    line = line.Replace(vbLf, "")
                    tbuz = tbuz & line & vbCrLf

                End If
            Next
        Catch ex As Exception

        End Try

        If constr = "" Then
            MsgBox("请重新建立连接。")
            Exit Sub
        End If

        Me.Cursor = Cursors.AppStarting
        Label13.Text = "正在写入请稍候！"
        Label13.Visible = True
        System.Windows.Forms.Application.DoEvents()

        rz = "日期：" & Strings.Format(Now, "yyyy-MM-dd HH:mm:ss") & "  "
        rz = rz & "登录用户：" & usernow & "  " & "登录用户IP：" & Dns.GetHostEntry(Dns.GetHostName).AddressList(0).ToString & "  "
        rz = rz & "登录主机：" & hostip & "  "
        rz = rz & "操作命令：" + vbCrLf
        rz = rz & "conf t" + vbCrLf
        rz = rz & tbuz + vbCrLf

        p_Test = New System.Diagnostics.Process
        p_Test.StartInfo.FileName = "cmd.exe"
        p_Test.StartInfo.UseShellExecute = False
        Environment.CurrentDirectory = Application.StartupPath
        p_Test.StartInfo.WorkingDirectory = Application.StartupPath
        p_Test.StartInfo.RedirectStandardInput = True
        p_Test.StartInfo.RedirectStandardOutput = True
        p_Test.StartInfo.RedirectStandardError = True
        p_Test.StartInfo.CreateNoWindow = True
        success1 = False
        timeout1 = False
        Try
            Form1.BackgroundWorker1.RunWorkerAsync()
        Catch ex As Exception
            MsgBox("系统写入间隔时间过短，请5秒后重试。")
            Me.Cursor = Cursors.Arrow
            Label13.Visible = False
            Exit Sub
        End Try
        p_Test.Start()
        p_Test.StandardInput.WriteLine(constr)
        p_Test.StandardInput.Write("conf t" & vbCr)
        p_Test.StandardInput.Write(tbuz & vbCr)
        p_Test.StandardInput.Write("sh hello_dalvezo" & vbCr)
        Dim output As String
        output = ""

        ' Here the loop waits for the marker after the commands, and the output is accumulated;
        ' only timeout1 ends it early.
        While Not output.ToLower.Contains("hello_dalvezo")
            Application.DoEvents()
            output = output & p_Test.StandardOutput.ReadLine() + vbCrLf
            If timeout1 = True Then
                MsgBox("连接超时失败,请重新建立连接。")
                constr = ""
                Form1.BackgroundWorker1.CancelAsync()
                Me.Cursor = Cursors.Arrow
                Label13.Visible = False
                p_Test.Close()

                Exit Sub
            End If

        End While

        p_Test.StandardInput.WriteLine("exit")
        p_Test.StandardInput.WriteLine("exit")
        p_Test.StandardInput.WriteLine("exit")
        p_Test.StandardInput.WriteLine("exit")
        p_Test.Close()
        p_Test.Dispose()
        System.Threading.Thread.Sleep(500)

        p_Test = New System.Diagnostics.Process
        p_Test.StartInfo.FileName = "cmd.exe"
        p_Test.StartInfo.UseShellExecute = False
        Environment.CurrentDirectory = Application.StartupPath
        p_Test.StartInfo.WorkingDirectory = Application.StartupPath
        p_Test.StartInfo.RedirectStandardInput = True
        p_Test.StartInfo.RedirectStandardOutput = True
        p_Test.StartInfo.RedirectStandardError = True
        p_Test.StartInfo.CreateNoWindow = True
        Environment.CurrentDirectory = System.Windows.Forms.Application.StartupPath
        success1 = False
        timeout1 = False
        p_Test.Start()
        p_Test.StandardInput.WriteLine(constr)
        p_Test.StandardInput.WriteLine("terminal length  0")
        p_Test.StandardInput.Write("sh run" & vbCr)
        p_Test.StandardInput.Write("sh hello_dalvezo" & vbCr)

        output = ""
        While Not output.ToLower.Contains("hello_dalvezo")
            Application.DoEvents()
            output = output & p_Test.StandardOutput.ReadLine() + vbCrLf
            If timeout1 = True Then
                MsgBox("连接超时失败,请重新建立连接。")
                constr = ""
                Form1.BackgroundWorker1.CancelAsync()
                Me.Cursor = Cursors.Arrow
                Label13.Visible = False
                p_Test.Close()

                Exit Sub
            End If


        End While

        ' The prompt test is the same as in the other writes. The output of this second session,
        ' not the first, is saved as txt_showrunning.txt.
        If Not output.ToLower.Contains("#") Then
            MsgBox("连接失败，请重新建立连接")
            constr = ""
            Form1.BackgroundWorker1.CancelAsync()
            Me.Cursor = Cursors.Arrow
            Label13.Visible = False

        Else

            success1 = True

            If My.Computer.FileSystem.FileExists(Application.StartupPath + "\txt_showrunning.txt") Then My.Computer.FileSystem.DeleteFile(Application.StartupPath + "\txt_showrunning.txt")
            My.Computer.FileSystem.WriteAllText(Application.StartupPath + "\txt_showrunning.txt", output, False)
            p_Test.StandardInput.WriteLine("exit")
            p_Test.StandardInput.WriteLine("exit")
            p_Test.StandardInput.WriteLine("exit")
            p_Test.StandardInput.WriteLine("exit")
            p_Test.Close()
            p_Test.Dispose()

            p_Test = New System.Diagnostics.Process
            p_Test.StartInfo.FileName = "cmd.exe"
            p_Test.StartInfo.UseShellExecute = False
            Environment.CurrentDirectory = Application.StartupPath
            p_Test.StartInfo.WorkingDirectory = Application.StartupPath
            p_Test.StartInfo.RedirectStandardInput = True
            p_Test.StartInfo.RedirectStandardOutput = True
            p_Test.StartInfo.RedirectStandardError = True
            p_Test.StartInfo.CreateNoWindow = True

            p_Test.Start()
            p_Test.StandardInput.WriteLine(constr)
            p_Test.StandardInput.WriteLine("terminal length  0")
            p_Test.StandardInput.Write("sh ip route" & vbCr)
            p_Test.StandardInput.Write("sh hello_dalvezo" & vbCr)
            srs = ""

            While Not srs.ToLower.Contains("hello_dalvezo")
                Application.DoEvents()
                If p_Test.StandardOutput.EndOfStream Then Exit While
                srs = srs & p_Test.StandardOutput.ReadLine() + vbCrLf
            End While

            If Not srs.ToLower.Contains("#") Then
                MsgBox("连接失败，请重新建立连接")
                constr = ""
                Form1.BackgroundWorker1.CancelAsync()
                Me.Cursor = Cursors.Arrow
                Label13.Visible = False

            Else

                success1 = True

                If My.Computer.FileSystem.FileExists(Application.StartupPath + "\txt_showiproute.txt") Then My.Computer.FileSystem.DeleteFile(Application.StartupPath + "\txt_showiproute.txt")
                My.Computer.FileSystem.WriteAllText(Application.StartupPath + "\txt_showiproute.txt", srs, False)

                p_Test.StandardInput.WriteLine("exit")
                p_Test.StandardInput.WriteLine("exit")
                p_Test.StandardInput.WriteLine("exit")
                p_Test.StandardInput.WriteLine("exit")
                p_Test.Close()
                p_Test.Dispose()

                Me.SrouteTableAdapter.Fill(Me.DataDataSet.sroute)

                getstaticroute()

                GroupBox1.Visible = False
                Me.Cursor = Cursors.Arrow
                Label13.Visible = False

                My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\log.txt", rz, True)

            End If
        End If

    End Sub

    ''' <summary>
    ''' Each context-menu item forwards to its button. The EnabledChanged handlers below keep each
    ''' item's Enabled state equal to its button's.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        Button7.PerformClick()

    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Button1.PerformClick()

    End Sub

    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        Button4.PerformClick()
    End Sub

    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        Button8.PerformClick()
    End Sub

    ''' <summary>
    ''' Copies Button7's state to its menu item. The three handlers after this do the same for the
    ''' delete, import and export-all buttons.
    ''' </summary>
    Private Sub Button7_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button7.EnabledChanged
        If Button7.Enabled Then
            ToolStripMenuItem1.Enabled = True
        Else
            ToolStripMenuItem1.Enabled = False
        End If
    End Sub

    Private Sub Button1_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.EnabledChanged
        If Button1.Enabled Then
            ToolStripMenuItem2.Enabled = True
        Else
            ToolStripMenuItem2.Enabled = False
        End If
    End Sub

    Private Sub Button4_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button4.EnabledChanged
        If Button4.Enabled Then
            ToolStripMenuItem3.Enabled = True
        Else
            ToolStripMenuItem3.Enabled = False
        End If
    End Sub

    Private Sub Button8_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button8.EnabledChanged
        If Button8.Enabled Then
            ToolStripMenuItem4.Enabled = True
        Else
            ToolStripMenuItem4.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Exports only the first cell of the selected rows, one per line, in the order SelectedRows
    ''' returns them. An existing file is sent to the Recycle Bin, as in Button8.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Dim stbuf As String
        stbuf = ""

        Dim dgr As DataGridViewRow
        For Each dgr In Me.DataGridView1.SelectedRows
            stbuf = stbuf & dgr.Cells(0).Value & vbCrLf
        Next


        If sd.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
        If My.Computer.FileSystem.FileExists(sd.FileName) Then My.Computer.FileSystem.DeleteFile(sd.FileName, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
        My.Computer.FileSystem.WriteAllText(sd.FileName, stbuf, False)


    End Sub

    Private Sub 导出选定路由ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 导出选定路由ToolStripMenuItem.Click
        ' The "导出选定路由" menu item forwards to Button9.
        Button9.PerformClick()

    End Sub

    Private Sub 查询ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 查询ToolStripMenuItem.Click
        ' Opens Formroute_search modally through its default instance.
        Formroute_search.ShowDialog()

    End Sub
End Class
