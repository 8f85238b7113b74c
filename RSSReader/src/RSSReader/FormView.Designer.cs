using System;
using System.Linq;
using RSSReader.GUI;
using RSSReader.Misc;

namespace RSSReader
{
    partial class FormView
    {
        private System.ComponentModel.IContainer components = null;
        private System.Windows.Forms.SplitContainer MainContainer;
        private System.Windows.Forms.TreeView Items;
        private System.Windows.Forms.MenuStrip MainMenu;
        private System.Windows.Forms.ToolStripMenuItem File;
        private System.Windows.Forms.ToolStripMenuItem AddFeed;
        private System.Windows.Forms.ToolStripSeparator Separator;
        private System.Windows.Forms.ToolStripMenuItem Quit;
        private System.Windows.Forms.ContextMenuStrip ItemsContextMenu;
        private System.Windows.Forms.ToolStripMenuItem MarkAllAsRead;
        private System.Windows.Forms.ToolStripMenuItem Help;
        private System.Windows.Forms.ToolStripMenuItem About;
        private System.Windows.Forms.NotifyIcon NotificationIcon;
        private System.Windows.Forms.ContextMenuStrip NotificationIconContextMenu;
        private System.Windows.Forms.ToolStripMenuItem Exit;
        private System.Windows.Forms.WebBrowser Message;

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
            this.MainContainer.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MainContainer.Location = new System.Drawing.Point(0, 24);
            this.MainContainer.Name = "MainContainer";
            this.MainContainer.Panel1.Controls.Add(this.Items);
            this.MainContainer.Panel2.Controls.Add(this.Message);
            this.MainContainer.Size = new System.Drawing.Size(640, 456);
            this.MainContainer.SplitterDistance = 256;
            this.MainContainer.TabIndex = 0;
            this.Items.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Items.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold);
            this.Items.Location = new System.Drawing.Point(0, 0);
            this.Items.Name = "Items";
            this.Items.Size = new System.Drawing.Size(256, 456);
            this.Items.TabIndex = 0;
            this.Items.AfterSelect += new System.Windows.Forms.TreeViewEventHandler(this.Items_Click);
            this.Items.MouseUp += new System.Windows.Forms.MouseEventHandler(this.Items_MouseUp);
            this.Message.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Message.Location = new System.Drawing.Point(0, 0);
            this.Message.MinimumSize = new System.Drawing.Size(20, 20);
            this.Message.Name = "Message";
            this.Message.Size = new System.Drawing.Size(380, 456);
            this.Message.TabIndex = 0;
            this.MainMenu.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.File,
            this.Help});
            this.MainMenu.Location = new System.Drawing.Point(0, 0);
            this.MainMenu.Name = "MainMenu";
            this.MainMenu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System;
            this.MainMenu.Size = new System.Drawing.Size(640, 24);
            this.MainMenu.TabIndex = 1;
            this.MainMenu.Text = "Menu";
            this.File.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.AddFeed,
            this.Separator,
            this.Quit});
            this.File.Name = "File";
            this.File.Size = new System.Drawing.Size(37, 20);
            this.File.Text = "&File";
            this.AddFeed.Name = "AddFeed";
            this.AddFeed.Size = new System.Drawing.Size(140, 22);
            this.AddFeed.Text = "&Add feed";
            this.AddFeed.Click += new System.EventHandler(this.AddFeed_Click);
            this.Separator.Name = "Separator";
            this.Separator.Size = new System.Drawing.Size(137, 6);
            this.Quit.Name = "Quit";
            this.Quit.ShortcutKeys = System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.Q;
            this.Quit.Size = new System.Drawing.Size(140, 22);
            this.Quit.Text = "&Quit";
            this.Quit.Click += new System.EventHandler(this.Quit_Click);
            this.Help.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.About});
            this.Help.Name = "Help";
            this.Help.Size = new System.Drawing.Size(44, 20);
            this.Help.Text = "Help";
            this.About.Name = "About";
            this.About.Size = new System.Drawing.Size(107, 22);
            this.About.Text = "About";
            this.About.Click += new System.EventHandler(this.About_Click);
            this.ItemsContextMenu.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.MarkAllAsRead});
            this.ItemsContextMenu.Name = "ContextMenu";
            this.ItemsContextMenu.Size = new System.Drawing.Size(157, 26);
            this.MarkAllAsRead.Name = "MarkAllAsRead";
            this.MarkAllAsRead.Size = new System.Drawing.Size(156, 22);
            this.MarkAllAsRead.Text = "Mark all as read";
            this.MarkAllAsRead.Click += new System.EventHandler(this.MarkAllAsRead_Click);
            this.NotificationIcon.ContextMenuStrip = this.NotificationIconContextMenu;
            this.NotificationIcon.Icon = ((System.Drawing.Icon)(resources.GetObject("NotificationIcon.Icon")));
            this.NotificationIcon.Text = "RSS Reader";
            this.NotificationIcon.Visible = true;
            this.NotificationIcon.MouseDoubleClick += new System.Windows.Forms.MouseEventHandler(this.NotificationIcon_MouseDoubleClick);
            this.NotificationIconContextMenu.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.Exit});
            this.NotificationIconContextMenu.Name = "NotificationIconContextMenu";
            this.NotificationIconContextMenu.Size = new System.Drawing.Size(153, 48);
            this.Exit.Name = "Exit";
            this.Exit.Size = new System.Drawing.Size(152, 22);
            this.Exit.Text = "Exit";
            this.Exit.Click += new System.EventHandler(this.Quit_Click);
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
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        void FormView_Resize(object sender, EventArgs e)
        {
            if (this.WindowState == System.Windows.Forms.FormWindowState.Minimized)
            {
                this.Hide();
                NotificationIcon.BalloonTipText = "Application is still running.\nRight-click and press \"Exit\", if you want to quit.";
                NotificationIcon.ShowBalloonTip(500);
            }
        }

        void FormView_FormClosing(object sender, System.Windows.Forms.FormClosingEventArgs e)
        {
            if (e.CloseReason == System.Windows.Forms.CloseReason.UserClosing)
            {
                e.Cancel = true;
                this.WindowState = System.Windows.Forms.FormWindowState.Minimized;
            }
        }

        private void NotificationIcon_MouseDoubleClick(object sender, System.Windows.Forms.MouseEventArgs e)
        {
            this.Show();
            this.WindowState = System.Windows.Forms.FormWindowState.Normal;
        }

        void AddFeed_Click(object sender, EventArgs e)
        {
            AddFeedDialog newfeed = new AddFeedDialog();
            var result = newfeed.ShowDialog(this);
            if (result == System.Windows.Forms.DialogResult.OK)
            {
                try
                {
                    Logger.Instance.Log("FormView", "adding new item to feeds.");
                    RSSFeed.Add(Reader.getFeed(App.Config[App.Config.Count - 1]));
                    Logger.Instance.Log("FormView", string.Format("currently there are {0} feeds in library.",RSSFeed.Count));
                    Logger.Instance.Log("FormView", "refreshing list...");
                    RefreshTreeView(false);
                    Logger.Instance.Log("FormView", "refreshed.");
                    
                }
                catch(Exception ex)
                {
                    Logger.Instance.Log("FormView", "exception caught while trying to add new url to config file.");
                    Logger.Instance.Log("FormView", string.Format("exception message: {0}", ex.Message));
                    App.Config.RemoveAt(App.Config.Count - 1);
                    App.SaveConfig();
                    System.Windows.Forms.MessageBox.Show(ex.Message, "Add feed");
                }
            }
        }

        void About_Click(object sender, EventArgs e)
        {
            AboutBox about = new AboutBox();
            about.ShowDialog(this);
        }

        void Quit_Click(object sender, EventArgs e)
        {
            if(System.Windows.Forms.MessageBox.Show("Do you really want to quit?","Exit",System.Windows.Forms.MessageBoxButtons.YesNo)==System.Windows.Forms.DialogResult.Yes)
                System.Windows.Forms.Application.Exit();
        }

        void Items_MouseUp(object sender, System.Windows.Forms.MouseEventArgs e)
        {
            // show a context menu with only one option named "Mark all as read", when the user is right clicking on a top-level feed node
            if (e.Button == System.Windows.Forms.MouseButtons.Right)
            {
                System.Drawing.Point point = new System.Drawing.Point(e.X, e.Y);
                System.Windows.Forms.TreeNode node = Items.GetNodeAt(point);
                // set the right clicked node to be the selected node!
                Items.SelectedNode = node;
                // only show our context menu strip if there is no parent to the selected node.
                if (node != null && node.Parent == null)
                {
                    ItemsContextMenu.Show(Items, point);
                }
            }

        }

        void Items_Click(object sender, System.Windows.Forms.TreeViewEventArgs e)
        {

            // Handling code for clicking on a node
            if (Items.SelectedNode.Parent != null)
            {
                int pid = Items.SelectedNode.Parent.Index;
                int cid = Items.SelectedNode.Index;
                // set the font to regular!
                Items.SelectedNode.NodeFont = new System.Drawing.Font(this.Font, System.Drawing.FontStyle.Regular);
                // get the description from the rss feed and display it on the description box
                Message.DocumentText = NoScript + RSSFeed[pid].items[cid].description;
                // mark item as read!

                RSSFeed[pid].items[cid].isRead = true;
                Logger.Instance.Log("FormView", string.Format("updating xml file {0}",RSSFeed[pid].filename));
                var xdoc = System.Xml.Linq.XDocument.Load(RSSFeed[pid].filename);

                xdoc.Root.Element("channel").Elements("item").Single(item => Int32.Parse(item.Attribute("id").Value) == RSSFeed[pid].items[cid].id).SetAttributeValue("isRead", 1);

                xdoc.Save(RSSFeed[pid].filename);
                Logger.Instance.Log("FormView", "updated");
                Logger.Instance.Log("FormView", "updating tree");
                RSSFeed[pid].unreadItems = RSSFeed[pid].items.Count(i => !i.isRead);
                if (RSSFeed[pid].unreadItems > 0)
                {
                    Items.Nodes[pid].NodeFont = new System.Drawing.Font(Items.Font, System.Drawing.FontStyle.Bold);
                    Items.Nodes[pid].Text = string.Format("{0} ({1})", RSSFeed[pid].title, RSSFeed[pid].unreadItems);
                }
                else
                {
                    Items.Nodes[pid].NodeFont = new System.Drawing.Font(Items.Font, System.Drawing.FontStyle.Regular);
                    Items.Nodes[pid].Text = string.Format("{0}",RSSFeed[pid].title);
                }
                Logger.Instance.Log("FormView", "updated");

            }
            // if the user selects only a parent node:
            else if (RSSFeed[Items.SelectedNode.Index].items.Count > 0)
            {
                Message.DocumentText = NoScript + RSSFeed[Items.SelectedNode.Index].items[0].description;
            }
        }

        void MarkAllAsRead_Click(object sender, EventArgs e)
        {
            int i = Items.SelectedNode.Index;
            // load xml file
            var xdoc = System.Xml.Linq.XDocument.Load(RSSFeed[i].filename);
            var elements = xdoc.Root.Element("channel").Elements("item").ToList();
            // mark every item as read
            foreach (System.Xml.Linq.XElement el in elements)
            {
                el.SetAttributeValue("isRead", 1);
            }
            // save the xml file
            xdoc.Save(RSSFeed[i].filename);
            // reset the feed's unread count
            RSSFeed[i].unreadItems = 0;
            // refresh tree
            RefreshTreeView(true);
            // expand the current node...
            Items.Nodes[i].Expand();
        }
    }
}
