Namespace rssReader
Public Class editRss

    Private Sub editRss_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.RssDataTableAdapter.Fill(Me.RssDataDataSet.rssData)

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Saves every added, changed or deleted grid row to the database.
        Me.RssDataTableAdapter.Update(Me.RssDataDataSet.rssData)
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Unsaved grid edits are discarded.
        Me.Close()
    End Sub
End Class
End Namespace
