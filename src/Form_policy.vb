' Lists the policy route-maps stored in a saved running-config text file and lets the user write
' one new route-map line to the device. Load fills the data set and calls getpolicy, which turns
' each route-map block of txt_showrunning.txt into a row of the policy table shown in the grid.
' The entry controls rebuild a preview command in TextBox2 on every change. Button4 checks that
' preview against the rows, starts Form1.BackgroundWorker1, drives a cmd.exe session with marker
' commands, saves the new running config over the same file and calls getpolicy again. Clicking a
' cell in column 2 hands the row's name and setting to popupform through policysetting and
' policyname.
Imports System.Net
Imports System.Diagnostics
Imports System.IO
Imports System.Data
Imports System.Net.Sockets
Public Class Form_policy

    Private Sub Form_policy_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dispose()
    End Sub

    ''' <summary>
    ''' The tables are filled before getpolicy runs. policysetting and policyname are emptied so no
    ''' earlier pick carries over, and readon alone decides whether Button2 can open the entry
    ''' group.
    ''' </summary>
    Private Sub Form_policy_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Mono resolves bs's member while DataDataSetBindingSource, set later in
        ' InitializeComponent, has no data set yet; naming the member again binds the policy table,
        ' and the grid, bound already, is bound to it again.
        Me.bs.DataMember = ""
        Me.bs.DataMember = "policy"
        Me.DataGridView1.DataSource = Nothing
        Me.DataGridView1.DataSource = Me.bs
        Me.LogTableAdapter.Fill(Me.DataDataSet.log)
        Me.PolicyTableAdapter.Fill(Me.DataDataSet.policy)
        getpolicy()
        Label1.Text = "设备IP:" & My.Settings.lasthost
        policysetting = ""
        policyname = ""

        If readon = True Then
            Button2.Enabled = True
        Else
            Button2.Enabled = False
        End If


    End Sub

    '获取并填充策略路由。
    Sub getpolicy()
        ' Refills the policy table and then, if the file exists, reads it line by line until a
        ' line containing the marker "hello_dalvezo". A route-map header starts a row or extends
        ' the current one, and each following line up to a "!" is added to that row's setting. For
        ' example, "route-map A permit 10", " match ip address 1", "!", "route-map A permit 20"
        ' give one row named A with three lines. A missing file leaves only what the adapter
        ' loaded.
        Dim sr As StreamReader = Nothing

        Try
            Me.PolicyTableAdapter.Fill(Me.DataDataSet.policy)
            If My.Computer.FileSystem.FileExists(Application.StartupPath & "\txt_showrunning.txt") = False Then
                Exit Sub
            End If
            sr = New StreamReader(Application.StartupPath & "\txt_showrunning.txt")
            Dim line As String = ""

            Dim mapname As String = ""
            Dim mapline As String = ""
            Dim mapsetting As String = ""
            Dim inmap As Boolean = False

            Do While line.ToLower.Contains("hello_dalvezo") = False
                Application.DoEvents()
                line = sr.ReadLine
                ' ReadLine gives Nothing at the end of the stream; turning it into "" keeps the
                ' ToLower calls below from failing.
                If line = Nothing Then line = ""


                ' Lines holding "policy route-map " apply a map rather than define one, so they
                ' are not treated as headers.
                If line.ToLower.Contains("route-map ") = True And line.ToLower.Contains("policy route-map ") = False Then
                    inmap = True
                    mapline = line
                    line = line.Replace("route-map ", "")
                    line = line.Trim()
                    ' The name runs up to the first space. For example, "route-map PBR1 permit 10"
                    ' gives "PBR1". A line with no space after the name makes Substring throw, and
                    ' the outer Catch then closes the file and ends the scan quietly.
                    line = line.Substring(0, InStr(line, " ") - 1)
                    ' Only the previous header's name is compared. Two blocks of the same name
                    ' share a row only when no other map's header comes between them.
                    If line <> mapname Then
                        ' AddNew followed by MoveLast makes the new row current, so later lines of
                        ' the block are added to it through bs.Current.
                        Me.bs.AddNew()
                        Me.bs.MoveLast()
                        Dim rowView As DataRowView = Me.bs.Current
                        mapname = line
                        mapsetting = mapline & vbCrLf
                        rowView.Row.Item("setting") = mapsetting
                        rowView.Row.Item("name") = mapname
                        Me.bs.EndEdit()
                    Else
                        Dim rowView As DataRowView = Me.bs.Current

                        mapsetting = mapsetting & mapline & vbCrLf

                        rowView.Row.Item("setting") = mapsetting
                    End If

                Else
                    ' "!" ends the current block. It is tested before inmap, so the "!" line is never
                    ' added to a setting.
                    If line.ToLower.Contains("!") = True Then
                        inmap = False
                    End If
                    ' Body lines go to the row made current by the last header.
                    If inmap = True Then
                        Dim rowView As DataRowView = Me.bs.Current

                        mapsetting = mapsetting & line & vbCrLf

                        rowView.Row.Item("setting") = mapsetting
                    End If

                End If

            Loop
            sr.Close()

        Catch ex As Exception
            If sr IsNot Nothing Then sr.Close()
        End Try


    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Close()
    End Sub

    ''' <summary>
    ''' Only column 2 opens the popup. The row read is bs.Current, which the grid's binding moves to
    ''' the clicked row.
    ''' </summary>
    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

        If e.ColumnIndex <> 2 Then
            Exit Sub
        End If

        Dim rowView As DataRowView = Me.bs.Current
        policysetting = CStr(rowView.Row.Item("setting"))
        policyname = CStr(rowView.Row.Item("name"))
        popupform.ShowDialog()

    End Sub

    ''' <summary>
    ''' Setting these texts fires the TextChanged handlers, so the preview is rebuilt with the
    ''' defaults.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        GroupBox1.Visible = True
        ComboBox1.Text = "permit"
        ComboBox2.Text = "5"

    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        ' The preview joins the parts with two spaces, for example "route-map PBR1  permit  5".
        ' The duplicate check in Button4 drops all spaces, so this spacing does not matter there.
        TextBox2.Text = "route-map " & TextBox1.Text & "  " & ComboBox1.Text & "  " & ComboBox2.Text
    End Sub

    Private Sub ComboBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.TextChanged
        TextBox2.Text = "route-map " & TextBox1.Text & "  " & ComboBox1.Text & "  " & ComboBox2.Text
    End Sub

    Private Sub ComboBox2_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ComboBox2.Validating

    End Sub

    ''' <summary>
    ''' Writes the preview command. It first refuses the write if any stored setting already holds
    ''' that command. It then opens a session, waits for a marker and sends the command inside "conf
    ''' t" and "end". It saves the new "sh run" output, refreshes the rows and logs the command.
    ''' Each early exit restores the cursor and hides Label13.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Cursor = Cursors.AppStarting
        System.Windows.Forms.Application.DoEvents()
        Label13.Text = "正在写入请稍候！"
        Label13.Visible = True
        ' The scan reads bs.Current, so it starts at the first row and steps with MoveNext once
        ' per row.
        bs.MoveFirst()
        Dim i As Integer
        For i = 1 To bs.Count
            Dim rowView As DataRowView = Me.bs.Current
            Dim temp As String = Trim(CStr(rowView.Row.Item("setting")))
            Dim tempsplit() As String

            tempsplit = temp.Split(vbCrLf)
            For Each line As String In tempsplit
                If TextBox1.Text = "" Or ComboBox1.Text = "" Or ComboBox2.Text = "" Then
                End If
                Dim writestr As String = TextBox2.Text
                ' With a row in the grid, a line break in the preview stops the write before anything
                ' is sent.
                If writestr.Contains(vbCrLf) Then
                    writestr = TextBox2.Text.Substring(0, InStr(TextBox2.Text, vbCrLf) - 1)
                    MsgBox("语句没有填全。")
                    Me.Cursor = Cursors.Arrow
                    Label13.Visible = False
                    Exit Sub
                End If


                ' Spaces and case are ignored. Stored "route-map PBR1 permit 10" and preview
                ' "route-map PBR1  permit  10" both become "route-mappbr1permit10" and count as
                ' the same statement.
                If line.Replace(" ", "").ToLower.Contains(writestr.Replace(" ", "").ToLower) Then
                    MsgBox("已存在相同语句。")
                    Me.Cursor = Cursors.Arrow
                    Label13.Visible = False
                    Exit Sub
                End If
            Next
            bs.MoveNext()

        Next

        ' The log entry is built here but appended to log.txt only after the whole write succeeds,
        ' so any early exit leaves no entry.
        rz = "日期：" & Format(Now(), "yyyy-MM-dd HH:mm:ss") & "  "
        ' The user's IP is taken as the first address of the local host entry.
        rz = rz & "登录用户：" & usernow & "  " & "登录用户IP：" & Dns.GetHostEntry(Dns.GetHostName).AddressList(0).ToString & "  "
        rz = rz & "登录主机：" & hostip & "  "
        rz = rz & "操作命令：" & vbCrLf
        rz = rz & "conf t" & vbCrLf
        rz = rz & TextBox2.Text & vbCrLf

        ' Standard input and output are redirected so the session can be scripted. The first input
        ' line is constr.
        p_Test = New Process
        p_Test.StartInfo.FileName = "cmd.exe"
        p_Test.StartInfo.UseShellExecute = False
        p_Test.StartInfo.WorkingDirectory = Application.StartupPath
        p_Test.StartInfo.RedirectStandardInput = True
        p_Test.StartInfo.RedirectStandardOutput = True
        p_Test.StartInfo.RedirectStandardError = True
        p_Test.StartInfo.CreateNoWindow = True
        System.Environment.CurrentDirectory = Application.StartupPath
        ' Both flags are cleared before the worker starts. The wait loop below also stops when
        ' timeout1 becomes True.
        success1 = False
        timeout1 = False
        '启动检测连接标记

        Try
            ' RunWorkerAsync throws while the worker is still busy. The write then stops before
            ' the shell is started.
            Form1.BackgroundWorker1.RunWorkerAsync()
        Catch ex As Exception
            MsgBox("系统写入间隔时间过短，请5秒后重试。")
            Label13.Visible = False
            Me.Cursor = Cursors.Arrow
            Exit Sub
        End Try
        p_Test.Start()

        p_Test.StandardInput.WriteLine(constr)

        Dim response1 As String = ""
        ' A marker command is sent after "show version", and output lines are read until one
        ' contains the marker. This waits until the session has answered before any configuration
        ' is sent.
        p_Test.StandardInput.Write("show version" & vbCr)
        p_Test.StandardInput.Write("show hello_dalvezo_version" & vbCr)
        Do While response1.ToLower.Contains("hello_dalvezo_version") = False
            System.Windows.Forms.Application.DoEvents()
            response1 = p_Test.StandardOutput.ReadLine
            ' The output ends without the marker when the session is gone.
            If timeout1 = True Or response1 Is Nothing Then

                MsgBox("连接超时失败,请重新建立连接。")
                constr = ""
                Me.Cursor = Cursors.Arrow
                Label13.Visible = False
                Form1.BackgroundWorker1.CancelAsync()
                Exit Sub
            End If
        Loop
        ' success1 is set only once the first marker has come back.
        success1 = True

        p_Test.StandardInput.Write("conf t" & vbCr)
        p_Test.StandardInput.Write(TextBox2.Text & vbCr)
        p_Test.StandardInput.Write("end" & vbCr)

        ' A second marker drains the output of the configuration commands, so the capture below
        ' begins with the "sh run" output.
        p_Test.StandardInput.Write("sh hello_dalvezo_sh_running" & vbCr)
        Do While response1.ToLower.Contains("hello_dalvezo_sh_running") = False
            System.Windows.Forms.Application.DoEvents()
            response1 = p_Test.StandardOutput.ReadLine
            If response1 Is Nothing Then sessionlost() : Exit Sub
        Loop

        ' "terminal length  0" is sent before "sh run" so the output comes without paging.
        ' Everything up to the end marker is collected.
        p_Test.StandardInput.WriteLine("terminal length  0")
        p_Test.StandardInput.Write("sh run" & vbCr)
        p_Test.StandardInput.Write("sh hello_dalvezo_show_running_end" & vbCr)
        response1 = ""
        Dim response2 As String = ""
        Do While response2.ToLower.Contains("hello_dalvezo_show_running_end") = False
            System.Windows.Forms.Application.DoEvents()
            response2 = p_Test.StandardOutput.ReadLine
            If response2 Is Nothing Then sessionlost() : Exit Sub
            ' Each line is appended before the loop test, so the saved file ends with the line
            ' holding "hello_dalvezo_show_running_end". getpolicy stops reading only at a line
            ' containing "hello_dalvezo", so it relies on this closing line.
            response1 = response1 & response2 & vbCrLf
        Loop
        ' The new capture replaces the old file completely, so getpolicy reads only the current
        ' configuration.
        If My.Computer.FileSystem.FileExists(Application.StartupPath & "\txt_showrunning.txt") Then

            My.Computer.FileSystem.DeleteFile(Application.StartupPath & "\txt_showrunning.txt")

        End If
        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\txt_showrunning.txt", response1, False)
        ' Several "exit" lines are sent to leave the session before the process is closed.
        p_Test.StandardInput.WriteLine("exit")
        p_Test.StandardInput.WriteLine("exit")
        p_Test.StandardInput.WriteLine("exit")
        p_Test.StandardInput.WriteLine("exit")
        p_Test.Close()
        p_Test.Dispose()
        ' The rows are rebuilt from the file just written, so the new route-map appears in the
        ' grid.
        getpolicy()
        GroupBox1.Visible = False
        Me.Cursor = Cursors.Arrow
        Label13.Visible = False
        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\log.txt", rz, True)

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' The session ended before its marker: the form is given back and a new connection asked for.
    ''' </summary>
    Private Sub sessionlost()
        ' Like the timeout path, this empties constr and gives the cursor back.
        MsgBox("连接失败，请重新建立连接")
        constr = ""
        Me.Cursor = Cursors.Arrow
        Label13.Visible = False
        p_Test.Close()
    End Sub

    ''' <summary>
    ''' Every edit of the name, the action or the sequence rebuilds the same preview.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        TextBox2.Text = "route-map " & TextBox1.Text & "  " & ComboBox1.Text & "  " & ComboBox2.Text
    End Sub


    Private Sub ComboBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        TextBox2.Text = "route-map " & TextBox1.Text & "  " & ComboBox1.Text & "  " & ComboBox2.Text
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        TextBox2.Text = "route-map " & TextBox1.Text & "  " & ComboBox1.Text & "  " & ComboBox2.Text
    End Sub

End Class
