/*
 * Main window of a desktop reader for regulatory documents delivered as RSS feeds. On Load it
 * opens the SQLite database file, checks the paid-license date and fetches the feeds through an
 * RssTimeout reader, whose OnLoaded callback stores the items through DB and refreshes the view.
 * The field _nowMode decides which query FillGridNews binds to the DevExpress grid. It is set by
 * the category tree, the Favourite/Basket/Redaction buttons and the search box, and it also picks
 * the context-menu texts and the empty-grid message. Clicking a row shows that record's HTML
 * description in the WebBrowser, whose scroll position is kept in step with a separate custom
 * scroll bar. A three-step purchase wizard is shown inside one BuyForm by swapping its child
 * control. _db must be opened before any grid fill or tree count, which is why Load returns early
 * when the database file is missing.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using System.IO;
using System.Threading;
using System.Drawing.Printing;
using CustomScrollBar;
using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid.ViewInfo;
using DevExpress.XtraGrid.Columns;
using DevExpress.Utils;
using mshtml;
using Excel = Microsoft.Office.Interop.Excel;
using DevExpress.XtraGrid.Views.Grid;
using DevExpress.Data;


namespace RSSReader
{
    public partial class RSSReader1 : Form
    {
        /// <summary>
        /// Used together with ReleaseCapture in pictUpper_MouseDown to let the user drag this
        /// borderless window by its picture header.
        /// </summary>
        [DllImport("user32.dll")]
        public static extern int SendMessage(IntPtr hWnd, int Msg, int wParam, int lParam);

        [DllImport("user32.dll")]
        public static extern bool ReleaseCapture();

        /// <summary>
        /// Highlight colour shared by the owner-drawn tree node, the selected grid cells and the
        /// background behind the star icon, so all three selections look the same.
        /// </summary>
        private Color _treeSelectedColor = Color.FromArgb(255, 244, 225);

        /// <summary>
        /// Win32 values: the non-client left-button-down message and the hit-test code for the
        /// caption. Sending them together makes Windows start a normal title-bar drag.
        /// </summary>
        public const int WM_NCLBUTTONDOWN = 0xA1;
        public const int HT_CAPTION = 0x2;

        /// <summary>
        /// View modes of the grid. The first six names equal the Name of the child nodes built in
        /// the designer, and treeNews_NodeMouseClick maps node names onto them. Favourite, Removed
        /// and Redaction come from the three buttons under the tree, FoundByPhrase from the search
        /// box, and All from the root node or from cancelling a search.
        /// </summary>
        private enum NewsType
        {
            DocLaws,
            DocGovernment,
            DocOrders,
            DocLetters,
            DocJud,
            DocInfo,
            Favourite,
            Removed,
            Redaction,
            FoundByPhrase,
            All
        }

        /// <summary>
        /// Current view mode. FillGridNews, the empty-grid message, the right-click menus and the
        /// Delete key all branch on it, so it must be set before the grid is refilled.
        /// </summary>
        private NewsType _nowMode;

        /// <summary>
        /// File names are joined to Directory.GetCurrentDirectory() wherever they are used, so they
        /// resolve against the process working directory rather than the executable's folder.
        /// </summary>
        private readonly string dbFileName = "rssDB.sl3";
        private readonly string rssMainFlowUrl = "http://news-publisher.example/rss/na/index.php";
        private readonly string rssPaidDateUrl = "http://news-publisher.example/rss/programm_type/index.php";
        private readonly string rssMessagesUrl = "http://news-publisher.example/rss/message/index.php";
        /// <summary>
        /// Timeout in seconds. Load multiplies it by 1000 for Utils.CheckCode, so 15 becomes 15000,
        /// and passes it unchanged to RssTimeout.
        /// </summary>
        private readonly int rssGetTimeout = 15;
        private readonly string gridLayout = "gridLayout.xml";
        private readonly string areasLayout = "areasLayout.txt";

        /// <summary>
        /// Set when a feed load added news. Reading it, the click and key handlers call
        /// SelectZeroGridRow, which clears it again.
        /// </summary>
        private bool _needSelectZeroRow;
        /// <summary>
        /// Background feed reader created in Load; UpdateActs uses it, so nothing may call
        /// UpdateActs before Load has run.
        /// </summary>
        private RssTimeout _rssBackgroundReader;
        private SQLiteDatabase _db;
        private BuyForm _buyForm;

        /// <summary>
        /// Full scroll height of the page in the browser, measured after navigation and after each
        /// grid click. The scroll-bar handlers use it to convert between a 0–100 bar value and
        /// ScrollTop.
        /// </summary>
        private int _actHeight;
        /// <summary>
        /// Count of newly added editor messages and the id of the last one. DB.AddEditorMessage and
        /// DB.AddNews update both by ref, ShowTrayNotification reads them, and
        /// ClearNewMessagesAfterTime resets them on a worker thread 15 seconds after a balloon is
        /// shown.
        /// </summary>
        private int _editorMessagesNewCount;
        private int _lastLoadedMessageId;
        /// <summary>
        /// Checked by ClearNewMessagesAfterTime before it resets the two counters above;
        /// ShowTrayNotification sets it to false before starting that thread.
        /// </summary>
        private bool _alreadyCleared;

        /// <summary>
        /// Becomes true only at the end of RSSReader_Load. Until then the splitter handlers do not
        /// write areasLayout.txt, so splitter moves reported during startup, including those from
        /// restoring the saved distances, are not saved.
        /// </summary>
        private bool _formWasLoaded = false;
        /// <summary>
        /// FillGridNews runs many times but must attach its grouping delegates only once; this flag
        /// records that they are attached.
        /// </summary>
        private bool _groupingHandlersAdded;
        /// <summary>
        /// Hand-off flag between scrollBar_Scroll and windowEvents_onscroll. The bar handler moves
        /// the page only when the flag is false and then clears it. The page handler moves the bar
        /// only when the flag is true and then sets it. A page scroll caused by the bar therefore
        /// arrives with the flag cleared and is not pushed back into the bar.
        /// </summary>
        private bool _scroll;
        /// <summary>
        /// Holds the page window's event interface in a field so the object carrying the onscroll
        /// subscription stays referenced by the form; it is replaced on every DocumentCompleted.
        /// </summary>
        private HTMLWindowEvents2_Event _windowEvents;

        /// <summary>
        /// Choices made in wizard step 1. They are kept here so going back from step 2 or step 3
        /// rebuilds the earlier step with the same values.
        /// </summary>
        private Buy.LicensePeriod _licPeriod;
        private Buy.PayMethod _payMethod;

        public RSSReader1()
        {
            
            // InitializeComponent must run first because every handler attached below refers to
            // controls it creates.
            InitializeComponent();

            lblToday.Text = Utils.GetLastUpdateDate();

            // Shows rows whose Status equals NotReaded in bold; other rows keep the default
            // appearance. A new Font is created on every call.
            dxGridViewNews.RowStyle += delegate(object sender, RowStyleEventArgs e)
            {

                if (Convert.ToInt32(dxGridViewNews.GetRowCellValue(e.RowHandle, "Status")) == (int)Data.Statuses.NotReaded)
                {
                    e.Appearance.Font = new System.Drawing.Font(dxGridNews.Font, FontStyle.Bold);
                }
            };
            // Selected rows get the highlight colour in every column except the star column. The
            // star column is painted by hand: the highlight fill (when selected) and then star
            // image 0 for favourites or image 1 otherwise. These are star_yellow.gif and
            // star_gray.gif in imgListStars.
            dxGridViewNews.CustomDrawCell += delegate(object sender, RowCellCustomDrawEventArgs e)
            {
                if (dxGridViewNews.IsRowSelected(e.RowHandle) && e.Column.FieldName != "ColFavourite")
                {
                    e.Appearance.BackColor = _treeSelectedColor;
                }

                if (e.Column.FieldName == "ColFavourite")
                {
                    if (dxGridViewNews.IsRowSelected(e.RowHandle))
                    {
                        using (SolidBrush brush = new SolidBrush(_treeSelectedColor))
                        {
                            // The fill rectangle is 2 px larger on each side than the cell bounds
                            // (width and height grow by 4), so the highlight also covers the
                            // cell's edge area around the star.
                            e.Graphics.FillRectangle(brush, e.Bounds.Left - 2, e.Bounds.Top - 2, e.Bounds.Width + 4, e.Bounds.Height + 4);
                        }
                    }

                    if ((bool)dxGridViewNews.GetRowCellValue(e.RowHandle, "IsFavourite"))
                    {
                        e.Graphics.DrawImageUnscaled(imgListStars.Images[0], e.Bounds);
                    }
                    else
                    {
                        e.Graphics.DrawImageUnscaled(imgListStars.Images[1], e.Bounds);
                    }
                }
            };

            // Draws a message over an empty grid. The text depends on the mode: "Basket is empty"
            // for Removed, "Nothing found" for FoundByPhrase, and "This section is empty"
            // otherwise. The browser is cleared at the same time. When the view still has rows,
            // msg stays empty and an empty string is drawn.
            dxGridViewNews.CustomDrawEmptyForeground += delegate(object sender, CustomDrawEventArgs e)
            {
                string msg = String.Empty;

                DevExpress.XtraGrid.Views.Grid.GridView view = sender as DevExpress.XtraGrid.Views.Grid.GridView;
                // The cast assumes the DB query methods return a DataView; FillGridNews assigns
                // their results straight to DataSource.
                DataView dv = view.DataSource as DataView;
                if (dv.Count == 0)
                {
                    if (_nowMode == NewsType.Removed)
                    {
                        msg = "Корзина пуста";
                    }
                    else if (_nowMode == NewsType.FoundByPhrase)
                    {
                        msg = "По вашему запросу ничего не найдено";
                    }
                    else
                    {
                        msg = "В данном разделе пусто";
                    }
                    contentWB1.DocumentText = String.Empty;
                }

                // Text rectangle inset by 5 px from the top-left; width and height shrink by only
                // 5.
                var bounds = new Rectangle(e.Bounds.Left + 5,
                    e.Bounds.Top + 5, e.Bounds.Width-5,
                    e.Bounds.Height-5);
                using (Font f = new Font(dxGridNews.Font, FontStyle.Bold))
                {
                    e.Graphics.DrawString(msg, f, Brushes.Black, bounds);
                }
                
            };

            // Fits the Received column to its content plus 10 px each time the grid is resized. It
            // is skipped before the first data binding, when the column does not exist yet.
            dxGridNews.ClientSizeChanged += delegate
            {
                if (dxGridNews.DataSource != null)
                {
                    dxGridViewNews.Columns["Received"].Width = dxGridViewNews.Columns["Received"].GetBestWidth() + 10;
                }
            };

            // Also attaches the wheel handler, which changes scrollBar.Value in steps of 5 per
            // notch.
            scrollBar.Scroll += new ScrollEventHandler(scrollBar_Scroll);
            scrollBar.MouseWheel +=new MouseEventHandler(scrollBar_MouseWheel);
            _editorMessagesNewCount = 0;
            _lastLoadedMessageId = 0;
            _alreadyCleared = false;
            _formWasLoaded = false;
            // Stops the browser's own right-click menu from appearing over the displayed document.
            contentWB1.IsWebBrowserContextMenuEnabled = false;
        }
        /// <summary>
        /// Startup sequence: open the database, check that the main feed can be reached, build the
        /// feed reader and its callbacks, select the laws category, run the license check, fill the
        /// grid, restore the saved layouts, fetch the feeds, and finally enable layout saving.
        /// </summary>
        private void RSSReader_Load(object sender, EventArgs e)
        {
            string dbPath = String.Format("{0}\\{1}", Directory.GetCurrentDirectory(), dbFileName);

            // Without the database file the form closes. The return is needed because every later
            // step reads _db.
            if (File.Exists(dbPath))
            {
                _db = new SQLiteDatabase(dbPath);
            }
            else
            {
                MessageBox.Show("Не удалось найти файл базы данных.\nПрограмма будет закрыта.",
                                    "Ошибка",
                                    MessageBoxButtons.OK, MessageBoxIcon.Error);
                Close();
                return;
            }
         

            string error;
            // A reachability check only: on failure the error is shown and startup continues, so
            // the later feed fetch can still report its own timeout or error.
            if (!Utils.CheckCode(rssMainFlowUrl, rssGetTimeout*1000, out error))
            {
                MessageBox.Show(error,
                                    "Ошибка",
                                    MessageBoxButtons.OK, MessageBoxIcon.Error);
            }

            _rssBackgroundReader = new RssTimeout(rssMainFlowUrl, rssMessagesUrl, rssGetTimeout);
            // Timeout and error callbacks only show a message box; neither changes the grid or the
            // stored data.
            _rssBackgroundReader.OnTimeout += new RssTimeout.RssHandler(delegate
            {
                MessageBox.Show("Таймаут получения RSS - потока. Повторите попытку позднее",
                                    "Ошибка",
                                    MessageBoxButtons.OK, MessageBoxIcon.Error);
            });
            _rssBackgroundReader.OnErrorOccured += new RssTimeout.RssErrorHandler(delegate(string error1)
            {
                MessageBox.Show("Во время получения RSS - потока возникла ошибка. \n" + error1,
                            "Ошибка 003",
                            MessageBoxButtons.OK, MessageBoxIcon.Error);
            });
            // OnRssFlowLoaded is where fetched items reach the database and the grid.
            _rssBackgroundReader.OnLoaded += new RssTimeout.RssHandler(OnRssFlowLoaded);
            
            // Starts in the laws category; the tree selection below is set to match. The try/catch
            // ignores a failed node lookup so a changed tree cannot stop startup.
            _nowMode = NewsType.DocLaws;

            try
            {
                treeNews.SelectedNode = treeNews.Nodes[0].Nodes["DocLaws"];
            }
            catch
            {
            }
            // SelectZeroGridRow fills the grid for DocLaws and shows the first record before the
            // license check runs.
            SelectZeroGridRow();
            int lpd_version;
            // The 5 passed here is the timeout for fetching the paid date; the returned version (1
            // or 2) is reported to statistics at the end of Load.
            CheckLastPaidDate(5, out lpd_version);
            // The license check may have added editor messages, so the unread counts and the grid
            // are refreshed after it.
            MarkAllUnread();
            FillGridNews();

            dxGridViewNews.OptionsMenu.EnableColumnMenu = false;

            Utils.SetupHeaderWB();

            // Restores column widths saved by dxGridViewNews_ColumnWidthChanged. It runs after
            // FillGridNews so the columns it refers to already exist.
            if (File.Exists(String.Format("{0}\\{1}", Directory.GetCurrentDirectory(), gridLayout)))
            {
                dxGridViewNews.RestoreLayoutFromXml(String.Format("{0}\\{1}", Directory.GetCurrentDirectory(), gridLayout));
            }
            int i1, i2;
            // The two saved values go to the right and left splitters in the same order
            // SaveAreasLayoutToFile writes them.
            if (Utils.RestoreAreasLayoutFromFile(out i1, out i2, String.Format("{0}\\{1}", Directory.GetCurrentDirectory(), areasLayout)))
            {
                splitContainerRight.SplitterDistance = i1;
                splitContainerLeft.SplitterDistance = i2;
            }
            // First feed fetch; the timer repeats it later.
            UpdateActs();
            Utils.AddIntoStatistics(lpd_version);
            _formWasLoaded = true;
        }

        /// <summary>
        /// Fetches the paid-until date. version stays 1 when no date was returned
        /// (default(DateTime)) or the date has passed, and becomes 2 when the date is today or
        /// later. Editor messages are added as the end of the paid period gets close or has passed.
        /// </summary>
        private void CheckLastPaidDate(int timeout, out int version)
        {
            version = 1;
            DateTime lpd = Utils.GetLastPaidDate(rssPaidDateUrl, timeout);
            if (lpd != default(DateTime))
            {
                // Both dates are cut to midnight so the comparisons below count whole days.
                DateTime nowDate = new DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, 0, 0, 0);
                DateTime paidDate = new DateTime(lpd.Year, lpd.Month, lpd.Day, 0, 0, 0);
                if (paidDate >= nowDate)
                {
                    // With an active paid period the purchase banner and button at the bottom are
                    // hidden.
                    pictBuy.Visible = false;
                    btnBuy.Visible = false;
                    version = 2;
                    // Example: paid date 9 days ahead gives a difference of 9 days. The 14-day
                    // notice is added, dated 14 days before the paid date; the 7-day notice is
                    // not, because 9 > 7; the 1-day notice needs a difference of exactly one day.
                    if ((paidDate - nowDate) <= new TimeSpan(14, 0, 0, 0))
                    {
                        // Each message carries a link with id buyLink;
                        // contentWB1_DocumentCompleted attaches that element to ShowBuyForm.
                        DB.AddEditorMessage(_db, "Срок действия платной версии программы \"Нормативные акты\" заканчивается через 2 недели.<p align=\"right\"><a href=\"javascript:\" id=\"buyLink\">Продлить лицензию</a>", paidDate - new TimeSpan(14, 0, 0, 0), ref _editorMessagesNewCount, ref _lastLoadedMessageId);
                        if ((paidDate - nowDate) <= new TimeSpan(7, 0, 0, 0))
                        {
                            DB.AddEditorMessage(_db, "Срок действия платной версии программы \"Нормативные акты\" заканчивается через 1 неделю.<p align=\"right\"><a href=\"javascript:\" id=\"buyLink\">Продлить лицензию</a>", paidDate - new TimeSpan(7, 0, 0, 0), ref _editorMessagesNewCount, ref _lastLoadedMessageId);
                        }
                        if ((paidDate - nowDate) == new TimeSpan(1, 0, 0, 0))
                        {
                            DB.AddEditorMessage(_db, "Срок действия платной версии программы \"Нормативные акты\" заканчивается через 1 день.<p align=\"right\"><a href=\"javascript:\" id=\"buyLink\">Продлить лицензию</a>", paidDate - new TimeSpan(1, 0, 0, 0), ref _editorMessagesNewCount, ref _lastLoadedMessageId);
                        }
                    }
                }
                else
                {
                    //Срок действия истек
                    DB.AddEditorMessage(_db, "Срок действия платной версии программы \"Нормативные акты\" закончился. Теперь вы будете получать нормативные акты без комментариев.<p align=\"right\"><a href=\"javascript:\" id=\"buyLink\">Продлить лицензию</a>", paidDate + new TimeSpan(1, 0, 0, 0), ref _editorMessagesNewCount, ref _lastLoadedMessageId);

                }
                // Any new editor message from the steps above makes a tray balloon appear.
                if (_editorMessagesNewCount > 0)
                {
                    ShowTrayNotification();
                }
            }
        }
        /// <summary>
        /// Combined with FormBorderStyle.None from the designer, these window style bits give a
        /// window without a title bar that can still be resized by its border and is drawn with
        /// compositing.
        /// </summary>
        protected override CreateParams CreateParams
        {
            get
            {
                CreateParams baseParams = base.CreateParams;

                baseParams.Style &= ~0xC00000;//Remove caption
                baseParams.Style |= 0x40000; //Sizing border
                baseParams.ExStyle |= 0x2000000; //Use double buffer
                return baseParams;
            }
        }
        /// <summary>
        /// Перетащить окно
        /// </summary>
        private void pictUpper_MouseDown(object sender, System.Windows.Forms.MouseEventArgs e)
        {
            // A double click on the header toggles maximised and normal size. A single left press
            // hands the drag to Windows as if the title bar had been grabbed. The designer wires
            // pictUpper, pictTitle and pictEagle to this handler.
            if (e.Clicks == 2)
            {
                ExpandCollapseForm();
            }
            else
                if (e.Button == MouseButtons.Left)
                {
                    ReleaseCapture();
                    SendMessage(this.Handle, WM_NCLBUTTONDOWN, HT_CAPTION, 0);
                }
        }
        private void ExpandCollapseForm()
        {
            // Any state other than Maximized, including Minimized, switches to Maximized.
            if (WindowState == FormWindowState.Maximized)
            {
                WindowState = FormWindowState.Normal;
            }
            else
            {
                WindowState = FormWindowState.Maximized;
            }
        }
        private void btnClose_Click(object sender, EventArgs e)
        {

            Close();
        }
        private void btnExpand_Click(object sender, EventArgs e)
        {
            ExpandCollapseForm();
        }
        private void btnCollapse_Click(object sender, EventArgs e)
        {
            // Minimises the window; the notification-area icon stays visible.
            WindowState = FormWindowState.Minimized;
        }
        /// <summary>
        /// "Найти" ("Find") is the gray placeholder text of the search box. Clicking removes it and
        /// switches to black text for typing.
        /// </summary>
        private void txtSearch_Click(object sender, EventArgs e)
        {
            if (txtSearch.Text == "Найти")
            {
                txtSearch.Text = String.Empty;
                txtSearch.ForeColor = Color.Black;
            }
        }
        /// <summary>
        /// When focus leaves, placeholder text is removed, and an empty box gets the gray
        /// placeholder back. SearchRealization ignores both the empty string and the placeholder.
        /// </summary>
        private void txtSearch_Leave(object sender, EventArgs e)
        {
            if (txtSearch.Text == "Найти")
            {
                txtSearch.Text = String.Empty;
                txtSearch.ForeColor = Color.Black;
            }
            else if (String.IsNullOrEmpty(txtSearch.Text))
            {
                txtSearch.Text = "Найти";
                txtSearch.ForeColor = Color.Gray;
            }
        }
        /// <summary>
        /// The designer sets the timer to 10,800,000 ms, so feeds are fetched again every three
        /// hours.
        /// </summary>
        private void timerUpdate_Tick(object sender, EventArgs e)
        {
            UpdateActs();
        }
        private void btnUpdate_Click(object sender, EventArgs e)
        {
            UpdateActs();
        }
        /// <summary>
        /// Shows a splash with a wait cursor while the reader's StartLoad runs. The splash is
        /// closed as soon as StartLoad returns.
        /// </summary>
        private void UpdateActs()
        {
            SplashForm loadingSplash = new SplashForm("Подождите, идет обновление ...");
            
            loadingSplash.Show();
            // Update forces the splash to paint now, before the UI thread is occupied by
            // StartLoad.
            loadingSplash.Update();
            Cursor.Current = Cursors.WaitCursor;
            _rssBackgroundReader.StartLoad();
            Cursor.Current = Cursors.Default;
            
            loadingSplash.Close();
        }
        /// <summary>
        /// Callback after a feed fetch. New items and editor messages go into the database. If
        /// DB.AddNews reports additions, the view switches to the laws category and asks for the
        /// first row to be selected. In every case the bottom buttons are unhighlighted, the grid
        /// is refilled and the last-update date is stored and shown.
        /// </summary>
        private void OnRssFlowLoaded()
        {
            // _db is null when Load closed the form because the database file was missing; storing
            // is skipped then.
            if (_db != null)
            {
                if(DB.AddNews(_db, _rssBackgroundReader.FeedItems, _rssBackgroundReader.EditorMessages, ref _editorMessagesNewCount, ref _lastLoadedMessageId))
                {
                    _needSelectZeroRow = true;
                    MarkAllUnread();
                    _nowMode = NewsType.DocLaws;
                }

                if (_editorMessagesNewCount > 0)
                {
                    ShowTrayNotification();
                }
            }

            UnmarkAllButtons();
 
            FillGridNews();

            Utils.SetLastUpdateDate(DateTime.Now);
            lblToday.Text = Utils.GetLastUpdateDate();
            // Runs last so the first row is picked from the grid that was just refilled.
            if (_needSelectZeroRow)
            {
                SelectZeroGridRow();
            }
        }
        /// <summary>
        /// Refills the grid for the current mode, selects row handle 0 and shows that record's
        /// description. Handle 0 is a data row, not a group row, because DevExpress gives group
        /// rows negative handles. Always clears the pending-select flag.
        /// </summary>
        private void SelectZeroGridRow()
        {
            FillGridNews();
            
            if (dxGridViewNews.RowCount > 0)
            {
                dxGridViewNews.SelectRow(0);
                int id = -1;
                // A row without a parseable ID leaves id at -1 and no description is loaded.
                int.TryParse(dxGridViewNews.GetRowCellValue(0, "ID").ToString(), out id);
                if (id != -1)
                {
                    contentWB1.DocumentText = Utils.ReplaceCurDirInDescription(DB.GetDescriptionById(_db, id));
                }
            }
            _needSelectZeroRow = false;
        }
        /// <summary>
        /// Same as SelectZeroGridRow for any handle, but without refilling the grid or touching
        /// _needSelectZeroRow.
        /// </summary>
        private void SelectGridRow(int handle)
        {
            if (dxGridViewNews.RowCount > 0)
            {
                dxGridViewNews.SelectRow(handle);
                int id = -1;
                int.TryParse(dxGridViewNews.GetRowCellValue(handle, "ID").ToString(), out id);
                if (id != -1)
                {
                    contentWB1.DocumentText = Utils.ReplaceCurDirInDescription(DB.GetDescriptionById(_db, id));
                }
            }
        }

        /// <summary>
        /// Binds the query for _nowMode to the grid and then configures its columns. Every source
        /// must provide ID, GroupID, Title, Type, Received, Status, IsFavourite and IsRemoved,
        /// because these columns are looked up by name. Outside the basket, rows are grouped by a
        /// computed "received interval" column. The star column appears only in category, All and
        /// search views.
        /// </summary>
        private void FillGridNews()
        {
            
            switch (_nowMode)
            {
                case NewsType.All:
                    dxGridNews.DataSource = DB.GetAllNews(_db);
                    break;
                case NewsType.DocLaws:
                    dxGridNews.DataSource = DB.GetNewsForGroup(_db, (int)RSSData.DocumentGroup.FederalLaws);
                    break;
                case NewsType.DocGovernment:
                    dxGridNews.DataSource = DB.GetNewsForGroup(_db, (int)RSSData.DocumentGroup.GovernmentRegulations);
                    break;
                case NewsType.DocOrders:
                    dxGridNews.DataSource = DB.GetNewsForGroup(_db, (int)RSSData.DocumentGroup.MinistriesOrders);
                    break;
                case NewsType.DocLetters:
                    dxGridNews.DataSource = DB.GetNewsForGroup(_db, (int)RSSData.DocumentGroup.MinistriesLetters);
                    break;
                case NewsType.DocJud:
                    dxGridNews.DataSource = DB.GetNewsForGroup(_db, (int)RSSData.DocumentGroup.JudicialDecisions);
                    break;
                case NewsType.DocInfo:
                    dxGridNews.DataSource = DB.GetNewsForGroup(_db, (int)RSSData.DocumentGroup.InfoLetters);
                    break;
                case NewsType.Favourite:
                    dxGridNews.DataSource = DB.GetFavouriteNews(_db);
                    break;
                case NewsType.Removed:
                    dxGridNews.DataSource = DB.GetRemovedNews(_db);
                    break;
                case NewsType.Redaction:
                    dxGridNews.DataSource = DB.GetNewsForGroup(_db, (int)RSSData.DocumentGroup.RedactionMessages);
                    break;
                case NewsType.FoundByPhrase:
                    // The search phrase is read straight from the text box; SearchRealization
                    // normalises it first.
                    dxGridNews.DataSource = DB.FindByPhrase(_db, txtSearch.Text);
                    break;
            }


            // DataSource stays null only if no query has run yet; the column set-up needs a bound
            // source.
            if (dxGridNews.DataSource != null)
            {
                dxGridViewNews.Columns["ID"].Visible = false;
                dxGridViewNews.Columns["GroupID"].Visible = false;
                dxGridViewNews.Columns["Title"].OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.False;
                dxGridViewNews.Columns["Title"].OptionsColumn.AllowEdit = false;
                dxGridViewNews.Columns["Title"].Caption = "Название";

                dxGridViewNews.Columns["Type"].OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.False;
                dxGridViewNews.Columns["Type"].OptionsColumn.AllowEdit = false;
                dxGridViewNews.Columns["Type"].Caption = "Тип";
                dxGridViewNews.Columns["Received"].OptionsColumn.AllowEdit = false;
                dxGridViewNews.Columns["Received"].Caption = "Получено";

                // Newest first inside each group.
                dxGridViewNews.Columns["Received"].SortOrder = DevExpress.Data.ColumnSortOrder.Descending;
                dxGridViewNews.Columns["Status"].Visible = false;
                dxGridViewNews.Columns["IsFavourite"].Visible = false;
                dxGridViewNews.Columns["IsRemoved"].Visible = false;


                // Every mode except the basket groups rows by ColReceived; the basket shows a flat
                // list.
                if (_nowMode != NewsType.Removed)
                {
                    // Reuses the column if an earlier fill already added it, so repeated fills do
                    // not add duplicates.
                    GridColumn unbound = dxGridViewNews.Columns.ColumnByFieldName("ColReceived") ?? dxGridViewNews.Columns.AddField("ColReceived");
                    unbound.UnboundType = DevExpress.Data.UnboundColumnType.Integer;
                    unbound.SortMode = ColumnSortMode.Custom;
                    // GroupIndex 0 makes this the only, outermost grouping level.
                    unbound.GroupIndex = 0;

                    if (!_groupingHandlersAdded)
                    {
                        // Supplies ColReceived as the interval index that
                        // Utils.IndexIntervalByValue computes from the row's Received value.
                        dxGridViewNews.CustomUnboundColumnData += delegate(object sender, CustomColumnDataEventArgs e)
                        {
                            if (e.Column.FieldName == "ColReceived")
                            {
                                e.Value = Utils.IndexIntervalByValue(dxGridViewNews.GetRowCellValue(e.RowHandle, "Received"));
                            }
                        };
                    }
                    // Also writes the index into each visible row through SetRowCellValue.
                    for (int i = 0; i < dxGridViewNews.RowCount; i++)
                    {
                        int val = Utils.IndexIntervalByValue(dxGridViewNews.GetRowCellValue(i, "Received"));
                        dxGridViewNews.SetRowCellValue(i, "ColReceived", val);
                    }

                   

                    if (!_groupingHandlersAdded)
                    {
                        _groupingHandlersAdded = true;
                        // Orders groups with Utils.CompareTwoTimes instead of the default integer
                        // comparison of the index values.
                        dxGridViewNews.CustomColumnGroup += new CustomColumnSortEventHandler(delegate(object sender, CustomColumnSortEventArgs e)
                        {
                            if (e.Column.FieldName == "ColReceived")
                            {
                                e.Result = Utils.CompareTwoTimes(e.Value1, e.Value2);
                                e.Handled = true;
                            }
                        });

                        // Replaces the group header text with the interval name that
                        // Utils.IntervalByValue gives for the group's value.
                        dxGridViewNews.CustomDrawGroupRow += delegate(object sender, RowObjectCustomDrawEventArgs e)
                        {
                            var info = e.Info as GridGroupRowInfo;
                            if (info == null) return;
                            if (info.Column.FieldName == "ColReceived")
                            {
                              info.GroupText = Utils.IntervalByValue(dxGridViewNews.GetGroupRowValue(info.RowHandle)); 
                            }
                     };
                        // Converts the index to interval text only at the group level (level
                        // equals GroupIndex, 0); other levels keep the default display text.
                        dxGridViewNews.CustomColumnDisplayText += delegate(object sender, CustomColumnDisplayTextEventArgs e)
                        {
                            if (e.Column.FieldName != "ColReceived") return;

                            int level = dxGridViewNews.GetRowLevel(e.RowHandle);

                            if (level != e.Column.GroupIndex) return;

                            e.DisplayText = Utils.IntervalByValue(e.Value); 
                        };
                    }
                }
                else
                {
                    if (dxGridViewNews.Columns["ColReceived"] != null)
                    {
                        // Ungroups before removing, so the basket view has no grouping left over
                        // from the previous mode.
                        dxGridViewNews.Columns["ColReceived"].UnGroup();
                        dxGridViewNews.Columns.Remove(dxGridViewNews.Columns["ColReceived"]);
                    }
                    
                }

                // The star column is added only when absent. It sits at position 0 with a fixed
                // maximum width of 20 px, and its cells are painted by the CustomDrawCell delegate
                // in the constructor.
                if ((_nowMode != NewsType.Favourite) && (_nowMode != NewsType.Removed) && (_nowMode != NewsType.Redaction)
                    && (dxGridViewNews.Columns.ColumnByFieldName("ColFavourite") == null))
                {
                    var unbound = dxGridViewNews.Columns.AddField("ColFavourite");
                    unbound.Caption = " ";
                    unbound.VisibleIndex = 0;
                    unbound.OptionsColumn.AllowEdit = false;                   
                    unbound.OptionsColumn.AllowSize = false;
                    unbound.MaxWidth = 20;
                    unbound.ToolTip = "В избранное";
                }
                else if (_nowMode == NewsType.Removed || _nowMode == NewsType.Favourite || _nowMode == NewsType.Redaction)
                {
                    dxGridViewNews.Columns.Remove(dxGridViewNews.Columns["ColFavourite"]);
                }
                // Groups start expanded, and the group panel is hidden so users cannot drag
                // columns into it.
                dxGridViewNews.ExpandAllGroups();
                dxGridViewNews.OptionsView.ShowGroupPanel = false;
            }
        }

        /// <summary>
        /// A double click on a data row opens the record in a separate ActForm. The assignment
        /// inside the constructor call also puts the same HTML into the main browser, because an
        /// assignment expression yields the assigned text.
        /// </summary>
        private void dxGridViewNews_RowClick(object sender, RowClickEventArgs e)
        {
            if (e.Clicks == 2)
            {
                if (dxGridViewNews.DataSource != null && e.RowHandle > -1)
                {
                    int id = -1;
                    int.TryParse(dxGridViewNews.GetRowCellValue(e.RowHandle, "ID").ToString(), out id);
                    if (id != -1)
                    {
                        ActForm af = new ActForm(contentWB1.DocumentText = Utils.ReplaceCurDirInDescription(DB.GetDescriptionById(_db, id)), dxGridViewNews.GetRowCellValue(e.RowHandle, "Title").ToString());
                        // The ActForm's buy link opens the same purchase wizard as the main
                        // window.
                        af.BuyLinkWasPressed += new ActForm.LinkPressedEvent(delegate()
                            {
                                ShowBuyForm();
                            });
                        af.Show();
                    }
                }
            }
        }
        /// <summary>
        /// Delete moves the selected rows to the basket, or removes them for good when already in
        /// the basket view. Return or Space marks one selected row as read and opens it in an
        /// ActForm. Group rows have negative handles and are skipped in the checks below.
        /// </summary>
        private void dxGridViewNews_KeyUp(object sender, KeyEventArgs e)
        {
            // out_range stays true when no selected handle is a data row, e.g. when only group
            // rows are selected; Delete then does nothing.
            bool out_range = true;
            var rows = dxGridViewNews.GetSelectedRows();
            if (rows.Length == 1)
            {
                if (rows[0] >= 0)
                {
                    out_range = false;
                }
            }
            else
                foreach (int r in dxGridViewNews.GetSelectedRows())
                {
                    if (r >= 0)
                    {
                        out_range = false;
                        break;
                    }
                }


            if (dxGridViewNews.SelectedRowsCount > 0 && !out_range && e.KeyCode == Keys.Delete)
            {
                // Outside the basket, each selected data row goes to the basket; the grid is
                // refilled only after the loop.
                if(_nowMode != NewsType.Removed)
                {
                    SplashForm loadingSplash = new SplashForm("Подождите, идет перемещение в корзину ...");
                    loadingSplash.Show();
                    loadingSplash.Update();
                    for (int i = 0; i < dxGridViewNews.SelectedRowsCount; i++)
                    {
                        if (dxGridViewNews.GetSelectedRows()[i] > -1)
                        {
                            int id = -1;
                            int.TryParse(dxGridViewNews.GetRowCellValue(dxGridViewNews.GetSelectedRows()[i], "ID").ToString(), out id);
                            if (id != -1)
                            {
                                DB.PutNewsIntoBasket(_db, id);
                            }
                        }
                    }
                    FillGridNews();
                    MarkAllUnread();
                    contentWB1.DocumentText = String.Empty;
                    loadingSplash.Close();
                    MessageBox.Show("Успешно перемещено в корзину",
                                    "Информация",
                                    MessageBoxButtons.OK, MessageBoxIcon.Information);
                }
                else 
                {
                    // In the basket view, Delete asks for confirmation and then deletes the rows
                    // from the database.
                    if(MessageBox.Show("Подтвердите удаление",
                                        "Удаление",
                                        MessageBoxButtons.YesNo, MessageBoxIcon.Warning) == DialogResult.Yes)
                    {
                        SplashForm loadingSplash = new SplashForm("Подождите, идет удаление ...");
                        loadingSplash.Show();
                        loadingSplash.Update();
                        for (int i = 0; i < dxGridViewNews.SelectedRowsCount; i++)
                        {
                            int id = -1;
                            int.TryParse(dxGridViewNews.GetRowCellValue(dxGridViewNews.GetSelectedRows()[i], "ID").ToString(), out id);
                            if (id != -1)
                            {
                                DB.DelNews(_db, id);
                            }
                        }
                        FillGridNews();
                        MarkAllUnread();
                        contentWB1.DocumentText = String.Empty;
                        loadingSplash.Close();
                    }
                }
            }
            
            if(e.KeyCode == Keys.Return || e.KeyCode == Keys.Space)
            {
                // Resets the custom scroll bar for the new document.
                scrollBar.Value = 0;
                var selectedRows = dxGridViewNews.GetSelectedRows();
                if (selectedRows.Length == 1)
                {
                    if (dxGridViewNews.DataSource != null)
                    {
                        if (selectedRows[0] > -1)
                        {
                            int id = -1;
                            int status = -1;
                            int.TryParse(dxGridViewNews.GetRowCellValue(selectedRows[0], "ID").ToString(), out id);
                            int.TryParse(dxGridViewNews.GetRowCellValue(selectedRows[0], "Status").ToString(), out status);
                            // Only an unread record is marked read here. The refill then removes
                            // its bold style and lowers the tree counts, and the code below tries
                            // to bring back the selection and position that the refill lost.
                            if (id != -1 && status == (int)Data.Statuses.NotReaded)
                            {
                                DB.UpdateNewsReaded(_db, id);
                                // Handle and top visible row saved before the refill, for
                                // restoring afterwards.
                                int saveHandle = dxGridViewNews.GetSelectedRows()[0];
                                int saveRow = dxGridViewNews.TopRowIndex;
                                FillGridNews();
                                MarkAllUnread();
                                if (saveRow == 0) //не будет шдвига при красном положении мышки, поэтому выделяем все нули
                                {
                                    // Removes group rows (negative handles) from the selection,
                                    // then focuses and selects the saved data row again.
                                    int[] intsRows = dxGridViewNews.GetSelectedRows();
                                    
                                    foreach (int rowToUnselect in intsRows)
                                    {
                                        if (rowToUnselect < 0)
                                        {
                                            dxGridViewNews.UnselectRow(rowToUnselect);
                                        }
                                    }
                                    dxGridViewNews.FocusedRowHandle = 0;
                                    dxGridViewNews.FocusedRowHandle = saveHandle;
                                    dxGridViewNews.SelectRow(saveHandle);
                                } 
                                else
                                {
                                    // When the list was scrolled, focus is moved down by the saved
                                    // top-row index, row saveRow - 1 is unselected, and focus goes
                                    // back to the saved handle.
                                    dxGridViewNews.MoveBy(saveRow);
                                    dxGridViewNews.UnselectRow(saveRow - 1);
                                    dxGridViewNews.FocusedRowHandle = saveHandle;
                                }
                            }
                            if (_needSelectZeroRow)
                            {
                                SelectZeroGridRow(); 
                            }
                            if (id != -1)
                            {
                                contentWB1.DocumentText = Utils.ReplaceCurDirInDescription(DB.GetDescriptionById(_db, id));
                                // Opens the record in an ActForm, as a double click does; the main
                                // browser gets the same text.
                                ActForm af = new ActForm(contentWB1.DocumentText = Utils.ReplaceCurDirInDescription(DB.GetDescriptionById(_db, id)), dxGridViewNews.GetRowCellValue(selectedRows[0], "Title").ToString());
                                af.BuyLinkWasPressed += new ActForm.LinkPressedEvent(delegate()
                                {
                                    ShowBuyForm();
                                });
                                af.Show();
                            }

                        }
                    }
                }
            }
            
        }

        /// <summary>
        /// Right click adjusts the selection and shows a menu chosen by mode. Left click on a
        /// normal cell marks the record read and shows it, while a click on the star cell toggles
        /// the favourite flag. In every case the document height is measured again at the end.
        /// </summary>
        private void dxGridViewNews_RowCellClick(object sender, RowCellClickEventArgs e)
        {
            if (e.RowHandle > -1)
            {

                if (e.Button == System.Windows.Forms.MouseButtons.Right)
                {
                    // A right click outside the current selection replaces it with the clicked
                    // row; inside it the multi-row selection is kept so the menu acts on all
                    // selected rows.
                    bool isIn = false;
                    for (int i = 0; i < dxGridViewNews.SelectedRowsCount; i++)
                    {
                        if (e.RowHandle == dxGridViewNews.GetSelectedRows()[i])
                        {
                            isIn = true;
                        }
                    }
                    if (!isIn)
                    {
                        dxGridViewNews.ClearSelection();
                        dxGridViewNews.SelectRow(e.RowHandle);
                    }
                    // The two items of contextMenuAct are relabelled per mode but keep their
                    // handlers. In the basket, item 0 restores rows and item 1 deletes them. In
                    // other views, item 0 adds rows to favourites and item 1 moves them to the
                    // basket.
                    if (_nowMode == NewsType.Removed)
                    {
                        contextMenuAct.Items[0].Text = "Восстановить из корзины";
                        contextMenuAct.Items[1].Text = "Удалить";
                        contextMenuAct.Show(System.Windows.Forms.Cursor.Position);
                    }
                    else if (_nowMode == NewsType.Favourite)
                    {
                        // In the favourites view the single-item contextMenu becomes "Remove from
                        // favourites"; restoreSubMenuItem_Click checks the mode to act this way.
                        // Redaction mode matches no branch and shows no menu.
                        contextMenu.Items[0].Text = "Убрать из \"Избранного\"";
                        contextMenu.Show(System.Windows.Forms.Cursor.Position);
                    }
                    else if (_nowMode == NewsType.DocGovernment || _nowMode == NewsType.DocInfo || _nowMode == NewsType.DocJud
                        || _nowMode == NewsType.DocLaws || _nowMode == NewsType.DocLetters || _nowMode == NewsType.DocOrders
                        || _nowMode == NewsType.All || _nowMode == NewsType.FoundByPhrase)
                    {
                        contextMenuAct.Items[0].Text = "Добавить в \"Избранное\"";
                        contextMenuAct.Items[1].Text = "Переместить в корзину";
                        contextMenuAct.Show(System.Windows.Forms.Cursor.Position);
                    }
                }
                else
                {
                    if (e.Column.FieldName != "ColFavourite")
                    {
                        scrollBar.Value = 0;
                        int id = -1;
                        int status = -1;
                        int.TryParse(dxGridViewNews.GetRowCellValue(e.RowHandle, "ID").ToString(), out id);
                        int.TryParse(dxGridViewNews.GetRowCellValue(e.RowHandle, "Status").ToString(), out status);
                        // Same mark-read, refill and restore-position sequence as Return/Space in
                        // dxGridViewNews_KeyUp.
                        if (id != -1 && status == (int)Data.Statuses.NotReaded)
                        {
                            DB.UpdateNewsReaded(_db, id);
                            int saveHandle = dxGridViewNews.GetSelectedRows()[0];
                            int saveRow = dxGridViewNews.TopRowIndex;
                            FillGridNews();
                            MarkAllUnread();
                            if (saveRow == 0)
                            {
                                dxGridViewNews.FocusedRowHandle = 0;
                                dxGridViewNews.FocusedRowHandle = saveHandle;
                                dxGridViewNews.SelectRow(saveHandle);
                            }
                            else
                            {
                                dxGridViewNews.MoveBy(saveRow);
                                dxGridViewNews.UnselectRow(saveRow - 1);
                                dxGridViewNews.FocusedRowHandle = saveHandle;
                            }
                        }
                        if (_needSelectZeroRow)
                        {
                            SelectZeroGridRow();
                        }
                        // The ID is read again by the clicked handle after the possible refill and
                        // is used to load the description.
                        int newId = -1;
                        int.TryParse(dxGridViewNews.GetRowCellValue(e.RowHandle, "ID").ToString(), out newId);
                        if (newId != -1)
                        {
                            contentWB1.DocumentText = Utils.ReplaceCurDirInDescription(DB.GetDescriptionById(_db, newId)); 
                        }
                    }
                    else
                    {
                        // The star column toggles the favourite flag according to the row's
                        // current IsFavourite value, then refills and restores the scroll position
                        // and selection.
                        scrollBar.Value = 0;
                        int id = -1;
                        int.TryParse(dxGridViewNews.GetRowCellValue(e.RowHandle, "ID").ToString(), out id);
                        if (id != -1)
                        {
                            int saveHandle = dxGridViewNews.GetSelectedRows()[0];
                            int saveRow = dxGridViewNews.TopRowIndex;
                            if (!(bool)dxGridViewNews.GetRowCellValue(e.RowHandle, "IsFavourite"))
                            {
                                DB.MakeNewsFavourite(_db, id);
                            }
                            else
                            {
                                DB.RemoveNewsFromFavourite(_db, id);
                            }
                            FillGridNews();
                            if (saveRow != 0)
                            {
                                dxGridViewNews.MoveBy(saveRow);
                                dxGridViewNews.UnselectRow(saveRow - 1);
                                dxGridViewNews.FocusedRowHandle = saveHandle;
                                // Moves focus back to the Title column so the next click on the
                                // star column is handled as a new click.
                                dxGridViewNews.FocusedColumn = dxGridViewNews.Columns["Title"];
                            }
                            else
                            {
                                int[] intsRows = dxGridViewNews.GetSelectedRows();

                                foreach (int rowToUnselect in intsRows)
                                {
                                    if (rowToUnselect < 0)
                                    {
                                        dxGridViewNews.UnselectRow(rowToUnselect);
                                    }
                                }
                                dxGridViewNews.SelectRow(saveHandle);
                            }
                            int newId = -1;
                            int.TryParse(dxGridViewNews.GetRowCellValue(e.RowHandle, "ID").ToString(), out newId);
                            if (newId != -1)
                            {
                                contentWB1.DocumentText = Utils.ReplaceCurDirInDescription(DB.GetDescriptionById(_db, newId));
                            }
                            // Cleared so a later click does not jump back to the first row.
                            _needSelectZeroRow = false;
                        }
                    }
                }
            }
            // Measures the page height by scrolling the body's bottom into view, reading
            // ScrollRectangle.Height, and scrolling back to the top.
            contentWB1.Document.Body.ScrollIntoView(false);
            _actHeight = contentWB1.Document.Body.ScrollRectangle.Height;
            contentWB1.Document.Body.ScrollIntoView(true);
        }
        /// <summary>
        /// Colours the group header whose text contains "Сегодня" ("Today") dark red. The text
        /// compared is the one set by the CustomDrawGroupRow delegate added in FillGridNews.
        /// </summary>
        private void dxGridViewNews_CustomDrawGroupRow(object sender, RowObjectCustomDrawEventArgs e)
        {
            var info = e.Info as GridGroupRowInfo;
            if (info.GroupText.Contains("Сегодня"))
            {
                e.Appearance.ForeColor = Color.DarkRed;
            }
        }
        /// <summary>
        /// В дереве выделяем все непрочитанное болдом
        /// </summary>
        private void MarkAllUnread()
        {
            int groupCount = DB.CountAllUnreadNews(_db);
            if (groupCount > 0)
            {
                // Each call creates a new Font for every node, in both the bold and the regular
                // case.
                treeNews.Nodes[0].NodeFont = new Font(treeNews.Font, FontStyle.Bold);
                treeNews.Nodes[0].Text = String.Format("Все документы ({0})", groupCount); 
            }
            else
            {
                treeNews.Nodes[0].NodeFont = new Font(treeNews.Font, FontStyle.Regular);
                treeNews.Nodes[0].Text = "Все документы";
            }

            groupCount = DB.CountUnreadNewsForGroup(_db, (int)RSSData.DocumentGroup.FederalLaws);
            if (groupCount > 0)
            {
                treeNews.Nodes[0].Nodes["DocLaws"].NodeFont = new Font(treeNews.Font, FontStyle.Bold);
                treeNews.Nodes[0].Nodes["DocLaws"].Text = String.Format("Федеральные законы. Указы ({0})", groupCount); 
            }
            else
            {
                treeNews.Nodes[0].Nodes["DocLaws"].NodeFont = new Font(treeNews.Font, FontStyle.Regular);
                treeNews.Nodes[0].Nodes["DocLaws"].Text = "Федеральные законы. Указы";
            }

            groupCount = DB.CountUnreadNewsForGroup(_db, (int)RSSData.DocumentGroup.GovernmentRegulations);
            if (groupCount > 0)
            {
                treeNews.Nodes[0].Nodes["DocGovernment"].NodeFont = new Font(treeNews.Font, FontStyle.Bold);
                treeNews.Nodes[0].Nodes["DocGovernment"].Text = String.Format("Постановления правительства ({0})", groupCount); 
            }
            else
            {
                treeNews.Nodes[0].Nodes["DocGovernment"].NodeFont = new Font(treeNews.Font, FontStyle.Regular);
                treeNews.Nodes[0].Nodes["DocGovernment"].Text = "Постановления правительства";
            }

            groupCount = DB.CountUnreadNewsForGroup(_db, (int)RSSData.DocumentGroup.MinistriesOrders);
            if (groupCount > 0)
            {
                treeNews.Nodes[0].Nodes["DocOrders"].NodeFont = new Font(treeNews.Font, FontStyle.Bold);
                treeNews.Nodes[0].Nodes["DocOrders"].Text = String.Format("Приказы министерств ({0})", groupCount); 
            }
            else
            {
                treeNews.Nodes[0].Nodes["DocOrders"].NodeFont = new Font(treeNews.Font, FontStyle.Regular);
                treeNews.Nodes[0].Nodes["DocOrders"].Text = "Приказы министерств";
            }

            groupCount = DB.CountUnreadNewsForGroup(_db, (int)RSSData.DocumentGroup.MinistriesLetters);
            if (groupCount > 0)
            {
                treeNews.Nodes[0].Nodes["DocLetters"].NodeFont = new Font(treeNews.Font, FontStyle.Bold);
                treeNews.Nodes[0].Nodes["DocLetters"].Text = String.Format("Письма министерств ({0})", groupCount); 
            }
            else
            {
                treeNews.Nodes[0].Nodes["DocLetters"].NodeFont = new Font(treeNews.Font, FontStyle.Regular);
                treeNews.Nodes[0].Nodes["DocLetters"].Text = "Письма министерств";
            }

            groupCount = DB.CountUnreadNewsForGroup(_db, (int)RSSData.DocumentGroup.JudicialDecisions);
            if (groupCount > 0)
            {
                treeNews.Nodes[0].Nodes["DocJud"].NodeFont = new Font(treeNews.Font, FontStyle.Bold);
                treeNews.Nodes[0].Nodes["DocJud"].Text = String.Format("Судебные решения ({0})", groupCount); 
            }
            else
            {
                treeNews.Nodes[0].Nodes["DocJud"].NodeFont = new Font(treeNews.Font, FontStyle.Regular);
                treeNews.Nodes[0].Nodes["DocJud"].Text = "Судебные решения";
            }

            groupCount = DB.CountUnreadNewsForGroup(_db, (int)RSSData.DocumentGroup.InfoLetters);
            if (groupCount > 0)
            {
                treeNews.Nodes[0].Nodes["DocInfo"].NodeFont = new Font(treeNews.Font, FontStyle.Bold);
                treeNews.Nodes[0].Nodes["DocInfo"].Text = String.Format("Информационные письма ({0})", groupCount); 
            }
            else
            {
                treeNews.Nodes[0].Nodes["DocInfo"].NodeFont = new Font(treeNews.Font, FontStyle.Regular);
                treeNews.Nodes[0].Nodes["DocInfo"].Text = "Информационные письма";
            }
            // Editor messages are not in the tree; their unread count is shown next to the
            // Redaction button, e.g. "(2)".
            groupCount = DB.CountUnreadNewsForGroup(_db, (int)RSSData.DocumentGroup.RedactionMessages);
            if (groupCount > 0)
            {
                lblCountMsgsFromEditors.Text = "(" + groupCount.ToString() + ")";
            }
            else
            {
                lblCountMsgsFromEditors.Text = String.Empty;
            }
        }
        /// <summary>
        /// Maps the clicked node's Name to a mode and shows the first record of that category.
        /// Names not listed leave the mode unchanged. A right click on a bold node (one with unread
        /// items) also opens the menu for marking everything in it as read.
        /// </summary>
        private void treeNews_NodeMouseClick(object sender, TreeNodeMouseClickEventArgs e)
        {
            UnmarkAllButtons();
            switch (e.Node.Name)
            {
                case "Documents":
                    _nowMode = NewsType.All;
                    break;
                case "DocLaws":
                    _nowMode = NewsType.DocLaws;
                    break;
                case "DocGovernment":
                    _nowMode = NewsType.DocGovernment;
                    break;
                case "DocOrders":
                    _nowMode = NewsType.DocOrders;
                    break;
                case "DocLetters":
                    _nowMode = NewsType.DocLetters;
                    break;
                case "DocJud":
                    _nowMode = NewsType.DocJud;
                    break;
                case "DocInfo":
                    _nowMode = NewsType.DocInfo;
                    break;
            }
            // Runs after the mode switch so the grid shows the clicked category.
            SelectZeroGridRow();

            if (dxGridViewNews.RowCount > 0)
            {
                int id = -1;
                int.TryParse(dxGridViewNews.GetRowCellValue(0, "ID").ToString(), out id);
                if (id != -1)
                {
                    contentWB1.DocumentText = Utils.ReplaceCurDirInDescription(DB.GetDescriptionById(_db, id));
                }
            }
            // The mode has already switched to the clicked node, so "mark all as read" in
            // restoreSubMenuItem_Click acts on that node's rows.
            if (e.Button == System.Windows.Forms.MouseButtons.Right)
            {
                if (e.Node.NodeFont != null)
                {
                    treeNews.SelectedNode = e.Node;
                    if (e.Node.NodeFont.Bold)
                    {
                        contextMenu.Items[0].Text = "Пометить все как прочтенное";
                        contextMenu.Show(System.Windows.Forms.Cursor.Position);
                    }
                }
            }
            
        }
        /// <summary>
        /// The leading EndUpdate closes a suspension left open by an earlier press with no matching
        /// release. BeginUpdate then pauses tree redraws until treeNews_MouseUp calls EndUpdate.
        /// </summary>
        private void treeNews_MouseDown(object sender, MouseEventArgs e)
        {
            treeNews.EndUpdate();
            treeNews.BeginUpdate();
            
        }
        private void treeNews_MouseUp(object sender, MouseEventArgs e)
        {
            treeNews.EndUpdate();
        }
        /// <summary>
        /// Handler for the single contextMenu item, which has two meanings. In the favourites view
        /// it removes the selected records from favourites. Otherwise, coming from the tree's "mark
        /// all as read", it marks every unread row of the current grid source as read.
        /// </summary>
        private void restoreSubMenuItem_Click(object sender, EventArgs e)
        {
            if (_nowMode == NewsType.Favourite)
            {
                foreach (int id in SelectedNewsIds())
                {
                    DB.RemoveNewsFromFavourite(_db, id);
                }
            }
            else
            {
                // Walks the whole DataView, not only the selection, so every unread record of the
                // shown category is marked.
                foreach (DataRowView row in (DataView)dxGridNews.DataSource)
                {
                    if (Convert.ToInt32(row["Status"]) == (int)Data.Statuses.NotReaded)
                    {
                        DB.UpdateNewsReaded(_db, Convert.ToInt32(row["ID"]));
                    }
                }
            }
            FillGridNews();
            MarkAllUnread();
        }
        /// <summary>
        /// Reuses the Delete key path, so this item moves rows to the basket or deletes them for
        /// good, depending on the mode.
        /// </summary>
        private void удалитьВыделенныеАктыToolStripMenuItem_Click(object sender, EventArgs e)
        {
            dxGridViewNews_KeyUp(sender, new KeyEventArgs(Keys.Delete));
        }
        /// <summary>
        /// First item of contextMenuAct: restores the selected records from the basket in the
        /// Removed view and adds them to favourites in any other view.
        /// </summary>
        private void добавитьВИзбранноеToolStripMenuItem_Click(object sender, EventArgs e)
        {
            foreach (int id in SelectedNewsIds())
            {
                if (_nowMode == NewsType.Removed)
                {
                    DB.RestoreNewsFromBasket(_db, id);
                }
                else
                {
                    DB.MakeNewsFavourite(_db, id);
                }
            }
            FillGridNews();
            MarkAllUnread();
        }
        /// <summary>
        /// IDs of the selected data rows in selection order; group rows (negative handles) are
        /// skipped.
        /// </summary>
        private List<int> SelectedNewsIds()
        {
            List<int> ids = new List<int>();
            foreach (int handle in dxGridViewNews.GetSelectedRows())
            {
                if (handle > -1)
                {
                    ids.Add(Convert.ToInt32(dxGridViewNews.GetRowCellValue(handle, "ID")));
                }
            }
            return ids;
        }
        /// <summary>
        /// рисование дерева
        /// </summary>
        private void treeNews_DrawNode(object sender, DrawTreeNodeEventArgs e)
        {
            if (((e.State & TreeNodeStates.Selected) != 0) || ((e.State & TreeNodeStates.Hot) != 0))
            {
                // A node that is only hot (under the mouse) and not selected gets no custom
                // drawing here.
                if (e.Node.IsSelected)
                {
                    e.DrawDefault = false;
                    using (SolidBrush brush = new SolidBrush(_treeSelectedColor))
                    {
                        e.Graphics.FillRectangle(brush, treeNews.Left, e.Bounds.Top, treeNews.Width, e.Bounds.Height);
                    }

                    Font f = e.Node.NodeFont;
                    // Nodes with no NodeFont of their own fall back to the tree's font.
                    if (f == null) f = ((TreeView)sender).Font;
                    if (e.Node.Nodes.Count != 0)
                    {
                        e.Graphics.DrawImage(imgListFolders.Images["folder_all.png"], e.Bounds.Left + 3, e.Bounds.Top);
                    }
                    else
                    {
                        e.Graphics.DrawImage(imgListFolders.Images["folder_opened.png"], e.Bounds.Left + (treeNews.Indent) + 3, e.Bounds.Top);
                    }

                    // The label is centred vertically. Example: bounds height 16 and font height
                    // 13 give an offset of (16 - 13) / 2 = 1 px with integer division.
                    int h = e.Bounds.Height, fontHeight = f.Height, left;
                    if (e.Node.Nodes.Count != 0)
                    {
                        left = imgListFolders.Images["folder_opened.png"].Width + e.Bounds.Left + 6;
                    }
                    else
                    {
                        left = imgListFolders.Images["folder_opened.png"].Width + e.Bounds.Left + (treeNews.Indent) + 6;
                    }

                    e.Graphics.DrawString(e.Node.Text, f, Brushes.Black, left, (e.Bounds.Top + ((h - fontHeight) / 2)));
                }
            
            }
            else
            {
                e.DrawDefault = true;
            }
            
        }

        /// <summary>
        /// Switches to the favourites view, highlights its button and shows the first record. The
        /// tree selection is not changed.
        /// </summary>
        private void btnFavourite_Click(object sender, EventArgs e)
        {
            _nowMode = NewsType.Favourite;
            UnmarkAllButtons();
            MarkButtonFavourite();
            SelectZeroGridRow();
            if (dxGridViewNews.RowCount > 0)
            {
                int id = -1;
                int.TryParse(dxGridViewNews.GetRowCellValue(0, "ID").ToString(), out id);
                if (id != -1)
                {
                    contentWB1.DocumentText = Utils.ReplaceCurDirInDescription(DB.GetDescriptionById(_db, id));
                }
            }
        }

        /// <summary>
        /// Switches to the basket view, where FillGridNews drops grouping and the star column.
        /// </summary>
        private void btnCart_Click(object sender, EventArgs e)
        {
            _nowMode = NewsType.Removed;
            UnmarkAllButtons();
            
             MarkButtonBasket();
            SelectZeroGridRow();
            if (dxGridViewNews.RowCount > 0)
            {
                int id = -1;
                int.TryParse(dxGridViewNews.GetRowCellValue(0, "ID").ToString(), out id);
                if (id != -1)
                {
                    contentWB1.DocumentText = Utils.ReplaceCurDirInDescription(DB.GetDescriptionById(_db, id));
                }
            }
        }
        /// <summary>
        /// Shows editor messages, stored as the RedactionMessages group, with the Redaction button
        /// highlighted.
        /// </summary>
        private void btnRedaction_Click(object sender, EventArgs e)
        {
            _nowMode = NewsType.Redaction;
            UnmarkAllButtons();
            
            MarkButtonMessages();
            SelectZeroGridRow();
            if (dxGridViewNews.RowCount > 0)
            {
                int id = -1;
                int.TryParse(dxGridViewNews.GetRowCellValue(0, "ID").ToString(), out id);
                if (id != -1)
                {
                    contentWB1.DocumentText = Utils.ReplaceCurDirInDescription(DB.GetDescriptionById(_db, id));
                }
            }
        }

        /// <summary>
        /// Treats the bar value as a percentage of the page height. Example: _actHeight 2000 and
        /// NewValue 25 give ScrollTop (2000 / 100) * 25 = 500.
        /// </summary>
        void scrollBar_Scroll(object sender, ScrollEventArgs e)
        {
            if (!_scroll)
            {
                contentWB1.Document.Body.ScrollTop = (int)(((double)_actHeight / 100) * e.NewValue);
            }
            _scroll = false;
        }
        void scrollBar_MouseWheel(object sender, MouseEventArgs e)
        {
            // One wheel notch is 120 delta units and moves the bar 5 units. A downward turn has
            // negative delta, e.g. -240 gives -2 notches and raises Value by 10.
            int notches = e.Delta / 120;
            scrollBar.Value -= (notches * 5);
        }

        /// <summary>
        /// Shows a balloon for 15 seconds. Exactly one new message with a known id shows that
        /// message's title; more than one shows a generic "You have unread messages"; otherwise the
        /// text is empty. A worker thread then resets the counters after 15 seconds.
        /// </summary>
        private void ShowTrayNotification()
        {
            string message = String.Empty;

            if (_editorMessagesNewCount == 1 && _lastLoadedMessageId != 0)
            {
                message = DB.GetTitleById(_db, _lastLoadedMessageId);
            }
            else if (_editorMessagesNewCount > 1)
            {
                message = "У вас есть непрочитанные сообщения";
            }

            notifyIconNA.ShowBalloonTip(15000, "Нормативные акты", message, ToolTipIcon.Info);
            _alreadyCleared = false;
            // The reset runs on its own thread so the UI thread is not blocked during the
            // 15-second wait.
            Thread th = new Thread(new ThreadStart(ClearNewMessagesAfterTime));
            th.Start();
        }
        private void ClearNewMessagesAfterTime()
        {
            // Same length as the balloon timeout above; the counters reset only if _alreadyCleared
            // is still false when the wait ends.
            System.Threading.Thread.Sleep(15000);
            if (!_alreadyCleared)
            {
                _editorMessagesNewCount = 0;
                _lastLoadedMessageId = 0;
            }
        }

        private void notifyIconNA_BalloonTipClicked(object sender, EventArgs e)
        {
            
        }

        private void RSSReader_FormClosed(object sender, FormClosedEventArgs e)
        {
            // Hides the tray icon when the form closes, so it is removed from the notification
            // area and not left behind.
            notifyIconNA.Visible = false;
        }


        /// <summary>
        /// Enlarges the text by one step. A leading &lt;small&gt; wrapper is removed if present;
        /// otherwise the whole text is wrapped in &lt;big&gt;. At most four &lt;big&gt; tags in the
        /// whole text are allowed. Example: "&lt;small&gt;x&lt;/small&gt;" becomes "x", and "x"
        /// becomes "&lt;big&gt;x&lt;/big&gt;".
        /// </summary>
        private void buttonFontPlus_Click(object sender, EventArgs e)
        {
            if (Utils.CountOccurrences(contentWB1.DocumentText, "<big>") < 4)
            {
                bool isSmall = false;
                if (contentWB1.DocumentText.Contains("<small>") && contentWB1.DocumentText.IndexOf("<small>") == 0)
                {
                    if (contentWB1.DocumentText.Contains("</small>"))
                    {
                        // Drops the first 7 characters and the last 8, the lengths of "<small>"
                        // and "</small>".
                        string s = contentWB1.DocumentText.Remove(0, "<small>".Length);
                        contentWB1.DocumentText = s.Remove(s.Length - "</small>".Length, "</small>".Length);
                        isSmall = true;
                    }
                }
                if (!isSmall)
                {
                    contentWB1.DocumentText = String.Format("{0}{1}{2}", "<big>", contentWB1.DocumentText, "</big>");
                }
            }
        }
        /// <summary>
        /// Mirror of buttonFontPlus_Click: removes a leading &lt;big&gt; wrapper or wraps the text
        /// in &lt;small&gt;. It stops once the text contains two &lt;small&gt; tags.
        /// </summary>
        private void buttonFontMinus_Click(object sender, EventArgs e)
        {
            if (Utils.CountOccurrences(contentWB1.DocumentText, "<small>") < 2)
            {
                bool isBig = false;
                if (contentWB1.DocumentText.Contains("<big>") && contentWB1.DocumentText.IndexOf("<big>") == 0)
                {
                    if (contentWB1.DocumentText.Contains("</big>"))
                    {
                        string s = contentWB1.DocumentText.Remove(0, "<big>".Length);
                        contentWB1.DocumentText = s.Remove(s.Length - "</big>".Length, "</big>".Length);
                        isBig = true;
                    }
                }
                if (!isBig)
                {
                    contentWB1.DocumentText = String.Format("{0}{1}{2}", "<small>", contentWB1.DocumentText, "</small>");
                }
            }
        }

        /// <summary>
        /// Measures the page height again whenever the browser navigates, so the scroll-bar mapping
        /// matches the current document.
        /// </summary>
        private void contentWB1_Navigated(object sender, WebBrowserNavigatedEventArgs e)
        {
            contentWB1.Document.Body.ScrollIntoView(false);
            _actHeight = contentWB1.Document.Body.ScrollRectangle.Height;
            contentWB1.Document.Body.ScrollIntoView(true);
        }

        /// <summary>
        /// After each page loads, subscribes to the page window's scroll events and, when the page
        /// has an element with id buyLink (as in the license messages), attaches it to the purchase
        /// wizard.
        /// </summary>
        private void contentWB1_DocumentCompleted(object sender, WebBrowserDocumentCompletedEventArgs e)
        {
            _windowEvents = (HTMLWindowEvents2_Event)contentWB1.Document.Window.DomWindow;
            _windowEvents.onscroll += new HTMLWindowEvents2_onscrollEventHandler(windowEvents_onscroll);
            HtmlElement buyLink = contentWB1.Document.GetElementById("buyLink");
            if (buyLink != null)
            {
                buyLink.Click += new HtmlElementEventHandler(WebLink_Click);
            }
        }

        /// <summary>
        /// Moves the custom bar when the page is scrolled directly, as a percentage of _actHeight.
        /// While ScrollTop is no more than the browser height, only ScrollTop counts. Beyond that
        /// the visible height is added, so the bar reaches 100 at the bottom. Example: _actHeight
        /// 2000 and height 400: ScrollTop 300 gives 15, and ScrollTop 1600 gives (1600 + 400) /
        /// 2000 * 100 = 100.
        /// </summary>
        private void windowEvents_onscroll(IHTMLEventObj pEvtObj)
        {
            if (_scroll)
            {
                if (contentWB1.Document.Body.ScrollTop <= contentWB1.Height)
                {
                    scrollBar.Value = (int)(((double)contentWB1.Document.Body.ScrollTop / _actHeight) * 100);
                }
                else
                {
                    scrollBar.Value = (int)(((double)(contentWB1.Document.Body.ScrollTop + contentWB1.Height) / _actHeight) * 100);
                }
            }
            // Set here so the next bar-driven page scroll is recognised; see the _scroll field.
            _scroll = true;
        }
        private void WebLink_Click(object sender, HtmlElementEventArgs e)
        {
            ShowBuyForm();
        }

        private void btnPrint_Click(object sender, EventArgs e)
        {
            // The preview is offered only when the grid has rows.
            if (dxGridViewNews.RowCount > 0)
            {
                contentWB1.ShowPrintPreviewDialog();
            }
        }

        private void btnSearch_Click(object sender, EventArgs e)
        {
            SearchRealization();
        }
        private void txtSearch_KeyUp(object sender, KeyEventArgs e)
        {
            if (e.KeyData == Keys.Return)
            {
                SearchRealization();
            }
        }

        /// <summary>
        /// Runs a phrase search unless the box is empty or shows the placeholder. The phrase is
        /// trimmed and runs of spaces are collapsed, e.g. "a   b" becomes "a b". It is then written
        /// back to the box, because FillGridNews reads the query from txtSearch.Text.
        /// </summary>
        private void SearchRealization()
        {
            if (!String.IsNullOrEmpty(txtSearch.Text) && txtSearch.Text != "Найти")
            {
                UnmarkAllButtons();
                _nowMode = NewsType.FoundByPhrase;
                Cursor.Current = Cursors.WaitCursor;

                string search = txtSearch.Text;
                search = search.Trim();
                // Replace is repeated because one pass turns three spaces into two; the loop ends
                // only when no double space remains.
                while (search.Contains("  "))
                {
                    search = search.Replace("  ", " ");
                }
                txtSearch.Text = search;

                SelectZeroGridRow();
                Cursor.Current = Cursors.Default;
                // Focus and caret return to the end of the text so the user can refine the query.
                txtSearch.Focus();
                txtSearch.SelectionStart = txtSearch.TextLength;
                txtSearch.SelectionLength = 0;
            }
        }

        /// <summary>
        /// Clears the search, puts back the placeholder and shows all documents with the root node
        /// selected. The grid is filled once by SelectZeroGridRow and again after the counts are
        /// refreshed.
        /// </summary>
        private void btnCancelSearch_Click(object sender, EventArgs e)
        {
            txtSearch.Text = "Найти";
            txtSearch.ForeColor = Color.Gray;
            Cursor.Current = Cursors.WaitCursor;
            _nowMode = NewsType.All;
            try
            {
                treeNews.ExpandAll();
                treeNews.SelectedNode = treeNews.Nodes[0];
            }
            catch
            {
            }
            SelectZeroGridRow();
            MarkAllUnread();
            FillGridNews();
            Cursor.Current = Cursors.Default;
        }
        private void buttonBuy_Click(object sender, EventArgs e)
        {
            ShowBuyForm();
        }
        /// <summary>
        /// Builds a new modal BuyForm each time. It opens at step 1 with Month and Sberbank
        /// preselected. Each later step replaces the form's only child control and attaches the
        /// handlers for moving forward and back.
        /// </summary>
        private void ShowBuyForm()
        {
            _buyForm = new BuyForm();
            Step1 step1 = new Step1(Buy.LicensePeriod.Month, Buy.PayMethod.Sberbank);
            _buyForm.Text = "Шаг 1";
            _buyForm.Controls.Add(step1);
            step1.OnStep2Clicked += new Step1.Step1Handler(buyStep1_OnStep2Clicked);
            _buyForm.ShowDialog();
        }

        private void buyStep1_OnStep2Clicked(Buy.LicensePeriod licPeriod, Buy.PayMethod payMethod)
        {
            // Stored so the step-2 and step-3 back buttons can rebuild earlier steps with the same
            // choices.
            _licPeriod = licPeriod;
            _payMethod = payMethod;
            Step2 step2 = new Step2(_payMethod, _licPeriod);
            step2.OnBackToStep1Click += new Step2.ToStepHandler(buyStep2_OnBackToStep1Click);
            step2.ToStep3Click += new Step2.ToStep3Handler(buyStep2_ToStep3Click);
            _buyForm.Text = "Шаг 2";
            _buyForm.Controls.Clear();
            _buyForm.Controls.Add(step2);
        }
        private void buyStep2_OnBackToStep1Click()
        {
            Step1 step1 = new Step1(_licPeriod, _payMethod);
            step1.OnStep2Clicked += new Step1.Step1Handler(buyStep1_OnStep2Clicked);
            _buyForm.Text = "Шаг 1";
            _buyForm.Controls.Clear();
            _buyForm.Controls.Add(step1);
        }
        /// <summary>
        /// Step 3 receives the check id from step 2 plus two codes. The period code is 1 for Year
        /// and 2 for any other period. The method code is 1 for Qiwi, 2 for Sberbank and 3 for
        /// Check. Any other pay method adds nothing and leaves the form empty.
        /// </summary>
        private void buyStep2_ToStep3Click(int checkId)
        {
            _buyForm.Text = "Шаг 3";
            _buyForm.Controls.Clear();
            int lpt;
            if (_licPeriod == Buy.LicensePeriod.Year)
            {
                lpt = 1;
            }
            else
            {
                lpt = 2;
            }
            switch (_payMethod)
            {
                case Buy.PayMethod.Qiwi:
                    Step3 qiwi = new Step3(checkId, 1, lpt);
                    qiwi.OnBackToStep2Click += new Step3.ToStepHandler(buyStep3_OnBackToStep2Click);
                    _buyForm.Controls.Add(qiwi);
                    break;
                case Buy.PayMethod.Sberbank:
                    Step3 sberbank = new Step3(checkId, 2, lpt);
                    sberbank.OnBackToStep2Click += new Step3.ToStepHandler(buyStep3_OnBackToStep2Click);
                    _buyForm.Controls.Add(sberbank);
                    break;
                case Buy.PayMethod.Check:
                    Step3 check = new Step3(checkId, 3, lpt);
                    check.OnBackToStep2Click += new Step3.ToStepHandler(buyStep3_OnBackToStep2Click);
                    _buyForm.Controls.Add(check);
                    break;
            }
        }

        private void buyStep3_OnBackToStep2Click()
        {
            Step2 step2 = new Step2(_payMethod, _licPeriod);
            step2.OnBackToStep1Click += new Step2.ToStepHandler(buyStep2_OnBackToStep1Click);
            step2.ToStep3Click += new Step2.ToStep3Handler(buyStep2_ToStep3Click);
            _buyForm.Text = "Шаг 2";
            _buyForm.Controls.Clear();
            _buyForm.Controls.Add(step2);
        }

        private void btnInformation_Click(object sender, EventArgs e)
        {
            InformationForm informationForm = new InformationForm();
            informationForm.ShowDialog();
        }
        private void btnSendMessage_Click(object sender, EventArgs e)
        {
            SendMessageForm sendMessageForm = new SendMessageForm();
            sendMessageForm.ShowDialog();
        }

        /// <summary>
        /// Puts all three bottom buttons and their backgrounds into the unchecked look. Each Mark*
        /// method below then highlights one button, so they must be called after this one.
        /// </summary>
        private void UnmarkAllButtons()
        {
            pictFavouriteBack.BackgroundImage = global::RSSReader.Properties.Resources.btn_back_center;
            btnFavourite.BackgroundImage = global::RSSReader.Properties.Resources.favourite_button1;
            pictBasketBack.BackgroundImage = global::RSSReader.Properties.Resources.btn_back_center;
            btnBasket.BackgroundImage = global::RSSReader.Properties.Resources.cart_button;
            pictMessagesBack.BackgroundImage = global::RSSReader.Properties.Resources.btn_back_center;
            btnRedaction.BackgroundImage = global::RSSReader.Properties.Resources.redaction_button;
            lblCountMsgsFromEditors.Image = global::RSSReader.Properties.Resources.btn_back_center;
        }
        private void MarkButtonFavourite()
        {
            pictFavouriteBack.BackgroundImage = global::RSSReader.Properties.Resources.btn_back_center_checked;
            btnFavourite.BackgroundImage = global::RSSReader.Properties.Resources.favourite_button_checked;
        }
        private void MarkButtonBasket()
        {
            pictBasketBack.BackgroundImage = global::RSSReader.Properties.Resources.btn_back_center_checked;
            btnBasket.BackgroundImage = global::RSSReader.Properties.Resources.cart_button_checked;
        }
        /// <summary>
        /// Also swaps the image behind the unread-count label so it matches the highlighted
        /// Redaction button.
        /// </summary>
        private void MarkButtonMessages()
        {
            pictMessagesBack.BackgroundImage = global::RSSReader.Properties.Resources.btn_back_center_checked;
            btnRedaction.BackgroundImage = global::RSSReader.Properties.Resources.redaction_button_checked;
            lblCountMsgsFromEditors.Image = global::RSSReader.Properties.Resources.btn_back_center_checked;
        }

        /// <summary>
        /// Saves the whole grid layout on each column-width change; RSSReader_Load reads it back.
        /// </summary>
        private void dxGridViewNews_ColumnWidthChanged(object sender, ColumnEventArgs e)
        {
            dxGridViewNews.SaveLayoutToXml(String.Format("{0}\\{1}", Directory.GetCurrentDirectory(), gridLayout));
        }

        /// <summary>
        /// Both splitter handlers save both distances, right splitter first, matching the order
        /// RSSReader_Load restores them in.
        /// </summary>
        private void splitContainerRight_SplitterMoved(object sender, SplitterEventArgs e)
        {
            if (_formWasLoaded)
            {
                Utils.SaveAreasLayoutToFile(splitContainerRight.SplitterDistance, splitContainerLeft.SplitterDistance, String.Format("{0}\\{1}", Directory.GetCurrentDirectory(), areasLayout));
            }
        }

        private void splitContainerLeft_SplitterMoved(object sender, SplitterEventArgs e)
        {
            if (_formWasLoaded)
            {
                Utils.SaveAreasLayoutToFile(splitContainerRight.SplitterDistance, splitContainerLeft.SplitterDistance, String.Format("{0}\\{1}", Directory.GetCurrentDirectory(), areasLayout));
            }
        }
    }
}
