' Lets a user add RSS feed entries to the Access file rssData.mdb through the Jet OLE DB provider,
' and shows the stored entries in a grid. On load, the form fills the bound rssData grid. It then
' builds two linked category lists from the TypeName and NextType tables, which a DataRelation
' joins. Clicking update inserts a row built from the text boxes, the current time and both
' category texts, then reruns the load handler to refresh everything. Each database step opens its
' own connection and closes it in a Finally block.
Imports System.Data.OleDb
Namespace rssReader
Public Class addRss
    ''' <summary>
    ''' Loads every rssData row into a fresh DataSet and binds the grid to it, bypassing the
    ''' designer's binding source.
    ''' </summary>
    Sub ShowList()
        Dim myConnectFavorite As OleDb.OleDbConnection = New OleDb.OleDbConnection _
       ("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=rssData.mdb")
        myConnectFavorite.Open()
        Dim myDataAdapterRssName As OleDb.OleDbDataAdapter
        Dim myDataSetRssName As New DataSet
        Try
            myDataAdapterRssName = New OleDb.OleDbDataAdapter _
                ("SELECT * FROM rssData", myConnectFavorite)
            myDataAdapterRssName.Fill(myDataSetRssName, "rssData")
        Finally
            myConnectFavorite.Close()
        End Try
        Me.DataGridView1.DataSource = myDataSetRssName
        ' This must equal the table name given to Fill, or the grid finds no table to show.
        Me.DataGridView1.DataMember = "rssData"
    End Sub
    Private Sub addRss_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.RssDataTableAdapter.Fill(Me.RssDataDataSet.rssData)
        ' Mono's DataGridView misses rows that reach its list after it is bound, so it is bound again
        ' to the filled list, without the blank row that it had begun.
        Me.DataGridView1.DataSource = Nothing
        Me.RssDataBindingSource.CancelEdit()
        Me.DataGridView1.DataSource = Me.RssDataBindingSource
        Dim myConnectFavorite As OleDb.OleDbConnection = New OleDb.OleDbConnection _
       ("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=rssData.mdb")
        myConnectFavorite.Open()
        Dim myDataAdapterTypeName, myDataAdapterNextType As OleDb.OleDbDataAdapter
        Dim myDataSetType As New DataSet
        Try
            myDataAdapterTypeName = New OleDb.OleDbDataAdapter _
               ("SELECT * FROM TypeName", myConnectFavorite)
            ' Both tables go into the same DataSet because a DataRelation can only join columns of
            ' tables in one DataSet.
            myDataAdapterTypeName.Fill(myDataSetType, "TypeName")
            myDataAdapterNextType = New OleDb.OleDbDataAdapter _
               ("SELECT * FROM NextType", myConnectFavorite)
            myDataAdapterNextType.Fill(myDataSetType, "NextType")
        Finally
            myConnectFavorite.Close()
        End Try
        ' TypeName.ID is the parent column and NextType.TypeId the child. The relation adds a
        ' foreign-key constraint by default, so Add throws if any TypeId has no matching ID.
        Dim Relationcolumn As System.Data.DataColumn = myDataSetType.Tables("TypeName").Columns("ID")
        Dim Relationcolumn2 As System.Data.DataColumn = myDataSetType.Tables("NextType").Columns("TypeId")
        ' The name relation_id must match the data member of typeId2's list.
        myDataSetType.Relations.Add("relation_id", Relationcolumn, Relationcolumn2)
        ' The list comes from the TypeName table by name, so typeId2's BindingSource can navigate
        ' from it through relation_id.
        typeId1.DataSource = New BindingSource(myDataSetType, "TypeName")
        typeId1.DisplayMember = "CategoryName"
        typeId2.DataSource = New BindingSource(typeId1.DataSource, "relation_id")
        ' This follows typeId1's list through relation_id, so it lists only NextType rows
        ' whose TypeId matches the selected TypeName ID.
        typeId2.DisplayMember = "NextName"
    End Sub

    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        Dim myConnectWriteToAccess As OleDb.OleDbConnection = New OleDb.OleDbConnection _
       ("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=rssData.mdb")
        myConnectWriteToAccess.Open()
        Dim myCommandFavorite As OleDbCommand
        Dim strSQLInsertToFavoriteTitle As String
        Dim WebUrl As String = txtUrl.Text
        Dim WebName As String = txtWn.Text
        ' Stores the displayed texts, not IDs, joined by a hyphen. For example, "News" and
        ' "Sports" give "News-Sports"; an empty second list gives "News-".
        Dim WebTypeId As String = typeId1.Text + "-" + typeId2.Text
        ' Formatting and reparsing with the current culture drops the fractional seconds. For
        ' example, 10:15:30.742 becomes 10:15:30.
        Dim AddDate As Date = CDate(DateTime.Now.ToString())
        ' OLE DB binds ? placeholders by position and ignores the parameter names, so the Add
        ' calls below must follow the column order.
        strSQLInsertToFavoriteTitle = "INSERT INTO rssData(URL,WebName,AddDate,TypeId) " & _
        "VALUES(?,?,?,?)"
        myCommandFavorite = New OleDb.OleDbCommand _
            (strSQLInsertToFavoriteTitle, myConnectWriteToAccess)
        myCommandFavorite.Parameters.AddWithValue("@URL", WebUrl)
        myCommandFavorite.Parameters.AddWithValue("@WebName", WebName)
        myCommandFavorite.Parameters.Add("@AddDate", OleDbType.Date).Value = AddDate
        myCommandFavorite.Parameters.AddWithValue("@TypeId", WebTypeId)
        Try
            myCommandFavorite.ExecuteNonQuery()
        Finally
            myConnectWriteToAccess.Close()
        End Try
        ' Reloading rebinds the grid and rebuilds both category lists, which resets the selected
        ' categories.
        txtUrl.Text = ""
        txtWn.Text = ""
        addRss_Load(sender, e)
    End Sub

    ' Mono's chained BindingSource does not follow its parent's position, so typeId2's list is
    ' taken again through relation_id whenever the category changes.
    Private Sub typeId1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles typeId1.SelectedIndexChanged
        ' Skips events raised before typeId1 has a list to navigate from.
        If typeId1.DataSource IsNot Nothing Then
            typeId2.DataSource = New BindingSource(typeId1.DataSource, "relation_id")
        End If
    End Sub

    Private Sub btnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnd.Click
        ' Closes the form without saving anything typed but not yet inserted.
        Me.Close()
    End Sub

    Private Sub txtWn_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtWn.SelectedIndexChanged

    End Sub
End Class
End Namespace
