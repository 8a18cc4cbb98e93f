' Handles connecting to the host typed in ComboBox1 and keeps a per-user history of hosts and
' credentials in the history table. btngetdata_Click runs getdata, and only when the shared
' success1 flag is True afterwards does it record the host in settings and history. savehistory
' writes, and ComboBox1_SelectedIndexChanged reads, the same row keyed by host and usernow, with
' CheckBox1 governing the username and CheckBox3 the two passwords. Button3 deletes every history
' row of the current user and reloads the table.
Imports System.Threading
Imports System.Data.OleDb
Imports Microsoft.Win32
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub btngetdata_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btngetdata.Click


        ' hostip is set before getdata runs; form_addacl also writes this value into its log
        ' header.
        hostip = ComboBox1.Text

        ' An InvalidOperationException is ignored, while any other exception kills p_Test if it is
        ' still running and appends a timestamped error note to the status strip, swallowing any
        ' failure there too.
        Try
            getdata()
            Me.btn_duankou.PerformClick()
        Catch ex As InvalidOperationException

        Catch ex As System.Exception
            If p_Test.HasExited = False Then
                p_Test.Kill()
                Try
                    StatusStrip1.Text = StatusStrip1.Text & Format(Now(), "yyyy-MM-dd HH:mm:ss出现错误")
                Catch ex2 As Exception

                End Try
            End If

        End Try


        ' success1 is shared state that is not set in this method; only when it is True are the
        ' host saved as lasthost, added to history and cal_next_int called, while Timer1 is
        ' enabled either way.
        If success1 = True Then

            My.Settings.lasthost = ComboBox1.Text
            My.Settings.Save()
            savehistory()

            cal_next_int()
        End If
        Timer1.Enabled = True

    End Sub



    ''' <summary>
    ''' Remembers the host for the logged-in user, with the passwords only when 保存密码 is ticked.
    ''' </summary>
    Private Sub savehistory()
        ' A non-deleted row with the same host and usernow is reused, so repeated saves update
        ' that row rather than add another; otherwise a new row is added.
        Dim row As DataRow = Nothing
        For Each r As DataRow In Me.DataDataSet.history.Rows
            If r.RowState <> DataRowState.Deleted AndAlso r("host") = ComboBox1.Text And r("usernow") = usernow Then row = r
        Next
        If row Is Nothing Then row = Me.DataDataSet.history.Rows.Add()
        row("host") = ComboBox1.Text
        row("usernow") = usernow
        ' Unticked boxes store empty strings, which ComboBox1_SelectedIndexChanged later reads
        ' back as unticked.
        row("usernametext") = If(CheckBox1.Checked, usernametext.Text, "")
        row("passwordtext") = If(CheckBox3.Checked, passwordtext.Text, "")
        row("enable") = If(CheckBox3.Checked, enablepasswordtext.Text, "")
        Me.HistoryTableAdapter.Update(Me.DataDataSet.history)
        If Not Me.ComboBox1.Items.Contains(ComboBox1.Text) Then Me.ComboBox1.Items.Add(ComboBox1.Text)
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged


        ' Single quotes are doubled so that a host or user name containing ' still forms a valid
        ' filter expression.
        Me.bshistory.Filter = "host =  '" & Replace(ComboBox1.Text, "'", "''") & "'  and usernow = '" & Replace(usernow, "'", "''") & "'"

        Me.bshistory.MoveFirst()
        ' The first matching row fills the three text boxes, and each box's tick is then derived
        ' from whether its stored value is empty, mirroring how savehistory blanked them.
        Dim dvh As DataRowView = DirectCast(Me.bshistory.Current, DataRowView)
        Me.usernametext.Text = dvh.Row("usernametext").ToString
        Me.passwordtext.Text = dvh.Row("passwordtext").ToString

        Me.enablepasswordtext.Text = dvh.Row("enable").ToString

        If Me.usernametext.Text.Length <= 0 Then
            Me.CheckBox1.Checked = False
        Else
            Me.CheckBox1.Checked = True
        End If


        If Me.passwordtext.Text = "" And Me.enablepasswordtext.Text = "" Then
            Me.CheckBox3.Checked = False
        Else
            Me.CheckBox3.Checked = True

        End If


        ' Clearing the filter restores the full view for later filters and for Button3.
        Me.bshistory.Filter = ""
    End Sub

    Private Sub Button3_Click_4(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Filtering to usernow first means the loop removes only this user's rows.
        Me.bshistory.Filter = "usernow = '" & usernow & "'"
        Dim i As Integer
        ' The loop bound is read once, so with Count = 3 it calls RemoveAt(0) three times, each
        ' call removing whichever row is now first in the shrinking view.
        For i = 1 To Me.bshistory.Count
            Me.bshistory.RemoveAt(0)
        Next
        Me.ComboBox1.Items.Clear()
        Me.ComboBox1.Text = ""
        Me.usernametext.Text = ""
        Me.passwordtext.Text = ""
        Me.enablepasswordtext.Text = ""
        ' Pending edits are committed before Update writes the deletions to data.xml, then
        ' Fill reloads the table.
        Me.bshistory.EndEdit()
        Me.HistoryTableAdapter.Update(Me.DataDataSet.history)

        Me.HistoryTableAdapter.Fill(Me.DataDataSet.history)
        Me.bshistory.Filter = ""
    End Sub

    Private Sub 帮助ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 帮助ToolStripMenuItem.Click
        System.Diagnostics.Process.Start("http://www.helppages.example/User/helpuser/PictureShow.asp?id=174473")
    End Sub

    Private Sub 现在购买ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 现在购买ToolStripMenuItem.Click
        ' Shown modally, so this form waits until the dialog closes.
        Formzhuce.ShowDialog()
    End Sub

End Class
