/*
 * Drives the feed window through its own private fields and handlers, which it reaches by
 * reflection. Most tests use the window from GetInstance and reset its RSSFeed before rebuilding
 * the tree, so feeds left by other tests do not count. Other tests build separate windows through
 * their non-public constructors. They remove each window's RSSReader_NewItem handler from the
 * static Reader.NewItem event, so downloads elsewhere do not reach it. Feeds come from a
 * FeedServer or from a local file, and read state is checked in the isRead attributes of the
 * feed's saved file.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using System.Xml.Linq;
using RSSReader.GUI;
using RSSReader.Misc;
using Xunit;

namespace FormView.Tests
{
    /// <summary>
    /// What the window does, run on the window itself (under a display: xvfb-run).
    /// </summary>
    public class FormViewTests
    {
        private readonly string dir = FeedServer.NewAppData();
        /// <summary>
        /// LoadFeed clears RSSFeed before use, since this window may carry feeds from earlier
        /// tests.
        /// </summary>
        private readonly RSSReader.GUI.FormView view = RSSReader.GUI.FormView.GetInstance();

        private T Field<T>(string name)
        {
            // GetField returns null for an unknown name, so a misspelled field fails with a
            // NullReferenceException.
            return (T)typeof(RSSReader.GUI.FormView).GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(view);
        }

        private void Call(string name, params object[] args)
        {
            // Exceptions thrown inside the invoked method come back wrapped in a
            // TargetInvocationException.
            typeof(RSSReader.GUI.FormView).GetMethod(name, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(view, args);
        }

        // loads a served feed of two items into the window as the start does, and returns the feed's file
        private string LoadFeed()
        {
            // The server is disposed right after the download, so later steps depend only on the
            // saved file.
            using (FeedServer server = new FeedServer(FeedServer.Rss("a", "b")))
            {
                Config config = new Config(1, "Test", server.Url, Path.Combine(dir, "1.xml"));
                view.RSSFeed.Clear();
                view.RSSFeed.Add(Reader.getFeed(config));
            }
            Call("RefreshTreeView", false);
            return view.RSSFeed[0].filename;
        }

        /// <summary>
        /// Gives one entry per item in file order. An item without isRead gives null.
        /// </summary>
        private static string[] IsRead(string file)
        {
            return XDocument.Load(file).Root.Element("channel").Elements("item").Select(i => (string)i.Attribute("isRead")).ToArray();
        }

        [Fact]
        public void TheTreeListsEachFeedWithItsUnreadCountAndNewItemsRaiseTheBalloonText()
        {
            LoadFeed();
            TreeView items = Field<TreeView>("Items");
            // The feed node shows its title with the unread count: both items are new, so the
            // count is 2.
            Assert.Equal("Test (2)", items.Nodes[0].Text);
            Assert.True(items.Nodes[0].NodeFont.Bold);
            // Each item node shows its title followed by its date in the form that getDateTime
            // produces.
            Assert.Equal("a [" + Reader.getDateTime("Mon, 01 Jan 2024 10:00:00 GMT") + "]", items.Nodes[0].Nodes[0].Text);
            Assert.True(items.Nodes[0].Nodes[1].NodeFont.Bold);
            // The balloon text comes from the new-item notice, which carries the count of 2.
            Assert.Equal("You have got 2 new items in Test.", Field<NotifyIcon>("NotificationIcon").BalloonTipText);
        }

        [Fact]
        public void SelectingAnItemMarksItReadInItsFileAndLowersTheCount()
        {
            string file = LoadFeed();
            TreeView items = Field<TreeView>("Items");
            items.SelectedNode = items.Nodes[0].Nodes[1];
            // The click handler reads the selected node itself and is passed null for the event
            // arguments.
            Call("Items_Click", items, null);

            Assert.Contains("<p>b</p>", Field<WebBrowser>("Message").DocumentText);
            // Only the second item, b, becomes read in the file.
            Assert.Equal(new[] { "0", "1" }, IsRead(file));
            Assert.Equal(1, view.RSSFeed[0].unreadItems);
            Assert.Equal("Test (1)", items.Nodes[0].Text);
            Assert.False(items.Nodes[0].Nodes[1].NodeFont.Bold);
        }

        [Fact]
        public void SelectingAFeedShowsItsFirstItem()
        {
            LoadFeed();
            TreeView items = Field<TreeView>("Items");
            // The text is cleared first, so the assertion sees only what the click wrote.
            Field<WebBrowser>("Message").DocumentText = "";
            items.SelectedNode = items.Nodes[0];
            Call("Items_Click", items, null);

            Assert.Contains("<p>a</p>", Field<WebBrowser>("Message").DocumentText);
        }

        [Fact]
        public void AFeedWithNoItemsIsListedAndSelectingItThrowsNothing()
        {
            LoadFeed();
            using (FeedServer server = new FeedServer(FeedServer.Rss()))
                view.RSSFeed.Insert(0, Reader.getFeed(new Config(2, "Empty", server.Url, Path.Combine(dir, "2.xml"))));
            Call("RefreshTreeView", false);
            TreeView items = Field<TreeView>("Items");
            items.SelectedNode = items.Nodes[0];
            Call("Items_Click", items, null);
            // A feed with no unread items is listed by its bare title, without "(0)".
            Assert.Equal(new[] { "Empty", "Test (2)" }, items.Nodes.Cast<TreeNode>().Select(n => n.Text));
        }

        // one feed that fails to load is skipped and the feeds after it still load, in both windows
        [Fact]
        public void AFeedThatFailsToLoadLeavesTheOthersLoading()
        {
            using (FeedServer server = new FeedServer(FeedServer.Rss("a")))
            {
                App.Config.Clear();
                // The missing path makes the server answer 404, so this feed cannot load.
                App.Config.Add(new Config(1, "Bad", server.Url.Replace("feed.xml", "missing.xml"), Path.Combine(dir, "1.xml")));
                App.Config.Add(new Config(2, "Good", server.Url, Path.Combine(dir, "2.xml")));
                // Both the old window type and the GUI one are checked the same way.
                foreach (Type type in new[] { typeof(RSSReader.FormView), typeof(RSSReader.GUI.FormView) })
                    using (Form window = (Form)Activator.CreateInstance(type, true))
                    {
                        // Binds the window's own RSSReader_NewItem handler so that the exact
                        // delegate can be taken off the static event.
                        Reader.NewItem -= (Reader.NewItemHandler)Delegate.CreateDelegate(typeof(Reader.NewItemHandler), window, "RSSReader_NewItem");
                        List<RSSObject> feeds = new List<RSSObject>();
                        type.GetMethod("GetFeeds", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(window, new object[] { false, feeds });
                        // The failing feed is skipped and the one after it is still loaded.
                        Assert.Equal(new[] { "Good" }, feeds.Select(f => f.title));
                    }
            }
        }

        // while the two-minute refresh downloads, the window still reads the feeds that its tree shows
        [Fact]
        public void TheRefreshLeavesTheShownFeedsInPlaceWhileItDownloads()
        {
            // The feed is a local file reached through a file URI, so no server is needed.
            File.WriteAllText(Path.Combine(dir, "feed.xml"), FeedServer.Rss("a"));
            using (RSSReader.GUI.FormView window = (RSSReader.GUI.FormView)Activator.CreateInstance(typeof(RSSReader.GUI.FormView), true))
            {
                App.Config.Clear();
                App.Config.Add(new Config(1, "Feed", new Uri(Path.Combine(dir, "feed.xml")).AbsoluteUri, Path.Combine(dir, "1.xml")));
                Reader.NewItem -= window.RSSReader_NewItem;
                // A placeholder feed stands in for what the tree showed before the refresh.
                window.RSSFeed.Add(new RSSObject { title = "Shown", items = new List<RSSObject.item>() });
                string shown = null;
                // Records the window's feed titles at the moment a download raises NewItem.
                Reader.NewItemHandler whileDownloading = (feed, count) => { shown = string.Join(",", window.RSSFeed.Select(f => f.title)); };
                Reader.NewItem += whileDownloading;
                // Invoke blocks the new thread until the worker method returns, leaving the test
                // thread free to wait.
                new Thread(() => typeof(RSSReader.GUI.FormView).GetMethod("UpdateFeedsBackgroundWorker", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(window, null)) { IsBackground = true }.Start();
                // Waits up to 10 seconds. If nothing is raised, shown stays null and the assertion
                // fails.
                SpinWait.SpinUntil(() => shown != null, 10000);
                Reader.NewItem -= whileDownloading;
                // While the download was running, the list still held only the feed shown before.
                Assert.Equal("Shown", shown);
            }
        }

        [Fact]
        public void AnAddedFeedThatDoesNotLoadIsToldAndLeftOutOfTheConfig()
        {
            App.ReadConfig();
            App.Config.Clear();
            string shown = null;
            using (FeedServer server = new FeedServer(FeedServer.Rss("a")))
            using (System.Windows.Forms.Timer timer = new System.Windows.Forms.Timer { Interval = 100 })
            {
                // AddFeed_Click blocks in modal windows. The timer's ticks still run inside their
                // message loops. The handler fills the add dialog with an address that answers 404
                // and presses OK. It then records and closes the next modal form.
                timer.Tick += (s, e) =>
                {
                    Form form = Application.OpenForms.Cast<Form>().LastOrDefault();
                    // DialogResult stays None until the dialog is answered, so OK is pressed only
                    // once.
                    if (form is AddFeedDialog && form.DialogResult == DialogResult.None)
                    {
                        form.Controls["Address"].Text = server.Url.Replace("feed.xml", "missing.xml");
                        ((Button)form.Controls["OK"]).PerformClick();
                    }
                    else if (form != null && form.Modal && !(form is AddFeedDialog))
                    {
                        shown = form.Text;
                        form.Close();
                    }
                };
                timer.Start();
                Call("AddFeed_Click", null, EventArgs.Empty);
            }
            // The modal form that reports the failure is expected to carry the caption "Add feed".
            Assert.Equal("Add feed", shown);
            // The feed that failed is not saved to the config.
            Assert.Empty(App.ReadConfig());
        }

        [Fact]
        public void MarkAllAsReadMarksEveryItemOfTheFileAndRebuildsTheTree()
        {
            string file = LoadFeed();
            TreeView items = Field<TreeView>("Items");
            items.SelectedNode = items.Nodes[0];
            // With the feed node selected, every item of that feed is marked read.
            Call("MarkAllAsRead_Click", items, EventArgs.Empty);

            Assert.Equal(new[] { "1", "1" }, IsRead(file));
            // Once no item is unread, the count is dropped from the feed's title.
            Assert.Equal("Test", items.Nodes[0].Text);
            Assert.False(items.Nodes[0].Nodes[0].NodeFont.Bold);
            Assert.False(items.Nodes[0].Nodes[1].NodeFont.Bold);
        }

        // the start disposes the window once it has run: an icon left to the finalizer hangs the exit
        [Fact]
        public void DisposingTheWindowDisposesItsTrayIcon()
        {
            RSSReader.GUI.FormView window = (RSSReader.GUI.FormView)Activator.CreateInstance(typeof(RSSReader.GUI.FormView), true);
            Reader.NewItem -= window.RSSReader_NewItem;
            bool disposed = false;
            ((NotifyIcon)typeof(RSSReader.GUI.FormView).GetField("NotificationIcon", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(window)).Disposed += (s, e) => disposed = true;
            window.Dispose();
            Assert.True(disposed);
        }

        /// <summary>
        /// A minimal view, so the splash has a window to hand over to.
        /// </summary>
        private class Window : Form, RSSReader.IView
        {
            public void ShowView()
            {
            }
        }

        [Fact]
        public void TheSplashGivesWayToTheWindowWhenTheBarIsFull()
        {
            ProgressBarSplash splash = ProgressBarSplash.GetInstance();
            Program.View = new Window();
            splash.Show();
            // A maximum of 2 means the second increase fills the bar.
            splash.SetProgressBarMax(2);
            splash.IncreaseProgressBar();
            Assert.True(splash.Visible);
            splash.IncreaseProgressBar();
            // When the bar is full, the splash hides and Program.View is shown.
            Assert.False(splash.Visible);
            Assert.True(((Form)Program.View).Visible);
        }
    }
}
