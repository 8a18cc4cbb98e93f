' Stand-in for a Cisco IOS router (a device that is not on these machines), answering as
' ../shared/device-formats.md says: a telnet server on 127.0.0.1 that logs a session in, echoes
' every command line after the prompt and carries out IOS commands on one running configuration shared
' by all sessions. It never writes the configuration file back.
' Usage: mono router.exe [CONFIG-FILE [PORT]]   (defaults: router.cfg beside the exe, port 23)

Imports System.Collections.Concurrent
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Module Router
    Public Cfg As Config

    Sub Main(args As String())
        Dim path = If(args.Length > 0 AndAlso args(0) <> "", args(0), IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "router.cfg"))
        Dim port = If(args.Length > 1, Integer.Parse(args(1)), 23)
        Cfg = Config.Load(path)
        Dim listener As New TcpListener(IPAddress.Loopback, port)   ' loopback only
        ' A router started again at once may bind while closed sessions still linger.
        listener.Server.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, True)
        listener.Start()
        Console.WriteLine($"router: {Cfg.Hostname} ({path}) listening on 127.0.0.1:{port}")
        Do
            Dim s As New Session(listener.AcceptSocket())
            Dim t As New Thread(AddressOf s.Run) With {.IsBackground = True}
            t.Start()
        Loop
    End Sub
End Module

''' <summary>One telnet connection: login, then one command per line received.</summary>
Class Session
    Private Const Invalid As String = "% Invalid input detected at '^' marker."
    Private Shared ReadOnly Prompts As New Dictionary(Of String, String) From {
        {"exec", ">"}, {"priv", "#"}, {"config", "(config)#"}, {"if", "(config-if)#"},
        {"std", "(config-std-nacl)#"}, {"ext", "(config-ext-nacl)#"}, {"rm", "(config-route-map)#"}}
    ' Interface commands: the leading keywords (up to the first argument or choice) name the
    ' setting, which a later command replaces and "no" removes.
    Private Shared ReadOnly IfCommands As String() = {
        "desc.ription *", "ip add.ress A A", "ip pol.icy ro.ute-map W", "dup.lex au.to|fu.ll|ha.lf",
        "sp.eed 10|100|1000|au.to", "band.width N", "mt.u N", "ip mt.u N", "del.ay N",
        "ip access-g.roup W in|out", "ip helper-a.ddress A", "ip nat in.side|out.side", "encap.sulation *"}

    Private ReadOnly Sock As Socket
    Private ReadOnly Received As New BlockingCollection(Of String)
    Private Mode As String = "exec"    ' a key of Prompts
    Private Asking As String = ""      ' what the next line answers: user, pass, vty, enable; "" = a command
    Private Fails As Integer
    Private User As String
    Private CurIf, CurAcl, CurMap As Item
    Private Closing As Boolean         ' the session ends after this line
    Private Dead As Boolean            ' sending failed; received lines are still carried out

    Public Sub New(sock As Socket)
        Me.Sock = sock
    End Sub

    Public Sub Run()
        Dim reader As New Thread(AddressOf Receive) With {.IsBackground = True}
        reader.Start()
        SyncLock Cfg
            Select Case Cfg.LoginKind()
                Case "local" : Asking = "user"
                Case "password" : Asking = "vty"
            End Select
        End SyncLock
        If Asking = "" Then
            Send(CurrentPrompt())
        Else
            Send(CRLF & "User Access Verification" & CRLF & CRLF & If(Asking = "user", "Username: ", "Password: "))
        End If
        For Each line In Received.GetConsumingEnumerable()
            Handle(line)
            If Closing Then Exit For
        Next
        ' Send FIN after the last output and wait for the client to close, so that closing with
        ' unread input does not reset the connection and lose that output.
        Try
            Sock.Shutdown(SocketShutdown.Send)
            reader.Join(3000)
        Catch
        End Try
        Sock.Close()
    End Sub

    ''' <summary>Reads the socket as soon as bytes come, drops telnet option sequences and cuts lines
    ''' at CR, LF, CR LF, CR NUL or CR NUL LF (which may be split across reads). The input ends
    ''' when the client closes, or sends IAC EOF: plink does that at the end of its standard
    ''' input and then waits, so the lines received are carried out and the session closes.</summary>
    Private Sub Receive()
        Dim buf(4095) As Byte
        Dim line As New List(Of Byte)
        Dim state = 0            ' 0 data, 1 after IAC, 2 option byte, 3 in IAC SB, 4 IAC in SB
        Dim afterCr = False      ' a NUL or LF now still belongs to the last line end
        Dim ended = False        ' IAC EOF came: the rest is read only to be dropped
        Try
            Do
                Dim n = Sock.Receive(buf)
                If n <= 0 Then Exit Do
                For i = 0 To n - 1
                    If ended Then Exit For
                    Dim b = buf(i)
                    Select Case state
                        Case 1
                            If b = 255 Then line.Add(255) : afterCr = False
                            If b = 236 Then ended = True : EndInput(line)
                            state = If(b = 250, 3, If(b >= 251 AndAlso b <= 254, 2, 0))
                        Case 2
                            state = 0
                        Case 3
                            If b = 255 Then state = 4
                        Case 4
                            state = If(b = 240, 0, 3)
                        Case Else
                            If b = 255 Then
                                state = 1
                            ElseIf afterCr AndAlso (b = 0 OrElse b = 10) Then
                                afterCr = (b = 0)
                            ElseIf b = 13 OrElse b = 10 Then
                                AddLine(line)
                                afterCr = (b = 13)
                            ElseIf b = 8 OrElse b = 127 Then
                                If line.Count > 0 Then line.RemoveAt(line.Count - 1)
                            ElseIf b <> 0 Then
                                line.Add(b)
                                afterCr = False
                            End If
                    End Select
                Next
            Loop
        Catch ex As Exception
            ' reset or closed by Run: what was received is still carried out
        End Try
        If Not ended Then EndInput(line)
    End Sub

    ' A last line without a line end is carried out too.
    Private Sub EndInput(line As List(Of Byte))
        If line.Count > 0 Then AddLine(line)
        Received.CompleteAdding()
    End Sub

    Private Sub AddLine(line As List(Of Byte))
        Received.Add(Encoding.UTF8.GetString(line.ToArray()).Replace(ChrW(&HFEFF), ""))   ' no byte order mark
        line.Clear()
    End Sub

    Private Sub Send(s As String)
        If Dead OrElse s = "" Then Return
        Try
            Sock.Send(Encoding.UTF8.GetBytes(s))
        Catch ex As Exception
            Dead = True
        End Try
    End Sub

    Private Function CurrentPrompt() As String
        SyncLock Cfg
            Return Cfg.Hostname & Prompts(Mode)
        End SyncLock
    End Function

    Private Sub Handle(line As String)
        If Asking = "user" Then
            Send(line & CRLF)
            User = line.Trim()
            If User = "" Then Send("Username: ") Else Asking = "pass" : Send("Password: ")
            Return
        End If
        If Asking <> "" Then
            CheckPassword(line.Trim())
            Return
        End If
        Send(line & CRLF)
        Dim w = line.Split({" "c, CChar(vbTab)}, StringSplitOptions.RemoveEmptyEntries)
        Dim out As String = ""
        If w.Length > 0 Then
            SyncLock Cfg
                out = Command(w)
            End SyncLock
            If out Is Nothing Then out = Invalid & CRLF & CRLF
        End If
        Send(out)
        If Not Closing AndAlso Asking = "" Then Send(CurrentPrompt())
    End Sub

    ''' <summary>The answer to "Password: " after Username, at login without a username, or after enable.</summary>
    Private Sub CheckPassword(answer As String)
        Send(CRLF)   ' the password itself is not echoed
        Dim expected As String
        SyncLock Cfg
            expected = Cfg.Password(Asking, User)
        End SyncLock
        Dim ok = expected IsNot Nothing AndAlso answer = expected
        If ok Then
            Send(If(Asking = "enable", "", CRLF))
            If Asking = "enable" Then Mode = "priv"
            Asking = ""
            Fails = 0
            Send(CurrentPrompt())
            Return
        End If
        Fails += 1
        Select Case Asking
            Case "pass"
                If Fails < 3 Then
                    Send("% Login invalid" & CRLF & CRLF & "Username: ")
                    Asking = "user"
                Else
                    Send("% Authentication failed" & CRLF)
                    Closing = True
                End If
            Case "vty"
                If Fails < 3 Then Send("Password: ") Else Send("% Bad passwords" & CRLF) : Closing = True
            Case "enable"
                If Fails < 3 Then
                    Send("Password: ")
                Else
                    Send("% Bad secrets" & CRLF & CRLF)
                    Asking = ""
                    Send(CurrentPrompt())
                End If
        End Select
    End Sub

    ''' <summary>Carries out one command (called under SyncLock Cfg); returns its output, or
    ''' Nothing for an invalid or incomplete command.</summary>
    Private Function Command(w As String()) As String
        If w(0).StartsWith("!") Then Return ""   ' a comment, as IOS takes it
        If Mode = "exec" OrElse Mode = "priv" Then Return ExecCommand(w)
        If w.Any(Function(x) x.Contains("#")) Then Return Nothing   ' would look like a prompt in show output
        If Parse(w, "end") IsNot Nothing Then Mode = "priv" : Return ""
        If Parse(w, "exi.t") IsNot Nothing Then Mode = If(Mode = "config", "priv", "config") : Return ""
        If Parse(w, "do sh.ow *") IsNot Nothing Then Return Show(w.Skip(2).ToArray())
        Dim neg = w.Length > 1 AndAlso Parse({w(0)}, "no") IsNot Nothing
        Dim a = If(neg, w.Skip(1).ToArray(), w)
        If Mode <> "config" Then
            Dim r = If(Mode = "if", IfCommand(neg, a), If(Mode = "rm", MapCommand(neg, a), AclCommand(neg, a)))
            If r IsNot Nothing Then Return r
        End If
        ' As in IOS, a sub-mode passes what it does not know to global configuration mode.
        Dim saved = Mode
        Mode = "config"
        Dim g = GlobalCommand(neg, a)
        If g Is Nothing Then Mode = saved
        Return g
    End Function

    Private Function ExecCommand(w As String()) As String
        If Parse(w, "sh.ow *") IsNot Nothing Then Return Show(w.Skip(1).ToArray())
        If Parse(w, "en.able") IsNot Nothing Then
            If Mode = "priv" Then Return ""
            If Cfg.Password("enable") Is Nothing Then Return "% No password set" & CRLF
            Asking = "enable"
            Fails = 0
            Return "Password: "
        End If
        If Parse(w, "disa.ble") IsNot Nothing Then Mode = "exec" : Return ""
        If Parse(w, "ter.minal len.gth|wid.th N") IsNot Nothing OrElse Parse(w, "ter.minal mon.itor") IsNot Nothing Then Return ""
        If Parse(w, "ex.it|logo.ut|q.uit") IsNot Nothing Then Closing = True : Return ""
        If Parse(w, "end") IsNot Nothing Then Return ""
        If Mode = "priv" AndAlso Parse(w, "conf.igure t.erminal") IsNot Nothing Then
            Mode = "config"
            Return "Enter configuration commands, one per line.  End with CNTL/Z." & CRLF
        End If
        If Mode = "priv" AndAlso Parse(w, "wr.ite ~") IsNot Nothing Then Return "Building configuration..." & CRLF & "[OK]" & CRLF
        Return Nothing
    End Function

    ''' <summary>show WORDS...</summary>
    Private Function Show(w As String()) As String
        If Parse(w, "ver.sion") IsNot Nothing Then Return Cfg.Version()
        If Parse(w, "ru.nning-config") IsNot Nothing Then Return Cfg.RunningConfig()
        If Parse(w, "ru.nning-config int.erface *") IsNot Nothing Then
            Dim it = Cfg.FindInterface(String.Join("", w.Skip(2)))
            Return If(it Is Nothing, Nothing, Cfg.RunningConfig(it))
        End If
        If Parse(w, "ip ro.ute") IsNot Nothing Then Return Cfg.IpRoute()
        If Parse(w, "int.erfaces") IsNot Nothing Then Return Cfg.ShowInterfaces()
        If Parse(w, "int.erfaces *") IsNot Nothing Then
            Dim it = Cfg.FindInterface(String.Join("", w.Skip(1)))
            Return If(it Is Nothing, Nothing, Cfg.ShowInterfaces(it))
        End If
        If Parse(w, "env.ironment") IsNot Nothing OrElse Parse(w, "env.ironment temp.erature|all") IsNot Nothing Then Return Cfg.ShowTemperature()
        If Parse(w, "arp") IsNot Nothing Then Return Cfg.Arp()
        Return Nothing
    End Function

    ''' <summary>Global configuration commands, a = the words after a leading "no" (neg).</summary>
    Private Function GlobalCommand(neg As Boolean, a As String()) As String
        If Parse(a, "int.erface *") IsNot Nothing Then Return InterfaceCommand(neg, String.Join("", a.Skip(1)))
        If Parse(a, "ip ro.ute A A ~") IsNot Nothing Then Return RouteCommand(neg, a.Skip(2).ToList())
        Dim p = Parse(a, "ip access-l.ist st.andard|ex.tended W")
        If p IsNot Nothing Then Return NamedAclCommand(neg, p(2), p(3))
        If Parse(a, "access-l.ist N ~") IsNot Nothing Then Return NumberedAclCommand(neg, a)
        If Parse(a, "route-m.ap W ~") IsNot Nothing Then Return RouteMapCommand(neg, a)
        Return Nothing
    End Function

    Private Function InterfaceCommand(neg As Boolean, typed As String) As String
        Dim name = Config.FullIfName(typed)
        If name Is Nothing Then Return Nothing
        Dim it = Cfg.FindInterface(name)
        Dim virtual = name.StartsWith("Loopback") OrElse name.StartsWith("Tunnel") OrElse name.StartsWith("Vlan") OrElse name.Contains(".")
        If neg Then
            If it Is Nothing OrElse Not virtual Then Return Nothing
            Cfg.Items.Remove(it)
            Return ""
        End If
        If it Is Nothing Then
            If Not virtual Then Return Nothing   ' physical interfaces cannot be made up
            it = New Item("interface " & name)
            Cfg.Add(it)
        End If
        CurIf = it
        Mode = "if"
        Return ""
    End Function

    ''' <summary>[no] ip route DEST MASK {IP | INTERFACE [IP]} [DISTANCE]; r starts at DEST.</summary>
    Private Function RouteCommand(neg As Boolean, r As List(Of String)) As String
        Dim key = $"ip route {r(0)} {r(1)}"
        r.RemoveRange(0, 2)
        Dim hops = 0
        If r.Count > 0 AndAlso Not IsIp(r(0)) Then
            Dim ifc = Cfg.FindInterface(r(0))
            If ifc Is Nothing Then Return Nothing
            key &= " " & Config.IfName(ifc) : hops += 1 : r.RemoveAt(0)
        End If
        If r.Count > 0 AndAlso IsIp(r(0)) Then key &= " " & r(0) : hops += 1 : r.RemoveAt(0)
        Dim distance = ""
        If r.Count > 0 AndAlso IsNum(r(0)) AndAlso CInt(r(0)) >= 1 AndAlso CInt(r(0)) <= 255 Then distance = r(0) : r.RemoveAt(0)
        If r.Count > 0 OrElse (hops = 0 AndAlso (Not neg OrElse distance <> "")) Then Return Nothing
        If neg Then
            Dim gone = Cfg.Items.RemoveAll(Function(x) x.Kind = "ip route" AndAlso (x.Header & " ").StartsWith(key & " "))
            Return If(gone = 0, "%No matching route to delete" & CRLF, "")
        End If
        Dim w = key.Split(" "c)
        If (IpNum(w(2)) And Not IpNum(w(3))) <> 0 Then Return "%Inconsistent address and mask" & CRLF
        Dim line = key & If(distance = "" OrElse distance = "1", "", " " & distance)
        ' The same destination, mask and next hop again only changes the distance.
        Dim same = Cfg.OfKind("ip route").Find(Function(x) x.Header = key OrElse (x.Header.StartsWith(key & " ") AndAlso IsNum(x.Header.Substring(key.Length + 1))))
        If same IsNot Nothing Then same.Header = line Else Cfg.Add(New Item(line))
        Return ""
    End Function

    ''' <summary>An access list entry (permit/deny/remark ...) with the keyword in full, or Nothing.</summary>
    Private Shared Function AclEntry(w As String(), standard As Boolean) As String
        Dim p = Parse(w, "rem.ark *")
        If p Is Nothing Then p = Parse(w, If(standard, "per.mit|de.ny *", "per.mit|de.ny W W *"))
        If p Is Nothing Then Return Nothing
        If standard AndAlso p(0) <> "remark" AndAlso Not (IsIp(p(1)) OrElse Keyword(p(1), "any|host") IsNot Nothing) Then Return Nothing
        Return String.Join(" ", p)
    End Function

    ''' <summary>[no] access-list N ENTRY; "no access-list N ..." removes the whole list.</summary>
    Private Function NumberedAclCommand(neg As Boolean, a As String()) As String
        Dim n = CInt(a(1))
        If Not ((n >= 1 AndAlso n <= 199) OrElse (n >= 1300 AndAlso n <= 2699)) Then Return Nothing
        Dim prefix = $"access-list {n} "
        If neg Then Cfg.Items.RemoveAll(Function(x) x.Header.StartsWith(prefix)) : Return ""
        Dim entry = AclEntry(a.Skip(2).ToArray(), n < 100 OrElse n < 2000 AndAlso n >= 1300)
        If entry Is Nothing Then Return Nothing
        If Cfg.Items.Any(Function(x) x.Header = prefix & entry) Then Return ""
        Dim it As New Item(prefix & entry)
        Dim after = Cfg.Items.FindLast(Function(x) x.Header.StartsWith(prefix))
        ' a new list goes before the first list with a higher number
        Dim before = Cfg.OfKind("access-list").Find(Function(x) CLng(x.Words(1)) > n)
        If after Is Nothing AndAlso before IsNot Nothing Then Cfg.Items.Insert(Cfg.Items.IndexOf(before), it) Else Cfg.Add(it, after)
        Return ""
    End Function

    ''' <summary>[no] ip access-list standard|extended NAME; removing one that is not there is fine.</summary>
    Private Function NamedAclCommand(neg As Boolean, type As String, name As String) As String
        Dim it = Cfg.OfKind("ip access-list").Find(Function(x) x.Words.Length > 3 AndAlso x.Words(3) = name)
        If neg Then
            If it IsNot Nothing AndAlso it.Words(2) = type Then Cfg.Items.Remove(it)
            Return ""
        End If
        If it Is Nothing Then
            it = New Item($"ip access-list {type} {name}")
            Cfg.Add(it, Cfg.Items.FindLast(Function(x) x.Kind = "ip access-list" OrElse x.Kind = "access-list"))
        ElseIf it.Words(2) <> type Then
            Return $"% A named {it.Words(2)} IP access list with this name already exists" & CRLF
        End If
        CurAcl = it
        Mode = If(type = "standard", "std", "ext")
        Return ""
    End Function

    ''' <summary>[no] route-map NAME [permit|deny] [SEQ]; without SEQ "no" removes every entry.</summary>
    Private Function RouteMapCommand(neg As Boolean, a As String()) As String
        Dim name = a(1), i = 2
        Dim action = If(a.Length > i, Keyword(a(i), "per.mit|de.ny"), Nothing)
        If action IsNot Nothing Then i += 1
        Dim seq = If(a.Length > i AndAlso IsNum(a(i)), a(i), Nothing)
        If seq IsNot Nothing Then i += 1
        If a.Length > i Then Return Nothing
        Dim same = Cfg.OfKind("route-map").FindAll(Function(x) x.Words(1) = name)
        Dim seqOf = Function(x As Item) If(x.Words.Length > 3, CInt(x.Words(3)), 10)
        If neg Then
            Cfg.Items.RemoveAll(Function(x) same.Contains(x) AndAlso (seq Is Nothing OrElse seqOf(x) = CInt(seq)))
            Return ""
        End If
        If seq Is Nothing Then seq = "10"
        Dim it = same.Find(Function(x) seqOf(x) = CInt(seq))
        If it Is Nothing Then
            it = New Item($"route-map {name} {If(action, "permit")} {seq}")
            Dim before = same.Find(Function(x) seqOf(x) > CInt(seq))   ' entries stay in sequence order
            If before IsNot Nothing Then Cfg.Items.Insert(Cfg.Items.IndexOf(before), it) Else Cfg.Add(it, same.LastOrDefault())
        ElseIf action IsNot Nothing Then
            it.Header = $"route-map {name} {action} {seq}"
        End If
        CurMap = it
        Mode = "rm"
        Return ""
    End Function

    ''' <summary>Interface mode: [no] shutdown and the settings in IfCommands.</summary>
    Private Function IfCommand(neg As Boolean, a As String()) As String
        If Parse(a, "sh.utdown") IsNot Nothing Then CurIf.Shut = Not neg : Return ""
        For Each pattern In IfCommands
            Dim tokens = pattern.Split(" "c)
            Dim keyLength = tokens.TakeWhile(Function(t) Not t.Contains("|") AndAlso Not "A N W * ~".Split(" "c).Contains(t)).Count()
            Dim p = Parse(a, If(neg, String.Join(" ", tokens.Take(keyLength)) & " ~", pattern))
            If p Is Nothing Then Continue For
            Dim key = String.Join(" ", p.Take(keyLength))
            Dim index = CurIf.Lines.FindIndex(Function(l) l = key OrElse l.StartsWith(key & " "))
            If neg Then
                If index >= 0 Then CurIf.Lines.RemoveAt(index)
            ElseIf index >= 0 Then
                CurIf.Lines(index) = String.Join(" ", p)
            Else
                CurIf.Lines.Insert(If(key = "description", 0, CurIf.Lines.Count), String.Join(" ", p))
            End If
            Return ""
        Next
        Return Nothing
    End Function

    ''' <summary>Named access list mode: [no] permit|deny|remark ...</summary>
    Private Function AclCommand(neg As Boolean, a As String()) As String
        Dim entry = AclEntry(a, Mode = "std")
        If entry Is Nothing Then Return Nothing
        If neg Then
            CurAcl.Lines.Remove(entry)
        ElseIf Not CurAcl.Lines.Contains(entry) Then
            CurAcl.Lines.Add(entry)
        End If
        Return ""
    End Function

    ''' <summary>Route-map mode: [no] match ..., set ..., description ...</summary>
    Private Function MapCommand(neg As Boolean, a As String()) As String
        Dim p = Parse(a, If(neg, "mat.ch|set|desc.ription ~", "mat.ch|set W *"))
        If p Is Nothing AndAlso Not neg Then p = Parse(a, "desc.ription *")
        If p Is Nothing Then Return Nothing
        Dim line = String.Join(" ", p)
        If neg Then
            CurMap.Lines.RemoveAll(Function(l) l = line OrElse l.StartsWith(line & " "))
        ElseIf p(0) = "description" Then
            CurMap.Lines.RemoveAll(Function(l) l.StartsWith("description "))
            CurMap.Lines.Insert(0, line)
        ElseIf Not CurMap.Lines.Contains(line) Then
            ' description, then match lines, then set lines, as IOS prints them
            Dim firstSet = CurMap.Lines.FindIndex(Function(l) l.StartsWith("set "))
            CurMap.Lines.Insert(If(p(0) = "match" AndAlso firstSet >= 0, firstSet, CurMap.Lines.Count), line)
        End If
        Return ""
    End Function
End Class
