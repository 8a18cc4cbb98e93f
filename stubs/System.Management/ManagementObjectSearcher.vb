' Stand-in for Windows' WMI (System.Management), which is a Windows service and which Mono does
' not implement. It answers the Win32 classes that the registration window asks for from what
' Linux shows of this machine under /sys/class/dmi/id, and Nothing where Linux shows nothing.

Namespace System.Management

    ''' <summary>
    ''' A query "SELECT * FROM Win32_Class": this machine is its one object.
    ''' </summary>
    Public Class ManagementObjectSearcher
        Private ReadOnly wmiClass As String

        Public Sub New(ByVal queryString As String)
            Dim words() As String = queryString.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            wmiClass = words(words.Length - 1)
        End Sub

        Public Function [Get]() As ManagementObject()
            Return New ManagementObject() {New ManagementObject(wmiClass)}
        End Function
    End Class

    Public Class ManagementObject
        Private Shared ReadOnly sources As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
            {"Win32_BaseBoard.SerialNumber", "/sys/class/dmi/id/board_serial"},
            {"Win32_BIOS.SerialNumber", "/sys/class/dmi/id/product_serial"}}
        Private ReadOnly wmiClass As String

        Friend Sub New(ByVal wmiClass As String)
            Me.wmiClass = wmiClass
        End Sub

        Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
            Get
                Dim file As String = Nothing
                If sources.TryGetValue(wmiClass & "." & propertyName, file) Then
                    Try
                        Return IO.File.ReadAllText(file).Trim()
                    Catch ex As Exception When TypeOf ex Is IO.IOException Or TypeOf ex Is UnauthorizedAccessException
                    End Try
                End If
                Return Nothing
            End Get
        End Property
    End Class
End Namespace
