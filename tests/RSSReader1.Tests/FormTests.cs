/*
 * Opens the main window in a temporary folder holding a database built from rssDB.sql, with its
 * feed addresses redirected to a local server, and drives it through reflection by calling its
 * private handlers and reading its private fields. The constructor and Dispose change and restore
 * the process's current directory around each test, and Open must rewrite the addresses before
 * Show. The tests follow the acts from the update through the favourites, basket and restore
 * commands into the content pane, then into the grid's date headings and its saved layout.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SQLite;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using System.Xml.Linq;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid;
using DevExpress.XtraGrid.Views.Grid.ViewInfo;
using RSSReader;
using Xunit;

namespace RSSReader1.Tests
{
    /// <summary>
    /// The main window as the program starts it, in a folder holding rssDB.sl3, against a server of the
    /// test's own (the publisher's addresses are pointed at it); then its context menus, and the content pane
    /// (through the browser engine stand-in): a clicked act's text, also after a dialog has disabled the window,
    /// and Font + and -; the grid's date headings.
    /// </summary>
    public class FormTests : IDisposable
    {
        private const string Acts = @"<rss version=""2.0""><channel><title>t</title>
<item><docID>Федеральные законы. Указы</docID><FULLNAME>О налогах</FULLNAME><ministryName>Правительства РФ</ministryName>
<number>305-ФЗ</number><otchisla>12.12.2026</otchisla><DOCSAUTHOR>Президент</DOCSAUTHOR><fulltext></fulltext><COMMAUTHOR></COMMAUTHOR>
<description>Текст</description><ifcommentyes></ifcommentyes><ID>1</ID><link></link><pubDate>2026-12-12T09:30:00</pubDate></item>
<item><docID>Письма министерств</docID><FULLNAME>О взносах</FULLNAME><ministryName>Министерства финансов РФ</ministryName>
<number>03-04</number><otchisla>05.12.2026</otchisla><DOCSAUTHOR>Директор</DOCSAUTHOR><fulltext></fulltext><COMMAUTHOR></COMMAUTHOR>
<description>Письмо</description><ifcommentyes></ifcommentyes><ID>2</ID><link></link><pubDate>2026-12-05T10:00:00</pubDate></item>
</channel></rss>";

        private const string ActsOfOneGroup = @"<rss version=""2.0""><channel><title>t</title>
<item><docID>Федеральные законы. Указы</docID><FULLNAME>О налогах</FULLNAME><ministryName>Правительства РФ</ministryName>
<number>305-ФЗ</number><otchisla>12.12.2026</otchisla><DOCSAUTHOR>Президент</DOCSAUTHOR><fulltext></fulltext><COMMAUTHOR></COMMAUTHOR>
<description>Текст закона</description><ifcommentyes>1</ifcommentyes><ID>1</ID><link></link><pubDate>2026-12-12T09:30:00</pubDate></item>
<item><docID>Федеральные законы. Указы</docID><FULLNAME>О взносах</FULLNAME><ministryName>Правительства РФ</ministryName>
<number>306-ФЗ</number><otchisla>05.12.2026</otchisla><DOCSAUTHOR>Президент</DOCSAUTHOR><fulltext></fulltext><COMMAUTHOR></COMMAUTHOR>
<description>Текст о взносах</description><ifcommentyes></ifcommentyes><ID>2</ID><link></link><pubDate>2026-12-05T10:00:00</pubDate></item>
</channel></rss>";

        /// <summary>
        /// Each test gets its own folder, because xUnit builds a new instance of the class for
        /// every test.
        /// </summary>
        private readonly string _folder = Path.Combine(Path.GetTempPath(), "rssreader1-" + Guid.NewGuid().ToString("N"));
        private readonly string _startFolder = Directory.GetCurrentDirectory();

        /// <summary>
        /// Builds rssDB.sl3 from the rssDB.sql script beside the test binaries, then makes the
        /// folder the process's current directory, where the test later reads gridLayout.xml; test
        /// parallelization is off for the assembly, so no other test runs while the directory is
        /// changed.
        /// </summary>
        public FormTests()
        {
            Directory.CreateDirectory(_folder);
            using (SQLiteConnection connection = new SQLiteConnection("Data Source=" + Path.Combine(_folder, "rssDB.sl3")))
            {
                connection.Open();
                new SQLiteCommand(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "rssDB.sql")), connection).ExecuteNonQuery();
            }
            Directory.SetCurrentDirectory(_folder);
        }

        /// <summary>
        /// The directory is restored first, and the connection pools are cleared so no pooled
        /// connection still holds the database file open when the folder is deleted.
        /// </summary>
        public void Dispose()
        {
            Directory.SetCurrentDirectory(_startFolder);
            SQLiteConnection.ClearAllPools();
            Directory.Delete(_folder, true);
        }

        /// <summary>
        /// Reads a private instance field of the main window by name; with a wrong name GetField
        /// returns null and the call throws a NullReferenceException.
        /// </summary>
        private static T Field<T>(object form, string name)
        {
            return (T)typeof(RSSReader.RSSReader1).GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(form);
        }

        /// <summary>
        /// Invokes a private handler; with no arguments it passes a null sender and
        /// EventArgs.Empty, otherwise the given sender and event arguments.
        /// </summary>
        private static void Call(object form, string handler, params object[] args)
        {
            typeof(RSSReader.RSSReader1).GetMethod(handler, BindingFlags.NonPublic | BindingFlags.Instance)
                .Invoke(form, args.Length > 0 ? args : new object[] { null, EventArgs.Empty });
        }

        /// <summary>A server that refuses the licence and answers the main flow with the acts given.</summary>
        private static TestServer Publisher(string acts)
        {
            // Paths containing programm_type get a 403; a body starting with type=update gets the
            // given acts; other paths containing message get an empty channel; everything else
            // gets OK.
            return new TestServer((path, body) => path.Contains("programm_type") ? Tuple.Create(403, "refused")
                : Tuple.Create(200, body.StartsWith("type=update") ? acts : path.Contains("message") ? "<rss><channel></channel></rss>" : "OK"));
        }

        /// <summary>The main window, its publisher's addresses pointed at the server, shown.</summary>
        private static RSSReader.RSSReader1 Open(TestServer server)
        {
            // The three address fields are rewritten before Show, because the tests read the
            // update's results as soon as Open returns.
            RSSReader.RSSReader1 form = new RSSReader.RSSReader1();
            foreach (string name in new[] { "rssMainFlowUrl", "rssPaidDateUrl", "rssMessagesUrl" })
            {
                FieldInfo field = typeof(RSSReader.RSSReader1).GetField(name, BindingFlags.NonPublic | BindingFlags.Instance);
                field.SetValue(form, ((string)field.GetValue(form)).Replace("http://news-publisher.example/", server.Url));
            }
            form.Show();
            return form;
        }

        [Fact]
        public void StartStoresTheUpdateAndTheContextMenusDoWhatTheirTextsSay()
        {
            using (TestServer server = Publisher(Acts))
            using (RSSReader.RSSReader1 form = Open(server))
            {
                TreeNode all = Field<TreeView>(form, "treeNews").Nodes[0];
                GridView grid = Field<GridView>(form, "dxGridViewNews");
                SQLiteDatabase db = new SQLiteDatabase(Path.Combine(_folder, "rssDB.sl3"));
                // The root's text counts both acts of the update.
                Assert.Equal("Все документы (2)", all.Text);
                Assert.True(all.Nodes["DocLaws"].NodeFont.Bold);
                Assert.Equal("О налогах", ((DataView)grid.DataSource)[0]["Title"]);
                // After the licence request got a 403, the buy button is expected to be visible.
                Assert.True(Field<Button>(form, "btnBuy").Visible);

                // With no row picked, the command acts on the focused first row, the tax law.
                Call(form, "добавитьВИзбранноеToolStripMenuItem_Click");
                Assert.Equal("О налогах", DB.GetFavouriteNews(db)[0]["Title"]);

                // Restoring from the all-documents view leaves one act counted and the laws node
                // showing its bare group name.
                Call(form, "restoreSubMenuItem_Click");
                Assert.Equal("Все документы (1)", all.Text);
                Assert.Equal("Федеральные законы. Указы", all.Nodes["DocLaws"].Text);

                // In the favourites view, the restore command takes the selected act out of
                // favourites.
                Call(form, "btnFavourite_Click");
                grid.SelectRow(0);
                Call(form, "restoreSubMenuItem_Click");
                Assert.Empty(DB.GetFavouriteNews(db));

                // Group 4 holds the letter; putting it into the basket and then adding it to
                // favourites from the basket view leaves nothing removed and the letter back at
                // the head of its group.
                int id = Convert.ToInt32(DB.GetNewsForGroup(db, 4)[0]["ID"]);
                DB.PutNewsIntoBasket(db, id);
                Call(form, "btnCart_Click");
                grid.SelectRow(0);
                Call(form, "добавитьВИзбранноеToolStripMenuItem_Click");
                Assert.Empty(DB.GetRemovedNews(db));
                Assert.Equal(id, Convert.ToInt32(DB.GetNewsForGroup(db, 4)[0]["ID"]));
                form.Close();
            }
        }

        [Fact]
        public void AClickedActGoesToThePaneWhoseFontGrowsAndShrinks()
        {
            using (TestServer server = Publisher(ActsOfOneGroup))
            using (RSSReader.RSSReader1 form = Open(server))
            {
                WebBrowser pane = Field<WebBrowser>(form, "contentWB1");
                GridView grid = Field<GridView>(form, "dxGridViewNews");
                // The first act is in the pane as soon as the window opens.
                Assert.Contains("Текст закона", pane.DocumentText);

                // A dialog disables the window and enables it again (Mono's WebBrowser refreshes then).
                form.Enabled = false;
                form.Enabled = true;
                // A click on the Title cell of row 1 shows the second act.
                Call(form, "dxGridViewNews_RowCellClick", grid, new RowCellClickEventArgs(new MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0), 1, grid.Columns["Title"]));
                string act = pane.DocumentText;
                Assert.Contains("Текст о взносах", act);
                // The shown text carries the current directory's path.
                Assert.Contains(Directory.GetCurrentDirectory(), act);
                // The document body must exist after the disable and enable cycle, not only the
                // text.
                Assert.NotNull(pane.Document.Body);

                // Font + wraps the act in big; two steps of Font - pass through the plain text to
                // small, and a third step stays at small, the lowest size.
                Call(form, "buttonFontPlus_Click");
                Assert.Equal("<big>" + act + "</big>", pane.DocumentText);
                Call(form, "buttonFontMinus_Click");
                Call(form, "buttonFontMinus_Click");
                Assert.Equal("<small>" + act + "</small>", pane.DocumentText);
                Call(form, "buttonFontMinus_Click");
                Assert.Equal("<small>" + act + "</small>", pane.DocumentText);
                form.Close();
            }
        }
    

        [Fact]
        public void ActsStandUnderTheProgramsDateHeadingsButInTheBasketAndTheLayoutKeepsEachFieldOnce()
        {
            // One act is dated now and the other two months back, so they fall under different
            // date headings.
            string acts = Acts.Replace("2026-12-12T09:30:00", DateTime.Now.ToString("s")).Replace("2026-12-05T10:00:00", DateTime.Now.AddMonths(-2).ToString("s"));
            using (TestServer server = Publisher(acts))
            using (RSSReader.RSSReader1 form = Open(server))
            {
                GridView grid = Field<GridView>(form, "dxGridViewNews");
                List<string> headings = new List<string>();
                // Collects each drawn group row's text together with the name of its text colour.
                grid.CustomDrawGroupRow += (sender, e) => headings.Add(((GridGroupRowInfo)e.Info).GroupText + " " + e.Appearance.ForeColor.Name);
                // Going to the basket and back to all documents through the tree must not
                // subscribe the grouping handler a second time.
                Call(form, "btnCart_Click");
                Call(form, "treeNews_NodeMouseClick", null, new TreeNodeMouseClickEventArgs(Field<TreeView>(form, "treeNews").Nodes[0], MouseButtons.Left, 1, 0, 0));
                grid.GridControl.Refresh();
                // Reads GridView's private CustomColumnGroup delegate and expects exactly one
                // subscriber.
                Assert.Single(((Delegate)typeof(GridView).GetField("CustomColumnGroup", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(grid)).GetInvocationList());
                // Today's heading is drawn in dark red, the earlier one in the grid's own text
                // colour.
                Assert.Equal(new[] { "Сегодня DarkRed", "Ранее " + grid.GridControl.ForeColor.Name }, headings);
                Assert.Equal(new[] { "О налогах", "О взносах" }, new[] { grid.GetRowCellValue(0, "Title"), grid.GetRowCellValue(1, "Title") });

                grid.FocusedRowHandle = 1; // a click on the second act's star, the list at its top
                Call(form, "dxGridViewNews_RowCellClick", grid, new RowCellClickEventArgs(new MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0), 1, grid.Columns["ColFavourite"]));
                // The star click selects only the clicked row and marks that act as a favourite.
                Assert.Equal(new[] { 1 }, grid.GetSelectedRows());
                Assert.True((bool)grid.GetRowCellValue(1, "IsFavourite"));

                // With the second act in the basket, the basket view shows that act alone and
                // draws no date headings.
                DB.PutNewsIntoBasket(new SQLiteDatabase(Path.Combine(_folder, "rssDB.sl3")), Convert.ToInt32(grid.GetRowCellValue(1, "ID")));
                Call(form, "btnCart_Click");
                headings.Clear();
                grid.GridControl.Refresh();
                Assert.Empty(headings);
                Assert.Equal("О взносах", grid.GetRowCellValue(0, "Title"));

                // A width change saves the layout to gridLayout.xml in the current folder, where
                // each column's FieldName must appear only once.
                Call(form, "dxGridViewNews_ColumnWidthChanged", grid, new ColumnEventArgs(grid.Columns["Title"]));
                List<string> fields = XDocument.Load(Path.Combine(_folder, "gridLayout.xml")).Root.Elements().Select(c => (string)c.Attribute("FieldName")).ToList();
                Assert.Equal(fields.Distinct(), fields);
                form.Close();
            }
        }
    }
}
