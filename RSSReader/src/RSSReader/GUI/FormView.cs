/*
 * Main window of the reader: a tree of feeds and items on the left, the selected item's HTML on
 * the right, and a tray icon that remains when the window is minimised or closed by the user.
 * ShowView runs the splash screen while a background thread loads every configured feed. That
 * thread swaps the new list into RSSFeed, rebuilds the tree on the window's thread, and starts
 * another round two minutes later. Tree node positions double as indices into RSSFeed and each
 * feed's items, and read marks are saved in each feed's XML file.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using System.Threading;
using System.Xml.Linq;

using RSSReader.Misc;


namespace RSSReader.GUI
{
    public class FormView : System.Windows.Forms.Form, IView
    {
        /// <summary>
        /// The one shared window, created on the first GetInstance call; the private constructor
        /// allows no other.
        /// </summary>
        private static FormView instance;

        /// <summary>
        /// Feeds in tree order: a top-level node's Index picks its feed here, and a child's Index
        /// picks the item.
        /// </summary>
        public List<RSSObject> RSSFeed { get; set; }

        // feed HTML is shown under a policy that lets it run no script and load no plugin or frame
        private const string NoScript = "<meta http-equiv=\"Content-Security-Policy\" content=\"script-src 'none'; object-src 'none'; frame-src 'none'\">";

        private IContainer components;
        private System.Windows.Forms.SplitContainer MainContainer;
        private System.Windows.Forms.TreeView Items;
        private System.Windows.Forms.MenuStrip MainMenu;
        private System.Windows.Forms.ToolStripMenuItem File;
        private System.Windows.Forms.ToolStripMenuItem AddFeed;
        private System.Windows.Forms.ToolStripSeparator Separator;
        private ToolStripMenuItem Quit;
        private ContextMenuStrip ItemsContextMenu;
        private ToolStripMenuItem MarkAllAsRead;
        private ToolStripMenuItem Help;
        private ToolStripMenuItem About;
        private System.Windows.Forms.WebBrowser Message;
        private NotifyIcon NotificationIcon;
        private ContextMenuStrip NotificationIconContextMenu;
        private ToolStripMenuItem Exit;

        private FormView()
        {
            // Starting empty makes the first update round see Count 0 and drive the splash screen.
            this.RSSFeed = new List<RSSObject>();
            Reader.NewItem += new Reader.NewItemHandler(RSSReader_NewItem);
            InitializeComponent();
        }


        public void RSSReader_NewItem(string feedname, int newquantity)
        {
            // When called off the window's thread, the call is queued to that thread with
            // BeginInvoke and returns at once, so the caller does not wait for the balloon.
            if (this.InvokeRequired)
            {
                this.BeginInvoke(new Reader.NewItemHandler(RSSReader_NewItem), feedname, newquantity);
                return;
            }
            Logger.Instance.Log("FormView", "new items!");
            this.NotificationIcon.BalloonTipText = String.Format("You have got {0} new items in {1}.", newquantity, feedname);
            this.NotificationIcon.ShowBalloonTip(500);
        }

        /// <summary>
        /// Rebuilds the whole tree from RSSFeed, with one node per feed and one child per item,
        /// bold where unread. With fromFile, each feed's items are first reloaded from its XML
        /// file, so saved read marks are picked up. It touches controls, so it must run on the
        /// window's thread.
        /// </summary>
        private void RefreshTreeView(bool fromFile)
        {
            Logger.Instance.Log("FormView", "clearing the list.");
            this.Items.Nodes.Clear();
            Logger.Instance.Log("FormView", "cleared");
            if (fromFile)
            {
                foreach (RSSObject feed in this.RSSFeed)
                {
                    feed.items = null;
                    feed.items = Reader.ToRssItemList(Reader.ReadFromFile(feed.filename));
                }
            }

            if (this.RSSFeed.Count > 0)
            {
                Font unreadFont = new Font(this.Items.Font, FontStyle.Bold);
                Font readFont = new Font(this.Items.Font, FontStyle.Regular);
                Logger.Instance.Log("FormView", "creating new treenode for each rss feed...");
                foreach (RSSObject feed in this.RSSFeed)
                {
                    TreeNode[] itemNodes = new TreeNode[feed.items.Count];
                    for (int i = 0; i < feed.items.Count; i++)
                    {
                        itemNodes[i] = new TreeNode(feed.items[i].title + String.Format(" [{0}]", Reader.getDateTime(feed.items[i].pubDate)));
                        if (!feed.items[i].isRead)
                            itemNodes[i].NodeFont = unreadFont;
                        else
                            itemNodes[i].NodeFont = readFont;
                    }

                    // The feed node's text is set below. With 3 unread items it reads "Title (3)"
                    // in bold; with none it reads "Title" in regular.
                    TreeNode feedNode = new TreeNode("", itemNodes);
                    if (feed.unreadItems > 0)
                    {
                        feedNode.NodeFont = unreadFont;
                        Logger.Instance.Log("FormView", String.Format("{0} unread items: {1}", feed.title, feed.unreadItems));
                        feedNode.Text = String.Format("{0} ({1})", feed.title, feed.unreadItems);
                    }
                    else
                    {
                        feedNode.NodeFont = readFont;
                        feedNode.Text = feed.title;
                    }
                    this.Items.Nodes.Add(feedNode);
                }
                Logger.Instance.Log("FormView", "created.");
                Logger.Instance.Log("FormView", "setting right side content to first feeds first item.");
                // Every description put into the browser is prefixed with the NoScript policy.
                if (this.RSSFeed[0].items.Count > 0)
                    this.Message.DocumentText = NoScript + this.RSSFeed[0].items[0].description;
                Logger.Instance.Log("FormView", "set.");
            }
        }

        /// <summary>
        /// Loads each App.Config feed into feeds. A feed that throws is logged and skipped, so the
        /// rest still load and the list can be shorter than App.Config. Only on the first round is
        /// the splash screen updated, through Invoke from this thread. Its maximum is the feed
        /// count, advanced one step per feed, or a single step when nothing is configured.
        /// </summary>
        private void GetFeeds(bool firsttime, List<RSSObject> feeds)
        {
            ProgressBarSplash splash = null;
            
            if (firsttime)
                splash = ProgressBarSplash.GetInstance();

            if (App.Config.Count > 0)
            {
                if (splash != null)
                    splash.Invoke(new ProgressBarSplash.pbssetmax(splash.SetProgressBarMax), App.Config.Count);
                
                // by index: a feed added from the menu while this runs is read too, where a foreach would throw
                for (int i = 0; i < App.Config.Count; i++)
                {
                    Config config = App.Config[i];
                    try
                    {
                        feeds.Add(Reader.getFeed(config));
                        Logger.Instance.Log("FormView", string.Format("{0} added from configuration file.", config.URL));
                    }
                    catch (Exception e)
                    {
                        Logger.Instance.Log("FormView", string.Format("error while adding feeds."));
                        Logger.Instance.Log("FormView", string.Format("exception message was: {0}. \n Stack trace: {1}\n", e.Message, e.StackTrace));
                    }
                    if (splash != null)
                    {
                        splash.Invoke(new ProgressBarSplash.pbsincrease(splash.IncreaseProgressBar));
                        splash.Invoke(new ProgressBarSplash.pbssettext(splash.SetLoadingText), "Loading " + config.Title);
                    }
                }
            }

            else
            {
                if (splash != null)
                {
                    splash.Invoke(new ProgressBarSplash.pbssetmax(splash.SetProgressBarMax), 1);
                    splash.Invoke(new ProgressBarSplash.pbsincrease(splash.IncreaseProgressBar));
                }
            }
        }

        public static FormView GetInstance()
        {
            if (instance == null)
                instance = new FormView();

            return instance;
        }

        /// <summary>
        /// Starts the loading thread, then runs the splash screen's message loop. Because the
        /// thread is a background one, it does not keep the process alive once that loop ends.
        /// </summary>
        public void ShowView()
        {
            ProgressBarSplash splash = ProgressBarSplash.GetInstance();
            Thread thr = new Thread(UpdateFeedsBackgroundWorker) { IsBackground = true };
            Logger.Instance.Log("FormView", "started thread to update tree");
            thr.Start();

            Application.EnableVisualStyles();
            Application.Run(splash);
        }

        /// <summary>
        /// One update round. It reads all feeds into a new list, hands that list over on the
        /// window's thread, clears the old list, waits two minutes and starts the next round. The
        /// first pause comes before GetFeeds calls Invoke on the splash screen, whose loop ShowView
        /// starts after this thread.
        /// </summary>
        private void UpdateFeedsBackgroundWorker()
        {
            Thread.Sleep(1000);
            Logger.Instance.Log("FormView", "trying to update feeds");
            bool firsttime = true;
            if (RSSFeed.Count > 0)
            {
                firsttime = false;
            }
            // the new feeds are read into a list of their own and handed to the window on its thread
            List<RSSObject> feeds = new List<RSSObject>();
            Logger.Instance.Log("FormView", "getting feeds");
            Logger.Instance.Log("FormView", "firsttime: " + firsttime.ToString());
            this.GetFeeds(firsttime, feeds);
            Logger.Instance.Log("FormView", "finished");
            List<RSSObject> old = RSSFeed;
            // Invoke waits for the window's thread, so RSSFeed is swapped and the tree rebuilt
            // before the old list is cleared below.
            if (this.Items.InvokeRequired)
            {
                this.Items.Invoke(new MethodInvoker(delegate { RSSFeed = feeds; this.RefreshTreeView(false); }));
            }
            else
                RSSFeed = feeds;
            // the window reads the new list now: let go of the old one
            for (int i = 0; i < old.Count; i++)
            {
                for (int j = 0; j < old[i].items.Count; j++)
                {
                    old[i].items[j] = null;
                }
                old[i] = null;
            }
            // The next round runs on a new thread and this one then ends, so rounds never overlap.
            Thread.Sleep(120 * 1000); //every two minutes
            Logger.Instance.Log("FormView", "started thread to update tree");
            Thread thr = new Thread(UpdateFeedsBackgroundWorker) { IsBackground = true };
            thr.Start();
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        protected void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FormView));
            this.MainContainer = new System.Windows.Forms.SplitContainer();
            this.Items = new System.Windows.Forms.TreeView();
            this.Message = new System.Windows.Forms.WebBrowser();
            this.MainMenu = new System.Windows.Forms.MenuStrip();
            this.File = new System.Windows.Forms.ToolStripMenuItem();
            this.AddFeed = new System.Windows.Forms.ToolStripMenuItem();
            this.Separator = new System.Windows.Forms.ToolStripSeparator();
            this.Quit = new System.Windows.Forms.ToolStripMenuItem();
            this.Help = new System.Windows.Forms.ToolStripMenuItem();
            this.About = new System.Windows.Forms.ToolStripMenuItem();
            this.ItemsContextMenu = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.MarkAllAsRead = new System.Windows.Forms.ToolStripMenuItem();
            this.NotificationIcon = new System.Windows.Forms.NotifyIcon(this.components);
            this.NotificationIconContextMenu = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.Exit = new System.Windows.Forms.ToolStripMenuItem();
            this.MainContainer.Panel1.SuspendLayout();
            this.MainContainer.Panel2.SuspendLayout();
            this.MainContainer.SuspendLayout();
            this.MainMenu.SuspendLayout();
            this.ItemsContextMenu.SuspendLayout();
            this.NotificationIconContextMenu.SuspendLayout();
            this.SuspendLayout();
            // 
            // MainContainer
            // 
            this.MainContainer.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MainContainer.Location = new System.Drawing.Point(0, 24);
            this.MainContainer.Name = "MainContainer";
            // 
            // MainContainer.Panel1
            // 
            this.MainContainer.Panel1.Controls.Add(this.Items);
            // 
            // MainContainer.Panel2
            // 
            this.MainContainer.Panel2.Controls.Add(this.Message);
            this.MainContainer.Size = new System.Drawing.Size(640, 456);
            this.MainContainer.SplitterDistance = 256;
            this.MainContainer.TabIndex = 0;
            // 
            // Items
            // 
            this.Items.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Items.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold);
            this.Items.Location = new System.Drawing.Point(0, 0);
            this.Items.Name = "Items";
            this.Items.Size = new System.Drawing.Size(256, 456);
            this.Items.TabIndex = 0;
            this.Items.AfterSelect += new System.Windows.Forms.TreeViewEventHandler(this.Items_Click);
            this.Items.MouseUp += new System.Windows.Forms.MouseEventHandler(this.Items_MouseUp);
            // 
            // Message
            // 
            this.Message.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Message.Location = new System.Drawing.Point(0, 0);
            this.Message.MinimumSize = new System.Drawing.Size(20, 20);
            this.Message.Name = "Message";
            this.Message.Size = new System.Drawing.Size(380, 456);
            this.Message.TabIndex = 0;
            // 
            // MainMenu
            // 
            this.MainMenu.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.File,
            this.Help});
            this.MainMenu.Location = new System.Drawing.Point(0, 0);
            this.MainMenu.Name = "MainMenu";
            this.MainMenu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System;
            this.MainMenu.Size = new System.Drawing.Size(640, 24);
            this.MainMenu.TabIndex = 1;
            this.MainMenu.Text = "Menu";
            // 
            // File
            // 
            this.File.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.AddFeed,
            this.Separator,
            this.Quit});
            this.File.Name = "File";
            this.File.Size = new System.Drawing.Size(37, 20);
            this.File.Text = "&File";
            // 
            // AddFeed
            // 
            this.AddFeed.Name = "AddFeed";
            this.AddFeed.Size = new System.Drawing.Size(140, 22);
            this.AddFeed.Text = "&Add feed";
            this.AddFeed.Click += new System.EventHandler(this.AddFeed_Click);
            // 
            // Separator
            // 
            this.Separator.Name = "Separator";
            this.Separator.Size = new System.Drawing.Size(137, 6);
            // 
            // Quit
            // 
            this.Quit.Name = "Quit";
            this.Quit.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.Q)));
            this.Quit.Size = new System.Drawing.Size(140, 22);
            this.Quit.Text = "&Quit";
            this.Quit.Click += new System.EventHandler(this.Quit_Click);
            // 
            // Help
            // 
            this.Help.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.About});
            this.Help.Name = "Help";
            this.Help.Size = new System.Drawing.Size(44, 20);
            this.Help.Text = "Help";
            // 
            // About
            // 
            this.About.Name = "About";
            this.About.Size = new System.Drawing.Size(107, 22);
            this.About.Text = "About";
            this.About.Click += new System.EventHandler(this.About_Click);
            // 
            // ItemsContextMenu
            // 
            this.ItemsContextMenu.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.MarkAllAsRead});
            this.ItemsContextMenu.Name = "ContextMenu";
            this.ItemsContextMenu.Size = new System.Drawing.Size(157, 26);
            // 
            // MarkAllAsRead
            // 
            this.MarkAllAsRead.Name = "MarkAllAsRead";
            this.MarkAllAsRead.Size = new System.Drawing.Size(156, 22);
            this.MarkAllAsRead.Text = "Mark all as read";
            this.MarkAllAsRead.Click += new System.EventHandler(this.MarkAllAsRead_Click);
            // 
            // NotificationIcon
            // 
            this.NotificationIcon.ContextMenuStrip = this.NotificationIconContextMenu;
            this.NotificationIcon.Icon = ((System.Drawing.Icon)(resources.GetObject("NotificationIcon.Icon")));
            this.NotificationIcon.Text = "RSS Reader";
            this.NotificationIcon.Visible = true;
            this.NotificationIcon.MouseDoubleClick += new System.Windows.Forms.MouseEventHandler(this.NotificationIcon_MouseDoubleClick);
            // 
            // NotificationIconContextMenu
            // 
            this.NotificationIconContextMenu.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.Exit});
            this.NotificationIconContextMenu.Name = "NotificationIconContextMenu";
            this.NotificationIconContextMenu.Size = new System.Drawing.Size(153, 48);
            // 
            // Exit
            // 
            this.Exit.Name = "Exit";
            this.Exit.Size = new System.Drawing.Size(152, 22);
            this.Exit.Text = "Exit";
            this.Exit.Click += new System.EventHandler(this.Quit_Click);
            // 
            // FormView
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(640, 480);
            this.Controls.Add(this.MainContainer);
            this.Controls.Add(this.MainMenu);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MainMenuStrip = this.MainMenu;
            this.Name = "FormView";
            this.Text = "RSS Reader";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.FormView_FormClosing);
            this.Resize += new System.EventHandler(this.FormView_Resize);
            this.MainContainer.Panel1.ResumeLayout(false);
            this.MainContainer.Panel2.ResumeLayout(false);
            this.MainContainer.ResumeLayout(false);
            this.MainMenu.ResumeLayout(false);
            this.MainMenu.PerformLayout();
            this.ItemsContextMenu.ResumeLayout(false);
            this.NotificationIconContextMenu.ResumeLayout(false);
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                NotificationIcon.Dispose(); // Mono's NotifyIcon(IContainer) does not add itself to components
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #endregion

        /// <summary>
        /// Minimising hides the window from the taskbar, leaving only the tray icon with a balloon
        /// on how to quit.
        /// </summary>
        private void FormView_Resize(object sender, EventArgs e)
        {
            if (FormWindowState.Minimized == this.WindowState)
            {
                this.Hide();
                NotificationIcon.BalloonTipText = "Application is still running.\nRight-click and press \"Exit\", if you want to quit.";
                NotificationIcon.ShowBalloonTip(500);
            }
        }

        /// <summary>
        /// Only closes by the user, such as the close box or Alt+F4, become a minimise, which
        /// FormView_Resize then hides. Application.Exit still closes the window.
        /// </summary>
        private void FormView_FormClosing(object sender, FormClosingEventArgs e)
        {
            if (e.CloseReason == CloseReason.UserClosing)
            {
                e.Cancel = true;
                this.WindowState = FormWindowState.Minimized;
            }
        }

        /// <summary>
        /// Shows the window from the tray and restores its size. Setting Normal after Resize is
        /// reattached does not hide the window, because the state is no longer minimised.
        /// </summary>
        private void NotificationIcon_MouseDoubleClick(object sender, MouseEventArgs e)
        {
            this.Resize -= new System.EventHandler(this.FormView_Resize); // Mono raises Resize, still minimised, inside Show()
            this.Show();
            this.Resize += new System.EventHandler(this.FormView_Resize);
            this.WindowState = FormWindowState.Normal;
        }

        /// <summary>
        /// After OK, the new feed is the last App.Config entry. It is loaded and appended to
        /// RSSFeed, keeping list and tree in the same order. If loading throws, the entry is
        /// removed and the configuration is saved again.
        /// </summary>
        private void AddFeed_Click(object sender, EventArgs e)
        {
            AddFeedDialog dialog = new AddFeedDialog();
            DialogResult result = dialog.ShowDialog(this);
            if (result == DialogResult.OK)
            {
                try
                {
                    Logger.Instance.Log("FormView", "adding new item to feeds.");
                    this.RSSFeed.Add(Reader.getFeed(App.Config[App.Config.Count - 1]));
                    Logger.Instance.Log("FormView", String.Format("currently there are {0} feeds in library.", this.RSSFeed.Count));
                    Logger.Instance.Log("FormView", "refreshing list...");
                    this.RefreshTreeView(false);
                    Logger.Instance.Log("FormView", "refreshed.");
                }

                catch(Exception exc)
                {
                    Logger.Instance.Log("FormView", "exception caught while trying to add new url to config file.");
                    Logger.Instance.Log("FormView", string.Format("exception message: {0}", exc.Message));
                    App.Config.RemoveAt(App.Config.Count - 1);
                    App.SaveConfig();
                    MessageBox.Show(exc.Message, "Add feed");
                    return;
                }
            }
        }

        private void About_Click(object sender, EventArgs e)
        {
            AboutBox box = new AboutBox();
            box.ShowDialog(this);
        }

        /// <summary>
        /// File &gt; Quit (Ctrl+Q) and the tray menu's Exit both end up here.
        /// </summary>
        private void Quit_Click(object sender, EventArgs e)
        {
            if (MessageBox.Show("Do you really want to quit?", "Exit", MessageBoxButtons.YesNo) == DialogResult.Yes)
            {
                Application.Exit();
            }
        }

        /// <summary>
        /// A right-click selects the node under the pointer. The menu opens only on top-level
        /// nodes, which MarkAllAsRead_Click relies on when it reads SelectedNode.Index as a feed
        /// index.
        /// </summary>
        private void Items_MouseUp(object sender, MouseEventArgs e)
        {
            if (e.Button == MouseButtons.Right)
            {
                Point position = new Point(e.X, e.Y);
                TreeNode node = this.Items.GetNodeAt(position);
                this.Items.SelectedNode = node;
                if (node != null)
                {
                    if (node.Parent == null)
                        this.ItemsContextMenu.Show(this.Items, position);
                }
            }
        }

        /// <summary>
        /// Selecting an item shows its HTML and marks it read in memory and in its feed's XML file.
        /// It then recounts that feed's unread items and restyles the feed node. Selecting a feed
        /// node shows the feed's first item, if it has one.
        /// </summary>
        private void Items_Click(object sender, TreeViewEventArgs e)
        {
            if (this.Items.SelectedNode.Parent != null)
            {
                int pid = this.Items.SelectedNode.Parent.Index;
                int cid = this.Items.SelectedNode.Index;
                this.Items.SelectedNode.NodeFont = new Font(this.Font, FontStyle.Regular);
                this.Message.DocumentText = NoScript + this.RSSFeed[pid].items[cid].description;
                this.RSSFeed[pid].items[cid].isRead = true;
                Logger.Instance.Log("FormView", String.Format("updating xml file {0}", this.RSSFeed[pid].filename));
                XDocument xDoc = XDocument.Load(this.RSSFeed[pid].filename);
                // Single throws unless exactly one item element carries this id, so ids within a
                // file must be unique.
                xDoc.Root.Element("channel").Elements("item").Single(item => int.Parse(item.Attribute("id").Value) == this.RSSFeed[pid].items[cid].id).SetAttributeValue("isRead", 1);
                xDoc.Save(this.RSSFeed[pid].filename);
                Logger.Instance.Log("FormView", "updated");

                Logger.Instance.Log("FormView", "updating tree");
                // The count is recomputed rather than decremented, so reopening a read item keeps
                // it right: with 3 unread, opening one twice gives 2.
                RSSFeed[pid].unreadItems = this.RSSFeed[pid].items.Count(i => !i.isRead);
                if (this.RSSFeed[pid].unreadItems > 0)
                {
                    this.Items.Nodes[pid].NodeFont = new Font(this.Items.Font, FontStyle.Bold);
                    this.Items.Nodes[pid].Text = String.Format("{0} ({1})", this.RSSFeed[pid].title, this.RSSFeed[pid].unreadItems);
                }
                else
                {
                    this.Items.Nodes[pid].NodeFont = new Font(this.Items.Font, FontStyle.Regular);
                    this.Items.Nodes[pid].Text = String.Format("{0}", this.RSSFeed[pid].title);
                }
                Logger.Instance.Log("FormView", "updated");
            }
            else if (this.RSSFeed[this.Items.SelectedNode.Index].items.Count > 0)
            {
                this.Message.DocumentText = NoScript + this.RSSFeed[this.Items.SelectedNode.Index].items[0].description;
            }
        }

        /// <summary>
        /// Sets isRead=1 on every item in the selected feed's file, then rebuilds the tree from the
        /// files. The feed's node is expanded again because the rebuilt nodes start collapsed.
        /// </summary>
        private void MarkAllAsRead_Click(object sender, EventArgs e)
        {
            int index = this.Items.SelectedNode.Index;
            XDocument xDoc = XDocument.Load(this.RSSFeed[index].filename);
            List<XElement> item_nodes = xDoc.Root.Element("channel").Elements("item").ToList();
            foreach (XElement item in item_nodes)
            {
                item.SetAttributeValue("isRead", 1);
            }
            xDoc.Save(this.RSSFeed[index].filename);
            this.RSSFeed[index].unreadItems = 0;
            this.RefreshTreeView(true);
            this.Items.Nodes[index].Expand();
        }
    }
}
