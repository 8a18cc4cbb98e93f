''' <summary>
''' Product name, version and copyright, as the assembly states them.
''' </summary>
Public Class Formabout

    Private Sub Formabout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label1.Text = My.Application.Info.ProductName
        Label2.Text = "版本：" & My.Application.Info.Version.ToString
        Label3.Text = My.Application.Info.Copyright
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub
End Class
