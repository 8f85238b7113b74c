using System;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using System.Xml.Linq;
using RSSReader.GUI;
using RSSReader.Misc;
using Xunit;

namespace FormView.Tests
{
    /// <summary>
    /// The window's jobs, run on the window itself (under a display: xvfb-run).
    /// </summary>
    public class FormViewTests
    {
        private readonly string dir = FeedServer.NewAppData();
        private readonly RSSReader.GUI.FormView view = RSSReader.GUI.FormView.GetInstance();

        private T Field<T>(string name)
        {
            return (T)typeof(RSSReader.GUI.FormView).GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(view);
        }

        private void Call(string name, params object[] args)
        {
            typeof(RSSReader.GUI.FormView).GetMethod(name, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(view, args);
        }

        // loads a served feed of two items into the window as the start does, and returns the feed's file
        private string LoadFeed()
        {
            using (FeedServer server = new FeedServer(FeedServer.Rss("a", "b")))
            {
                Config config = new Config(1, "Test", server.Url, Path.Combine(dir, "1.xml"));
                view.RSSFeed.Clear();
                view.RSSFeed.Add(Reader.getFeed(config));
            }
            Call("RefreshTreeView", false);
            return view.RSSFeed[0].filename;
        }

        private static string[] IsRead(string file)
        {
            return XDocument.Load(file).Root.Element("channel").Elements("item").Select(i => (string)i.Attribute("isRead")).ToArray();
        }

        [Fact]
        public void TheTreeListsEachFeedWithItsUnreadCountAndNewItemsRaiseTheBalloonText()
        {
            LoadFeed();
            TreeView items = Field<TreeView>("Items");
            Assert.Equal("Test (2)", items.Nodes[0].Text);
            Assert.True(items.Nodes[0].NodeFont.Bold);
            Assert.Equal("a [" + Reader.getDateTime("Mon, 01 Jan 2024 10:00:00 GMT") + "]", items.Nodes[0].Nodes[0].Text);
            Assert.True(items.Nodes[0].Nodes[1].NodeFont.Bold);
            Assert.Equal("You have got 2 new items in Test.", Field<NotifyIcon>("NotificationIcon").BalloonTipText);
        }

        [Fact]
        public void SelectingAnItemMarksItReadInItsFileAndLowersTheCount()
        {
            string file = LoadFeed();
            TreeView items = Field<TreeView>("Items");
            items.SelectedNode = items.Nodes[0].Nodes[1];
            Call("Items_Click", items, null);

            Assert.Contains("<p>b</p>", Field<WebBrowser>("Message").DocumentText);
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
            Field<WebBrowser>("Message").DocumentText = "";
            items.SelectedNode = items.Nodes[0];
            Call("Items_Click", items, null);

            Assert.Contains("<p>a</p>", Field<WebBrowser>("Message").DocumentText);
        }

        [Fact]
        public void MarkAllAsReadMarksEveryItemOfTheFileAndRebuildsTheTree()
        {
            string file = LoadFeed();
            TreeView items = Field<TreeView>("Items");
            items.SelectedNode = items.Nodes[0];
            Call("MarkAllAsRead_Click", items, EventArgs.Empty);

            Assert.Equal(new[] { "1", "1" }, IsRead(file));
            Assert.Equal("Test", items.Nodes[0].Text);
            Assert.False(items.Nodes[0].Nodes[0].NodeFont.Bold);
            Assert.False(items.Nodes[0].Nodes[1].NodeFont.Bold);
        }

        // the start disposes the window before Environment.Exit: an icon left to the finalizer hangs the exit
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
            splash.SetProgressBarMax(2);
            splash.IncreaseProgressBar();
            Assert.True(splash.Visible);
            splash.IncreaseProgressBar();
            Assert.False(splash.Visible);
            Assert.True(((Form)Program.View).Visible);
        }
    }
}
