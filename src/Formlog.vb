''' <summary>
''' Shows the operation log that every write to the device appends to log.txt.
''' </summary>
Public Class Formlog

    Private Sub Formlog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If My.Computer.FileSystem.FileExists(Application.StartupPath & "\log.txt") Then
            TextBox1.Text = My.Computer.FileSystem.ReadAllText(Application.StartupPath & "\log.txt")
        Else
            TextBox1.Text = ""
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
