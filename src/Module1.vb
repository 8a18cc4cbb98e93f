Imports System.Net.NetworkInformation

''' <summary>
''' State that the forms share: the device session, the logged-in user and rights, the trial flag,
''' and the values that one dialog hands to the next.
''' </summary>
Public Module Module1
    Public p_Test As Process
    Public constr As String = ""
    Public constr0 As String = ""
    Public rz As String = ""
    Public hostip As String = ""
    Public usernow As String = ""
    Public success1 As Boolean
    Public timeout1 As Boolean
    Public shiyong As Boolean
    Public readon As Boolean
    Public role_admin As Boolean
    Public kaishi_total As Boolean
    Public macode As String = ""
    Public current_int As String = ""
    Public current_int_setting As String = ""
    Public dv_int As DataRowView
    Public buzzy_int As String = ""
    Public lockrow As Integer
    Public ip_add_str As String = ""
    Public next_str As String = ""
    Public datagridview4col As Integer = -1
    Public policysetting As String = ""
    Public policyname As String = ""
    Public currentnode As TreeNode
    Public currentnodetxt As String = ""

    ''' <summary>
    ''' Machine code: the hardware address of the first network card that has one.
    ''' </summary>
    Public Sub jiqima()
        macode = ""
        For Each nic As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
            If nic.NetworkInterfaceType <> NetworkInterfaceType.Loopback Then
                macode = nic.GetPhysicalAddress().ToString()
                If macode <> "" Then Exit For
            End If
        Next
    End Sub
End Module
