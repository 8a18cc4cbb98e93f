''' <summary>
''' Form1's parsers, on the files that getdata saves, in the device's formats
''' (../shared/device-formats.md); Form1_Load runs them when the program starts.
''' </summary>
Public Class ParserTests

    ''' <summary>
    ''' Saved show-running text that starts and ends with prompt lines; it holds one up and one shut
    ''' interface block, numbered ACL 10 over two lines plus ACL 110, two named ACLs, and a
    ''' route-map whose match line names ACL 10, so each parser meets lines it has to skip or merge.
    ''' </summary>
    Private Const Running As String = "R1#show running" & vbCrLf & "Building configuration..." & vbCrLf & vbCrLf & "Current configuration : 612 bytes" & vbCrLf & "!" & vbCrLf &
        "interface FastEthernet0/0" & vbCrLf & " description Uplink" & vbCrLf & " ip address 10.0.0.1 255.255.255.0" & vbCrLf & "!" & vbCrLf &
        "interface FastEthernet0/1" & vbCrLf & " ip address 10.0.1.1 255.255.255.0" & vbCrLf & " shutdown" & vbCrLf & "!" & vbCrLf &
        "access-list 10 permit any" & vbCrLf & "access-list 10 deny host 10.0.0.9" & vbCrLf & "access-list 110 permit ip any any" & vbCrLf &
        "ip access-list standard MGMT" & vbCrLf & " permit 10.0.0.0 0.0.0.255" & vbCrLf & "ip access-list extended WEB" & vbCrLf & " permit tcp any any eq www" & vbCrLf & "!" & vbCrLf &
        "route-map PBR1 permit 10" & vbCrLf & " match ip address 10" & vbCrLf & "!" & vbCrLf & "end" & vbCrLf & "R1#hello_dalvezo_show running" & vbCrLf

    Private Shared Function Rows(ByVal table As DataTable, ByVal ParamArray columns As String()) As String()
        Return table.Select().Select(Function(r) String.Join(" ", columns.Select(Function(c) r(c).ToString()))).ToArray()
    End Function

    <Fact>
    Public Sub Interfaces_come_from_show_interface_with_their_running_block()
        If Spawned() Then Return
        ' Both saved files must exist before Login, because the parsers read them only while the
        ' main window loads.
        File.WriteAllText(Beside("txt_showrunning.txt"), Running)
        File.WriteAllText(Beside("txt_showinterface.txt"), String.Join(vbCrLf,
            "R1#show interface",
            "FastEthernet0/0 is up, line protocol is up",
            "  Hardware is Fast Ethernet, address is 0000.0c00.0001 (bia 0000.0c00.0001)",
            "  Description: Uplink",
            "  Internet address is 10.0.0.1/24",
            "  5 minute input rate 2000000 bits/sec, 210 packets/sec",
            "  5 minute output rate 1500000 bits/sec, 120 packets/sec",
            "FastEthernet0/1 is administratively down, line protocol is down",
            "  Internet address is 10.0.1.1/24",
            "Serial0/0 is up, line protocol is down"))
        Dim main As Form1 = Login()
        ' Rates come out in Mbit/s: 2000000 bits/sec gives 2 and 1500000 gives 1.5. stat_boo
        ' follows the line protocol and admin_boo is False only for "administratively down", so
        ' Serial0/0, up with its protocol down, gives False True; missing lines leave empty text
        ' and zero rates.
        Assert.Equal({"FastEthernet0/0 Uplink 10.0.0.1/24 2 1.5 True True", "FastEthernet0/1  10.0.1.1/24 0 0 False False", "Serial0/0   0 0 False True"},
                     Ui.Do(Function() Rows(main.DataDataSet._interface, "interface", "description", "ipaddress", "inputrate", "outputrate", "stat_boo", "admin_boo")))
        ' setting holds the lines between the interface header and the next "!" of the running
        ' text, leading space and CRLF kept; Serial0/0 has no block there and gets an empty
        ' string.
        Assert.Equal({" description Uplink" & vbCrLf & " ip address 10.0.0.1 255.255.255.0" & vbCrLf, " ip address 10.0.1.1 255.255.255.0" & vbCrLf & " shutdown" & vbCrLf, ""},
                     Ui.Do(Function() Rows(main.DataDataSet._interface, "setting")))
    End Sub

    <Fact>
    Public Sub Routes_come_from_show_ip_route()
        If Spawned() Then Return
        File.WriteAllText(Beside("txt_showiproute.txt"), String.Join(vbCrLf,
            "R1#show ip route",
            "Codes: C - connected, S - static, R - RIP, O - OSPF, * - candidate default",
            "",
            "Gateway of last resort is 10.0.0.254 to network 0.0.0.0",
            "",
            "C    10.0.0.0/24 is directly connected, FastEthernet0/0",
            "S    192.168.5.0/24 [1/0] via 10.0.0.2",
            "S*   0.0.0.0/0 [1/0] via 10.0.0.254",
            "O IA 10.1.0.0/16 [110/20] via 10.0.0.3, 00:01:02, FastEthernet0/0",
            "                 [110/20] via 10.0.0.4, 00:01:02, FastEthernet0/1",
            "R1#hello_dalvezo_show ip route"))
        Dim main As Form1 = Login()
        ' Read through bsroute, so rows come in the view's order. The codes, gateway and blank
        ' lines and the second O IA path give no row; type keeps "S*" and "O IA", the mask is
        ' split off as "/24", and a connected route puts its interface in next with an empty ad.
        Assert.Equal({"C 10.0.0.0 /24 FastEthernet0/0 ", "S 192.168.5.0 /24 10.0.0.2 [1/0]", "S* 0.0.0.0 /0 10.0.0.254 [1/0]", "O IA 10.1.0.0 /16 10.0.0.3 [110/20]"},
                     Ui.Do(Function() main.bsroute.Cast(Of DataRowView)().Select(Function(r) String.Join(" ", {"type", "des", "mask", "next", "ad"}.Select(Function(c) r(c).ToString()))).ToArray()))
    End Sub

    <Fact>
    Public Sub Acls_come_from_the_running_configuration_one_row_each()
        If Spawned() Then Return
        File.WriteAllText(Beside("txt_showrunning.txt"), Running)
        Dim main As Form1 = Login()
        ' ACL 10's two lines make one row and the route-map's match line makes none; numbered ACLs
        ' give mingming False, named ones True.
        Assert.Equal({"10 False", "110 False", "MGMT True", "WEB True"}, Ui.Do(Function() Rows(main.DataDataSet.accesslist, "name", "mingming")))
    End Sub

    <Fact>
    Public Sub Arp_entries_come_from_show_arp()
        If Spawned() Then Return
        File.WriteAllText(Beside("txt_showarp.txt"), String.Join(vbCrLf,
            "Protocol  Address          Age (min)  Hardware Addr   Type   Interface",
            "Internet  10.0.0.1                -   0000.0c00.0001  ARPA   FastEthernet0/0",
            "Internet  10.0.0.2                3   0000.0c99.0002  ARPA   FastEthernet0/0",
            "R1#"))
        Dim main As Form1 = Login()
        ' The header and the trailing prompt give no row, and an age of "-" is kept as text.
        Assert.Equal({"Internet 10.0.0.1 - 0000.0c00.0001 ARPA FastEthernet0/0", "Internet 10.0.0.2 3 0000.0c99.0002 ARPA FastEthernet0/0"},
                     Ui.Do(Function() Rows(main.DataDataSet.arp, "Protocol", "Address", "Age", "mac", "Type", "Interface")))
    End Sub
End Class
