''' <summary>
''' User management: the users and their rights in a grid, where rows are added, changed and
''' deleted, then saved.
''' </summary>
Public Class Formuser

    Private Sub Formuser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.UserTableAdapter.Fill(Me.DataDataSet.user)
        ' A blank row to type a new user on: the grid's own new row is off, since Mono's bound grid
        ' draws a filled row as its new row and loses the rows typed on it.
        Me.DataDataSet.user.Rows.Add("", "", False, False)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Mono's grid does not make a row that is selected at its header the current one.
        If Me.DataGridView1.SelectedRows.Count > 0 Then Me.bsuser.Position = Me.DataGridView1.SelectedRows(0).Index
        If Me.bsuser.Current IsNot Nothing Then Me.bsuser.RemoveCurrent()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Validate()
        Me.bsuser.EndEdit()
        ' A row without a user name, such as the blank row left untyped, is no user.
        For Each row As DataRow In Me.DataDataSet.user.Select()
            If row("username") = "" Then row.Delete()
        Next
        Me.UserTableAdapter.Update(Me.DataDataSet.user)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub
End Class
