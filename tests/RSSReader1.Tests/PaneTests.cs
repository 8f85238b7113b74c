using System;
using System.Data.SQLite;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using DevExpress.XtraGrid.Views.Grid;
using Xunit;

namespace RSSReader1.Tests
{
    /// <summary>
    /// The content pane of the main window (through the browser engine stand-in): a clicked act's text,
    /// also after a dialog has disabled the window, and Font + and -.
    /// </summary>
    public class PaneTests : IDisposable
    {
        private const string Acts = @"<rss version=""2.0""><channel><title>t</title>
<item><docID>Федеральные законы. Указы</docID><FULLNAME>О налогах</FULLNAME><ministryName>Правительства РФ</ministryName>
<number>305-ФЗ</number><otchisla>12.12.2026</otchisla><DOCSAUTHOR>Президент</DOCSAUTHOR><fulltext></fulltext><COMMAUTHOR></COMMAUTHOR>
<description>Текст закона</description><ifcommentyes>1</ifcommentyes><ID>1</ID><link></link><pubDate>2026-12-12T09:30:00</pubDate></item>
<item><docID>Федеральные законы. Указы</docID><FULLNAME>О взносах</FULLNAME><ministryName>Правительства РФ</ministryName>
<number>306-ФЗ</number><otchisla>05.12.2026</otchisla><DOCSAUTHOR>Президент</DOCSAUTHOR><fulltext></fulltext><COMMAUTHOR></COMMAUTHOR>
<description>Текст о взносах</description><ifcommentyes></ifcommentyes><ID>2</ID><link></link><pubDate>2026-12-05T10:00:00</pubDate></item>
</channel></rss>";

        private readonly string _folder = Path.Combine(Path.GetTempPath(), "rssreader1-" + Guid.NewGuid().ToString("N"));
        private readonly string _startFolder = Directory.GetCurrentDirectory();

        public PaneTests()
        {
            Directory.CreateDirectory(_folder);
            using (SQLiteConnection connection = new SQLiteConnection("Data Source=" + Path.Combine(_folder, "rssDB.sl3")))
            {
                connection.Open();
                new SQLiteCommand(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "rssDB.sql")), connection).ExecuteNonQuery();
            }
            Directory.SetCurrentDirectory(_folder);
        }

        public void Dispose()
        {
            Directory.SetCurrentDirectory(_startFolder);
            SQLiteConnection.ClearAllPools();
            Directory.Delete(_folder, true);
        }

        private static object Member(object form, string name, params object[] args)
        {
            const BindingFlags flags = BindingFlags.NonPublic | BindingFlags.Instance;
            FieldInfo field = typeof(RSSReader.RSSReader1).GetField(name, flags);
            return field != null ? field.GetValue(form) : typeof(RSSReader.RSSReader1).GetMethod(name, flags).Invoke(form, args);
        }

        [Fact]
        public void AClickedActGoesToThePaneWhoseFontGrowsAndShrinks()
        {
            using (TestServer server = new TestServer((path, body) => path.Contains("programm_type") ? Tuple.Create(403, "refused")
                : Tuple.Create(200, body.StartsWith("type=update") ? Acts : path.Contains("message") ? "<rss><channel></channel></rss>" : "OK")))
            using (RSSReader.RSSReader1 form = new RSSReader.RSSReader1())
            {
                foreach (string name in new[] { "rssMainFlowUrl", "rssPaidDateUrl", "rssMessagesUrl" })
                {
                    FieldInfo field = typeof(RSSReader.RSSReader1).GetField(name, BindingFlags.NonPublic | BindingFlags.Instance);
                    field.SetValue(form, ((string)field.GetValue(form)).Replace("http://news-publisher.example/", server.Url));
                }
                form.Show();
                WebBrowser pane = (WebBrowser)Member(form, "contentWB1");
                GridView grid = (GridView)Member(form, "dxGridViewNews");
                Assert.Contains("Текст закона", pane.DocumentText);

                // A dialog disables the window and enables it again (Mono's WebBrowser refreshes then).
                form.Enabled = false;
                form.Enabled = true;
                Member(form, "dxGridViewNews_RowCellClick", grid, new RowCellClickEventArgs(new MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0), 1, grid.Columns["Title"]));
                string act = pane.DocumentText;
                Assert.Contains("Текст о взносах", act);
                Assert.Contains(Directory.GetCurrentDirectory(), act);
                Assert.NotNull(pane.Document.Body);

                Member(form, "buttonFontPlus_Click", null, EventArgs.Empty);
                Assert.Equal("<big>" + act + "</big>", pane.DocumentText);
                Member(form, "buttonFontMinus_Click", null, EventArgs.Empty);
                Member(form, "buttonFontMinus_Click", null, EventArgs.Empty);
                Assert.Equal("<small>" + act + "</small>", pane.DocumentText);
                Member(form, "buttonFontMinus_Click", null, EventArgs.Empty);
                Assert.Equal("<small>" + act + "</small>", pane.DocumentText);
                form.Close();
            }
        }
    }
}
