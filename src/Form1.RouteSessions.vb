' Three click handlers fetch router command output over a telnet session and turn route listings
' into table rows. Two of them start a hidden command shell with redirected streams and write the
' whole login and command sequence before reading anything. The sequence ends with a marker line,
' and reading stops when that marker comes back. The route handler and the third handler share the
' same line parser. A "subnetted" header sets a mask that later rows without their own prefix
' length reuse, and each directly connected or " via " line becomes a new row added through
' bsroute. The third handler opens no session: it parses whatever text RichTextBox1 already holds,
' through a temp.txt file.
Imports System.IO
Imports System.Diagnostics
Imports System.Management
Imports System.Data.DataTable
Imports System.Data
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the route listing on the remote device, adds one bsroute row per parsed route line, and
    ''' shows the raw output from the echoed command onward in RichTextBox1.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim objdatarowview As DataRowView
        Dim a As Integer = 1
        Dim myproce As New Process
        ' pos holds InStr results, which are 1-based and 0 when not found, so every Substring
        ' below uses pos - 1 as its 0-based start; as an Object its arithmetic is late-bound.
        Dim pos As Object
        Dim ads, masks, tmp_ads, rawdata As String
        ' Collects every returned line except the marker line, each followed by CR LF, for display
        ' after the loop.
        Dim rawdata_sum As String = ""
        ads = ""
        masks = ""
        tmp_ads = ""
        rawdata = ""
        ads = "plink -telnet 203.0.113.1 "

        With myproce
            .StartInfo.FileName = "cmd.exe"
            .StartInfo.UseShellExecute = False
            .StartInfo.RedirectStandardInput = True
            .StartInfo.RedirectStandardOutput = True
            .StartInfo.RedirectStandardError = True
            .StartInfo.CreateNoWindow = True
            .Start()

            ' Every line is written before any output is read, in the order the login expects:
            ' drive and folder, client command, password, enable and its password, paging off so a
            ' long listing is not paused, the listing command, and the marker.
            .StandardInput.WriteLine("I:")
            .StandardInput.WriteLine("cd\vision_console\vision_console")
            .StandardInput.WriteLine(ads)
            .StandardInput.WriteLine("<telnet-password-1>")
            .StandardInput.WriteLine("en")
            .StandardInput.WriteLine("<enable-password>")
            .StandardInput.WriteLine("terminal length  0")
            .StandardInput.WriteLine("show ip route")
            .StandardInput.WriteLine("hello_abc")
            ' The staticrou table is reloaded from its adapter before any row is added through
            ' bsroute.
            Me.StaticrouTableAdapter.Fill(Me.DataDataSet.staticrou)
            ' The marker is matched without regard to case. If it never comes back, ReadLine keeps
            ' waiting; if the output ends without it, the session is closed and nothing is shown.
            Do Until rawdata.ToLower.Contains("hello_abc")
                ' DoEvents lets the form repaint and handle input between lines, but ReadLine
                ' still blocks the UI thread until a line arrives.
                Application.DoEvents()
                rawdata = .StandardOutput.ReadLine
                If rawdata Is Nothing Then .Close() : Exit Sub
                If rawdata.ToLower.Contains("hello_abc") = False Then rawdata_sum = rawdata_sum + rawdata + vbCrLf
                If rawdata.ToLower.Contains("subnetted") = True Then
                    pos = InStr(rawdata, " is", CompareMethod.Binary)
                    rawdata = rawdata.Substring(0, pos - 1)
                    pos = InStr(rawdata, "/", CompareMethod.Binary)
                    rawdata = rawdata.Substring(pos - 1, Len(rawdata) - pos + 1)
                    masks = rawdata
                End If
                If rawdata.ToLower.Contains("is directly connected") Then
                    pos = InStr(rawdata, " ", CompareMethod.Binary)
                    Me.bsroute.AddNew()
                    Me.bsroute.MoveLast()
                    objdatarowview = Me.bsroute.Current
                    objdatarowview.Row("type") = rawdata.Substring(0, pos - 1)
                    rawdata = rawdata.Substring(pos, Len(rawdata) - pos)
                    rawdata = rawdata.TrimStart(" "c)
                    pos = InStr(rawdata, "is directly connected,", CompareMethod.Binary)
                    ' The phrase is 22 characters and starts at 0-based pos - 1, so pos + 22 lands
                    ' just past its comma and the following space, leaving only the interface
                    ' name.
                    objdatarowview.Row("next") = rawdata.Substring(pos + 22, Len(rawdata) - pos - 22)
                    ' pos - 2 also drops the space before "is", so des carries no trailing blank.
                    rawdata = rawdata.Substring(0, pos - 2)
                    pos = InStr(rawdata, "/", CompareMethod.Binary)
                    ' Without a slash the prefix length comes from the header; with one, mask
                    ' keeps the slash, as in "/24".
                    If pos = 0 Then
                        objdatarowview.Row("des") = rawdata
                        objdatarowview.Row("mask") = masks
                    Else
                        objdatarowview.Row("des") = rawdata.Substring(0, pos - 1)
                        objdatarowview.Row("mask") = rawdata.Substring(pos - 1, Len(rawdata) - pos + 1)
                    End If
                End If
                If rawdata.ToLower.Contains(" via ") Then
                    ' A line that does not fit this token layout stops at the failing step, and
                    ' the row already added is taken back.
                    Try
                        Dim temp_rawdata As String
                        temp_rawdata = rawdata
                        pos = InStr(temp_rawdata, " ", CompareMethod.Binary)
                        rawdata = temp_rawdata.Substring(0, pos - 1)
                        temp_rawdata = temp_rawdata.Substring(pos, Len(temp_rawdata) - pos)
                        temp_rawdata = temp_rawdata.TrimStart(" "c)
                        ' A line that begins with a space, an equal-cost path under the route
                        ' above, yields an empty type, so it is skipped before any row is added.
                        If rawdata = "" Then Exit Try
                        ' A two-part code such as "O IA" keeps its second part in the type.
                        If Not Char.IsDigit(temp_rawdata, 0) Then
                            pos = InStr(temp_rawdata, " ", CompareMethod.Binary)
                            rawdata = rawdata & " " & temp_rawdata.Substring(0, pos - 1)
                            temp_rawdata = temp_rawdata.Substring(pos).TrimStart(" "c)
                        End If
                        Me.bsroute.AddNew()
                        Me.bsroute.MoveLast()
                        objdatarowview = Me.bsroute.Current
                        objdatarowview.Row("type") = rawdata
                        ' The token after the type code is the destination, with or without a
                        ' prefix length.
                        pos = InStr(temp_rawdata, " ", CompareMethod.Binary)
                        rawdata = temp_rawdata.Substring(0, pos - 1)
                        temp_rawdata = temp_rawdata.Substring(pos, Len(temp_rawdata) - pos)
                        pos = InStr(rawdata, "/", CompareMethod.Binary)
                        If pos = 0 Then
                            objdatarowview.Row("des") = rawdata
                            objdatarowview.Row("mask") = masks
                        Else
                            objdatarowview.Row("des") = rawdata.Substring(0, pos - 1)
                            objdatarowview.Row("mask") = rawdata.Substring(pos - 1, Len(rawdata) - pos + 1)
                        End If
                        ' The bracketed distance and metric are stored whole, brackets included,
                        ' as ad.
                        pos = InStr(temp_rawdata, " ", CompareMethod.Binary)
                        rawdata = temp_rawdata.Substring(0, pos - 1)
                        temp_rawdata = temp_rawdata.Substring(pos, Len(temp_rawdata) - pos)
                        objdatarowview.Row("ad") = rawdata
                        ' This step skips the word "via" so the next token is the next hop.
                        pos = InStr(temp_rawdata, " ", CompareMethod.Binary)
                        temp_rawdata = temp_rawdata.Substring(pos, Len(temp_rawdata) - pos)
                        pos = InStr(temp_rawdata, " ", CompareMethod.Binary)
                        If pos = 0 Then
                            objdatarowview.Row("next") = temp_rawdata
                            temp_rawdata = ""
                        Else
                            rawdata = temp_rawdata.Substring(0, pos - 1)
                            temp_rawdata = temp_rawdata.Substring(pos, Len(temp_rawdata) - pos)
                            ' The hop token carries a trailing comma when more fields follow, so
                            ' the comma is removed.
                            objdatarowview.Row("next") = rawdata.Replace(",", "")
                        End If
                        ' Time keeps everything after the hop, including the interface name.
                        If temp_rawdata <> "" Then objdatarowview.Row("time") = temp_rawdata.Trim
                    Catch ex As Exception
                        ' The row added for a line that does not fit is taken back.
                        Me.bsroute.CancelEdit()
                    End Try
                End If
            Loop
            ' Drops everything before the echoed command, such as the login prompts, when the
            ' command text appears in the output.
            pos = InStr(rawdata_sum, "show ip route", CompareMethod.Binary)
            ' Keeps the text from the echoed "show ip route" to the end; if the echo is absent,
            ' the whole output is shown.
            If pos > 0 Then rawdata_sum = rawdata_sum.Substring(pos - 1, Len(rawdata_sum) - pos + 1)
            RichTextBox1.Text = rawdata_sum
            ' Close frees the Process component's resources; it does not end the shell itself.
            .Close()
        End With
    End Sub

    ''' <summary>
    ''' Opens the same kind of session to another address and shows the running configuration as
    ''' plain text, with no row parsing.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim a As Integer = 1
        Dim myproce As New Process
        Dim pos As Integer
        Dim ads As String
        Dim rawdata As String = ""
        Dim rawdata_sum As String = ""
        Dim tmp_ads As String = ""
        ads = "plink -telnet 10.20.10.1 "

        With myproce
            .StartInfo.FileName = "cmd.exe"
            .StartInfo.UseShellExecute = False
            .StartInfo.RedirectStandardInput = True
            .StartInfo.RedirectStandardOutput = True
            .StartInfo.RedirectStandardError = True
            .StartInfo.CreateNoWindow = True
            .Start()

            .StandardInput.WriteLine("I:")
            .StandardInput.WriteLine("cd\vision_console\vision_console")
            .StandardInput.WriteLine(ads)
            .StandardInput.WriteLine("<telnet-password-2>")
            .StandardInput.WriteLine("en")
            .StandardInput.WriteLine("<enable-password>")
            .StandardInput.WriteLine("terminal length  0")
            .StandardInput.WriteLine("show running")
            ' The marker comes last, so the configuration lines arrive before it and reading stops
            ' once it returns.
            .StandardInput.WriteLine("hello_abc")

            ' The loop follows the route handler's loop: a marker match ends it, and end of output
            ' closes the session without showing anything.
            Do Until rawdata.ToLower.Contains("hello_abc")
                Application.DoEvents()
                rawdata = .StandardOutput.ReadLine
                If rawdata Is Nothing Then .Close() : Exit Sub
                If rawdata.ToLower.Contains("hello_abc") = False Then rawdata_sum = rawdata_sum + rawdata + vbCrLf

            Loop
            ' The text is trimmed to start at the echoed "show running", in the same way as the
            ' route listing.
            pos = InStr(rawdata_sum, "show running", CompareMethod.Binary)
            If pos > 0 Then rawdata_sum = rawdata_sum.Substring(pos - 1, Len(rawdata_sum) - pos + 1)
            RichTextBox1.Text = rawdata_sum
            .Close()
        End With
    End Sub

    ''' <summary>
    ''' Parses the text already in RichTextBox1, such as a listing from the route handler or pasted
    ''' output, with the same rules as the route handler, then writes the rebuilt text back to the
    ''' box.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim objdatarowview As DataRowView
        Dim a As Integer = 1
        Dim myproce As New Process
        Dim pos As Object
        Dim streamreader As StreamReader
        Dim ads, masks, tmp_ads, rawdata As String
        Dim rawdata_sum As String = ""
        ads = ""
        masks = ""
        tmp_ads = ""
        rawdata = ""
        ads = "plink -telnet 10.20.10.253 "

        With myproce
            ' The table is reloaded here before the parse, as in the route handler.
            Me.StaticrouTableAdapter.Fill(Me.DataDataSet.staticrou)
            ' An old temp.txt goes to the recycle bin, and only errors raise a dialog.
            If My.Computer.FileSystem.FileExists(Application.StartupPath & "\temp.txt") Then
                My.Computer.FileSystem.DeleteFile(Application.StartupPath & "\temp.txt",
                                                  Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs,
                                                  Microsoft.VisualBasic.FileIO.RecycleOption.SendToRecycleBin
                                                  )
            End If
            ' Append is False, so the file holds exactly the current box text, which the reader
            ' below then reads line by line.
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\temp.txt", RichTextBox1.Text, False)
            streamreader = New StreamReader(Application.StartupPath & "\temp.txt")
            ' EndOfStream is checked before each ReadLine, so rawdata is never Nothing here and
            ' needs no null test.
            Do Until streamreader.EndOfStream
                Application.DoEvents()
                rawdata = streamreader.ReadLine
                ' Lines containing the marker are left out of the rebuilt text.
                If rawdata.ToLower.Contains("hello_abc") = False Then rawdata_sum = rawdata_sum + rawdata + vbCrLf
                ' A header updates masks exactly as in the route handler, so rows keep the mask of
                ' the nearest header above them.
                If rawdata.ToLower.Contains("subnetted") = True Then
                    pos = InStr(rawdata, " is", CompareMethod.Binary)
                    rawdata = rawdata.Substring(0, pos - 1)
                    pos = InStr(rawdata, "/", CompareMethod.Binary)
                    rawdata = rawdata.Substring(pos - 1, Len(rawdata) - pos + 1)
                    masks = rawdata
                End If
                ' The directly connected parse matches the route handler's, with the same
                ' 22-character offset.
                If rawdata.ToLower.Contains("is directly connected") Then
                    pos = InStr(rawdata, " ", CompareMethod.Binary)
                    Me.bsroute.AddNew()
                    Me.bsroute.MoveLast()
                    objdatarowview = Me.bsroute.Current
                    objdatarowview.Row("type") = rawdata.Substring(0, pos - 1)
                    rawdata = rawdata.Substring(pos, Len(rawdata) - pos)
                    rawdata = rawdata.TrimStart(" "c)
                    pos = InStr(rawdata, "is directly connected,", CompareMethod.Binary)
                    objdatarowview.Row("next") = rawdata.Substring(pos + 22, Len(rawdata) - pos - 22)
                    rawdata = rawdata.Substring(0, pos - 2)
                    pos = InStr(rawdata, "/", CompareMethod.Binary)
                    If pos = 0 Then
                        objdatarowview.Row("des") = rawdata
                        objdatarowview.Row("mask") = masks
                    Else
                        objdatarowview.Row("des") = rawdata.Substring(0, pos - 1)
                        objdatarowview.Row("mask") = rawdata.Substring(pos - 1, Len(rawdata) - pos + 1)
                    End If
                End If
                ' The via parse matches the route handler's, with the same skip of equal-cost
                ' lines and the same cancel on a failed parse.
                If rawdata.ToLower.Contains(" via ") Then
                    Try
                        Dim temp_rawdata As String
                        temp_rawdata = rawdata
                        pos = InStr(temp_rawdata, " ", CompareMethod.Binary)
                        rawdata = temp_rawdata.Substring(0, pos - 1)
                        temp_rawdata = temp_rawdata.Substring(pos, Len(temp_rawdata) - pos)
                        temp_rawdata = temp_rawdata.TrimStart(" "c)
                        ' A line that begins with a space, an equal-cost path under the route
                        ' above, yields an empty type, so it is skipped before any row is added.
                        If rawdata = "" Then Exit Try
                        ' A two-part code such as "O IA" keeps its second part in the type.
                        If Not Char.IsDigit(temp_rawdata, 0) Then
                            pos = InStr(temp_rawdata, " ", CompareMethod.Binary)
                            rawdata = rawdata & " " & temp_rawdata.Substring(0, pos - 1)
                            temp_rawdata = temp_rawdata.Substring(pos).TrimStart(" "c)
                        End If
                        Me.bsroute.AddNew()
                        Me.bsroute.MoveLast()
                        objdatarowview = Me.bsroute.Current
                        objdatarowview.Row("type") = rawdata
                        pos = InStr(temp_rawdata, " ", CompareMethod.Binary)
                        rawdata = temp_rawdata.Substring(0, pos - 1)
                        temp_rawdata = temp_rawdata.Substring(pos, Len(temp_rawdata) - pos)
                        pos = InStr(rawdata, "/", CompareMethod.Binary)
                        If pos = 0 Then
                            objdatarowview.Row("des") = rawdata
                            objdatarowview.Row("mask") = masks
                        Else
                            objdatarowview.Row("des") = rawdata.Substring(0, pos - 1)
                            objdatarowview.Row("mask") = rawdata.Substring(pos - 1, Len(rawdata) - pos + 1)
                        End If
                        pos = InStr(temp_rawdata, " ", CompareMethod.Binary)
                        rawdata = temp_rawdata.Substring(0, pos - 1)
                        temp_rawdata = temp_rawdata.Substring(pos, Len(temp_rawdata) - pos)
                        objdatarowview.Row("ad") = rawdata
                        pos = InStr(temp_rawdata, " ", CompareMethod.Binary)
                        temp_rawdata = temp_rawdata.Substring(pos, Len(temp_rawdata) - pos)
                        pos = InStr(temp_rawdata, " ", CompareMethod.Binary)
                        If pos = 0 Then
                            objdatarowview.Row("next") = temp_rawdata
                            temp_rawdata = ""
                        Else
                            rawdata = temp_rawdata.Substring(0, pos - 1)
                            temp_rawdata = temp_rawdata.Substring(pos, Len(temp_rawdata) - pos)
                            objdatarowview.Row("next") = rawdata.Replace(",", "")
                        End If
                        If temp_rawdata <> "" Then objdatarowview.Row("time") = temp_rawdata.Trim
                    Catch ex As Exception
                        ' The row added for a line that does not fit is taken back.
                        Me.bsroute.CancelEdit()
                    End Try
                End If
            Loop
            ' No echoed-command trimming happens here, so the box keeps everything it held before,
            ' apart from marker lines.
            RichTextBox1.Text = rawdata_sum
            ' The reader is released only after the loop ends, which frees temp.txt for the next
            ' run's delete and write.
            streamreader.Dispose()
        End With
    End Sub

End Class
