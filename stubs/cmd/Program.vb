' Stand-in for the Windows command shell (cmd.exe), which is not on these machines, as the program
' uses it: it reads lines from standard input; a drive line ("I:") and "cd ..." change nothing
' here, "exit" ends it, and any other line runs that command (plink) with all the input that
' follows passed on to it and its output passed back, until it ends. The session is carried to
' its end even when the caller has already closed its side of the pipes.

Module Program
    Private ReadOnly input As Stream = Console.OpenStandardInput()
    Private ReadOnly pending As New List(Of Byte)

    Function Main() As Integer
        Do
            Dim line As String = ReadLine()
            If line Is Nothing Then Return 0
            line = line.Trim()
            Dim word As String = line.ToLower()
            If word = "exit" Then Return 0
            If word = "" Or word Like "[a-z]:" Or word = "cd" Or word.StartsWith("cd\") Or word.StartsWith("cd ") Then Continue Do
            Return Run(line)
        Loop
    End Function

    ''' <summary>
    ''' The next line of standard input, without its line end; Nothing at its end.
    ''' </summary>
    Private Function ReadLine() As String
        Dim buffer(4095) As Byte
        Do
            Dim lf As Integer = pending.IndexOf(10)
            If lf >= 0 Then
                Dim line As String = Text.Encoding.Default.GetString(pending.GetRange(0, lf).ToArray()).TrimEnd(ChrW(13))
                pending.RemoveRange(0, lf + 1)
                Return line
            End If
            Dim n As Integer = input.Read(buffer, 0, buffer.Length)
            If n = 0 Then
                If pending.Count = 0 Then Return Nothing
                Dim last As String = Text.Encoding.Default.GetString(pending.ToArray()).TrimEnd(ChrW(13))
                pending.Clear()
                Return last
            End If
            pending.AddRange(buffer.Take(n))
        Loop
    End Function

    ''' <summary>
    ''' Runs the command line with the rest of standard input as its input, and returns its exit code.
    ''' </summary>
    Private Function Run(ByVal commandLine As String) As Integer
        Dim space As Integer = commandLine.IndexOf(" "c)
        Dim child As New Process
        child.StartInfo.FileName = If(space < 0, commandLine, commandLine.Substring(0, space))
        child.StartInfo.Arguments = If(space < 0, "", commandLine.Substring(space + 1))
        child.StartInfo.UseShellExecute = False
        child.StartInfo.RedirectStandardInput = True
        child.StartInfo.RedirectStandardOutput = True
        child.StartInfo.RedirectStandardError = True
        Try
            child.Start()
        Catch ex As ComponentModel.Win32Exception
            Console.Error.WriteLine("'" & child.StartInfo.FileName & "' is not recognized as an internal or external command.")
            Return 1
        End Try
        Dim toChild As Stream = child.StandardInput.BaseStream
        Dim outCopy As Thread = Copy(child.StandardOutput.BaseStream, Console.OpenStandardOutput())
        Dim errCopy As Thread = Copy(child.StandardError.BaseStream, Console.OpenStandardError())
        Dim inCopy As New Thread(
            Sub()
                Try
                    toChild.Write(pending.ToArray(), 0, pending.Count)
                    toChild.Flush()
                    Dim buffer(4095) As Byte
                    Dim n As Integer = input.Read(buffer, 0, buffer.Length)
                    While n > 0
                        toChild.Write(buffer, 0, n)
                        toChild.Flush()
                        n = input.Read(buffer, 0, buffer.Length)
                    End While
                    toChild.Close()
                Catch ex As IOException
                End Try
            End Sub)
        inCopy.IsBackground = True
        inCopy.Start()
        child.WaitForExit()
        outCopy.Join()
        errCopy.Join()
        Return child.ExitCode
    End Function

    ''' <summary>
    ''' Copies a stream to another on a thread of its own; once the other side is gone, the rest is
    ''' read and dropped, so that the command is never held up.
    ''' </summary>
    Private Function Copy(ByVal source As Stream, ByVal target As Stream) As Thread
        Dim t As New Thread(
            Sub()
                Dim buffer(4095) As Byte
                Dim open As Boolean = True
                Dim n As Integer = source.Read(buffer, 0, buffer.Length)
                While n > 0
                    If open Then
                        Try
                            target.Write(buffer, 0, n)
                            target.Flush()
                        Catch ex As IOException
                            open = False
                        End Try
                    End If
                    n = source.Read(buffer, 0, buffer.Length)
                End While
            End Sub)
        t.Start()
        Return t
    End Function
End Module
