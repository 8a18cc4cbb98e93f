''' <summary>
''' User management: the users and their rights in a grid, where rows are added, changed and
''' deleted, then saved.
''' </summary>
Public Class Formuser

    Private Sub Formuser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.UserTableAdapter.Fill(Me.DataDataSet.user)
        ' Bound once the rows are in: Mono's grid, bound to the empty table, draws the first
        ' filled row as its new row.
        Me.DataGridView1.DataSource = Me.bsuser
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Me.bsuser.Current IsNot Nothing Then Me.bsuser.RemoveCurrent()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Validate()
        Me.bsuser.EndEdit()
        ' A row without a user name, such as one the grid added for its new row, is no user.
        For Each row As DataRow In Me.DataDataSet.user.Select()
            If row("username") = "" Then row.Delete()
        Next
        Me.UserTableAdapter.Update(Me.DataDataSet.user)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub
End Class
