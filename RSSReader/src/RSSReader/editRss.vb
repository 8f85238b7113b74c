Namespace rssReader
Public Class editRss

    Private Sub editRss_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.RssDataTableAdapter.Fill(Me.RssDataDataSet.rssData)
        ' Mono's DataGridView misses rows that reach its list after it is bound, so it is bound again
        ' to the filled list, without the blank row that it had begun.
        Me.DataGridView1.DataSource = Nothing
        Me.RssDataBindingSource.CancelEdit()
        Me.DataGridView1.DataSource = Me.RssDataBindingSource

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Ends the edit of the row still being edited (not the grid's empty row for new records), then saves
        ' every added, changed or deleted grid row to the database.
        If Me.DataGridView1.CurrentCellAddress.Y <> Me.DataGridView1.NewRowIndex Then Me.RssDataBindingSource.EndEdit()
        Me.RssDataTableAdapter.Update(Me.RssDataDataSet.rssData)
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Unsaved grid edits are discarded.
        Me.Close()
    End Sub
End Class
End Namespace
