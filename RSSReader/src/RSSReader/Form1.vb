' Keeps a list of saved RSS feeds from a local data table, and loads a double-clicked feed's XML
' into a grid. Clicking a grid item shows its description and stores its link. The two link labels
' then open that link, or a comment page whose address Get_Comments builds from the item's web
' page. The itemLink field is the state they share: it is written only by a grid click. So a feed
' must be loaded and an item clicked before either label has anything to open.
Imports System.Xml.XPath
Namespace rssReader
Public Class Form1
    Dim txtContent As String
    ''' <summary>
    ''' Holds the link of the last clicked grid item, or "" when the feed has no link column or the
    ''' cell is empty.
    ''' </summary>
    Dim itemLink As String
    Dim commentUrl As String
    '获取评论链接，返回URL
    Private Function Get_Comments(ByVal pageUrl As String) As String
        Try
            Dim client As New System.Net.WebClient()
            Dim pageBytes() As Byte = client.DownloadData(pageUrl)
            ' The page is decoded with the system's default code page, not with any charset the
            ' page declares.
            Dim page As String = System.Text.Encoding.Default.GetString(pageBytes)

            '获取RSS的thePostID
            Dim postIdAt = page.IndexOf("+thepostid;")
            If postIdAt = -1 Then
                postIdAt = page.IndexOf("+thepostid ;")
            End If

            Dim fromPostId As String = page.Substring(postIdAt, page.Length - postIdAt)
            ' Only text from the marker up to the first closing script tag after it is searched
            ' from here on.
            Dim scriptEnd = fromPostId.IndexOf("</script>")

            '获取theboard值
            Dim script As String = fromPostId.Substring(0, scriptEnd)

            Dim hrefAt = script.IndexOf("""talk1"").href =")
            Dim boardAt = script.IndexOf("+theboard+")
            ' The slice runs from the href assignment up to the board concatenation. For
            ' "talk1").href = "/talk/"+theboard+ this gives "talk1").href = "/talk/".
            Dim hrefPart As String = script.Substring(hrefAt, boardAt - hrefAt)

            '拼装get_comment_number function
            Dim hrefValue As String
            hrefValue = hrefPart.Replace("talk1"").href =", "")
            ' Continuing the example, removing the assignment text and every quote leaves "
            ' /talk/". The leading space is stripped by the caller before the address is opened.
            Dim prefix As String = hrefValue.Replace("""", "")

            Dim replyStart = script.IndexOf("reply_setHidden(")
            ' This is the last closing parenthesis in the script segment, not necessarily the one
            ' that closes reply_setHidden.
            Dim replyEnd = script.LastIndexOf(")")

            Dim replyCall As String = script.Substring(replyStart, replyEnd - replyStart)
            ' For reply_setHidden('bbs','123') the call name and single quotes are removed,
            ' leaving bbs,123.
            Dim replyArgs As String = replyCall.Replace("reply_setHidden(", "").Replace("'", "")

            ' Fewer than two parts makes args(1) throw, which is caught like every other parse
            ' failure here.
            Dim args = replyArgs.Split(",")

            ' This joins the href prefix, the first argument, "/", the second argument and
            ' ".html". With the example above, that is prefix & "bbs/123.html".
            Dim result As String = prefix + args(0) & "/" + args(1) & ".html".Trim
            Return result
        Catch ex As Exception
            MsgBox("获取评论地址失败")
            ' An empty string is the failure value that LinkLabel2_LinkClicked tests for.
            Return ""
        End Try

    End Function
   
    Private Sub 用户支持ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 用户支持ToolStripMenuItem.Click
        System.Diagnostics.Process.Start("http://www.support.example")
    End Sub

    Private Sub 关于NeoRSSToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 关于NeoRSSToolStripMenuItem.Click
        aboutUs.Show()
    End Sub

    '加载Rss列表
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The link labels stay hidden until a grid item is clicked.
        Me.RssDataTableAdapter.Fill(Me.RssDataDataSet.rssData)
        LinkLabel1.Visible = False
        LinkLabel2.Visible = False
    End Sub

    Private Sub 结束ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 结束ToolStripMenuItem.Click
        End
    End Sub

    Private Sub 新增ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 新增ToolStripMenuItem.Click
        addRss.Show()
    End Sub

    Private Sub 编辑ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 编辑ToolStripMenuItem.Click
        editRss.Show()
    End Sub

    '双击事件，加载Rss Url Content
    Private Sub goto_Url(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox1.MouseDoubleClick
        Try
            ' The binding source position picks the data row, so the list selection and the row
            ' read here must stay in step.
            Dim rownumber As Integer = Me.RssDataBindingSource.Position
            Dim SelectUrl As String = Me.RssDataDataSet.Tables("rssData").Rows(rownumber).Item("URL").ToString
            Dim SelectRssDate As String = Me.RssDataDataSet.Tables("rssData").Rows(rownumber).Item("AddDate").ToString
            Dim WebName As String = Me.RssDataDataSet.Tables("rssData").Rows(rownumber).Item("WebName").ToString
            Dim ds_Rss_Html = New DataSet()
            ' ReadXml loads the feed straight from its URL, and each item element of an RSS feed
            ' becomes a row of the "item" table.
            ds_Rss_Html.ReadXml(SelectUrl)

            ''progressBar
            Me.ProgressBar1.Visible = True
            Dim i As Integer = 0
            Me.ProgressBar1.Value = 0
            Me.ProgressBar1.Minimum = 0
            Me.ProgressBar1.Maximum = 100
            ' This runs after the feed has already loaded. It is 100 steps of 10 ms on the UI
            ' thread, about one second.
            For i = 1 To 100
                Me.ProgressBar1.Value = 1 + ProgressBar1.Value
                System.Threading.Thread.Sleep(10)
            Next
            ''progressbar
            Me.ProgressBar1.Visible = False
            ' The grid is bound before the columns are looked up. A feed whose items have no link, id or
            ' description element has no such column; if the title column is missing, the grid still
            ' shows the feed and the error message appears.
            DataGridView1.DataSource = ds_Rss_Html.Tables("item")
            Me.DataGridView1.ColumnHeadersVisible = False
            If Me.DataGridView1.Columns.Contains("link") Then Me.DataGridView1.Columns("link").Visible = False
            If Me.DataGridView1.Columns.Contains("id") Then Me.DataGridView1.Columns("id").Visible = False
            If Me.DataGridView1.Columns.Contains("description") Then Me.DataGridView1.Columns("description").Visible = False
            Me.DataGridView1.Columns("title").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            Me.ToolStripTextBox1.Text = WebName
        Catch ex As Exception
            MsgBox("加载RSS错误")
        End Try
    End Sub

    Private Sub 刷新RssToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 刷新RssToolStripMenuItem.Click
        ' Refreshing reruns the load handler, which refills the feed table and hides both link
        ' labels again.
        Form1_Load(Me, e)

    End Sub

   
    '加载用户点击内容
    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        LinkLabel1.Visible = True
        LinkLabel2.Visible = True
        Me.DataGridView1.ReadOnly = True
        Dim row As Integer = DataGridView1.CurrentRow.Index
        '获取描述内容
        RichTextBox1.Text = If(DataGridView1.Columns.Contains("description"), Convert.ToString(DataGridView1.Rows(row).Cells("description").Value), "")
        '获取URL
        itemLink = If(DataGridView1.Columns.Contains("link"), Convert.ToString(DataGridView1.Rows(row).Cells("link").Value), "")
    End Sub

    Private Function IsWebUrl(ByVal s As String) As Boolean
        Dim parsed As System.Uri = Nothing
        ' Only absolute http or https addresses pass. File paths and other schemes are rejected
        ' before Process.Start sees them.
        Return System.Uri.TryCreate(s, System.UriKind.Absolute, parsed) AndAlso _
            (parsed.Scheme = System.Uri.UriSchemeHttp OrElse parsed.Scheme = System.Uri.UriSchemeHttps)
    End Function

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' In VB, Nothing equals "", so an unset itemLink also fails this check.
        If itemLink <> "" AndAlso IsWebUrl(itemLink) Then
            System.Diagnostics.Process.Start(itemLink)
        Else
            MsgBox("没有正常获取URL")
        End If
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        If itemLink <> "" Then
            commentUrl = Get_Comments(itemLink)
            If commentUrl = "" Then
                MsgBox("没有正常获取评论URL")
            Else
                '去掉空格和传回评论URL
                Dim target As String = commentUrl.Trim().Replace(" ", "")
                If IsWebUrl(target) Then
                    System.Diagnostics.Process.Start(target)
                Else
                    MsgBox("没有正常获取评论URL")
                End If
            End If
        Else
            MsgBox("没有正常获取评论URL")
        End If

    End Sub

End Class
End Namespace
