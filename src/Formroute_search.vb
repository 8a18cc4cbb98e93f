''' <summary>
''' Selects the static routes in the static-route dialog's grid that contain the typed text.
''' </summary>
Public Class Formroute_search

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim found As Integer = 0
        For Each r As DataGridViewRow In Form_static_route.DataGridView1.Rows
            r.Selected = TextBox1.Text <> "" AndAlso Convert.ToString(r.Cells(0).Value).ToLower.Contains(TextBox1.Text.ToLower)
            If r.Selected Then found += 1
        Next
        If found = 0 Then MsgBox("没有找到包含该内容的路由。", , "查找")
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
