namespace RSSReader
{
    partial class RSSReader1
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(RSSReader1));
            System.Windows.Forms.TreeNode treeNode1 = new System.Windows.Forms.TreeNode("Федеральные законы. Указы", 1, 2);
            System.Windows.Forms.TreeNode treeNode2 = new System.Windows.Forms.TreeNode("Постановления правительства", 1, 2);
            System.Windows.Forms.TreeNode treeNode3 = new System.Windows.Forms.TreeNode("Приказы министерства", 1, 2);
            System.Windows.Forms.TreeNode treeNode4 = new System.Windows.Forms.TreeNode("Письма министерства", 1, 2);
            System.Windows.Forms.TreeNode treeNode5 = new System.Windows.Forms.TreeNode("Судебные решения", 1, 2);
            System.Windows.Forms.TreeNode treeNode6 = new System.Windows.Forms.TreeNode("Информационные письма", 1, 2);
            System.Windows.Forms.TreeNode treeNode7 = new System.Windows.Forms.TreeNode("Все документы", new System.Windows.Forms.TreeNode[] {
            treeNode1,
            treeNode2,
            treeNode3,
            treeNode4,
            treeNode5,
            treeNode6});
            DevExpress.XtraGrid.GridLevelNode gridLevelNode1 = new DevExpress.XtraGrid.GridLevelNode();
            this.pnlTop = new System.Windows.Forms.Panel();
            this.pictTopRight = new System.Windows.Forms.PictureBox();
            this.pictTopLeft = new System.Windows.Forms.PictureBox();
            this.lblToday = new System.Windows.Forms.Label();
            this.btnClose = new System.Windows.Forms.Button();
            this.btnExpand = new System.Windows.Forms.Button();
            this.btnCollapse = new System.Windows.Forms.Button();
            this.pictTitle = new System.Windows.Forms.PictureBox();
            this.pictEagle = new System.Windows.Forms.PictureBox();
            this.pictUpper = new System.Windows.Forms.PictureBox();
            this.pnlBottom = new System.Windows.Forms.Panel();
            this.btnBuy = new System.Windows.Forms.Button();
            this.pictBottomRight = new System.Windows.Forms.PictureBox();
            this.pictBottomLeft = new System.Windows.Forms.PictureBox();
            this.btnSendMessage = new System.Windows.Forms.Button();
            this.label1 = new System.Windows.Forms.Label();
            this.lblCopyright2 = new System.Windows.Forms.Label();
            this.lblCopyright1 = new System.Windows.Forms.Label();
            this.btnInformation = new System.Windows.Forms.Button();
            this.pictBuy = new System.Windows.Forms.PictureBox();
            this.pnlCenter = new System.Windows.Forms.Panel();
            this.splitContainerRight = new System.Windows.Forms.SplitContainer();
            this.splitContainerLeft = new System.Windows.Forms.SplitContainer();
            this.treeNews = new BufferedTreeView();
            this.imgListFolders = new System.Windows.Forms.ImageList(this.components);
            this.pnlLeftBottom = new System.Windows.Forms.Panel();
            this.lblCountMsgsFromEditors = new System.Windows.Forms.Label();
            this.btnFavourite = new System.Windows.Forms.Button();
            this.btnBasket = new System.Windows.Forms.Button();
            this.btnRedaction = new System.Windows.Forms.Button();
            this.pictFavouriteBack = new System.Windows.Forms.PictureBox();
            this.pictBasketBack = new System.Windows.Forms.PictureBox();
            this.pictMessagesBack = new System.Windows.Forms.PictureBox();
            this.pnlLeftTop = new System.Windows.Forms.Panel();
            this.btnUpdate = new System.Windows.Forms.Button();
            this.pictureBox13 = new System.Windows.Forms.PictureBox();
            this.pictureBox1 = new System.Windows.Forms.PictureBox();
            this.dxGridNews = new DevExpress.XtraGrid.GridControl();
            this.dxGridViewNews = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.layoutView1 = new DevExpress.XtraGrid.Views.Layout.LayoutView();
            this.pnlSearchCenterTop = new System.Windows.Forms.Panel();
            this.btnCancelSearch = new System.Windows.Forms.Button();
            this.btnSearch = new System.Windows.Forms.Button();
            this.txtSearch = new System.Windows.Forms.TextBox();
            this.scrollBar = new CustomScrollBar.ScrollBarEx();
            this.contentWB1 = new System.Windows.Forms.WebBrowser();
            this.pnlRightTop = new System.Windows.Forms.Panel();
            this.btnPrint = new System.Windows.Forms.Button();
            this.btnFontMinus = new System.Windows.Forms.Button();
            this.btnFontPlus = new System.Windows.Forms.Button();
            this.imgListStars = new System.Windows.Forms.ImageList(this.components);
            this.notifyIconNA = new System.Windows.Forms.NotifyIcon(this.components);
            this.contextMenuAct = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.добавитьВИзбранноеToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.удалитьВыделенныеАктыToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.contextMenu = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.restoreSubMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.timerUpdate = new System.Windows.Forms.Timer(this.components);
            this.printDocument = new System.Drawing.Printing.PrintDocument();
            this.toolTipButton = new System.Windows.Forms.ToolTip(this.components);
            this.pnlTop.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pictTopRight)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pictTopLeft)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pictTitle)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pictEagle)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pictUpper)).BeginInit();
            this.pnlBottom.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pictBottomRight)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pictBottomLeft)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pictBuy)).BeginInit();
            this.pnlCenter.SuspendLayout();
            this.splitContainerRight.Panel1.SuspendLayout();
            this.splitContainerRight.Panel2.SuspendLayout();
            this.splitContainerRight.SuspendLayout();
            this.splitContainerLeft.Panel1.SuspendLayout();
            this.splitContainerLeft.Panel2.SuspendLayout();
            this.splitContainerLeft.SuspendLayout();
            this.pnlLeftBottom.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pictFavouriteBack)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pictBasketBack)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pictMessagesBack)).BeginInit();
            this.pnlLeftTop.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox13)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dxGridNews)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dxGridViewNews)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutView1)).BeginInit();
            this.pnlSearchCenterTop.SuspendLayout();
            this.pnlRightTop.SuspendLayout();
            this.contextMenuAct.SuspendLayout();
            this.contextMenu.SuspendLayout();
            this.SuspendLayout();
            // 
            // pnlTop
            // 
            this.pnlTop.Controls.Add(this.pictTopRight);
            this.pnlTop.Controls.Add(this.pictTopLeft);
            this.pnlTop.Controls.Add(this.lblToday);
            this.pnlTop.Controls.Add(this.btnClose);
            this.pnlTop.Controls.Add(this.btnExpand);
            this.pnlTop.Controls.Add(this.btnCollapse);
            this.pnlTop.Controls.Add(this.pictTitle);
            this.pnlTop.Controls.Add(this.pictEagle);
            this.pnlTop.Controls.Add(this.pictUpper);
            this.pnlTop.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlTop.Location = new System.Drawing.Point(3, 3);
            this.pnlTop.Name = "pnlTop";
            this.pnlTop.Size = new System.Drawing.Size(1167, 103);
            this.pnlTop.TabIndex = 0;
            // 
            // pictTopRight
            // 
            this.pictTopRight.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.pictTopRight.BackColor = System.Drawing.Color.FromArgb(107, 8, 8);
            this.pictTopRight.BackgroundImage = global::RSSReader.Properties.Resources.top_right1;
            this.pictTopRight.Location = new System.Drawing.Point(1163, 0);
            this.pictTopRight.Name = "pictTopRight";
            this.pictTopRight.Size = new System.Drawing.Size(6, 6);
            this.pictTopRight.TabIndex = 44;
            this.pictTopRight.TabStop = false;
            // 
            // pictTopLeft
            // 
            this.pictTopLeft.BackColor = System.Drawing.Color.FromArgb(107, 8, 8);
            this.pictTopLeft.BackgroundImage = global::RSSReader.Properties.Resources.top_left;
            this.pictTopLeft.Location = new System.Drawing.Point(-1, 0);
            this.pictTopLeft.Name = "pictTopLeft";
            this.pictTopLeft.Size = new System.Drawing.Size(6, 6);
            this.pictTopLeft.TabIndex = 45;
            this.pictTopLeft.TabStop = false;
            // 
            // lblToday
            // 
            this.lblToday.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.lblToday.BackColor = System.Drawing.Color.Transparent;
            this.lblToday.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.lblToday.ForeColor = System.Drawing.Color.Pink;
            this.lblToday.Image = global::RSSReader.Properties.Resources.last_updated_background;
            this.lblToday.Location = new System.Drawing.Point(985, 78);
            this.lblToday.Name = "lblToday";
            this.lblToday.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.lblToday.Size = new System.Drawing.Size(179, 13);
            this.lblToday.TabIndex = 26;
            this.lblToday.Text = "Обновлено";
            this.lblToday.TextAlign = System.Drawing.ContentAlignment.TopRight;
            // 
            // btnClose
            // 
            this.btnClose.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.btnClose.BackgroundImage = global::RSSReader.Properties.Resources.btn_close;
            this.btnClose.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None;
            this.btnClose.FlatAppearance.BorderSize = 0;
            this.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnClose.Location = new System.Drawing.Point(1117, 0);
            this.btnClose.Name = "btnClose";
            this.btnClose.Size = new System.Drawing.Size(36, 24);
            this.btnClose.TabIndex = 25;
            this.btnClose.Text = "`";
            this.btnClose.UseVisualStyleBackColor = true;
            this.btnClose.Click += new System.EventHandler(this.btnClose_Click);
            // 
            // btnExpand
            // 
            this.btnExpand.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.btnExpand.BackgroundImage = global::RSSReader.Properties.Resources.btn_expand;
            this.btnExpand.FlatAppearance.BorderSize = 0;
            this.btnExpand.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnExpand.Location = new System.Drawing.Point(1082, 0);
            this.btnExpand.Name = "btnExpand";
            this.btnExpand.Size = new System.Drawing.Size(35, 24);
            this.btnExpand.TabIndex = 23;
            this.btnExpand.UseVisualStyleBackColor = true;
            this.btnExpand.Click += new System.EventHandler(this.btnExpand_Click);
            // 
            // btnCollapse
            // 
            this.btnCollapse.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.btnCollapse.BackgroundImage = global::RSSReader.Properties.Resources.btn_collapse;
            this.btnCollapse.FlatAppearance.BorderSize = 0;
            this.btnCollapse.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnCollapse.Location = new System.Drawing.Point(1044, 0);
            this.btnCollapse.Name = "btnCollapse";
            this.btnCollapse.Size = new System.Drawing.Size(38, 24);
            this.btnCollapse.TabIndex = 22;
            this.btnCollapse.UseVisualStyleBackColor = true;
            this.btnCollapse.Click += new System.EventHandler(this.btnCollapse_Click);
            // 
            // pictTitle
            // 
            this.pictTitle.BackgroundImage = global::RSSReader.Properties.Resources.title;
            this.pictTitle.Location = new System.Drawing.Point(40, 0);
            this.pictTitle.Name = "pictTitle";
            this.pictTitle.Size = new System.Drawing.Size(368, 103);
            this.pictTitle.TabIndex = 10;
            this.pictTitle.TabStop = false;
            this.pictTitle.MouseDown += new System.Windows.Forms.MouseEventHandler(this.pictUpper_MouseDown);
            // 
            // pictEagle
            // 
            this.pictEagle.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.pictEagle.BackgroundImage = global::RSSReader.Properties.Resources.eagle_background;
            this.pictEagle.Location = new System.Drawing.Point(623, 0);
            this.pictEagle.Name = "pictEagle";
            this.pictEagle.Size = new System.Drawing.Size(352, 106);
            this.pictEagle.TabIndex = 11;
            this.pictEagle.TabStop = false;
            this.pictEagle.MouseDown += new System.Windows.Forms.MouseEventHandler(this.pictUpper_MouseDown);
            // 
            // pictUpper
            // 
            this.pictUpper.BackgroundImage = global::RSSReader.Properties.Resources.upper_background;
            this.pictUpper.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pictUpper.Location = new System.Drawing.Point(0, 0);
            this.pictUpper.Name = "pictUpper";
            this.pictUpper.Size = new System.Drawing.Size(1167, 103);
            this.pictUpper.TabIndex = 6;
            this.pictUpper.TabStop = false;
            this.pictUpper.MouseDown += new System.Windows.Forms.MouseEventHandler(this.pictUpper_MouseDown);
            // 
            // pnlBottom
            // 
            this.pnlBottom.BackColor = System.Drawing.Color.FromArgb(224, 224, 224);
            this.pnlBottom.Controls.Add(this.btnBuy);
            this.pnlBottom.Controls.Add(this.pictBottomRight);
            this.pnlBottom.Controls.Add(this.pictBottomLeft);
            this.pnlBottom.Controls.Add(this.btnSendMessage);
            this.pnlBottom.Controls.Add(this.label1);
            this.pnlBottom.Controls.Add(this.lblCopyright2);
            this.pnlBottom.Controls.Add(this.lblCopyright1);
            this.pnlBottom.Controls.Add(this.btnInformation);
            this.pnlBottom.Controls.Add(this.pictBuy);
            this.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.pnlBottom.Location = new System.Drawing.Point(3, 539);
            this.pnlBottom.Name = "pnlBottom";
            this.pnlBottom.Size = new System.Drawing.Size(1167, 89);
            this.pnlBottom.TabIndex = 0;
            // 
            // btnBuy
            // 
            this.btnBuy.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.btnBuy.Image = global::RSSReader.Properties.Resources.btn;
            this.btnBuy.Location = new System.Drawing.Point(591, 23);
            this.btnBuy.Name = "btnBuy";
            this.btnBuy.Size = new System.Drawing.Size(155, 42);
            this.btnBuy.TabIndex = 44;
            this.btnBuy.UseVisualStyleBackColor = true;
            this.btnBuy.Click += new System.EventHandler(this.buttonBuy_Click);
            // 
            // pictBottomRight
            // 
            this.pictBottomRight.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.pictBottomRight.BackColor = System.Drawing.Color.Transparent;
            this.pictBottomRight.BackgroundImage = global::RSSReader.Properties.Resources.bottom_right;
            this.pictBottomRight.Location = new System.Drawing.Point(1163, 85);
            this.pictBottomRight.Name = "pictBottomRight";
            this.pictBottomRight.Size = new System.Drawing.Size(6, 6);
            this.pictBottomRight.TabIndex = 43;
            this.pictBottomRight.TabStop = false;
            // 
            // pictBottomLeft
            // 
            this.pictBottomLeft.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.pictBottomLeft.BackColor = System.Drawing.Color.Transparent;
            this.pictBottomLeft.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("pictBottomLeft.BackgroundImage")));
            this.pictBottomLeft.Location = new System.Drawing.Point(-2, 85);
            this.pictBottomLeft.Name = "pictBottomLeft";
            this.pictBottomLeft.Size = new System.Drawing.Size(6, 6);
            this.pictBottomLeft.TabIndex = 42;
            this.pictBottomLeft.TabStop = false;
            // 
            // btnSendMessage
            // 
            this.btnSendMessage.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnSendMessage.BackColor = System.Drawing.Color.FromArgb(224, 224, 224);
            this.btnSendMessage.BackgroundImage = global::RSSReader.Properties.Resources.btn_send_message1;
            this.btnSendMessage.FlatAppearance.BorderSize = 0;
            this.btnSendMessage.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnSendMessage.Location = new System.Drawing.Point(1138, 65);
            this.btnSendMessage.Name = "btnSendMessage";
            this.btnSendMessage.Size = new System.Drawing.Size(21, 17);
            this.btnSendMessage.TabIndex = 28;
            this.btnSendMessage.UseVisualStyleBackColor = false;
            this.btnSendMessage.Click += new System.EventHandler(this.btnSendMessage_Click);
            // 
            // label1
            // 
            this.label1.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.label1.AutoSize = true;
            this.label1.BackColor = System.Drawing.Color.FromArgb(224, 224, 224);
            this.label1.Font = new System.Drawing.Font("Microsoft Sans Serif", 6.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(204)));
            this.label1.ForeColor = System.Drawing.Color.Gray;
            this.label1.Location = new System.Drawing.Point(1033, 40);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(107, 12);
            this.label1.TabIndex = 26;
            this.label1.Text = "© Все права защищены";
            // 
            // lblCopyright2
            // 
            this.lblCopyright2.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.lblCopyright2.AutoSize = true;
            this.lblCopyright2.BackColor = System.Drawing.Color.FromArgb(224, 224, 224);
            this.lblCopyright2.Font = new System.Drawing.Font("Microsoft Sans Serif", 6.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(204)));
            this.lblCopyright2.ForeColor = System.Drawing.Color.Gray;
            this.lblCopyright2.Location = new System.Drawing.Point(1055, 23);
            this.lblCopyright2.Name = "lblCopyright2";
            this.lblCopyright2.Size = new System.Drawing.Size(86, 12);
            this.lblCopyright2.TabIndex = 25;
            this.lblCopyright2.Text = "ПИ № ФС77-27066";
            // 
            // lblCopyright1
            // 
            this.lblCopyright1.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.lblCopyright1.AutoSize = true;
            this.lblCopyright1.BackColor = System.Drawing.Color.FromArgb(224, 224, 224);
            this.lblCopyright1.Font = new System.Drawing.Font("Microsoft Sans Serif", 6.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(204)));
            this.lblCopyright1.ForeColor = System.Drawing.Color.Gray;
            this.lblCopyright1.Location = new System.Drawing.Point(983, 10);
            this.lblCopyright1.Name = "lblCopyright1";
            this.lblCopyright1.Size = new System.Drawing.Size(157, 12);
            this.lblCopyright1.TabIndex = 24;
            this.lblCopyright1.Text = "Свидетельство о регистрации СМИ";
            // 
            // btnInformation
            // 
            this.btnInformation.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnInformation.BackColor = System.Drawing.Color.FromArgb(224, 224, 224);
            this.btnInformation.FlatAppearance.BorderSize = 0;
            this.btnInformation.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnInformation.Image = ((System.Drawing.Image)(resources.GetObject("btnInformation.Image")));
            this.btnInformation.Location = new System.Drawing.Point(1120, 63);
            this.btnInformation.Name = "btnInformation";
            this.btnInformation.Size = new System.Drawing.Size(12, 18);
            this.btnInformation.TabIndex = 27;
            this.btnInformation.UseVisualStyleBackColor = false;
            this.btnInformation.Click += new System.EventHandler(this.btnInformation_Click);
            // 
            // pictBuy
            // 
            this.pictBuy.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.pictBuy.BackgroundImage = global::RSSReader.Properties.Resources.NA;
            this.pictBuy.Location = new System.Drawing.Point(8, 6);
            this.pictBuy.Name = "pictBuy";
            this.pictBuy.Size = new System.Drawing.Size(759, 76);
            this.pictBuy.TabIndex = 13;
            this.pictBuy.TabStop = false;
            // 
            // pnlCenter
            // 
            this.pnlCenter.Controls.Add(this.splitContainerRight);
            this.pnlCenter.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlCenter.Location = new System.Drawing.Point(3, 106);
            this.pnlCenter.Name = "pnlCenter";
            this.pnlCenter.Size = new System.Drawing.Size(1167, 433);
            this.pnlCenter.TabIndex = 0;
            // 
            // splitContainerRight
            // 
            this.splitContainerRight.BackColor = System.Drawing.Color.FromArgb(224, 224, 224);
            this.splitContainerRight.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.splitContainerRight.Dock = System.Windows.Forms.DockStyle.Fill;
            this.splitContainerRight.Location = new System.Drawing.Point(0, 0);
            this.splitContainerRight.Name = "splitContainerRight";
            this.splitContainerRight.Panel1.Controls.Add(this.splitContainerLeft);
            this.splitContainerRight.Panel2.Controls.Add(this.scrollBar);
            this.splitContainerRight.Panel2.Controls.Add(this.contentWB1);
            this.splitContainerRight.Panel2.Controls.Add(this.pnlRightTop);
            this.splitContainerRight.Size = new System.Drawing.Size(1167, 433);
            this.splitContainerRight.SplitterDistance = 854;
            this.splitContainerRight.TabIndex = 0;
            this.splitContainerRight.SplitterMoved += new System.Windows.Forms.SplitterEventHandler(this.splitContainerRight_SplitterMoved);
            // 
            // splitContainerLeft
            // 
            this.splitContainerLeft.BackColor = System.Drawing.Color.FromArgb(224, 224, 224);
            this.splitContainerLeft.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.splitContainerLeft.Dock = System.Windows.Forms.DockStyle.Fill;
            this.splitContainerLeft.FixedPanel = System.Windows.Forms.FixedPanel.Panel1;
            this.splitContainerLeft.Location = new System.Drawing.Point(0, 0);
            this.splitContainerLeft.Name = "splitContainerLeft";
            this.splitContainerLeft.Panel1.Controls.Add(this.treeNews);
            this.splitContainerLeft.Panel1.Controls.Add(this.pnlLeftBottom);
            this.splitContainerLeft.Panel1.Controls.Add(this.pnlLeftTop);
            this.splitContainerLeft.Panel2.Controls.Add(this.dxGridNews);
            this.splitContainerLeft.Panel2.Controls.Add(this.pnlSearchCenterTop);
            this.splitContainerLeft.Size = new System.Drawing.Size(854, 433);
            this.splitContainerLeft.SplitterDistance = 248;
            this.splitContainerLeft.TabIndex = 1;
            this.splitContainerLeft.SplitterMoved += new System.Windows.Forms.SplitterEventHandler(this.splitContainerLeft_SplitterMoved);
            // 
            // treeNews
            // 
            this.treeNews.BackColor = System.Drawing.SystemColors.Window;
            this.treeNews.Dock = System.Windows.Forms.DockStyle.Fill;
            this.treeNews.ForeColor = System.Drawing.Color.Black;
            this.treeNews.HideSelection = false;
            this.treeNews.HotTracking = true;
            this.treeNews.ImageIndex = 0;
            this.treeNews.ImageList = this.imgListFolders;
            this.treeNews.Location = new System.Drawing.Point(0, 39);
            this.treeNews.Name = "treeNews";
            treeNode1.ImageIndex = 1;
            treeNode1.Name = "DocLaws";
            treeNode1.SelectedImageIndex = 2;
            treeNode1.Text = "Федеральные законы. Указы";
            treeNode2.ImageIndex = 1;
            treeNode2.Name = "DocGovernment";
            treeNode2.SelectedImageIndex = 2;
            treeNode2.Text = "Постановления правительства";
            treeNode3.ImageIndex = 1;
            treeNode3.Name = "DocOrders";
            treeNode3.SelectedImageIndex = 2;
            treeNode3.Text = "Приказы министерства";
            treeNode4.ImageIndex = 1;
            treeNode4.Name = "DocLetters";
            treeNode4.SelectedImageIndex = 2;
            treeNode4.Text = "Письма министерства";
            treeNode5.ImageIndex = 1;
            treeNode5.Name = "DocJud";
            treeNode5.SelectedImageIndex = 2;
            treeNode5.Text = "Судебные решения";
            treeNode6.ImageIndex = 1;
            treeNode6.Name = "DocInfo";
            treeNode6.SelectedImageIndex = 2;
            treeNode6.Text = "Информационные письма";
            treeNode7.ImageIndex = 0;
            treeNode7.Name = "Documents";
            treeNode7.Text = "Все документы";
            this.treeNews.Nodes.AddRange(new System.Windows.Forms.TreeNode[] {
            treeNode7});
            this.treeNews.Scrollable = false;
            this.treeNews.SelectedImageIndex = 0;
            this.treeNews.ShowLines = false;
            this.treeNews.ShowPlusMinus = false;
            this.treeNews.Size = new System.Drawing.Size(244, 287);
            this.treeNews.TabIndex = 3;
            this.treeNews.DrawNode += new System.Windows.Forms.DrawTreeNodeEventHandler(this.treeNews_DrawNode);
            this.treeNews.NodeMouseClick += new System.Windows.Forms.TreeNodeMouseClickEventHandler(this.treeNews_NodeMouseClick);
            this.treeNews.MouseDown += new System.Windows.Forms.MouseEventHandler(this.treeNews_MouseDown);
            this.treeNews.MouseUp += new System.Windows.Forms.MouseEventHandler(this.treeNews_MouseUp);
            // 
            // imgListFolders
            // 
            this.imgListFolders.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imgListFolders.ImageStream")));
            this.imgListFolders.TransparentColor = System.Drawing.Color.Transparent;
            this.imgListFolders.Images.SetKeyName(0, "folder_all.png");
            this.imgListFolders.Images.SetKeyName(1, "folder_closed.png");
            this.imgListFolders.Images.SetKeyName(2, "folder_opened.png");
            // 
            // pnlLeftBottom
            // 
            this.pnlLeftBottom.Controls.Add(this.lblCountMsgsFromEditors);
            this.pnlLeftBottom.Controls.Add(this.btnFavourite);
            this.pnlLeftBottom.Controls.Add(this.btnBasket);
            this.pnlLeftBottom.Controls.Add(this.btnRedaction);
            this.pnlLeftBottom.Controls.Add(this.pictFavouriteBack);
            this.pnlLeftBottom.Controls.Add(this.pictBasketBack);
            this.pnlLeftBottom.Controls.Add(this.pictMessagesBack);
            this.pnlLeftBottom.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.pnlLeftBottom.Location = new System.Drawing.Point(0, 326);
            this.pnlLeftBottom.Name = "pnlLeftBottom";
            this.pnlLeftBottom.Size = new System.Drawing.Size(244, 103);
            this.pnlLeftBottom.TabIndex = 2;
            // 
            // lblCountMsgsFromEditors
            // 
            this.lblCountMsgsFromEditors.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.lblCountMsgsFromEditors.AutoSize = true;
            this.lblCountMsgsFromEditors.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(204)));
            this.lblCountMsgsFromEditors.ForeColor = System.Drawing.Color.FromArgb(192, 0, 0);
            this.lblCountMsgsFromEditors.Image = global::RSSReader.Properties.Resources.btn_back_center;
            this.lblCountMsgsFromEditors.Location = new System.Drawing.Point(195, 80);
            this.lblCountMsgsFromEditors.Name = "lblCountMsgsFromEditors";
            this.lblCountMsgsFromEditors.Size = new System.Drawing.Size(41, 13);
            this.lblCountMsgsFromEditors.TabIndex = 33;
            this.lblCountMsgsFromEditors.Text = "label2";
            // 
            // btnFavourite
            // 
            this.btnFavourite.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.btnFavourite.BackgroundImage = global::RSSReader.Properties.Resources.favourite_button1;
            this.btnFavourite.FlatAppearance.BorderSize = 0;
            this.btnFavourite.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnFavourite.Location = new System.Drawing.Point(1, 2);
            this.btnFavourite.Name = "btnFavourite";
            this.btnFavourite.Size = new System.Drawing.Size(180, 32);
            this.btnFavourite.TabIndex = 32;
            this.btnFavourite.UseVisualStyleBackColor = true;
            this.btnFavourite.Click += new System.EventHandler(this.btnFavourite_Click);
            // 
            // btnBasket
            // 
            this.btnBasket.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.btnBasket.BackgroundImage = global::RSSReader.Properties.Resources.cart_button;
            this.btnBasket.FlatAppearance.BorderSize = 0;
            this.btnBasket.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnBasket.Location = new System.Drawing.Point(0, 36);
            this.btnBasket.Name = "btnBasket";
            this.btnBasket.Size = new System.Drawing.Size(180, 32);
            this.btnBasket.TabIndex = 31;
            this.btnBasket.UseVisualStyleBackColor = true;
            this.btnBasket.Click += new System.EventHandler(this.btnCart_Click);
            // 
            // btnRedaction
            // 
            this.btnRedaction.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.btnRedaction.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.btnRedaction.BackgroundImage = global::RSSReader.Properties.Resources.redaction_button3;
            this.btnRedaction.FlatAppearance.BorderSize = 0;
            this.btnRedaction.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnRedaction.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnRedaction.Location = new System.Drawing.Point(0, 70);
            this.btnRedaction.Name = "btnRedaction";
            this.btnRedaction.Size = new System.Drawing.Size(189, 32);
            this.btnRedaction.TabIndex = 30;
            this.btnRedaction.UseVisualStyleBackColor = true;
            this.btnRedaction.Click += new System.EventHandler(this.btnRedaction_Click);
            // 
            // pictFavouriteBack
            // 
            this.pictFavouriteBack.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.pictFavouriteBack.BackgroundImage = global::RSSReader.Properties.Resources.btn_back_center;
            this.pictFavouriteBack.Location = new System.Drawing.Point(0, 1);
            this.pictFavouriteBack.Name = "pictFavouriteBack";
            this.pictFavouriteBack.Size = new System.Drawing.Size(244, 35);
            this.pictFavouriteBack.TabIndex = 29;
            this.pictFavouriteBack.TabStop = false;
            // 
            // pictBasketBack
            // 
            this.pictBasketBack.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.pictBasketBack.BackgroundImage = global::RSSReader.Properties.Resources.btn_back_center;
            this.pictBasketBack.Location = new System.Drawing.Point(0, 35);
            this.pictBasketBack.Name = "pictBasketBack";
            this.pictBasketBack.Size = new System.Drawing.Size(244, 35);
            this.pictBasketBack.TabIndex = 28;
            this.pictBasketBack.TabStop = false;
            // 
            // pictMessagesBack
            // 
            this.pictMessagesBack.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.pictMessagesBack.BackgroundImage = global::RSSReader.Properties.Resources.btn_back_center;
            this.pictMessagesBack.Location = new System.Drawing.Point(0, 69);
            this.pictMessagesBack.Name = "pictMessagesBack";
            this.pictMessagesBack.Size = new System.Drawing.Size(244, 35);
            this.pictMessagesBack.TabIndex = 27;
            this.pictMessagesBack.TabStop = false;
            // 
            // pnlLeftTop
            // 
            this.pnlLeftTop.Controls.Add(this.btnUpdate);
            this.pnlLeftTop.Controls.Add(this.pictureBox13);
            this.pnlLeftTop.Controls.Add(this.pictureBox1);
            this.pnlLeftTop.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlLeftTop.Location = new System.Drawing.Point(0, 0);
            this.pnlLeftTop.Name = "pnlLeftTop";
            this.pnlLeftTop.Size = new System.Drawing.Size(244, 39);
            this.pnlLeftTop.TabIndex = 1;
            // 
            // btnUpdate
            // 
            this.btnUpdate.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.btnUpdate.BackColor = System.Drawing.Color.FromArgb(225, 225, 231);
            this.btnUpdate.BackgroundImage = global::RSSReader.Properties.Resources.documents_bcground1;
            this.btnUpdate.FlatAppearance.BorderSize = 0;
            this.btnUpdate.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnUpdate.Image = global::RSSReader.Properties.Resources.update_button;
            this.btnUpdate.Location = new System.Drawing.Point(174, 6);
            this.btnUpdate.Name = "btnUpdate";
            this.btnUpdate.Size = new System.Drawing.Size(70, 26);
            this.btnUpdate.TabIndex = 26;
            this.btnUpdate.UseVisualStyleBackColor = false;
            this.btnUpdate.Click += new System.EventHandler(this.btnUpdate_Click);
            // 
            // pictureBox13
            // 
            this.pictureBox13.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.pictureBox13.BackColor = System.Drawing.Color.FromArgb(225, 225, 231);
            this.pictureBox13.BackgroundImage = global::RSSReader.Properties.Resources.documents_bcground;
            this.pictureBox13.Location = new System.Drawing.Point(119, 3);
            this.pictureBox13.Name = "pictureBox13";
            this.pictureBox13.Size = new System.Drawing.Size(124, 33);
            this.pictureBox13.TabIndex = 28;
            this.pictureBox13.TabStop = false;
            // 
            // pictureBox1
            // 
            this.pictureBox1.BackgroundImage = global::RSSReader.Properties.Resources.documents_folder;
            this.pictureBox1.Location = new System.Drawing.Point(0, 3);
            this.pictureBox1.Name = "pictureBox1";
            this.pictureBox1.Size = new System.Drawing.Size(119, 33);
            this.pictureBox1.TabIndex = 27;
            this.pictureBox1.TabStop = false;
            // 
            // dxGridNews
            // 
            this.dxGridNews.Dock = System.Windows.Forms.DockStyle.Fill;
            this.dxGridNews.EmbeddedNavigator.Appearance.BackColor = System.Drawing.Color.White;
            this.dxGridNews.EmbeddedNavigator.Appearance.Options.UseBackColor = true;
            gridLevelNode1.RelationName = "Level1";
            this.dxGridNews.LevelTree.Nodes.AddRange(new DevExpress.XtraGrid.GridLevelNode[] {
            gridLevelNode1});
            this.dxGridNews.Location = new System.Drawing.Point(0, 28);
            this.dxGridNews.MainView = this.dxGridViewNews;
            this.dxGridNews.Name = "dxGridNews";
            this.dxGridNews.Size = new System.Drawing.Size(598, 401);
            this.dxGridNews.TabIndex = 5;
            this.dxGridNews.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.dxGridViewNews,
            this.layoutView1});
            // 
            // dxGridViewNews
            // 
            this.dxGridViewNews.GridControl = this.dxGridNews;
            this.dxGridViewNews.Name = "dxGridViewNews";
            this.dxGridViewNews.OptionsBehavior.KeepFocusedRowOnUpdate = false;
            this.dxGridViewNews.OptionsCustomization.AllowColumnMoving = false;
            this.dxGridViewNews.OptionsCustomization.AllowFilter = false;
            this.dxGridViewNews.OptionsCustomization.AllowQuickHideColumns = false;
            this.dxGridViewNews.OptionsNavigation.AutoMoveRowFocus = false;
            this.dxGridViewNews.OptionsSelection.MultiSelect = true;
            this.dxGridViewNews.RowClick += new DevExpress.XtraGrid.Views.Grid.RowClickEventHandler(this.dxGridViewNews_RowClick);
            this.dxGridViewNews.RowCellClick += new DevExpress.XtraGrid.Views.Grid.RowCellClickEventHandler(this.dxGridViewNews_RowCellClick);
            this.dxGridViewNews.CustomDrawGroupRow += new DevExpress.XtraGrid.Views.Base.RowObjectCustomDrawEventHandler(this.dxGridViewNews_CustomDrawGroupRow);
            this.dxGridViewNews.ColumnWidthChanged += new DevExpress.XtraGrid.Views.Base.ColumnEventHandler(this.dxGridViewNews_ColumnWidthChanged);
            this.dxGridViewNews.KeyUp += new System.Windows.Forms.KeyEventHandler(this.dxGridViewNews_KeyUp);
            // 
            // layoutView1
            // 
            this.layoutView1.GridControl = this.dxGridNews;
            this.layoutView1.Name = "layoutView1";
            this.layoutView1.TemplateCard = null;
            // 
            // pnlSearchCenterTop
            // 
            this.pnlSearchCenterTop.Controls.Add(this.btnCancelSearch);
            this.pnlSearchCenterTop.Controls.Add(this.btnSearch);
            this.pnlSearchCenterTop.Controls.Add(this.txtSearch);
            this.pnlSearchCenterTop.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlSearchCenterTop.Location = new System.Drawing.Point(0, 0);
            this.pnlSearchCenterTop.Name = "pnlSearchCenterTop";
            this.pnlSearchCenterTop.Size = new System.Drawing.Size(598, 28);
            this.pnlSearchCenterTop.TabIndex = 0;
            // 
            // btnCancelSearch
            // 
            this.btnCancelSearch.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.btnCancelSearch.BackColor = System.Drawing.Color.White;
            this.btnCancelSearch.FlatAppearance.BorderSize = 0;
            this.btnCancelSearch.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnCancelSearch.Image = ((System.Drawing.Image)(resources.GetObject("btnCancelSearch.Image")));
            this.btnCancelSearch.Location = new System.Drawing.Point(550, 5);
            this.btnCancelSearch.Name = "btnCancelSearch";
            this.btnCancelSearch.Size = new System.Drawing.Size(18, 18);
            this.btnCancelSearch.TabIndex = 10;
            this.btnCancelSearch.UseVisualStyleBackColor = false;
            this.btnCancelSearch.Click += new System.EventHandler(this.btnCancelSearch_Click);
            // 
            // btnSearch
            // 
            this.btnSearch.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.btnSearch.BackgroundImage = global::RSSReader.Properties.Resources.zoom;
            this.btnSearch.FlatAppearance.BorderSize = 0;
            this.btnSearch.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnSearch.Location = new System.Drawing.Point(569, 5);
            this.btnSearch.Name = "btnSearch";
            this.btnSearch.Size = new System.Drawing.Size(20, 18);
            this.btnSearch.TabIndex = 9;
            this.btnSearch.UseVisualStyleBackColor = true;
            this.btnSearch.Click += new System.EventHandler(this.btnSearch_Click);
            // 
            // txtSearch
            // 
            this.txtSearch.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.txtSearch.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(204)));
            this.txtSearch.ForeColor = System.Drawing.Color.Gray;
            this.txtSearch.Location = new System.Drawing.Point(3, 3);
            this.txtSearch.Name = "txtSearch";
            this.txtSearch.Size = new System.Drawing.Size(588, 22);
            this.txtSearch.TabIndex = 8;
            this.txtSearch.Text = "Найти";
            this.txtSearch.Click += new System.EventHandler(this.txtSearch_Click);
            this.txtSearch.KeyUp += new System.Windows.Forms.KeyEventHandler(this.txtSearch_KeyUp);
            this.txtSearch.Leave += new System.EventHandler(this.txtSearch_Leave);
            // 
            // scrollBar
            // 
            this.scrollBar.Dock = System.Windows.Forms.DockStyle.Right;
            this.scrollBar.Location = new System.Drawing.Point(286, 32);
            this.scrollBar.Name = "scrollBar";
            this.scrollBar.Size = new System.Drawing.Size(19, 397);
            this.scrollBar.TabIndex = 4;
            this.scrollBar.Scroll += new System.Windows.Forms.ScrollEventHandler(this.scrollBar_Scroll);
            // 
            // contentWB1
            // 
            this.contentWB1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.contentWB1.Location = new System.Drawing.Point(0, 32);
            this.contentWB1.MinimumSize = new System.Drawing.Size(20, 20);
            this.contentWB1.Name = "contentWB1";
            this.contentWB1.Size = new System.Drawing.Size(305, 397);
            this.contentWB1.TabIndex = 3;
            this.contentWB1.DocumentCompleted += new System.Windows.Forms.WebBrowserDocumentCompletedEventHandler(this.contentWB1_DocumentCompleted);
            this.contentWB1.Navigated += new System.Windows.Forms.WebBrowserNavigatedEventHandler(this.contentWB1_Navigated);
            // 
            // pnlRightTop
            // 
            this.pnlRightTop.BackColor = System.Drawing.Color.FromArgb(225, 225, 231);
            this.pnlRightTop.Controls.Add(this.btnPrint);
            this.pnlRightTop.Controls.Add(this.btnFontMinus);
            this.pnlRightTop.Controls.Add(this.btnFontPlus);
            this.pnlRightTop.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlRightTop.Location = new System.Drawing.Point(0, 0);
            this.pnlRightTop.Name = "pnlRightTop";
            this.pnlRightTop.Size = new System.Drawing.Size(305, 32);
            this.pnlRightTop.TabIndex = 0;
            // 
            // btnPrint
            // 
            this.btnPrint.BackColor = System.Drawing.Color.Transparent;
            this.btnPrint.FlatAppearance.BorderSize = 0;
            this.btnPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnPrint.Image = ((System.Drawing.Image)(resources.GetObject("btnPrint.Image")));
            this.btnPrint.Location = new System.Drawing.Point(83, 3);
            this.btnPrint.Name = "btnPrint";
            this.btnPrint.Size = new System.Drawing.Size(27, 25);
            this.btnPrint.TabIndex = 7;
            this.btnPrint.UseVisualStyleBackColor = false;
            this.btnPrint.Click += new System.EventHandler(this.btnPrint_Click);
            // 
            // btnFontMinus
            // 
            this.btnFontMinus.BackColor = System.Drawing.Color.Transparent;
            this.btnFontMinus.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center;
            this.btnFontMinus.FlatAppearance.BorderSize = 0;
            this.btnFontMinus.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnFontMinus.Image = global::RSSReader.Properties.Resources.font_minus_button;
            this.btnFontMinus.Location = new System.Drawing.Point(36, 3);
            this.btnFontMinus.Name = "btnFontMinus";
            this.btnFontMinus.Size = new System.Drawing.Size(27, 25);
            this.btnFontMinus.TabIndex = 6;
            this.btnFontMinus.UseVisualStyleBackColor = false;
            this.btnFontMinus.Click += new System.EventHandler(this.buttonFontMinus_Click);
            // 
            // btnFontPlus
            // 
            this.btnFontPlus.BackColor = System.Drawing.Color.Transparent;
            this.btnFontPlus.FlatAppearance.BorderSize = 0;
            this.btnFontPlus.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnFontPlus.Image = global::RSSReader.Properties.Resources.font_plus_button;
            this.btnFontPlus.Location = new System.Drawing.Point(6, 3);
            this.btnFontPlus.Name = "btnFontPlus";
            this.btnFontPlus.Size = new System.Drawing.Size(27, 25);
            this.btnFontPlus.TabIndex = 5;
            this.btnFontPlus.UseVisualStyleBackColor = false;
            this.btnFontPlus.Click += new System.EventHandler(this.buttonFontPlus_Click);
            // 
            // imgListStars
            // 
            this.imgListStars.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imgListStars.ImageStream")));
            this.imgListStars.TransparentColor = System.Drawing.Color.Transparent;
            this.imgListStars.Images.SetKeyName(0, "star_yellow.gif");
            this.imgListStars.Images.SetKeyName(1, "star_gray.gif");
            // 
            // notifyIconNA
            // 
            this.notifyIconNA.Icon = ((System.Drawing.Icon)(resources.GetObject("notifyIconNA.Icon")));
            this.notifyIconNA.Text = "Нормативные акты";
            this.notifyIconNA.Visible = true;
            // 
            // contextMenuAct
            // 
            this.contextMenuAct.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.добавитьВИзбранноеToolStripMenuItem,
            this.удалитьВыделенныеАктыToolStripMenuItem});
            this.contextMenuAct.Name = "contextMenuAct";
            this.contextMenuAct.Size = new System.Drawing.Size(307, 48);
            // 
            // добавитьВИзбранноеToolStripMenuItem
            // 
            this.добавитьВИзбранноеToolStripMenuItem.Name = "добавитьВИзбранноеToolStripMenuItem";
            this.добавитьВИзбранноеToolStripMenuItem.Size = new System.Drawing.Size(306, 22);
            this.добавитьВИзбранноеToolStripMenuItem.Text = "Добавить выделенные акты в \"Избранное\"";
            this.добавитьВИзбранноеToolStripMenuItem.Click += new System.EventHandler(this.добавитьВИзбранноеToolStripMenuItem_Click);
            // 
            // удалитьВыделенныеАктыToolStripMenuItem
            // 
            this.удалитьВыделенныеАктыToolStripMenuItem.Name = "удалитьВыделенныеАктыToolStripMenuItem";
            this.удалитьВыделенныеАктыToolStripMenuItem.Size = new System.Drawing.Size(306, 22);
            this.удалитьВыделенныеАктыToolStripMenuItem.Text = "Удалить выделенные акты";
            this.удалитьВыделенныеАктыToolStripMenuItem.Click += new System.EventHandler(this.удалитьВыделенныеАктыToolStripMenuItem_Click);
            // 
            // contextMenu
            // 
            this.contextMenu.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.restoreSubMenuItem});
            this.contextMenu.Name = "BasketContextMenu";
            this.contextMenu.Size = new System.Drawing.Size(156, 26);
            // 
            // restoreSubMenuItem
            // 
            this.restoreSubMenuItem.Name = "restoreSubMenuItem";
            this.restoreSubMenuItem.Size = new System.Drawing.Size(155, 22);
            this.restoreSubMenuItem.Text = "Восстановить";
            this.restoreSubMenuItem.Click += new System.EventHandler(this.restoreSubMenuItem_Click);
            // 
            // timerUpdate
            // 
            this.timerUpdate.Enabled = true;
            this.timerUpdate.Interval = 10800000;
            this.timerUpdate.Tick += new System.EventHandler(this.timerUpdate_Tick);
            // 
            // RSSReader1
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.FromArgb(156, 77, 74);
            this.ClientSize = new System.Drawing.Size(1173, 631);
            this.Controls.Add(this.pnlCenter);
            this.Controls.Add(this.pnlBottom);
            this.Controls.Add(this.pnlTop);
            this.DoubleBuffered = true;
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MinimumSize = new System.Drawing.Size(970, 390);
            this.Name = "RSSReader1";
            this.Padding = new System.Windows.Forms.Padding(3);
            this.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Нормативные акты для бухгалтера";
            this.Load += new System.EventHandler(this.RSSReader_Load);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.RSSReader_FormClosed);
            this.pnlTop.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.pictTopRight)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pictTopLeft)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pictTitle)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pictEagle)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pictUpper)).EndInit();
            this.pnlBottom.ResumeLayout(false);
            this.pnlBottom.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pictBottomRight)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pictBottomLeft)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pictBuy)).EndInit();
            this.pnlCenter.ResumeLayout(false);
            this.splitContainerRight.Panel1.ResumeLayout(false);
            this.splitContainerRight.Panel2.ResumeLayout(false);
            this.splitContainerRight.ResumeLayout(false);
            this.splitContainerLeft.Panel1.ResumeLayout(false);
            this.splitContainerLeft.Panel2.ResumeLayout(false);
            this.splitContainerLeft.ResumeLayout(false);
            this.pnlLeftBottom.ResumeLayout(false);
            this.pnlLeftBottom.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pictFavouriteBack)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pictBasketBack)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pictMessagesBack)).EndInit();
            this.pnlLeftTop.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox13)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dxGridNews)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dxGridViewNews)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutView1)).EndInit();
            this.pnlSearchCenterTop.ResumeLayout(false);
            this.pnlSearchCenterTop.PerformLayout();
            this.pnlRightTop.ResumeLayout(false);
            this.contextMenuAct.ResumeLayout(false);
            this.contextMenu.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        private System.Windows.Forms.Panel pnlTop;
        private System.Windows.Forms.Panel pnlBottom;
        private System.Windows.Forms.Panel pnlCenter;
        private System.Windows.Forms.PictureBox pictUpper;
        private System.Windows.Forms.PictureBox pictTitle;
        private System.Windows.Forms.PictureBox pictEagle;
        private System.Windows.Forms.Button btnExpand;
        private System.Windows.Forms.Button btnCollapse;
        private System.Windows.Forms.Button btnClose;
        private System.Windows.Forms.PictureBox pictBuy;
        private System.Windows.Forms.Button btnSendMessage;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Label lblCopyright2;
        private System.Windows.Forms.Label lblCopyright1;
        private System.Windows.Forms.Button btnInformation;
        private System.Windows.Forms.SplitContainer splitContainerRight;
        private System.Windows.Forms.SplitContainer splitContainerLeft;
        private System.Windows.Forms.Panel pnlSearchCenterTop;
        private DevExpress.XtraGrid.GridControl dxGridNews;
        private DevExpress.XtraGrid.Views.Grid.GridView dxGridViewNews;
        private DevExpress.XtraGrid.Views.Layout.LayoutView layoutView1;
        private System.Windows.Forms.Button btnCancelSearch;
        private System.Windows.Forms.Button btnSearch;
        private System.Windows.Forms.TextBox txtSearch;
        private System.Windows.Forms.Panel pnlLeftBottom;
        private System.Windows.Forms.Panel pnlLeftTop;
        private System.Windows.Forms.Panel pnlRightTop;
        private System.Windows.Forms.Button btnUpdate;
        private System.Windows.Forms.PictureBox pictureBox13;
        private System.Windows.Forms.PictureBox pictureBox1;
        private System.Windows.Forms.Label lblCountMsgsFromEditors;
        private System.Windows.Forms.Button btnFavourite;
        private System.Windows.Forms.Button btnBasket;
        private System.Windows.Forms.Button btnRedaction;
        private System.Windows.Forms.PictureBox pictFavouriteBack;
        private System.Windows.Forms.PictureBox pictBasketBack;
        private System.Windows.Forms.PictureBox pictMessagesBack;
        private BufferedTreeView treeNews;
        private System.Windows.Forms.ImageList imgListFolders;
        private System.Windows.Forms.Label lblToday;
        private System.Windows.Forms.Button btnPrint;
        private System.Windows.Forms.Button btnFontMinus;
        private System.Windows.Forms.Button btnFontPlus;
        private CustomScrollBar.ScrollBarEx scrollBar;
        private System.Windows.Forms.WebBrowser contentWB1;
        private System.Windows.Forms.PictureBox pictBottomLeft;
        private System.Windows.Forms.PictureBox pictTopLeft;
        private System.Windows.Forms.PictureBox pictTopRight;
        private System.Windows.Forms.PictureBox pictBottomRight;
        private System.Windows.Forms.ImageList imgListStars;
        private System.Windows.Forms.Button btnBuy;
        private System.Windows.Forms.NotifyIcon notifyIconNA;
        private System.Windows.Forms.ContextMenuStrip contextMenuAct;
        private System.Windows.Forms.ToolStripMenuItem добавитьВИзбранноеToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem удалитьВыделенныеАктыToolStripMenuItem;
        private System.Windows.Forms.ContextMenuStrip contextMenu;
        private System.Windows.Forms.ToolStripMenuItem restoreSubMenuItem;
        private System.Windows.Forms.Timer timerUpdate;
        private System.Drawing.Printing.PrintDocument printDocument;
        private System.Windows.Forms.ToolTip toolTipButton;
    }
}
