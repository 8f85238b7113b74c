using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using System.Collections;
using System.Threading;
using RSSReader.GUI;
using RSSReader.Misc;

namespace RSSReader
{
	public partial class FormView : Form, IView
    {
        #region Properties

        public List<RSSObject> RSSFeed { get; set; }

        #endregion
        #region Private Constructor

        private FormView()
        {
            RSSFeed = new List<RSSObject>();
            Reader.NewItem += RSSReader_NewItem;
            InitializeComponent();
        }

        #endregion
        #region Non-Public Methods

        /// <summary>
        /// show a notification about new items in a feed
        /// </summary>
        public void RSSReader_NewItem(string feedname, int newquantity)
        {
            Logger.Instance.Log("FormView", "new items!");
            NotificationIcon.BalloonTipText = string.Format("You have got {0} new items in {1}.",newquantity,feedname);
            NotificationIcon.ShowBalloonTip(500);
        }

        // feed HTML is shown under a policy that lets it run no script and load no plugin or frame
        private const string NoScript = "<meta http-equiv=\"Content-Security-Policy\" content=\"script-src 'none'; object-src 'none'; frame-src 'none'\">";
        private void RefreshTreeView(bool fromFile)
        {
            // bold font for every unread child node
            System.Drawing.Font unreadfont = new System.Drawing.Font(Items.Font, System.Drawing.FontStyle.Bold);
            System.Drawing.Font readfont = new System.Drawing.Font(Items.Font, System.Drawing.FontStyle.Regular);
            Logger.Instance.Log("FormView", "clearing the list.");
            Items.Nodes.Clear();
            Logger.Instance.Log("FormView", "cleared");
            // if we need to refresh the data, we need to read it from the xml files again...
            if (fromFile)
            {
                foreach (RSSObject o in RSSFeed)
                {
                    o.items = null;
                    o.items = Reader.ToRssItemList(Reader.ReadFromFile(o.filename));
                }
            }
            if (RSSFeed.Count > 0)
            {
                Logger.Instance.Log("FormView", "creating new treenode for each rss feed...");
                // for all feeds do the code!
                foreach (RSSObject tempRSSObject in RSSFeed)
                {
                    System.Windows.Forms.TreeNode[] tempTreenodeArray = new System.Windows.Forms.TreeNode[tempRSSObject.items.Count];
                    // for all items in the feed..
                    for (int tc = 0; tc < tempRSSObject.items.Count; tc++)
                    {
                        // make new treenode, and set the Text to be the title and the publication date
                        tempTreenodeArray[tc] = new System.Windows.Forms.TreeNode(tempRSSObject.items[tc].title+string.Format(" [{0}]",Reader.getDateTime(tempRSSObject.items[tc].pubDate)));

                        // if the item is not read, bolden the font
                        if (!tempRSSObject.items[tc].isRead)
                        {
                            tempTreenodeArray[tc].NodeFont = unreadfont;
                        }
                        else
                        {
                            tempTreenodeArray[tc].NodeFont = readfont;
                        }
                    }
                    System.Windows.Forms.TreeNode tempParentNode = new System.Windows.Forms.TreeNode("", tempTreenodeArray);
                    
                    if (tempRSSObject.unreadItems > 0)
                    {
                        // if item contains unread children, make it bold!
                        tempParentNode.NodeFont = unreadfont;
                        Logger.Instance.Log("FormView", string.Format("{0} unread items: {1}",tempRSSObject.title, tempRSSObject.unreadItems));
                        tempParentNode.Text = string.Format("{0} ({1})", tempRSSObject.title, tempRSSObject.unreadItems);
                    }
                    else
                    {
                        tempParentNode.NodeFont = readfont;
                        tempParentNode.Text = tempRSSObject.title;
                    }

                    // add the node to the treeview
                    Items.Nodes.Add(tempParentNode);
                }
                Logger.Instance.Log("FormView", "created.");
                Logger.Instance.Log("FormView", "setting right side content to first feeds first item.");
                if (RSSFeed[0].items.Count > 0)
                {
                    Message.DocumentText = NoScript + RSSFeed[0].items[0].description;
                }
                Logger.Instance.Log("FormView", "set.");
            }
        }

        private void GetFeeds(bool firsttime, List<RSSObject> feeds)
        {
            // create urllist variable
            List<string> urllist = new List<string>();

            // get Feed URLs from config file!
            try
            {
                urllist = App.Config.ConvertAll(c => c.URL);
            }
            catch (Exception e)
            {
                System.Windows.Forms.MessageBox.Show(e.Message);
                System.Windows.Forms.Application.Exit();
            }

            var pb = ProgressBarSplash.GetInstance();
            // if url array is not empty
            if (urllist.Count > 0)
            {
                if (firsttime)
                {
                    pb.Invoke(new ProgressBarSplash.pbssetmax(pb.SetProgressBarMax), urllist.Count);
                }
                // for each url, add it to the feeds; one that fails is logged and the others still load
                foreach (string url in urllist)
                {
                    try
                    {
                        if (url.Length > 0)
                        {
                            feeds.Add(Reader.getFeed(App.Config.Find(c => c.URL == url)));
                            // message
                            Logger.Instance.Log("FormView", string.Format("{0} added from configuration file.", url));
                            if (firsttime)
                            {
                                pb.Invoke(new ProgressBarSplash.pbssettext(pb.SetLoadingText), "Loading " + feeds[feeds.Count-1].title);
                            }
                        }
                    }
                    catch (Exception e)
                    {
                        Logger.Instance.Log("FormView", string.Format("error while adding feeds."));
                        Logger.Instance.Log("FormView", string.Format("exception message was: {0}. \n Stack trace: {1}\n", e.Message, e.StackTrace));
                    }
                    if (firsttime)
                    {
                        pb.Invoke(new ProgressBarSplash.pbsincrease(pb.IncreaseProgressBar));
                    }
                }
            }
            else
            {
                if(firsttime)
                {
                    pb.Invoke(new ProgressBarSplash.pbssetmax(pb.SetProgressBarMax), 1);
                    pb.Invoke(new ProgressBarSplash.pbsincrease(pb.IncreaseProgressBar));
                }
            }

        }
        #endregion
        #region Public Methods
        static FormView instance;
        public static FormView GetInstance()
        {
            if (instance == null)
            {
                instance = new FormView();
            }
            return instance;
        }
        /// <summary>
        /// This is part of IView, this will actually launch the Reader GUI
        /// </summary>
        public void ShowView()
        {
            // create splash screen instance
            var splash = ProgressBarSplash.GetInstance();
            // start new thread for background job
            Thread t = new Thread(UpdateFeedsBackgroundWorker) { IsBackground = true };
            Logger.Instance.Log("FormView", "started thread to update tree");
            t.Start();

            // set visual styles!
            System.Windows.Forms.Application.EnableVisualStyles();
            System.Windows.Forms.Application.Run(splash);
        }

        private void UpdateFeedsBackgroundWorker()
        {
            Logger.Instance.Log("FormView", "trying to update feeds");
            bool firsttime = true;
            if (RSSFeed.Count > 0)
            {
                firsttime = false;
            }

            // the new feeds are read into a list of their own and handed to the window on its thread
            List<RSSObject> feeds = new List<RSSObject>();
            // get feeds
            GetFeeds(firsttime, feeds);


            List<RSSObject> old = RSSFeed;
            if (Items.InvokeRequired)
            {
                Items.Invoke(new MethodInvoker(delegate { RSSFeed = feeds; RefreshTreeView(false); }));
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

            // wait 2 minute, for next to happend!
            Thread.Sleep(1000 * 60 * 2);

            // wait and run again!
            Logger.Instance.Log("FormView", "started thread to update tree");
            Thread t = new Thread(UpdateFeedsBackgroundWorker) { IsBackground = true };
            t.Start();
        }


        #endregion
    }
}
