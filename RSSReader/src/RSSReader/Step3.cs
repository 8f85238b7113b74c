/*
 * Shows the page that ends an order, and the constructor's payment method decides which controls
 * appear on it. Method 1 shows a pay button, which builds a query string from stored settings and
 * hands it to the shell. Methods 2 and 3 show a download button instead. The download handler
 * picks one of four Excel templates from the orders folder beside the executable, by period and
 * method, and copies it to a path the user chooses. It then opens the copy in a visible Excel
 * instance, writes settings values, today's date and the order number into fixed cells, saves and
 * quits. Going back is left to whoever subscribes to OnBackToStep2Click, while close and minimise
 * act on the parent form.
 */
namespace RSSReader {
    using RSSReader.Properties;
    using System;
    using System.ComponentModel;
    using System.Diagnostics;
    using System.Drawing;
    using System.IO;
    using System.Reflection;
    using System.Windows.Forms;
    using Sheets = Microsoft.Office.Interop.Excel.Sheets;
    using Workbook = Microsoft.Office.Interop.Excel.Workbook;
    using Workbooks = Microsoft.Office.Interop.Excel.Workbooks;
    using Worksheet = Microsoft.Office.Interop.Excel.Worksheet;

    /// <summary>
    /// The order, method and period come only from the constructor, and these private fields are
    /// written nowhere else, so showing another order needs a new instance.
    /// </summary>
    public class Step3 : UserControl {
        private Button btnBack;
        private Button btnClose;
        private Button btnCollapse;
        private IContainer components;
        private Button DownloadButton;
        /// <summary>
        /// Path of the most recently written copy, set just before Excel opens it; it starts empty
        /// and is overwritten on every download.
        /// </summary>
        private string ExFile = string.Empty;
        private Label label1;
        private Label label2;
        private Label label4;
        private Label label5;
        private Label label6;
        private Label label7;
        private Label label8;
        private Label label9;
        private Label lblOrderInfo;
        /// <summary>
        /// 2 selects the receipt templates when downloading, and any other value that reaches the
        /// download handler selects the invoice templates.
        /// </summary>
        private int _method;
        private int _order;
        /// <summary>
        /// 1 selects the yearly templates and query string, and every other value, 0 included,
        /// falls to the monthly ones.
        /// </summary>
        private int _period;
        private Label OrderLabel;
        private Button PayButton;
        private PictureBox pictBottomLeft;
        private PictureBox pictBottomRight;
        private PictureBox pictLeft;
        private PictureBox pictRight;
        private PictureBox pictStep;
        private PictureBox pictTopLeft;
        private PictureBox pictUpper;
        private PictureBox pictureBox1;
        private PictureBox pictureBox2;
        private SaveFileDialog saveFileDialog1;
        private PictureBox pictTopRight;

        /// <summary>
        /// Raised by the back button with no arguments, so the host must subscribe before the
        /// control is shown.
        /// </summary>
        public event ToStepHandler OnBackToStep2Click;

        public Step3(int orderNumber, int method, int period) {
            this._order = orderNumber;
            this._method = method;
            this._period = period;
            // Runs before the visibility switches below, because those controls do not exist until
            // it has created them.
            this.InitializeComponent();
            // Only methods 1, 2 and 3 change visibility; for any other value these five controls
            // keep the designer default and all stay visible.
            if (method == 2) {
                this.lblOrderInfo.Visible = true;
                this.DownloadButton.Visible = true;
                this.label2.Visible = false;
                this.label7.Visible = false;
                this.PayButton.Visible = false;
            }
            // Method 1 is the only case that shows PayButton with its two caption labels and hides
            // the download pair.
            if (method == 1) {
                this.lblOrderInfo.Visible = false;
                this.DownloadButton.Visible = false;
                this.label2.Visible = true;
                this.label7.Visible = true;
                this.PayButton.Visible = true;
            }
            if (method == 3) {
                this.lblOrderInfo.Visible = true;
                this.DownloadButton.Visible = true;
                this.label2.Visible = false;
                this.label7.Visible = false;
                this.PayButton.Visible = false;
            }
            // Zero keeps the designer caption without a number; any other value, negatives
            // included, is inserted, so 42 gives a caption ending in "№ 42 оформлен.".
            if (orderNumber != 0) {
                this.label1.Text = string.Format("Спасибо. Ваш заказ № {0} оформлен.", orderNumber);
            }
        }

        /// <summary>
        /// Leaves the actual navigation to the subscriber, since this control holds no reference to
        /// the previous step.
        /// </summary>
        private void btnBack_Click(object sender, EventArgs e) {
            this.OnBackToStep2Click();
        }

        /// <summary>
        /// Assumes the control sits directly on a Form, because it closes whatever Form its Parent
        /// is.
        /// </summary>
        private void btnClose_Click(object sender, EventArgs e) {
            (base.Parent as Form).Close();
        }

        /// <summary>
        /// Minimises the parent Form rather than hiding the control, on the same assumption that
        /// Parent is a Form.
        /// </summary>
        private void btnCollapse_Click(object sender, EventArgs e) {
            (base.Parent as Form).WindowState = FormWindowState.Minimized;
        }

        /// <summary>
        /// All four branches follow one sequence: ask for a target path, copy the template there,
        /// open it in a new visible Excel instance, fill cells on the first worksheet, save and
        /// quit. Cancelling the dialog writes no file and starts no Excel.
        /// </summary>
        private void DownloadButton_Click(object sender, EventArgs e) 
        {
            if (this._period == 1)
            {
                // Receipt templates fill three pairs of cells and prefix the order number with a
                // caption, while invoice templates fill three single cells and store the bare
                // number.
                if (this._method == 2)
                {
                    SaveFileDialog dialog = new SaveFileDialog();
                    dialog.FileName = "Квитанция для оплаты 'Нормативные акты' " + "на год";
                    dialog.DefaultExt = ".xls";
                    dialog.Filter = "Excel books 97-2003 (.xls)|*.xls";
                    DialogResult result = dialog.ShowDialog();
                    if (result == DialogResult.OK)
                    {
                        // Cuts the executable path at its last directory separator, leaving its folder, so
                        // templates are found next to the program whatever the current directory
                        // is.
                        string folder = System.Windows.Forms.Application.ExecutablePath;
                        folder = folder.Substring(0, folder.LastIndexOf(Path.DirectorySeparatorChar));
                        string destFileName = dialog.FileName;
                        // Overwrite is on, so an existing file at the chosen path is replaced
                        // without a further prompt; the template itself is only read.
                        File.Copy(folder + @"\orders\" + "Квитанция-год.xls", destFileName, true);
                        this.ExFile = destFileName;
                        // A fresh Excel instance starts on every click and is made visible so the
                        // user sees the filled form.
                        Microsoft.Office.Interop.Excel.Application application = new Microsoft.Office.Interop.Excel.ApplicationClass();
                        application.Visible = true;
                        Workbooks workbooks = application.Workbooks;
                        // The fifth and sixth arguments are Excel's open password and
                        // write-reservation password, and the rest are left at Excel's defaults.
                        Workbook workbook = application.Workbooks.Open(this.ExFile, Missing.Value, Missing.Value, Missing.Value, "WORKBOOK_PASSWORD", "WORKBOOK_PASSWORD", Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value , Missing.Value);
                        Sheets sheets = workbook.Worksheets;
                        Worksheet worksheet = (Worksheet) sheets.get_Item(1);
                        // Every value is written twice, to C23 and C9, C13 and C27, B12 and B26,
                        // so both cell groups on the sheet carry the same data.
                        Microsoft.Office.Interop.Excel.Range range = worksheet.get_Range("C23", "C23");
                        range.Value2 = Settings.Default.p4;
                        range = worksheet.get_Range("C9", "C9");
                        range.Value2 = Settings.Default.p4;
                        range = worksheet.get_Range("C13", "C13");
                        // Builds day.month.year with no zero padding, so a single-digit day or
                        // month yields a single digit.
                        range.Value2 = DateTime.Now.Day.ToString() + "." + DateTime.Now.Month.ToString() + "." + DateTime.Now.Year.ToString();
                        range = worksheet.get_Range("C27", "C27");
                        range.Value2 = DateTime.Now.Day.ToString() + "." + DateTime.Now.Month.ToString() + "." + DateTime.Now.Year.ToString();
                        range = worksheet.get_Range("B12", "B12");
                        // Concatenation turns the integer into text, so this cell holds a string
                        // rather than a number.
                        range.Value2 = "Номер заказа: " + this._order;
                        range = worksheet.get_Range("B26", "B26");
                        range.Value2 = "Номер заказа: " + this._order;
                        // Fetches the workbook again as item 1 of this instance's collection,
                        // which is the one this code just opened in it.
                        workbooks = application.Workbooks;
                        workbook = workbooks.get_Item(1);
                        // The written cells exist only inside Excel until Save stores them in the
                        // copied file, so Save must come before Quit.
                        workbook.Save();
                        application.Quit();
                    }
                }
                else
                {
                    SaveFileDialog dialog = new SaveFileDialog();
                    dialog.FileName = "Счет для оплаты 'Нормативные акты' на год";
                    dialog.DefaultExt = ".xls";
                    dialog.Filter = "Excel books 97-2003 (.xls)|*.xls";
                    DialogResult result = dialog.ShowDialog();
                    // Cancelling ends the handler here, before any copy is made or Excel is
                    // started.
                    if (result != DialogResult.OK)
                    {
                        return;
                    }
                    string folder = System.Windows.Forms.Application.ExecutablePath;
                    folder = folder.Substring(0, folder.LastIndexOf(Path.DirectorySeparatorChar));
                    string destFileName = dialog.FileName;
                    File.Copy(folder + @"\orders\" + "Счет-год.xls", destFileName, true);
                    this.ExFile = destFileName;
                    Microsoft.Office.Interop.Excel.Application application = new Microsoft.Office.Interop.Excel.ApplicationClass();
                    application.Visible = true;
                    Workbooks workbooks = application.Workbooks;
                    Workbook workbook = application.Workbooks.Open(this.ExFile, Missing.Value, Missing.Value, Missing.Value, "WORKBOOK_PASSWORD", "WORKBOOK_PASSWORD", Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value);
                    Sheets sheets = workbook.Worksheets;
                    Worksheet worksheet = (Worksheet) sheets.get_Item(1);
                    // Invoice layout: setting p7 goes to C18, the date to D16 and the order number
                    // to B16.
                    Microsoft.Office.Interop.Excel.Range range = worksheet.get_Range("C18", "C18");
                    range.Value2 = Settings.Default.p7;
                    range = worksheet.get_Range("D16", "D16");
                    range.Value2 = DateTime.Now.Day.ToString() + "." + DateTime.Now.Month.ToString() + "." + DateTime.Now.Year.ToString();
                    range = worksheet.get_Range("B16", "B16");
                    // Stored as a number, unlike the receipt branches, which write a captioned
                    // string.
                    range.Value2 = this._order;
                    workbooks = application.Workbooks;
                    workbook = workbooks.get_Item(1);
                    workbook.Save();
                    application.Quit();
                }
            }
            else
            {
                // The monthly branches repeat the yearly ones cell for cell and differ only in the
                // template file and the suggested file name.
                if (this._method == 2)
                {
                    SaveFileDialog dialog = new SaveFileDialog();
                    dialog.FileName = "Квитанция для оплаты 'Нормативные акты' на месяц";
                    dialog.DefaultExt = ".xls";
                    dialog.Filter = "Excel books 97-2003 (.xls)|*.xls";
                    DialogResult result = dialog.ShowDialog();
                    if (result != DialogResult.OK)
                    {
                        return;
                    }
                    string folder = System.Windows.Forms.Application.ExecutablePath;
                    folder = folder.Substring(0, folder.LastIndexOf(Path.DirectorySeparatorChar));
                    string destFileName = dialog.FileName;
                    File.Copy(folder + @"\orders\" + "Квитанция-месяц.xls", destFileName, true);
                    this.ExFile = destFileName;
                    Microsoft.Office.Interop.Excel.Application application = new Microsoft.Office.Interop.Excel.ApplicationClass();
                    application.Visible = true;
                    Workbooks workbooks = application.Workbooks;
                    // Passes the same two password arguments as the yearly receipt branch.
                    Workbook workbook = application.Workbooks.Open(this.ExFile, Missing.Value, Missing.Value, Missing.Value, "WORKBOOK_PASSWORD", "WORKBOOK_PASSWORD", Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value);
                    Sheets sheets = workbook.Worksheets;
                    Worksheet worksheet = (Worksheet) sheets.get_Item(1);
                    Microsoft.Office.Interop.Excel.Range range = worksheet.get_Range("C23", "C23");
                    range.Value2 = Settings.Default.p4;
                    range = worksheet.get_Range("C9", "C9");
                    range.Value2 = Settings.Default.p4;
                    range = worksheet.get_Range("C13", "C13");
                    range.Value2 = DateTime.Now.Day.ToString() + "." + DateTime.Now.Month.ToString() + "." + DateTime.Now.Year.ToString();
                    // C27 gets the same date format built a second time from DateTime.Now, so it
                    // matches C13 unless the day changes between the two reads.
                    range = worksheet.get_Range("C27", "C27");
                    range.Value2 = DateTime.Now.Day.ToString() + "." + DateTime.Now.Month.ToString() + "." + DateTime.Now.Year.ToString();
                    range = worksheet.get_Range("B12", "B12");
                    range.Value2 = "Номер заказа: " + this._order;
                    range = worksheet.get_Range("B26", "B26");
                    range.Value2 = "Номер заказа: " + this._order;
                    workbooks = application.Workbooks;
                    workbook = workbooks.get_Item(1);
                    workbook.Save();
                    application.Quit();
                }
                else
                {
                    SaveFileDialog dialog = new SaveFileDialog();
                    dialog.FileName = "Счет для оплаты 'Нормативные акты' " + "на месяц";
                    dialog.DefaultExt = ".xlsx";
                    dialog.Filter = "Excel books 97-2003 (.xls)|*.xls";
                    DialogResult result = dialog.ShowDialog();
                    if (result != DialogResult.OK)
                    {
                        return;
                    }
                    string folder = System.Windows.Forms.Application.ExecutablePath;
                    folder = folder.Substring(0, folder.LastIndexOf(Path.DirectorySeparatorChar));
                    string destFileName = dialog.FileName;
                    File.Copy(folder + @"\orders\" + "Счет-месяц.xls", destFileName, true);
                    this.ExFile = destFileName;
                    Microsoft.Office.Interop.Excel.Application application = new Microsoft.Office.Interop.Excel.ApplicationClass();
                    application.Visible = true;
                    application.UserControl = true;
                    Workbooks workbooks = application.Workbooks;
                    // Unlike the other three branches, this Open call passes no password
                    // arguments.
                    Workbook workbook = application.Workbooks.Open(this.ExFile, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value);
                    Sheets sheets = workbook.Worksheets;
                    Worksheet worksheet = (Worksheet) sheets.get_Item(1);
                    Microsoft.Office.Interop.Excel.Range range = worksheet.get_Range("C18", "C18");
                    range.Value2 = Settings.Default.p7;
                    range = worksheet.get_Range("D16", "D16");
                    range.Value2 = DateTime.Now.Day.ToString() + "." + DateTime.Now.Month.ToString() + "." + DateTime.Now.Year.ToString();
                    range = worksheet.get_Range("B16", "B16");
                    // As in the yearly invoice, B16 receives the bare integer.
                    range.Value2 = this._order;
                    workbooks = application.Workbooks;
                    workbook = workbooks.get_Item(1);
                    workbook.Save();
                    application.Quit();
                }
            }
        }

        /// <summary>
        /// Disposes the designer container only on explicit disposal, so the finaliser path touches
        /// no managed objects.
        /// </summary>
        protected override void Dispose(bool disposing) {
            if (disposing && (this.components != null)) {
                this.components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Lays out a fixed 0x201 by 500 pixel page. ISupportInitialize and SuspendLayout bracket
        /// the property settings, so picture boxes and layout settle once at the end. Every control
        /// is created visible except OrderLabel, and the constructor adjusts five of them
        /// afterwards.
        /// </summary>
        private void InitializeComponent() {
            this.label1 = new Label();
            this.lblOrderInfo = new Label();
            this.label2 = new Label();
            this.btnBack = new Button();
            this.pictStep = new PictureBox();
            this.pictUpper = new PictureBox();
            this.btnClose = new Button();
            this.btnCollapse = new Button();
            this.pictBottomRight = new PictureBox();
            this.pictBottomLeft = new PictureBox();
            this.pictureBox1 = new PictureBox();
            this.pictLeft = new PictureBox();
            this.pictRight = new PictureBox();
            this.pictTopLeft = new PictureBox();
            this.pictTopRight = new PictureBox();
            this.pictureBox2 = new PictureBox();
            this.DownloadButton = new Button();
            this.PayButton = new Button();
            this.OrderLabel = new Label();
            this.label4 = new Label();
            this.label5 = new Label();
            this.label6 = new Label();
            this.label7 = new Label();
            this.label8 = new Label();
            this.label9 = new Label();
            this.saveFileDialog1 = new SaveFileDialog();
            ((ISupportInitialize) this.pictStep).BeginInit();
            ((ISupportInitialize) this.pictUpper).BeginInit();
            ((ISupportInitialize) this.pictBottomRight).BeginInit();
            ((ISupportInitialize) this.pictBottomLeft).BeginInit();
            ((ISupportInitialize) this.pictureBox1).BeginInit();
            ((ISupportInitialize) this.pictLeft).BeginInit();
            ((ISupportInitialize) this.pictRight).BeginInit();
            ((ISupportInitialize) this.pictTopLeft).BeginInit();
            ((ISupportInitialize) this.pictTopRight).BeginInit();
            ((ISupportInitialize) this.pictureBox2).BeginInit();
            base.SuspendLayout();
            this.label1.AutoSize = true;
            this.label1.BackColor = Color.Transparent;
            this.label1.Font = new Font("Microsoft Sans Serif", 9.75f, FontStyle.Bold, GraphicsUnit.Point, 0xcc);
            this.label1.Location = new Point(0x2e, 0x7a);
            this.label1.Name = "label1";
            this.label1.Size = new Size(240, 0x10);
            this.label1.TabIndex = 0;
            this.label1.Text = "Спасибо. Ваш заказ оформлен.\r\n";
            this.lblOrderInfo.AutoSize = true;
            this.lblOrderInfo.BackColor = Color.Transparent;
            this.lblOrderInfo.Font = new Font("Microsoft Sans Serif", 9.75f, FontStyle.Bold, GraphicsUnit.Point, 0xcc);
            this.lblOrderInfo.Location = new Point(0x2e, 0xee);
            this.lblOrderInfo.Name = "lblOrderInfo";
            this.lblOrderInfo.Size = new Size(0xa3, 0x10);
            this.lblOrderInfo.TabIndex = 1;
            this.lblOrderInfo.Text = "Ваш счет для оплаты";
            this.label2.AutoSize = true;
            this.label2.BackColor = Color.Transparent;
            this.label2.Font = new Font("Microsoft Sans Serif", 9.75f, FontStyle.Bold, GraphicsUnit.Point, 0xcc);
            this.label2.Location = new Point(0x2e, 0x125);
            this.label2.Name = "label2";
            this.label2.Size = new Size(0xff, 0x10);
            this.label2.TabIndex = 3;
            this.label2.Text = "Сразу после оплаты ваш полный ";
            this.btnBack.BackColor = Color.Transparent;
            this.btnBack.FlatAppearance.BorderSize = 0;
            this.btnBack.FlatStyle = FlatStyle.Flat;
            this.btnBack.Image = Resources.Back;
            this.btnBack.Location = new Point(0x1f, 440);
            this.btnBack.Name = "btnBack";
            this.btnBack.Size = new Size(0x8a, 0x22);
            this.btnBack.TabIndex = 4;
            this.btnBack.UseVisualStyleBackColor = false;
            this.btnBack.Click += new EventHandler(this.btnBack_Click);
            this.pictStep.BackgroundImage = Resources.step3;
            this.pictStep.Location = new Point(20, 0);
            this.pictStep.Name = "pictStep";
            this.pictStep.Size = new Size(0x5f, 0x21);
            this.pictStep.TabIndex = 30;
            this.pictStep.TabStop = false;
            this.pictUpper.Anchor = AnchorStyles.Right | AnchorStyles.Left | AnchorStyles.Top;
            this.pictUpper.BackgroundImage = Resources.upper_act_background;
            this.pictUpper.Location = new Point(0, 0);
            this.pictUpper.Name = "pictUpper";
            this.pictUpper.Size = new Size(0x201, 0x34);
            this.pictUpper.TabIndex = 0x1d;
            this.pictUpper.TabStop = false;
            this.btnClose.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            this.btnClose.BackgroundImage = Resources.close_modified;
            this.btnClose.FlatAppearance.BorderSize = 0;
            this.btnClose.FlatStyle = FlatStyle.Flat;
            this.btnClose.Location = new Point(0x1d2, 0);
            this.btnClose.Name = "btnClose";
            this.btnClose.Size = new Size(0x24, 0x18);
            this.btnClose.TabIndex = 0x22;
            this.btnClose.UseVisualStyleBackColor = true;
            this.btnClose.Click += new EventHandler(this.btnClose_Click);
            this.btnCollapse.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            this.btnCollapse.BackgroundImage = Resources.collapse_modified;
            this.btnCollapse.FlatAppearance.BorderSize = 0;
            this.btnCollapse.FlatStyle = FlatStyle.Flat;
            this.btnCollapse.Location = new Point(430, 0);
            this.btnCollapse.Name = "btnCollapse";
            this.btnCollapse.Size = new Size(0x26, 0x18);
            this.btnCollapse.TabIndex = 0x21;
            this.btnCollapse.UseVisualStyleBackColor = true;
            this.btnCollapse.Click += new EventHandler(this.btnCollapse_Click);
            this.pictBottomRight.BackColor = Color.Transparent;
            this.pictBottomRight.BackgroundImage = Resources.bottom_right;
            this.pictBottomRight.Location = new Point(0x1fb, 0x1ee);
            this.pictBottomRight.Name = "pictBottomRight";
            this.pictBottomRight.Size = new Size(6, 6);
            this.pictBottomRight.TabIndex = 0x2e;
            this.pictBottomRight.TabStop = false;
            this.pictBottomLeft.BackColor = Color.Transparent;
            this.pictBottomLeft.BackgroundImage = Resources.bottom_left;
            this.pictBottomLeft.Location = new Point(0, 0x1ee);
            this.pictBottomLeft.Name = "pictBottomLeft";
            this.pictBottomLeft.Size = new Size(6, 6);
            this.pictBottomLeft.TabIndex = 0x2d;
            this.pictBottomLeft.TabStop = false;
            this.pictureBox1.BackColor = Color.FromArgb(0x9c, 0x4d, 0x4a);
            this.pictureBox1.Location = new Point(0, 0x1f2);
            this.pictureBox1.Name = "pictureBox1";
            this.pictureBox1.Size = new Size(0x201, 2);
            this.pictureBox1.TabIndex = 0x2c;
            this.pictureBox1.TabStop = false;
            this.pictLeft.BackColor = Color.FromArgb(0x9c, 0x4d, 0x4a);
            this.pictLeft.Location = new Point(0, 0);
            this.pictLeft.Name = "pictLeft";
            this.pictLeft.Size = new Size(2, 500);
            this.pictLeft.TabIndex = 0x2b;
            this.pictLeft.TabStop = false;
            this.pictRight.BackColor = Color.FromArgb(0x9c, 0x4d, 0x4a);
            this.pictRight.Location = new Point(0x1ff, 0);
            this.pictRight.Name = "pictRight";
            this.pictRight.Size = new Size(2, 500);
            this.pictRight.TabIndex = 0x2a;
            this.pictRight.TabStop = false;
            this.pictTopLeft.BackColor = Color.FromArgb(0x6b, 8, 8);
            this.pictTopLeft.BackgroundImage = Resources.top_left;
            this.pictTopLeft.Location = new Point(0, 0);
            this.pictTopLeft.Name = "pictTopLeft";
            this.pictTopLeft.Size = new Size(6, 6);
            this.pictTopLeft.TabIndex = 0x30;
            this.pictTopLeft.TabStop = false;
            this.pictTopRight.BackColor = Color.FromArgb(0x6b, 8, 8);
            this.pictTopRight.BackgroundImage = Resources.top_right;
            this.pictTopRight.Location = new Point(0x1fb, 0);
            this.pictTopRight.Name = "pictTopRight";
            this.pictTopRight.Size = new Size(6, 6);
            this.pictTopRight.TabIndex = 0x2f;
            this.pictTopRight.TabStop = false;
            this.pictureBox2.Image = Resources.Step_3;
            this.pictureBox2.InitialImage = null;
            this.pictureBox2.Location = new Point(2, 0x34);
            this.pictureBox2.Name = "pictureBox2";
            this.pictureBox2.Size = new Size(0x1fd, 0x20);
            this.pictureBox2.TabIndex = 0x31;
            this.pictureBox2.TabStop = false;
            this.DownloadButton.BackColor = Color.Transparent;
            this.DownloadButton.FlatAppearance.BorderSize = 0;
            this.DownloadButton.FlatStyle = FlatStyle.Flat;
            this.DownloadButton.Image = Resources.Download;
            this.DownloadButton.Location = new Point(0xe2, 0xe7);
            this.DownloadButton.Name = "DownloadButton";
            this.DownloadButton.Size = new Size(0x61, 30);
            this.DownloadButton.TabIndex = 50;
            this.DownloadButton.UseVisualStyleBackColor = false;
            this.DownloadButton.Click += new EventHandler(this.DownloadButton_Click);
            this.PayButton.BackColor = Color.Transparent;
            this.PayButton.FlatAppearance.BorderSize = 0;
            this.PayButton.FlatStyle = FlatStyle.Flat;
            this.PayButton.Image = Resources.Pay1;
            this.PayButton.Location = new Point(0x14c, 0x125);
            this.PayButton.Name = "PayButton";
            this.PayButton.Size = new Size(0x61, 30);
            this.PayButton.TabIndex = 0x33;
            this.PayButton.UseVisualStyleBackColor = false;
            this.PayButton.Click += new EventHandler(this.PayButton_Click);
            this.OrderLabel.AutoSize = true;
            this.OrderLabel.BackColor = Color.Transparent;
            this.OrderLabel.Font = new Font("Microsoft Sans Serif", 9.75f, FontStyle.Bold, GraphicsUnit.Point, 0xcc);
            this.OrderLabel.Location = new Point(0x13a, 0x79);
            this.OrderLabel.Name = "OrderLabel";
            this.OrderLabel.Size = new Size(0, 0x10);
            this.OrderLabel.TabIndex = 0x34;
            this.OrderLabel.Visible = false;
            this.label4.AutoSize = true;
            this.label4.BackColor = Color.Transparent;
            this.label4.Location = new Point(0x3f, 0x99);
            this.label4.Name = "label4";
            this.label4.Size = new Size(0x15f, 13);
            this.label4.TabIndex = 0x35;
            this.label4.Text = "После того, как деньги поступят на наш расчетный счет, вы будете";
            this.label5.AutoSize = true;
            this.label5.BackColor = Color.Transparent;
            this.label5.Location = new Point(0x3f, 0xac);
            this.label5.Name = "label5";
            this.label5.Size = new Size(0x173, 13);
            this.label5.TabIndex = 0x36;
            this.label5.Text = "получать ежедневно все вышедшие Нормативные акты для бухгалтера";
            this.label6.AutoSize = true;
            this.label6.BackColor = Color.Transparent;
            this.label6.Location = new Point(0x3f, 0xbf);
            this.label6.Name = "label6";
            this.label6.Size = new Size(0x8d, 13);
            this.label6.TabIndex = 0x37;
            this.label6.Text = "и комментарии экспертов";
            this.label7.AutoSize = true;
            this.label7.BackColor = Color.Transparent;
            this.label7.Font = new Font("Microsoft Sans Serif", 9.75f, FontStyle.Bold, GraphicsUnit.Point, 0xcc);
            this.label7.Location = new Point(0x2f, 310);
            this.label7.Name = "label7";
            this.label7.Size = new Size(0xd5, 0x10);
            this.label7.TabIndex = 0x38;
            this.label7.Text = "доступ будет активирован!";
            this.label8.AutoSize = true;
            this.label8.BackColor = Color.Transparent;
            this.label8.Location = new Point(0x191, 0x18b);
            this.label8.Name = "label8";
            this.label8.Size = new Size(0x4a, 13);
            this.label8.TabIndex = 0x39;
            this.label8.Text = "Желаем Вам";
            this.label9.AutoSize = true;
            this.label9.BackColor = Color.Transparent;
            this.label9.Location = new Point(0x134, 0x19d);
            this.label9.Name = "label9";
            this.label9.Size = new Size(0xa7, 13);
            this.label9.TabIndex = 0x3a;
            this.label9.Text = "успешной и интересной работы";
            base.AutoScaleDimensions = new SizeF(6f, 13f);
            base.AutoScaleMode = AutoScaleMode.Font;
            this.BackgroundImage = Resources.main_bcground;
            this.BackgroundImageLayout = ImageLayout.Stretch;
            base.Controls.Add(this.label9);
            base.Controls.Add(this.label8);
            base.Controls.Add(this.label7);
            base.Controls.Add(this.label6);
            base.Controls.Add(this.label5);
            base.Controls.Add(this.label4);
            base.Controls.Add(this.OrderLabel);
            base.Controls.Add(this.PayButton);
            base.Controls.Add(this.DownloadButton);
            base.Controls.Add(this.pictureBox2);
            base.Controls.Add(this.pictTopLeft);
            base.Controls.Add(this.pictTopRight);
            base.Controls.Add(this.pictBottomRight);
            base.Controls.Add(this.pictBottomLeft);
            base.Controls.Add(this.pictureBox1);
            base.Controls.Add(this.pictLeft);
            base.Controls.Add(this.pictRight);
            base.Controls.Add(this.btnClose);
            base.Controls.Add(this.btnCollapse);
            base.Controls.Add(this.pictStep);
            base.Controls.Add(this.pictUpper);
            base.Controls.Add(this.btnBack);
            base.Controls.Add(this.label2);
            base.Controls.Add(this.lblOrderInfo);
            base.Controls.Add(this.label1);
            base.Name = "Step3";
            base.Size = new Size(0x201, 500);
            ((ISupportInitialize) this.pictStep).EndInit();
            ((ISupportInitialize) this.pictUpper).EndInit();
            ((ISupportInitialize) this.pictBottomRight).EndInit();
            ((ISupportInitialize) this.pictBottomLeft).EndInit();
            ((ISupportInitialize) this.pictureBox1).EndInit();
            ((ISupportInitialize) this.pictLeft).EndInit();
            ((ISupportInitialize) this.pictRight).EndInit();
            ((ISupportInitialize) this.pictTopLeft).EndInit();
            ((ISupportInitialize) this.pictTopRight).EndInit();
            ((ISupportInitialize) this.pictureBox2).EndInit();
            base.ResumeLayout(false);
            base.PerformLayout();
        }

        /// <summary>
        /// Chooses one of two fixed query strings by period and appends settings p5, p3 and p1 as
        /// the PHONE, MAIL and clientid parameters.
        /// </summary>
        private void PayButton_Click(object sender, EventArgs e) {
            string url = "";
            // The yearly and monthly strings differ only in their ID and PRICE values, and any
            // period other than 1 takes the monthly one.
            if (this._period == 1) {
                url = string.Format("http://www.order-portal.example/order.php?ID=54781&PRICE=5960&PHONE=" + Uri.EscapeDataString(Settings.Default.p5) + "&MAIL=" + Uri.EscapeDataString(Settings.Default.p3) + "&clientid=" + Settings.Default.p1, new object[0]);
            } else {
                url = string.Format("http://www.order-portal.example/order.php?ID=54779&PRICE=570&PHONE=" + Uri.EscapeDataString(Settings.Default.p5) + "&MAIL=" + Uri.EscapeDataString(Settings.Default.p3) + "&clientid=" + Settings.Default.p1, new object[0]);
            }
            // Process.Start with a URL hands it to the shell's default handler, and this handler
            // neither waits for nor checks the result.
            Process.Start(url);
        }

        /// <summary>
        /// Parameterless signature for OnBackToStep2Click, so the target step is implied by the
        /// event rather than passed to it.
        /// </summary>
        public delegate void ToStepHandler();
    }
}
