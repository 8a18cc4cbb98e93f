' Decides and shows the program's licence state when the form loads, and checks a typed
' registration key when the register button is pressed. A machine code is built from the first
' disk drive's signature, the baseboard serial number and the application version. The expected
' key is 8 Base64 characters of a SHA-1 of that code followed by 8 of a SHA-1 of
' visual_telnet.exe. Load and Button1_Click derive this key identically, so a change to one must
' be made in the other. State is kept in files under the system directory: a trial counter, a
' saved key and a marker file that ends the trial.
Option Strict Off


Imports vision_console.Module1
Imports System
Imports System.Management
Imports System.Security.Cryptography
Imports System.Text
Public Class Formzhuce


    ''' <summary>
    ''' Ends in one of three states: registered with the registration controls hidden, trial with a
    ''' remaining count, or trial expired.
    ''' </summary>
    Private Sub Formzhuce_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim vtelcis, vtelcis1 As Integer
        Dim vtelpai As String
        Dim vtelsor As UInteger
        Dim vtelcisf As Single

        ' A missing counter file is created holding 98650, the largest value the trial check
        ' accepts.
        If Not My.Computer.FileSystem.FileExists(Environment.SystemDirectory & "\vtelcis.dll") Then   '检测是否存在
            My.Computer.FileSystem.WriteAllText(Environment.SystemDirectory & "\vtelcis.dll", "98650", False)  '创建文件 
        End If
        ' Val reads only the leading number, so unreadable text yields 0, which still passes the
        ' trial check and shows 0 remaining.
        vtelcis = Val(My.Computer.FileSystem.ReadAllText(Environment.SystemDirectory & "\vtelcis.dll"))

        ' Assigning the quotient to an Integer rounds it, while the Single keeps the fraction, so
        ' their difference is zero only for exact multiples of 1973; for example, 3946 gives 2 and
        ' 0, but 3000 gives 2 and about -0.48.
        vtelcis1 = vtelcis / 1973  '天数
        vtelcisf = vtelcis / 1973  '天数
        vtelcisf = vtelcisf - vtelcis1
        Dim diskDrive As New ManagementObjectSearcher("SELECT * FROM Win32_DiskDrive")
        Dim hwidCPU As New ManagementObjectSearcher("SELECT * FROM Win32_Processor")
        Dim hwidMainBoard As New ManagementObjectSearcher("SELECT * FROM Win32_BaseBoard")
        Dim hwidBios As New ManagementObjectSearcher("Select * from Win32_BIOS")

        Dim strMainBoardSerial As String
        Dim signature As UInteger
        Dim ds As Integer = 0
        ' Only the first drive returned keeps its signature in vtelsor; later drives are read but
        ' ignored.
        For Each rcd As Management.ManagementObject In diskDrive.Get()
            signature = rcd("signature")
            ds = ds + 1
            If ds = 1 Then
                vtelsor = signature
            End If
        Next
        TextBox2.Text = Trim(vtelsor.ToString)
        ' If several baseboards are returned, the last serial number wins.
        For Each rcd1 As Management.ManagementObject In hwidMainBoard.Get()
            strMainBoardSerial = rcd1("SerialNumber")
        Next
        TextBox2.Text = Trim(TextBox2.Text + strMainBoardSerial)

        For Each rcd2 As Management.ManagementObject In hwidBios.Get()
            strMainBoardSerial = rcd2("SerialNumber")
        Next
        TextBox2.Text = Trim(TextBox2.Text + My.Application.Info.Version.ToString)
        If Not My.Computer.FileSystem.FileExists(Environment.SystemDirectory & "\vtelpai.dll") Then   '检测是否存在
            ' The marker file ends the trial whatever the counter holds.
            If My.Computer.FileSystem.FileExists(Environment.SystemDirectory & "\vtelsor.dll") Then
                Label1.Text = "软件试用期已过，请注册继续使用！"
            Else
                ' Expired when the counter is not an exact multiple, is negative, or exceeds its
                ' initial value.
                If vtelcisf <> 0 Or vtelcis < 0 Or vtelcis > 98650 Then
                    Label1.Text = "软件试用期已过，请注册继续使用！"
                Else
                    Label1.Text = "该软件授权信息：试用版。剩余次数：" & vtelcis1
                End If
            End If
        Else
            vtelpai = My.Computer.FileSystem.ReadAllText(Environment.SystemDirectory & "\vtelpai.dll")

            Dim hasher As New SHA1CryptoServiceProvider()
            Dim byteSource() As Byte = System.Text.Encoding.UTF8.GetBytes(TextBox2.Text)
            Dim byteHash() As Byte = hasher.ComputeHash(byteSource)
            Dim mi1 As String
            mi1 = Mid(Convert.ToBase64String(byteHash), 1, 8)
            Dim vtecis As String
            vtecis = My.Computer.FileSystem.GetFileInfo(Application.StartupPath & "\visual_telnet.exe").Length
            ' Hashing the executable's Base64 text ties the key to those exact bytes, so any
            ' change to visual_telnet.exe changes the last 8 key characters.
            Dim b() As Byte = My.Computer.FileSystem.ReadAllBytes(Application.StartupPath & "\visual_telnet.exe")
            vtecis = Convert.ToBase64String(b)
            byteSource = System.Text.Encoding.UTF8.GetBytes(vtecis)
            byteHash = hasher.ComputeHash(byteSource)
            Dim mi3 As String
            mi3 = Mid(Convert.ToBase64String(byteHash), 1, 8)


            Dim strresult As String
            strresult = mi1 & mi3


            ' The comparison is case-sensitive, which matters because Base64 output mixes cases.
            If String.Compare(vtelpai, strresult) = 0 Then
                Label1.Text = "您已经完成注册。"
                Label2.Visible = False
                Label3.Visible = False
                TextBox1.Visible = False
                TextBox2.Visible = False
                Button1.Visible = False
            Else
                ' A wrong saved key falls back to the same trial rules as the unregistered path.
                If My.Computer.FileSystem.FileExists(Environment.SystemDirectory & "\vtelsor.dll") Then
                    Label1.Text = "软件试用期已过，请注册继续使用！"
                    Exit Sub
                End If

                If vtelcisf <> 0 Or vtelcis < 0 Or vtelcis > 98650 Then
                    Label1.Text = "软件试用期已过，请注册继续使用！"
                Else
                    Label1.Text = "该软件授权信息：试用版。剩余次数：" & vtelcis1
                End If

            End If


            vtelpai = ""
            strresult = ""
        End If


    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The typed key is saved before it is checked, so a wrong key stays on disk and the next
        ' Load rechecks it and applies the trial rules.
        My.Computer.FileSystem.WriteAllText(Environment.SystemDirectory & "\vtelpai.dll", TextBox1.Text, False)
        Dim vtelpai As String
        vtelpai = My.Computer.FileSystem.ReadAllText(Environment.SystemDirectory & "\vtelpai.dll")

        Dim hasher As New SHA1CryptoServiceProvider()
        Dim byteSource() As Byte = System.Text.Encoding.UTF8.GetBytes(TextBox2.Text)
        Dim byteHash() As Byte = hasher.ComputeHash(byteSource)
        Dim mi1 As String
        mi1 = Mid(Convert.ToBase64String(byteHash), 1, 8)
        Dim vtecis As String
        vtecis = My.Computer.FileSystem.GetFileInfo(Application.StartupPath & "\visual_telnet.exe").Length
        Dim b() As Byte = My.Computer.FileSystem.ReadAllBytes(Application.StartupPath & "\visual_telnet.exe")
        vtecis = Convert.ToBase64String(b)
        byteSource = System.Text.Encoding.UTF8.GetBytes(vtecis)
        byteHash = hasher.ComputeHash(byteSource)
        Dim mi3 As String
        mi3 = Mid(Convert.ToBase64String(byteHash), 1, 8)


        Dim strresult As String
        strresult = mi1 & mi3

        If String.Compare(vtelpai, strresult) = 0 Then
            Label1.Text = "您已经完成注册。"
            MsgBox("注册成功！")
            ' Success clears the shiyong flag from Module1 and re-enables Form1's menu and toolbar
            ' before closing; failure sets the flag.
            shiyong = False
            Form1.MenuStrip1.Enabled = True
            Form1.ToolStrip1.Enabled = True

            Me.Close()

        Else
            MsgBox("注册失败！")
            shiyong = True

        End If


        vtelpai = ""
        strresult = ""


    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)

    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        ' Opens a fixed web address with the system's default handler.
        Process.Start("http://shareware.skycn.com/orderform.php?purtype=unreg&soft_id=32085")
    End Sub
End Class
