' Drives a router's command line through cmd.exe and plink over telnet, and parses the text that
' comes back into bound tables. Each reader starts a cmd process, writes its whole command script
' up front ending with a marker line, then reads standard output line by line until the marker
' comes back, adding rows through bsroute or bsint. BackgroundWorker1 is a ten-second watchdog
' over p_Test: it kills the process unless success1 has been set by then, and sets timeout1 when
' it does. success1 is cleared before each run and set only after the marker is read, and the
' watchdog covers only runs that start it. TextBox2 holds the target address, checked by the same
' IPv4 pattern in shint and in its Validating handler.
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Logs in, runs show ip route and turns each route line into a bsroute row, then shows the
    ''' transcript from the command echo onward in RichTextBox1. Rows are added inside the read loop
    ''' as lines arrive. The last subnetted mask is kept in mask for routes printed without a prefix
    ''' length.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim dangwei As Boolean = False
        Dim count As Integer = 1
        Dim qq, td As String
        Dim pos As Object
        Dim drview As DataRowView
        Dim pattern As String
        Dim mask As String = ""
        Dim next1 As String = ""
        Dim p2 As String = ""
        Dim teltemp As String = ""
        Dim temp As String
        td = "plink -telnet 10.20.10.254 "
        ' Starting Timer1 makes its Tick handler re-enable btngetdata.
        Timer1.Enabled = True
        p_Test = New Process
        p_Test.StartInfo.FileName = "cmd.exe"
        p_Test.StartInfo.UseShellExecute = False
        p_Test.StartInfo.RedirectStandardInput = True
        p_Test.StartInfo.RedirectStandardOutput = True
        p_Test.StartInfo.RedirectStandardError = True
        p_Test.StartInfo.CreateNoWindow = True
        Timer1.Enabled = True
        ' Cleared before the worker starts, so the watchdog treats this run as unfinished until
        ' the marker has been read.
        success1 = False
        timeout1 = False
        Try

            p_Test.Start()
            ' The watchdog starts before any input is written, so its ten seconds cover the login
            ' and the whole table. It sleeps the full period whatever CancelAsync asks. A second
            ' run within that window makes RunWorkerAsync throw, and the outer Catch closes the
            ' new process.
            BackgroundWorker1.RunWorkerAsync()
            ' Every line is written before any output is read. The lines after the plink command
            ' wait in the input pipe and are consumed by the telnet session in order.
            p_Test.StandardInput.WriteLine("I:")
            p_Test.StandardInput.WriteLine("cd\vision_console\vision_console")
            p_Test.StandardInput.WriteLine(td)
            p_Test.StandardInput.WriteLine("YOUR_LOGIN_PASSWORD")
            p_Test.StandardInput.WriteLine("en")
            p_Test.StandardInput.WriteLine("YOUR_ENABLE_PASSWORD")
            ' Turns paging off so the whole table prints without a more prompt that would stall
            ' the read.
            p_Test.StandardInput.WriteLine("terminal length  0")
            p_Test.StandardInput.WriteLine("show ip route")
            ' Sent after the table so that its echo marks the end of the output. The loop stops on
            ' the first line containing it.
            p_Test.StandardInput.WriteLine("hello_done")
            p_Test.StandardInput.WriteLine("exit")
            StaticrouTableAdapter.Fill(DataDataSet.staticrou)

            While teltemp.ToLower.Contains("hello_done") = False
                ' Ends as the number of lines read plus one, and is shown after the loop.
                count += 1
                Application.DoEvents()

                ' Once the output stream ends without the marker, ReadLine returns Nothing and the
                ' ToLower call throws, which lands in the outer Catch.
                teltemp = p_Test.StandardOutput.ReadLine()
                If teltemp.ToLower.Contains("password") Then
                    dangwei = True
                End If
                If teltemp.ToLower.Contains("hello_done") = False Then
                    ' Collects every line except the marker, login text included. It is trimmed
                    ' after the loop.
                    p2 = p2 & teltemp & vbCrLf
                End If
                If teltemp.ToLower.Contains("subnetted") Then
                    pos = InStr(teltemp, " is")

                    teltemp = teltemp.Substring(0, pos - 1)
                    pos = InStr(teltemp, "/")
                    teltemp = teltemp.Substring(pos - 1, Len(teltemp) - pos + 1)
                    mask = teltemp

                End If

                If teltemp.ToLower.Contains("is directly connected") Then
                    pos = InStr(teltemp, " ")
                    bsroute.AddNew()
                    bsroute.MoveLast()
                    drview = DirectCast(bsroute.Current, DataRowView)

                    drview.Row("type") = teltemp.Substring(0, pos - 1)
                    teltemp = teltemp.Substring(pos, Len(teltemp) - pos)
                    teltemp = teltemp.TrimStart(" ")
                    pos = InStr(teltemp, "is directly connected,")
                    drview.Row("next") = teltemp.Substring(pos + 22, Len(teltemp) - pos - 22)
                    teltemp = teltemp.Substring(0, pos - 2)

                    pos = InStr(teltemp, "/")
                    ' With no slash, the route sits under a subnetted header and takes the
                    ' remembered mask. Otherwise des and mask are split at the slash, and mask
                    ' keeps it.
                    If pos = 0 Then
                        drview.Row("des") = teltemp
                        drview.Row("mask") = mask
                    Else
                        drview.Row("des") = teltemp.Substring(0, pos - 1)
                        drview.Row("mask") = teltemp.Substring(pos - 1, Len(teltemp) - pos + 1)
                    End If
                End If
                ' Lines handled by the two branches above no longer reach this test, because those
                ' branches reassigned teltemp.
                If teltemp.ToLower.Contains(" via ") Then

                    Try
                        temp = teltemp

                        pos = InStr(temp, " ")
                        teltemp = temp.Substring(0, pos - 1)
                        temp = temp.Substring(pos, Len(temp) - pos)
                        temp = temp.TrimStart(" ")
                        ' A line that begins with a space, an equal-cost path under the route
                        ' above, yields an empty type, so it is skipped before any row is added.
                        If teltemp = "" Then Exit Try
                        ' A two-part code such as "O IA" keeps its second part in the type.
                        If Not Char.IsDigit(temp, 0) Then
                            pos = InStr(temp, " ")
                            teltemp = teltemp & " " & temp.Substring(0, pos - 1)
                            temp = temp.Substring(pos).TrimStart(" ")
                        End If

                        ' The row is added before the fields are split. If a split fails, the
                        ' inner Catch takes that row back.
                        bsroute.AddNew()
                        bsroute.MoveLast()
                        drview = DirectCast(bsroute.Current, DataRowView)

                        drview.Row("type") = teltemp
                        ' The remaining fields are peeled off at spaces: the destination, then
                        ' "[110/20]" into ad, then the "via" token is dropped. A missing space
                        ' gives pos 0, and Substring(0, -1) throws into the Catch below.
                        pos = InStr(temp, " ")
                        teltemp = temp.Substring(0, pos - 1)
                        temp = temp.Substring(pos, Len(temp) - pos)
                        pos = InStr(teltemp, "/")
                        If pos = 0 Then
                            drview.Row("des") = teltemp
                            drview.Row("mask") = mask
                        Else
                            drview.Row("des") = teltemp.Substring(0, pos - 1)
                            drview.Row("mask") = teltemp.Substring(pos - 1, Len(teltemp) - pos + 1)
                        End If
                        pos = InStr(temp, " ")
                        teltemp = temp.Substring(0, pos - 1)
                        temp = temp.Substring(pos, Len(temp) - pos)
                        drview.Row("ad") = teltemp


                        'fenkai
                        pos = InStr(temp, " ")
                        temp = temp.Substring(pos, Len(temp) - pos)

                        'xiayige
                        pos = InStr(temp, " ")
                        If pos = 0 Then
                            drview.Row("next") = temp
                            temp = ""
                        Else
                            teltemp = temp.Substring(0, pos - 1)
                            temp = temp.Substring(pos, Len(temp) - pos)
                            drview.Row("next") = teltemp.Replace(",", "")
                        End If

                        If Not temp = "" Then
                            drview.Row("time") = temp.Trim
                        End If


                    Catch ex As Exception
                        bsroute.CancelEdit()
                    End Try
                End If

            End While
            MsgBox(count)
            ' Cuts the transcript to start at the first echo of the command, dropping the login
            ' exchange. If there is no echo, pos is 0, Substring gets -1 and the outer Catch runs,
            ' leaving RichTextBox1 unchanged.
            pos = InStr(p2, "show ip route")
            p2 = p2.Substring(pos - 1, Len(p2) - pos + 1)
            RichTextBox1.Text = p2
            p_Test.Close()
            ' Set only after a full read, so a watchdog still sleeping leaves the process alone
            ' when it wakes.
            success1 = True
            BackgroundWorker1.CancelAsync()
        Catch ex As Exception
            ' Any failure only closes the process. Rows already added stay in bsroute, and
            ' success1 stays False.
            p_Test.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Each tick re-enables btngetdata. Timer1 is started by the route readers and by Button12.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        btngetdata.Enabled = True

    End Sub


    ''' <summary>
    ''' Reloads staticrou and starts the watchdog and the timer without starting any process.
    ''' RunWorkerAsync throws if an earlier watchdog is still sleeping.
    ''' </summary>
    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        StaticrouTableAdapter.Fill(DataDataSet.staticrou)
        BackgroundWorker1.RunWorkerAsync()
        Timer1.Enabled = True
    End Sub
    ''' <summary>
    ''' Runs the same script and parser as Button11_Click against another host, but with a local
    ''' process, no watchdog and no outer Try. Nothing ends a stalled session, and parse errors
    ''' outside the per-line Try go to the caller.
    ''' </summary>
    Private Sub shiprouteold()
        Dim count As Integer = 1
        Dim qq, td As String
        Dim pos As Object
        Dim p1 As Process
        Dim drview As DataRowView
        Dim pattern As String
        Dim mask As String = ""
        Dim next1 As String = ""
        Dim p2 As String = ""
        Dim teltemp As String = ""
        Dim temp As String

        td = "plink -telnet 203.0.113.1 "
        p1 = New Process
        p1.StartInfo.FileName = "cmd.exe"
        p1.StartInfo.UseShellExecute = False
        p1.StartInfo.RedirectStandardInput = True
        p1.StartInfo.RedirectStandardOutput = True
        p1.StartInfo.RedirectStandardError = True
        p1.StartInfo.CreateNoWindow = True
        Timer1.Enabled = True
        success1 = False
        timeout1 = False
        p1.Start()

        p1.StandardInput.WriteLine("I:")
        p1.StandardInput.WriteLine("cd\vision_console\vision_console")
        p1.StandardInput.WriteLine(td)
        p1.StandardInput.WriteLine("YOUR_LOGIN_PASSWORD")
        p1.StandardInput.WriteLine("en")
        p1.StandardInput.WriteLine("YOUR_ENABLE_PASSWORD")
        p1.StandardInput.WriteLine("terminal length  0")

        p1.StandardInput.WriteLine("show ip route")
        p1.StandardInput.WriteLine("hello_done")
        p1.StandardInput.WriteLine("exit")

        StaticrouTableAdapter.Fill(DataDataSet.staticrou)

        ' Stops only on the marker line. A session that never prints it keeps this loop blocked in
        ' ReadLine.
        While teltemp.ToLower.Contains("hello_done") = False

            Application.DoEvents()

            teltemp = p1.StandardOutput.ReadLine()

            If teltemp.ToLower.Contains("hello_done") = False Then
                p2 = p2 & teltemp & vbCrLf
            End If
            If teltemp.ToLower.Contains("subnetted") Then
                pos = InStr(teltemp, " is")

                teltemp = teltemp.Substring(0, pos - 1)
                pos = InStr(teltemp, "/")
                teltemp = teltemp.Substring(pos - 1, Len(teltemp) - pos + 1)
                mask = teltemp

            End If

            If teltemp.ToLower.Contains("is directly connected") Then
                pos = InStr(teltemp, " ")
                bsroute.AddNew()
                bsroute.MoveLast()
                drview = DirectCast(bsroute.Current, DataRowView)

                drview.Row("type") = teltemp.Substring(0, pos - 1)
                teltemp = teltemp.Substring(pos, Len(teltemp) - pos)
                teltemp = teltemp.TrimStart(" ")
                pos = InStr(teltemp, "is directly connected,")
                drview.Row("next") = teltemp.Substring(pos + 22, Len(teltemp) - pos - 22)
                teltemp = teltemp.Substring(0, pos - 2)

                pos = InStr(teltemp, "/")
                If pos = 0 Then
                    drview.Row("des") = teltemp
                    drview.Row("mask") = mask
                Else
                    drview.Row("des") = teltemp.Substring(0, pos - 1)
                    drview.Row("mask") = teltemp.Substring(pos - 1, Len(teltemp) - pos + 1)
                End If

            End If
            If teltemp.ToLower.Contains(" via ") Then

                Try
                    temp = teltemp

                    pos = InStr(temp, " ")
                    teltemp = temp.Substring(0, pos - 1)
                    temp = temp.Substring(pos, Len(temp) - pos)
                    temp = temp.TrimStart(" ")
                    If teltemp = "" Then Exit Try
                    If Not Char.IsDigit(temp, 0) Then
                        pos = InStr(temp, " ")
                        teltemp = teltemp & " " & temp.Substring(0, pos - 1)
                        temp = temp.Substring(pos).TrimStart(" ")
                    End If

                    bsroute.AddNew()
                    bsroute.MoveLast()
                    drview = DirectCast(bsroute.Current, DataRowView)

                    drview.Row("type") = teltemp
                    pos = InStr(temp, " ")
                    teltemp = temp.Substring(0, pos - 1)
                    temp = temp.Substring(pos, Len(temp) - pos)
                    pos = InStr(teltemp, "/")
                    If pos = 0 Then
                        drview.Row("des") = teltemp
                        drview.Row("mask") = mask
                    Else
                        drview.Row("des") = teltemp.Substring(0, pos - 1)
                        drview.Row("mask") = teltemp.Substring(pos - 1, Len(teltemp) - pos + 1)
                    End If
                    pos = InStr(temp, " ")
                    teltemp = temp.Substring(0, pos - 1)
                    temp = temp.Substring(pos, Len(temp) - pos)
                    drview.Row("ad") = teltemp


                    'fenkai
                    pos = InStr(temp, " ")
                    temp = temp.Substring(pos, Len(temp) - pos)

                    'xiayige
                    pos = InStr(temp, " ")
                    If pos = 0 Then
                        drview.Row("next") = temp
                        temp = ""
                    Else
                        teltemp = temp.Substring(0, pos - 1)
                        temp = temp.Substring(pos, Len(temp) - pos)
                        drview.Row("next") = teltemp.Replace(",", "")
                    End If

                    If Not temp = "" Then
                        drview.Row("time") = temp.Trim
                    End If


                Catch ex As Exception
                    bsroute.CancelEdit()
                End Try
            End If

        End While

        ' Trims the transcript as in Button11_Click. Here a missing echo throws to the caller.
        pos = InStr(p2, "show ip route")
        p2 = p2.Substring(pos - 1, Len(p2) - pos + 1)
        RichTextBox1.Text = p2
        p1.Close()
        success1 = True

    End Sub

    ''' <summary>
    ''' Runs after DoWork has returned, so this CancelAsync only flags a worker that has already
    ''' finished.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        BackgroundWorker1.CancelAsync()

    End Sub

    ''' <summary>
    ''' Waits ten seconds, then kills p_Test if success1 is still False, and records that in
    ''' timeout1. On Error Resume Next skips any failure here, such as touching a closed or missing
    ''' process.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork

        On Error Resume Next

        ' RunWorkerAsync clears CancellationPending, so this sees only a CancelAsync made between
        ' the start and this line. A cancel sent during the sleep is never checked.
        If BackgroundWorker1.CancellationPending Then
            Exit Sub
        End If
        Threading.Thread.Sleep(10000)

        If success1 = False Then
            If p_Test.HasExited = False Then
                p_Test.Kill()
                timeout1 = True
            End If


            Application.DoEvents()
        End If

    End Sub
    ''' <summary>
    ''' Fetches the running configuration from the address in TextBox2 and makes one bsint row per
    ''' interface block. The block's lines go to setting and its description to description.
    ''' Button13 and Button14 are enabled only after the marker is read; a failure returns before
    ''' that.
    ''' </summary>
    Private Sub shint()
        Dim drview As DataRowView
        Dim start As Boolean
        Dim str As String
        Dim interfacen As String = ""
        ' Accepts four dot-separated octets from 0 to 255. For example "256" fails: 25[0-5] and
        ' 2[0-4]\d both reject it, and [01]?\d\d? stops at two digits.
        If Not Regex.IsMatch(TextBox2.Text, "^((2[0-4]\d|25[0-5]|[01]?\d\d?)\.){3}(2[0-4]\d|25[0-5]|[01]?\d\d?)$") Then
            Return
        End If
        p_Test = New Process()
        p_Test.StartInfo.CreateNoWindow = True
        p_Test.StartInfo.UseShellExecute = False
        p_Test.StartInfo.RedirectStandardInput = True
        p_Test.StartInfo.RedirectStandardOutput = True
        p_Test.StartInfo.RedirectStandardError = True
        p_Test.StartInfo.FileName = System.Environment.SystemDirectory & "\cmd.exe"
        ' The child process inherits this working directory, so the bare plink command is looked
        ' up in the application's startup folder first.
        System.Environment.CurrentDirectory = System.Windows.Forms.Application.StartupPath

        start = False
        success1 = False
        Try
            p_Test.Start()
            BackgroundWorker1.RunWorkerAsync()

            ' No login lines are sent before the commands in this session.
            p_Test.StandardInput.WriteLine("plink -telnet " & TextBox2.Text)
            p_Test.StandardInput.WriteLine("terminal length 0")
            p_Test.StandardInput.WriteLine("sh run")
            p_Test.StandardInput.WriteLine("hellodone")
            p_Test.StandardInput.WriteLine("exit")
            str = ""

            InterfaceTableAdapter.Fill(DataDataSet._interface)

            While str.ToLower.Contains("hellodone") = False

                str = p_Test.StandardOutput.ReadLine()
                ' Any line containing "!" closes the current block, so lines after it are ignored
                ' until the next interface line.
                If str.ToLower.Contains("!") Then
                    start = False
                End If
                ' Only a line beginning with "interface" opens a row; "interface FastEthernet0/0"
                ' loses its first 10 chars to give "FastEthernet0/0". start becomes True only
                ' here, after drview is set, so the setting and description writes never run
                ' before a row exists.
                If InStr(str, "interface") = 1 Then
                    bsint.AddNew()
                    bsint.MoveLast()
                    drview = DirectCast(bsint.Current, DataRowView)

                    drview.Row("interface") = str.Substring(10, Len(str) - 10)
                    start = True
                Else


                    ' The interface line itself is not stored. Each later line in the block, the
                    ' description line included, is appended with a line break.
                    If str.ToLower.Contains("!") = False And start = True Then
                        drview.Row("setting") = drview.Row("setting") & str & vbCrLf
                    End If

                End If

                If InStr(str, "description ") > 0 And start = True Then
                    ' This expects one leading space, inside an interface block. " description
                    ' Uplink" is 13 chars before "Uplink".
                    drview.Row("description") = str.Substring(13, Len(str) - 13)


                End If

                ' Lets the form repaint between lines. ReadLine itself still blocks.
                Application.DoEvents()
            End While

            p_Test.Close()
            Application.DoEvents()

            ' Set after the loop, so a watchdog that is still sleeping leaves the closed process
            ' alone.
            success1 = True

            BackgroundWorker1.CancelAsync()

        Catch ex As Exception


            ' A failed read, including ReadLine returning Nothing once output ends, returns
            ' without enabling Button13 and Button14.
            BackgroundWorker1.CancelAsync()
            Return
        End Try
        Button13.Enabled = True
        Button14.Enabled = True
    End Sub

    ''' <summary>
    ''' Button13 becomes usable only after shint completes. The click just calls getiproute.
    ''' </summary>
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        getiproute()

    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        getinterface()

    End Sub

    ''' <summary>
    ''' Uses the same pattern as shint. Setting e.Cancel keeps focus in TextBox2 after the message
    ''' box until the text is a valid address.
    ''' </summary>
    Private Sub TextBox2_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles TextBox2.Validating
        If Not Regex.IsMatch(TextBox2.Text, "^((2[0-4]\d|25[0-5]|[01]?\d\d?)\.){3}(2[0-4]\d|25[0-5]|[01]?\d\d?)$") Then
            MsgBox("错误的IP地址。")
            e.Cancel = True
        End If
    End Sub

    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        ' Setting Text does not raise Validating. Both presets already match the address pattern.
        TextBox2.Text = "203.0.113.1"

    End Sub

    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        TextBox2.Text = "203.0.113.20"
    End Sub

    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Turns on wrapping so that cells containing line breaks show on several lines.
        DataGridView2.DefaultCellStyle.WrapMode = DataGridViewTriState.True
    End Sub
End Class
