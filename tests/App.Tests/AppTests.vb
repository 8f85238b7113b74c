' Drives the program's own forms and table adapter against a fresh SQLite file from
' Database.Create, and against feeds and pages served locally by PageServer. Handlers that the
' forms keep private are called through CallPrivate with hand-made event arguments. MessagesDuring
' catches and closes any message boxes they raise, so a test never blocks on one. Each test begins
' with Database.Create, which also moves the current folder, so the forms' relative database path
' reaches the new file.
Imports rssReader

' What the program does, through its own forms and table adapter, on a fresh database.
Public Class AppTests
    ''' <summary>
    ''' When the page is served, {base} becomes the server's address, so the first two links point
    ''' back to this server; the third uses the file scheme for the refusal test.
    ''' </summary>
    Private Const Feed As String = "<?xml version=""1.0"" encoding=""utf-8""?><rss version=""2.0""><channel><title>Site</title>" &
        "<item><title>First</title><link>{base}p1.html</link><id>1</id><description>First description</description></item>" &
        "<item><title>Second</title><link>{base}plain.html</link><id>2</id><description>Second description</description></item>" &
        "<item><title>Third</title><link>file:///etc/hosts</link><id>3</id><description>Third description</description></item>" &
        "</channel></rss>"
    ' Items with no id or link element, the second with no description either.
    Private Const PlainFeed As String = "<?xml version=""1.0"" encoding=""utf-8""?><rss version=""2.0""><channel><title>Site</title>" &
        "<item><title>First</title><description>First description</description></item><item><title>Second</title></item></channel></rss>"
    ''' <summary>
    ''' Against this script, the Get_Comments test expects the address {base}comments/bbs/123.html,
    ''' with the board and post number taken from reply_setHidden('bbs','123').
    ''' </summary>
    Private Const CommentPage As String = "<html><script>var a=""x""+thepostid;document.getElementById(""talk1"").href = " &
        """{base}comments/""+theboard+""/""+thepostid+"".html"";reply_setHidden('bbs','123')</script></html>"

    ''' <summary>
    ''' plain.html has no script, for the comment-failure test; any other path, such as missing.xml,
    ''' answers 404.
    ''' </summary>
    Private Shared Function NewServer() As PageServer
        Return New PageServer(New Dictionary(Of String, String) From {
            {"feed.xml", Feed}, {"plain.xml", PlainFeed}, {"p1.html", CommentPage}, {"plain.html", "<html><body>no script</body></html>"}})
    End Function

    ' Starts Form1 on a database holding one feed at url and double-clicks that feed.
    Private Shared Function OpenFeed(ByVal url As String, Optional ByVal messages As List(Of String) = Nothing) As Form1
        ' The third value is the TypeId, which the main window's list shows as item text.
        Database.Create(New String() {url, "Site", "新闻-国内"})
        Dim form As Form1 = Shown(Of Form1)()
        ' A left double click on a list holding only this feed, so the selected value is url;
        ' messages are captured because a failed load shows a box.
        Dim found As List(Of String) = MessagesDuring(
            Sub() CallPrivate(form, "goto_Url", form.ListBox1, New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0)))
        If messages IsNot Nothing Then messages.AddRange(found)
        Return form
    End Function

    Private Shared Sub ClickItem(ByVal form As Form1, ByVal row As Integer)
        ' The current cell and the event arguments name the same row and the title column, so the
        ' call looks like a click on that item whichever of the two the handler reads.
        form.DataGridView1.CurrentCell = form.DataGridView1.Rows(row).Cells("title")
        CallPrivate(form, "DataGridView1_CellContentClick", form.DataGridView1,
                    New DataGridViewCellEventArgs(form.DataGridView1.CurrentCell.ColumnIndex, row))
    End Sub

    <Fact>
    Public Sub TableAdapterFillAndUpdateRoundTrip()
        Database.Create(New String() {"http://a.example/", "A", "新闻-国内"}, New String() {"http://b.example/", "B", "科技-数码"})
        Dim adapter As New rssDataDataSetTableAdapters.rssDataTableAdapter()
        Dim data As New rssDataDataSet()
        ' Database.Create stored two rows, so Fill returns 2.
        Assert.Equal(2, adapter.Fill(data.rssData))
        data.rssData(0).WebName = "A2"
        data.rssData(1).Delete()
        data.rssData.AddrssDataRow("http://c.example/", "C", "2026-03-04 05:06:07", "娱乐-电影")
        ' One call sends an update, a delete and an insert through the adapter's three commands.
        adapter.Update(data.rssData)
        Dim rows As DataTable = Database.Rows()
        ' Rows come back in ID order: A renamed, B gone, C added last.
        Assert.Equal({"A2", "C"}, rows.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("WebName"))))
        Assert.Equal("2026-03-04 05:06:07", rows.Rows(1)("AddDate"))
        ' ClearBeforeFill is on by default, so refilling keeps the count at 2 instead of adding
        ' the rows again.
        adapter.Fill(data.rssData)
        Assert.Equal(2, data.rssData.Count)
    End Sub

    <Fact>
    Public Sub AddRssStoresNewFeedWithItsCategoryAndSubcategory()
        Database.Create()
        Dim form As addRss = Shown(Of addRss)()
        form.txtUrl.Text = "http://c.example/rss.xml"
        form.txtWn.Text = "C"
        ' Choosing the second category refills the second list; the stored TypeId joins both texts
        ' with a dash.
        form.typeId1.SelectedIndex = 1
        Assert.Equal("互联网", form.typeId2.Text)
        ' The save must close every SQLite connection it opened.
        Assert.Equal(0, ConnectionsLeftOpen(AddressOf form.btnUpdate.PerformClick))
        Dim row As DataRow = Database.Rows().Rows.Cast(Of DataRow).Single()
        Assert.Equal("http://c.example/rss.xml", row("URL"))
        Assert.Equal("C", row("WebName"))
        Assert.Equal("科技-互联网", row("TypeId"))
        ' AddDate is the time of saving, checked to within the last minute.
        Assert.InRange(Date.Parse(CStr(row("AddDate"))), Date.Now.AddMinutes(-1), Date.Now)
        ' The form's grid reloads to show the new row, and the address box is emptied for the next
        ' entry.
        Assert.Equal(1, form.DataGridView1.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
        Assert.Equal("", form.txtUrl.Text)
        form.Close()
    End Sub

    <Fact>
    Public Sub EditRssSavesChangedAndDeletedRows()
        Database.Create(New String() {"http://a.example/", "A", "新闻-国内"}, New String() {"http://b.example/", "B", "科技-数码"})
        Dim form As editRss = Shown(Of editRss)()
        Assert.Equal(2, form.DataGridView1.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
        ' Edits go straight to the form's data set; Button1 must write both the change and the
        ' deletion.
        form.RssDataDataSet.rssData(0).WebName = "A2"
        form.RssDataDataSet.rssData(1).Delete()
        form.Button1.PerformClick()
        Assert.Equal({"A2"}, Database.Rows().Rows.Cast(Of DataRow).Select(Function(r) CStr(r("WebName"))))
    End Sub

    <Fact>
    Public Sub EditRssSavesRowStillBeingTyped()
        Database.Create(New String() {"http://a.example/", "A", "新闻-国内"})
        Dim form As editRss = Shown(Of editRss)()
        ' Types an address into the grid's row for new records and saves without leaving that row.
        Dim grid As DataGridView = form.DataGridView1
        grid.CurrentCell = grid.Rows(grid.NewRowIndex).Cells(0)
        grid.BeginEdit(True)
        grid.EditingControl.Text = "http://b.example/"
        ' The cell is committed, but the row is still the grid's current new row; the test expects
        ' Button1 to save it anyway.
        grid.EndEdit()
        form.Button1.PerformClick()
        Assert.Contains("http://b.example/", Database.Rows().Rows.Cast(Of DataRow).Select(Function(r) r("URL").ToString()))
    End Sub

    <Fact>
    Public Sub EditRssExitDiscardsChanges()
        Database.Create(New String() {"http://a.example/", "A", "新闻-国内"})
        Dim form As editRss = Shown(Of editRss)()
        form.RssDataDataSet.rssData(0).WebName = "A2"
        ' Button2 leaves without writing, so the stored name stays A.
        form.Button2.PerformClick()
        Assert.Equal("A", Database.Rows().Rows(0)("WebName"))
    End Sub

    <Fact>
    Public Sub MainWindowListsStoredFeedsAndRefreshDoesNotDoubleThem()
        Database.Create(New String() {"http://a.example/", "A", "新闻-国内"})
        Dim form As Form1 = Shown(Of Form1)()
        Assert.Equal("http://a.example/", form.ListBox1.SelectedValue)
        ' Added behind the form's back; the refresh must show both feeds exactly once.
        Database.Execute("INSERT INTO rssData(URL, WebName, AddDate, TypeId) VALUES('http://b.example/', 'B', '', '科技-数码')")
        CallPrivate(form, "刷新RssToolStripMenuItem_Click", Nothing, EventArgs.Empty)
        Assert.Equal({"新闻-国内", "科技-数码"}, form.ListBox1.Items.Cast(Of Object).Select(Function(i) form.ListBox1.GetItemText(i)))
        form.Close()
    End Sub

    <Fact>
    Public Sub DoubleClickLoadsFeedIntoGrid()
        Using server As PageServer = NewServer()
            Dim form As Form1 = OpenFeed(server.BaseUrl & "feed.xml")
            ' All three items become rows, the one with the file link included.
            Assert.Equal(3, CType(form.DataGridView1.DataSource, DataTable).Rows.Count)
            Assert.Equal(DataGridViewAutoSizeColumnMode.Fill, form.DataGridView1.Columns("title").AutoSizeMode)
            ' The link, id and description columns exist but are hidden, leaving title to fill the
            ' width.
            Assert.False(form.DataGridView1.Columns("link").Visible Or form.DataGridView1.Columns("id").Visible Or
                         form.DataGridView1.Columns("description").Visible)
            Assert.Equal("Site", form.ToolStripTextBox1.Text)
            Assert.True(form.ToolStripTextBox1.Bounds.Width > 0)
            form.Close()
            Dim messages As New List(Of String)
            ' Items with no id or link element, and one with no description, must load without any
            ' message box.
            form = OpenFeed(server.BaseUrl & "plain.xml", messages)
            Assert.Empty(messages)
            Assert.Equal(DataGridViewAutoSizeColumnMode.Fill, form.DataGridView1.Columns("title").AutoSizeMode)
            Assert.False(form.DataGridView1.Columns("description").Visible)
            Assert.Equal("Site", form.ToolStripTextBox1.Text)
            form.Close()
        End Using
    End Sub

    <Fact>
    Public Sub UnreadableFeedSaysSo()
        Using server As PageServer = NewServer()
            Dim messages As New List(Of String)
            ' missing.xml answers 404, which must produce the load-error message.
            OpenFeed(server.BaseUrl & "missing.xml", messages).Close()
            Assert.Contains("加载RSS错误", messages)
        End Using
    End Sub

    <Fact>
    Public Sub ClickingItemShowsDescriptionAndLinks()
        Using server As PageServer = NewServer()
            Dim form As Form1 = OpenFeed(server.BaseUrl & "feed.xml")
            ' Row 1 is the Second item; its description fills the text box and both links appear.
            ClickItem(form, 1)
            Assert.Equal("Second description", form.RichTextBox1.Text)
            Assert.True(form.LinkLabel1.Visible And form.LinkLabel2.Visible)
            form.Close()
            form = OpenFeed(server.BaseUrl & "plain.xml")
            ' The plain feed's second item has no description element, so the box must be empty.
            ClickItem(form, 1)
            Assert.Equal("", form.RichTextBox1.Text)
            form.Close()
        End Using
    End Sub

    <Fact>
    Public Sub DetailLinkRefusesAddressThatIsNotWeb()
        Using server As PageServer = NewServer()
            Dim form As Form1 = OpenFeed(server.BaseUrl & "feed.xml")
            ' Row 2 carries the file link, so following the detail link must show the refusal
            ' message.
            ClickItem(form, 2)
            Assert.Contains("没有正常获取URL", MessagesDuring(Sub() CallPrivate(form, "LinkLabel1_LinkClicked", Nothing, Nothing)))
            form.Close()
        End Using
    End Sub

    <Fact>
    Public Sub GetCommentsBuildsCommentAddressFromPageScript()
        Using server As PageServer = NewServer()
            ' Called on a form that is never shown; the private method takes the page address and
            ' returns the comment address, trimmed before comparing.
            Dim result As String = CStr(CallPrivate(New Form1(), "Get_Comments", server.BaseUrl & "p1.html"))
            Assert.Equal(server.BaseUrl & "comments/bbs/123.html", result.Trim())
        End Using
    End Sub

    <Fact>
    Public Sub CommentLinkOnPageWithoutScriptSaysSo()
        Using server As PageServer = NewServer()
            Dim form As Form1 = OpenFeed(server.BaseUrl & "feed.xml")
            ' Row 1 links to plain.html, which has no script, so both failure messages are
            ' expected.
            ClickItem(form, 1)
            Dim messages As List(Of String) = MessagesDuring(Sub() CallPrivate(form, "LinkLabel2_LinkClicked", Nothing, Nothing))
            Assert.Contains("获取评论地址失败", messages)
            Assert.Contains("没有正常获取评论URL", messages)
            form.Close()
        End Using
    End Sub

    <Fact>
    Public Sub AboutItemShowsAboutWindow()
        Database.Create()
        Dim form As Form1 = Shown(Of Form1)()
        ' No message catcher is set up here, so the handler has to return with the about window
        ' still open for the test to find it.
        CallPrivate(form, "关于NeoRSSToolStripMenuItem_Click", Nothing, EventArgs.Empty)
        Dim about As aboutUs = Application.OpenForms.OfType(Of aboutUs)().Single()
        Assert.Equal(form.Text, about.lblTitle.Text)
        about.Close()
        form.Close()
    End Sub
End Class
