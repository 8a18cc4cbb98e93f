''' <summary>
''' Login window: the user name and password are checked against the user table; the user's
''' rights then decide what the main window allows.
''' </summary>
Public Class LoginForm2

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        Dim users As New dataDataSet
        Dim UserTableAdapter As New dataDataSetTableAdapters.userTableAdapter
        UserTableAdapter.Fill(users.user)
        For Each row As DataRow In users.user.Rows
            If UsernameTextBox.Text <> "" And row("username") = UsernameTextBox.Text And row("password") = PasswordTextBox.Text Then
                usernow = UsernameTextBox.Text
                role_admin = row("role_admin")
                readon = row("readon")
                Form1.Show()
                Me.Hide()
                Exit Sub
            End If
        Next
        MsgBox("用户名或密码错误。", , "登录")
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub
End Class
