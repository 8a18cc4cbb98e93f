' Stand-in for a Cisco IOS router (a device that is not on these machines), answering as
' ../shared/device-formats.md says. This file holds the running configuration that all sessions
' share, and prints what the show commands print from it.

Imports System.Text.RegularExpressions

''' <summary>One top-level entry of the running configuration: a single line such as
''' "ip route ...", or a block such as "interface X" with its indented lines.</summary>
Public Class Item
    Public Header As String
    Public Lines As New List(Of String)   ' the indented lines, without the leading space
    Public Shut As Boolean                ' interfaces: "shutdown"
    Public Rates As String() = {}         ' interfaces: the " ! rates IN OUT [PKTS-IN PKTS-OUT]" reading

    Public Sub New(header As String)
        Me.Header = header
    End Sub

    Public ReadOnly Property Words As String()
        Get
            Return Header.Split(" "c)
        End Get
    End Property

    ''' <summary>The leading keywords that say what the entry is; "global" for any other single
    ''' line and "block" for any other block.</summary>
    Public ReadOnly Property Kind As String
        Get
            For Each k In {"interface", "ip route", "access-list", "ip access-list", "route-map", "line", "hostname", "enable", "username"}
                If Header.StartsWith(k & " ") Then Return k
            Next
            Return If(Lines.Count > 0, "block", "global")
        End Get
    End Property

    ''' <summary>The rest of the first line that starts with the keyword(s) key, or Nothing.</summary>
    Public Function Value(key As String) As String
        Dim l = Lines.Find(Function(x) x.StartsWith(key & " "))
        Return If(l Is Nothing, Nothing, l.Substring(key.Length + 1))
    End Function
End Class

Public Class Config
    Public Items As New List(Of Item)
    Public Arps As New List(Of String())   ' "! arp IP MAC AGE INTERFACE" readings, as {IP, MAC, AGE, INTERFACE}
    Public Temperature As String           ' "! temperature N" reading, Nothing when there is none
    Private ReadOnly Started As DateTime = DateTime.Now

    ' Where a new entry of a kind goes when there is none of that kind yet.
    Private Shared ReadOnly Order As String() = {"global", "hostname", "enable", "username", "interface", "block",
                                                 "ip route", "access-list", "ip access-list", "route-map", "line"}

    Public Shared Function Load(path As String) As Config
        Dim c As New Config
        Dim cur As Item = Nothing
        For Each raw In File.ReadAllLines(path)
            Dim t = Squash(raw)
            If t = "" Then Continue For
            Dim w = t.Split(" "c)
            If raw.StartsWith(" ") Then
                If cur Is Nothing Then Continue For
                If w(0) = "!" Then
                    If w.Length >= 4 AndAlso w(1) = "rates" Then cur.Rates = w.Skip(2).ToArray()
                ElseIf t = "shutdown" AndAlso cur.Kind = "interface" Then
                    cur.Shut = True
                ElseIf t <> "no shutdown" Then
                    cur.Lines.Add(t)
                End If
            ElseIf w(0) = "!" Then
                cur = Nothing
                If w.Length = 6 AndAlso w(1) = "arp" Then c.Arps.Add(w.Skip(2).ToArray())
                If w.Length = 3 AndAlso w(1) = "temperature" Then c.Temperature = w(2)
            ElseIf t <> "end" AndAlso Not t.StartsWith("Building configuration") AndAlso Not t.StartsWith("Current configuration") Then
                cur = New Item(t)
                c.Items.Add(cur)
            End If
        Next
        Return c
    End Function

    ''' <summary>Inserts a new entry after the given one, else after the last of its kind, else
    ''' where its kind belongs.</summary>
    Public Sub Add(it As Item, Optional after As Item = Nothing)
        If after Is Nothing Then after = Items.FindLast(Function(x) x.Kind = it.Kind)
        Dim i As Integer
        If after IsNot Nothing Then
            i = Items.IndexOf(after) + 1
        Else
            Dim rank = Array.IndexOf(Order, it.Kind)
            i = Items.FindIndex(Function(x) Array.IndexOf(Order, x.Kind) > rank)
            If i < 0 Then i = Items.Count
        End If
        Items.Insert(i, it)
    End Sub

    Public Function OfKind(kind As String) As List(Of Item)
        Return Items.FindAll(Function(x) x.Kind = kind)
    End Function

    Public ReadOnly Property Hostname As String
        Get
            Dim h = OfKind("hostname").FirstOrDefault()
            Return If(h Is Nothing, "Router", h.Words(1))
        End Get
    End Property

    ''' <summary>"local" (username and password), "password" (the line vty password) or "none".</summary>
    Public Function LoginKind() As String
        Dim vty = Items.Find(Function(x) x.Header.StartsWith("line vty"))
        If vty Is Nothing Then Return "none"
        If vty.Lines.Contains("login local") Then Return "local"
        Return If(vty.Lines.Contains("login"), "password", "none")
    End Function

    ''' <summary>The password that the answer to "what" (pass, vty or enable) must match, or Nothing.</summary>
    Public Function Password(what As String, Optional user As String = Nothing) As String
        Select Case what
            Case "pass"
                Dim u = OfKind("username").Find(Function(x) x.Words(1) = user)
                Return If(u Is Nothing, Nothing, SecretIn(u.Words))
            Case "vty"
                Dim vty = Items.Find(Function(x) x.Header.StartsWith("line vty"))
                Return If(vty Is Nothing, Nothing, SecretIn(String.Join(" ", vty.Lines).Split(" "c)))
            Case Else
                Dim en = If(Items.Find(Function(x) x.Header.StartsWith("enable secret ")), Items.Find(Function(x) x.Header.StartsWith("enable password ")))
                Return If(en Is Nothing, Nothing, SecretIn(en.Words))
        End Select
    End Function

    ' The word after "password" or "secret", skipping an encryption type 0.
    Private Shared Function SecretIn(w As String()) As String
        Dim i = Array.FindIndex(w, Function(x) x = "password" OrElse x = "secret")
        If i < 0 OrElse i + 1 >= w.Length Then Return Nothing
        If w(i + 1) = "0" AndAlso i + 2 < w.Length Then i += 1
        Return w(i + 1)
    End Function

    ' ---- interfaces ----

    Private Shared ReadOnly IfTypes As String() = {"FastEthernet", "GigabitEthernet", "Ethernet", "Serial", "Loopback", "Tunnel", "Vlan"}

    ''' <summary>The full name of an interface as typed ("fa0/1", "FastEthernet 0/1"), or Nothing.</summary>
    Public Shared Function FullIfName(text As String) As String
        Dim m = Regex.Match(text.Replace(" ", ""), "^([A-Za-z-]+)([0-9][0-9/.:]*)$")
        If Not m.Success Then Return Nothing
        For Each t In IfTypes
            If t.StartsWith(m.Groups(1).Value, StringComparison.OrdinalIgnoreCase) Then Return t & m.Groups(2).Value
        Next
        Return Nothing
    End Function

    Public Function FindInterface(text As String) As Item
        Dim name = FullIfName(text)
        Return OfKind("interface").Find(Function(x) String.Equals(IfName(x), name, StringComparison.OrdinalIgnoreCase))
    End Function

    Public Shared Function IfName(it As Item) As String
        Return it.Header.Substring("interface ".Length)
    End Function

    ''' <summary>The interface's "ip address A M" as {A, M}, or Nothing.</summary>
    Public Shared Function Address(it As Item) As String()
        Dim v = it.Value("ip address")
        Return If(v Is Nothing, Nothing, v.Split(" "c))
    End Function

    ''' <summary>A made-up MAC address for Ethernet interfaces and VLANs; Nothing for the others.</summary>
    Public Function Mac(it As Item) As String
        If Not (IfName(it).Contains("Ethernet") OrElse IfName(it).StartsWith("Vlan")) Then Return Nothing
        Return "0000.0c00." & (OfKind("interface").IndexOf(it) + 1).ToString("x4")
    End Function

    ' ---- what the show commands print ----

    Public Function RunningConfig(Optional only As Item = Nothing) As String
        Dim body As New List(Of String) From {"!"}
        If only IsNot Nothing Then
            AddLines(body, only)
        Else
            Dim prev As Item = Nothing
            For Each it In Items
                ' Numbered and named access lists form one section; every interface and route-map
                ' entry ends with "!".
                If prev IsNot Nothing AndAlso (Group(prev) <> Group(it) OrElse {"interface", "route-map", "block"}.Contains(prev.Kind)) Then body.Add("!")
                AddLines(body, it)
                prev = it
            Next
            body.Add("!")
        End If
        body.Add("end")
        Dim size = body.Sum(Function(l) Encoding.UTF8.GetByteCount(l) + 1)
        Return Text({"Building configuration...", "", $"Current configuration : {size} bytes"}.Concat(body))
    End Function

    Private Shared Function Group(it As Item) As String
        Return If(it.Kind = "ip access-list", "access-list", it.Kind)
    End Function

    Private Shared Sub AddLines(body As List(Of String), it As Item)
        body.Add(it.Header)
        body.AddRange(it.Lines.Select(Function(l) " " & l))
        If it.Shut Then body.Add(" shutdown")
    End Sub

    Public Function IpRoute() As String
        Dim out As New List(Of String) From {"Codes: C - connected, S - static, R - RIP, O - OSPF, * - candidate default", ""}
        Dim routes As New List(Of String)
        Dim gateway = "Gateway of last resort is not set"
        For Each it In OfKind("interface")
            Dim a = Address(it)
            If a Is Nothing OrElse it.Shut Then Continue For
            routes.Add($"C    {IpText(IpNum(a(0)) And IpNum(a(1)))}/{MaskLen(a(1))} is directly connected, {IfName(it)}")
        Next
        For Each it In OfKind("ip route")
            ' ip route DEST MASK {IP | INTERFACE [IP]} [DISTANCE]
            Dim w = it.Words
            Dim hop = w.Skip(4).ToList()
            Dim distance = "1"
            If hop.Count > 1 AndAlso IsNum(hop.Last()) Then distance = hop.Last() : hop.RemoveAt(hop.Count - 1)
            Dim isDefault = w(2) = "0.0.0.0" AndAlso w(3) = "0.0.0.0"
            Dim via As String
            If IsIp(hop(0)) Then
                via = $"[{distance}/0] via {hop(0)}"
            ElseIf hop.Count > 1 Then
                via = $"[{distance}/0] via {hop(1)}, {hop(0)}"
            Else
                via = "is directly connected, " & hop(0)
            End If
            routes.Add($"{If(isDefault, "S*   ", "S    ")}{w(2)}/{MaskLen(w(3))} {via}")
            If isDefault AndAlso gateway.EndsWith("not set") Then
                gateway = $"Gateway of last resort is {If(IsIp(hop.Last()), hop.Last(), "0.0.0.0")} to network 0.0.0.0"
            End If
        Next
        out.Add(gateway)
        out.Add("")
        Return Text(out.Concat(routes))
    End Function

    Public Function ShowInterfaces(Optional only As Item = Nothing) As String
        Dim out As New List(Of String)
        For Each it In If(only Is Nothing, OfKind("interface"), New List(Of Item) From {only})
            Dim name = IfName(it)
            out.Add(name & If(it.Shut, " is administratively down, line protocol is down", " is up, line protocol is up"))
            Dim hardware = Regex.Replace(Regex.Match(name, "^[A-Za-z-]+").Value, "([a-z])([A-Z])", "$1 $2")
            Dim m = Mac(it)
            out.Add("  Hardware is " & hardware & If(m Is Nothing, "", $", address is {m} (bia {m})"))
            If it.Value("description") IsNot Nothing Then out.Add("  Description: " & it.Value("description"))
            Dim a = Address(it)
            If a IsNot Nothing Then out.Add($"  Internet address is {a(0)}/{MaskLen(a(1))}")
            out.Add($"  MTU {If(it.Value("mtu"), "1500")} bytes, BW {If(it.Value("bandwidth"), "100000")} Kbit/sec")
            ' bits in, bits out, packets in, packets out; packets default to one per 9600 bits.
            Dim r = {0L, 0L, 0L, 0L}
            If Not it.Shut Then
                For i = 0 To Math.Min(it.Rates.Length, 4) - 1
                    r(i) = CLng(Val(it.Rates(i)))
                Next
                If it.Rates.Length < 4 Then r(2) = r(0) \ 9600 : r(3) = r(1) \ 9600
            End If
            out.Add($"  5 minute input rate {r(0)} bits/sec, {r(2)} packets/sec")
            out.Add($"  5 minute output rate {r(1)} bits/sec, {r(3)} packets/sec")
        Next
        Return Text(out)
    End Function

    Public Function Arp() As String
        Dim rows As New List(Of String()) ' address, age, mac, interface
        For Each it In OfKind("interface")
            If Address(it) IsNot Nothing AndAlso Mac(it) IsNot Nothing AndAlso Not it.Shut Then rows.Add({Address(it)(0), "-", Mac(it), IfName(it)})
        Next
        For Each a In Arps
            Dim ifc = FindInterface(a(3))
            If ifc Is Nothing OrElse Not ifc.Shut Then rows.Add({a(0), a(2), a(1), a(3)})
        Next
        Dim out As New List(Of String) From {"Protocol  Address          Age (min)  Hardware Addr   Type   Interface"}
        For Each r In rows.OrderBy(Function(x) IpNum(x(0)))
            out.Add(String.Format("Internet  {0,-17}{1,8}   {2}  ARPA   {3}", r(0), r(1), r(2), r(3)))
        Next
        Return Text(out)
    End Function

    Public Function ShowTemperature() As String
        If Temperature Is Nothing Then Return Nothing
        Return Text({$"System Temperature Value: {Temperature} Degree Celsius"})
    End Function

    ' No "#" may appear here: the program takes a "#" after "show version" for the enable prompt.
    Public Function Version() As String
        Dim up = DateTime.Now - Started
        Dim uptime As New List(Of String)
        If up.Days > 0 Then uptime.Add(Plural(up.Days, "day"))
        If up.Hours > 0 Then uptime.Add(Plural(up.Hours, "hour"))
        uptime.Add(Plural(up.Minutes, "minute"))
        Dim out As New List(Of String) From {
            "Cisco IOS Software, 2800 Software (C2800NM-ADVIPSERVICESK9-M), Version 12.4(15)T1, RELEASE SOFTWARE (fc2)",
            "Technical Support: http://www.cisco.com/techsupport",
            "Copyright (c) 1986-2007 by Cisco Systems, Inc.",
            "",
            "ROM: System Bootstrap, Version 12.4(13r)T, RELEASE SOFTWARE (fc1)",
            "",
            $"{Hostname} uptime is {String.Join(", ", uptime)}",
            "System returned to ROM by power-on",
            "System image file is ""flash:c2800nm-advipservicesk9-mz.124-15.T1.bin""",
            "",
            "Cisco 2811 (revision 53.51) with 251904K/10240K bytes of memory."}
        For Each g In OfKind("interface").Select(Function(x) Regex.Match(IfName(x), "^[A-Za-z-]+").Value).
                      Where(Function(t) t <> "Loopback" AndAlso t <> "Tunnel").GroupBy(Function(t) t)
            out.Add($"{g.Count()} {g.Key} interface{If(g.Count() = 1, "", "s")}")
        Next
        out.Add("239K bytes of non-volatile configuration memory.")
        out.Add("Configuration register is 0x2102")
        Return Text(out)
    End Function

    Private Shared Function Plural(n As Integer, word As String) As String
        Return $"{n} {word}{If(n = 1, "", "s")}"
    End Function
End Class

''' <summary>Small helpers for words, keywords and IPv4 addresses.</summary>
Public Module Helpers
    Public Const CRLF As String = vbCrLf

    ''' <summary>The lines, each ended by CR LF.</summary>
    Public Function Text(lines As IEnumerable(Of String)) As String
        Return String.Concat(lines.Select(Function(l) l & CRLF))
    End Function

    ''' <summary>Trimmed, with runs of white space made one space.</summary>
    Public Function Squash(s As String) As String
        Return Regex.Replace(s.Trim(), "\s+", " ")
    End Function

    ''' <summary>
    ''' Matches typed words against a pattern and returns them with the keywords written in full,
    ''' or Nothing. Pattern tokens: a keyword with "." after its shortest accepted abbreviation
    ''' ("sh.ow"; without "." it must be typed in full), or several split by "|"; A = an IPv4
    ''' address, N = a number, W = any word, * = one or more words, ~ = any words (the last two end
    ''' a pattern).
    ''' </summary>
    Public Function Parse(w As String(), pattern As String) As List(Of String)
        Dim p = pattern.Split(" "c)
        Dim res As New List(Of String)
        For i = 0 To p.Length - 1
            If p(i) = "~" OrElse p(i) = "*" Then
                If p(i) = "*" AndAlso w.Length <= i Then Return Nothing
                res.AddRange(w.Skip(i))
                Return res
            End If
            If i >= w.Length Then Return Nothing
            Dim word = w(i)
            Select Case p(i)
                Case "A" : If Not IsIp(word) Then Return Nothing
                Case "N" : If Not IsNum(word) Then Return Nothing
                Case "W"
                Case Else
                    word = Keyword(word, p(i))
                    If word Is Nothing Then Return Nothing
            End Select
            res.Add(word)
        Next
        Return If(w.Length = p.Length, res, Nothing)
    End Function

    ''' <summary>The keyword among choices ("per.mit|de.ny") that word abbreviates, or Nothing.</summary>
    Public Function Keyword(word As String, choices As String) As String
        For Each c In choices.Split("|"c)
            Dim full = c.Replace(".", "")
            Dim shortest = If(c.Contains("."), c.IndexOf("."c), full.Length)
            If word.Length >= shortest AndAlso full.StartsWith(word, StringComparison.OrdinalIgnoreCase) Then Return full
        Next
        Return Nothing
    End Function

    Public Function IsNum(s As String) As Boolean
        Return s.Length > 0 AndAlso s.Length < 10 AndAlso s.All(Function(c) c >= "0"c AndAlso c <= "9"c)
    End Function

    Public Function IsIp(s As String) As Boolean
        Dim p = s.Split("."c)
        Return p.Length = 4 AndAlso p.All(Function(x) IsNum(x) AndAlso x.Length <= 3 AndAlso CInt(x) <= 255)
    End Function

    Public Function IpNum(s As String) As Long
        Return s.Split("."c).Aggregate(0L, Function(n, x) n * 256 + CLng(x))
    End Function

    Public Function IpText(n As Long) As String
        Return $"{(n >> 24) And 255}.{(n >> 16) And 255}.{(n >> 8) And 255}.{n And 255}"
    End Function

    ''' <summary>The prefix length of a mask: 255.255.255.0 gives 24.</summary>
    Public Function MaskLen(mask As String) As Integer
        Dim n = IpNum(mask), bits = 0
        For i = 0 To 31
            If ((n >> i) And 1) = 1 Then bits += 1
        Next
        Return bits
    End Function
End Module
