/*
 * Implements the second step of a purchase wizard as a user control that collects the buyer's
 * e-mail, name, telephone and, for the Check payment method only, company and INN. The constructor
 * restores these fields from application settings and loads the contract text. The back button
 * saves the fields and raises OnBackToStep1Click. The forward button validates the fields, saves
 * them and, for Sberbank or Check payment, requests an order page and reads the order number from
 * the final response address. It then passes that number (or 0) to ToStep3Click. The owner must
 * subscribe to both events before the buttons are used.
 */
namespace RSSReader
{
    using System;
    using System.ComponentModel;
    using System.Drawing;
    using System.IO;
    using System.Net;
    using System.Windows.Forms;
    using RSSReader.Properties;

    public class Step2 : UserControl
    {
        private Button btnClose;
        private Button btnCollapse;
        private Button btnToStep1;
        private Button btnToStep3;
        private CheckBox checkAgree;
        private IContainer components;
        private TextBox CompanyTextBox;
        private TextBox INNTextBox;
        private Label label1;
        private Label label2;
        private Label label3;
        private Label lblEmail;
        private Label lblSurname;
        private Label lblTelephone;
        private Label lblTelephoneInfo;
        private PictureBox pictTopRight;
        private PictureBox pictBottomLeft;
        private PictureBox pictBottomRight;
        private PictureBox pictLeft;
        private PictureBox pictRight;
        private PictureBox pictStep;
        private PictureBox pictTopLeft;
        private PictureBox pictureBox1;
        private PictureBox pictureBox2;
        private PictureBox pictUpper;
        /// <summary>
        /// Payment method and license period chosen in the previous step; together they decide
        /// which fields are required and which order address is requested.
        /// </summary>
        private Buy.PayMethod _method;
        private Buy.LicensePeriod _period;
        /// <summary>
        /// Shows the contract loaded from disk; the checkAgree box must be ticked before the wizard
        /// can advance.
        /// </summary>
        private RichTextBox txtContract;
        private TextBox txtEmail;
        private TextBox txtSurname;
        private TextBox txtTelephone;

        public event ToStepHandler OnBackToStep1Click;

        public event ToStep3Handler ToStep3Click;

        /// <summary>
        /// The constructor loads settings after InitializeComponent because the text boxes do not
        /// exist before it runs.
        /// </summary>
        public Step2(Buy.PayMethod paymethod, Buy.LicensePeriod period)
        {
            this._period = period;
            this._method = paymethod;
            this.InitializeComponent();
            this.txtEmail.Text = Settings.Default.p3;
            this.txtSurname.Text = Settings.Default.p4;
            this.txtTelephone.Text = Settings.Default.p5;
            this.CompanyTextBox.Text = Settings.Default.p7;
            this.INNTextBox.Text = Settings.Default.p8;
            // Takes the executable path up to its last separator to get its directory, then
            // appends the orders subfolder, so "C:\App\r.exe" becomes "C:\App\orders\oferta.rtf".
            string path = Application.ExecutablePath.Substring(0, Application.ExecutablePath.LastIndexOf(Path.DirectorySeparatorChar)) + @"\orders\oferta.rtf";
            this.txtContract.LoadFile(path);
            // For any method other than Check, the company and INN fields are cleared and hidden.
            // This keeps restored values from being sent or saved by accident.
            if (paymethod != Buy.PayMethod.Check)
            {
                this.CompanyTextBox.Text = "";
                this.INNTextBox.Text = "";
                this.CompanyTextBox.Visible = false;
                this.INNTextBox.Visible = false;
                this.label1.Visible = false;
                this.label2.Visible = false;
            }
        }

        /// <summary>
        /// Saves the current field values even though nothing was validated, so a return to this
        /// step shows what the user typed.
        /// </summary>
        private void btnToStep1_Click(object sender, EventArgs e)
        {
            Settings.Default.p3 = this.txtEmail.Text;
            Settings.Default.p4 = this.txtSurname.Text;
            Settings.Default.p5 = this.txtTelephone.Text;
            Settings.Default.p7 = this.CompanyTextBox.Text;
            Settings.Default.p8 = this.INNTextBox.Text;
            Settings.Default.Save();
            this.OnBackToStep1Click();
        }

        /// <summary>
        /// Checks run in a fixed order and the first failure shows its message and stops: e-mail
        /// present, name present, company present unless Qiwi or Sberbank, e-mail and telephone
        /// format, INN format unless Qiwi or Sberbank, contract box ticked.
        /// </summary>
        private void btnToStep3_Click(object sender, EventArgs e)
        {
            if (!string.IsNullOrEmpty(this.txtEmail.Text))
            {
                if (!string.IsNullOrEmpty(this.txtSurname.Text))
                {
                    if (!string.IsNullOrEmpty(this.CompanyTextBox.Text) || ((this._method == Buy.PayMethod.Qiwi) || (this._method == Buy.PayMethod.Sberbank)))
                    {
                        if (Utils.IsEmail(this.txtEmail.Text) && Utils.IsTelephone(this.txtTelephone.Text))
                        {
                            if ((Utils.IsINN(this.INNTextBox.Text) || (this._method == Buy.PayMethod.Qiwi)) || (this._method == Buy.PayMethod.Sberbank))
                            {
                                if (this.checkAgree.Checked)
                                {
                                    // Stays 0 for Qiwi, or when the period is neither Month nor
                                    // Year, and is passed on unchanged in those cases.
                                    int checkId = 0;
                                    // Settings are saved before any network call, so the entered
                                    // data is kept even if the request below throws.
                                    Settings.Default.p3 = this.txtEmail.Text;
                                    Settings.Default.p4 = this.txtSurname.Text;
                                    Settings.Default.p5 = this.txtTelephone.Text;
                                    Settings.Default.p7 = this.CompanyTextBox.Text;
                                    Settings.Default.p8 = this.INNTextBox.Text;
                                    Settings.Default.Save();
                                    if (this._method == Buy.PayMethod.Sberbank)
                                    {
                                        if (this._period == Buy.LicensePeriod.Month)
                                        {
                                            // The Month and Year requests differ only in the ID
                                            // parameter. Every user value passes through
                                            // QueryValue so spaces, '&' and non-ASCII text cannot
                                            // break the query string.
                                            string orderUrl = string.Format("http://www.shop.example/order_sber_fiz.php?ID=54779&mail={0}&name={1}&telephone={2}&clientid={3}", QueryValue(this.txtEmail.Text), QueryValue(this.txtSurname.Text), QueryValue(this.txtTelephone.Text), QueryValue(Settings.Default.p1));
                                            WebRequest request = WebRequest.Create(orderUrl);
                                            // ResponseUri is the address after any redirects the
                                            // request followed, and the order number is read from
                                            // it rather than from the response body.
                                            WebResponse response = request.GetResponse();
                                            string responseUrl = response.ResponseUri.ToString();
                                            response.Close();
                                            // Skips the 9 characters of "ORDER_ID=" and takes
                                            // everything up to the first "&ID". For
                                            // "x?ORDER_ID=123&ID=5", ORDER_ID is at index 2 and
                                            // "&ID" is at index 14, so the length is 14-2-9=3,
                                            // giving "123".
                                            string orderId = responseUrl.Substring(responseUrl.IndexOf("ORDER_ID") + 9, (responseUrl.IndexOf("&ID") - responseUrl.IndexOf("ORDER_ID")) - 9);
                                            checkId = Convert.ToInt32(orderId);
                                        }
                                        if (this._period == Buy.LicensePeriod.Year)
                                        {
                                            string orderUrl = string.Format("http://www.shop.example/order_sber_fiz.php?ID=54781&mail={0}&name={1}&telephone={2}&clientid={3}", QueryValue(this.txtEmail.Text), QueryValue(this.txtSurname.Text), QueryValue(this.txtTelephone.Text), QueryValue(Settings.Default.p1));
                                            WebRequest request = WebRequest.Create(orderUrl);
                                            WebResponse response = request.GetResponse();
                                            string responseUrl = response.ResponseUri.ToString();
                                            response.Close();
                                            string orderId = responseUrl.Substring(responseUrl.IndexOf("ORDER_ID") + 9, (responseUrl.IndexOf("&ID") - responseUrl.IndexOf("ORDER_ID")) - 9);
                                            checkId = Convert.ToInt32(orderId);
                                        }
                                    }
                                    if (this._method == Buy.PayMethod.Check)
                                    {
                                        if (this._period == Buy.LicensePeriod.Month)
                                        {
                                            // The Check variant also sends the INN and company,
                                            // which are only visible and required for this method.
                                            string orderUrl = string.Format("http://www.shop.example/order_sber_yur.php?ID=54779&mail={0}&name={1}&telephone={2}&clientid={3}&inn={4}&company={5}", QueryValue(this.txtEmail.Text), QueryValue(this.txtSurname.Text), QueryValue(this.txtTelephone.Text), QueryValue(Settings.Default.p1), QueryValue(this.INNTextBox.Text), QueryValue(this.CompanyTextBox.Text));
                                            WebRequest request = WebRequest.Create(orderUrl);
                                            WebResponse response = request.GetResponse();
                                            string responseUrl = response.ResponseUri.ToString();
                                            response.Close();
                                            string orderId = responseUrl.Substring(responseUrl.IndexOf("ORDER_ID") + 9, (responseUrl.IndexOf("&ID") - responseUrl.IndexOf("ORDER_ID")) - 9);
                                            checkId = Convert.ToInt32(orderId);
                                        }
                                        if (this._period == Buy.LicensePeriod.Year)
                                        {
                                            string orderUrl = string.Format("http://www.shop.example/order_sber_yur.php?ID=54781&mail={0}&name={1}&telephone={2}&clientid={3}&inn={4}&company={5}", QueryValue(this.txtEmail.Text), QueryValue(this.txtSurname.Text), QueryValue(this.txtTelephone.Text), QueryValue(Settings.Default.p1), QueryValue(this.INNTextBox.Text), QueryValue(this.CompanyTextBox.Text));
                                            WebRequest request = WebRequest.Create(orderUrl);
                                            WebResponse response = request.GetResponse();
                                            string responseUrl = response.ResponseUri.ToString();
                                            response.Close();
                                            string orderId = responseUrl.Substring(responseUrl.IndexOf("ORDER_ID") + 9, (responseUrl.IndexOf("&ID") - responseUrl.IndexOf("ORDER_ID")) - 9);
                                            checkId = Convert.ToInt32(orderId);
                                        }
                                    }
                                    // Raised only after every check has passed. For Qiwi there is
                                    // no request and the next step receives 0.
                                    this.ToStep3Click(checkId);
                                }
                                else
                                {
                                    MessageBox.Show("Заполните поле \"С текстом договора ознакомлен\"", "Ошибка", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                                }
                            }
                            else
                            {
                                MessageBox.Show("ИНН введен некорректно", "Ошибка", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                            }
                        }
                        else
                        {
                            MessageBox.Show("Электронный адрес, либо телефон введены некорректно", "Ошибка", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                        }
                    }
                    else
                    {
                        // Also shown when the company is empty for Check payment, which is why it
                        // names three fields.
                        MessageBox.Show("Поля \"Фамилия\" и/или \"Имя\" и/или \"Компания\" остались пустыми", "Ошибка", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                    }
                }
                else
                {
                    // Same message as the company case, although here only the name is empty.
                    MessageBox.Show("Поля \"Фамилия\" и/или \"Имя\" и/или \"Компания\" остались пустыми", "Ошибка", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                }
            }
            else
            {
                MessageBox.Show("Поле для ввода электронного адреса осталось пустым", "Ошибка", MessageBoxButtons.OK, MessageBoxIcon.Hand);
            }
        }

        /// <summary>
        /// Converts the value to text and percent-encodes it, so "a b&amp;c" becomes "a%20b%26c". A
        /// null object turns into an empty string first.
        /// </summary>
        private static string QueryValue(object value)
        {
            return Uri.EscapeDataString(Convert.ToString(value));
        }

        /// <summary>
        /// Requires the control to sit directly on a Form; the cast gives null for any other
        /// parent.
        /// </summary>
        private void btnCollapse_Click(object sender, EventArgs e)
        {
            (this.Parent as Form).WindowState = FormWindowState.Minimized;
        }

        private void btnClose_Click(object sender, EventArgs e)
        {
            (this.Parent as Form).Close();
        }

        /// <summary>
        /// Releases designer-created components, then the controls through the base class.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (this.components != null))
            {
                this.components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds the layout. The picture boxes are bracketed by BeginInit/EndInit and the whole
        /// block by SuspendLayout/ResumeLayout, so properties are applied together before layout
        /// runs. Company and INN fields are created here for every method and hidden later by the
        /// constructor.
        /// </summary>
        private void InitializeComponent()
        {
            this.btnToStep1 = new Button();
            this.lblEmail = new Label();
            this.txtEmail = new TextBox();
            this.btnToStep3 = new Button();
            this.lblSurname = new Label();
            this.txtSurname = new TextBox();
            this.txtTelephone = new TextBox();
            this.lblTelephone = new Label();
            this.lblTelephoneInfo = new Label();
            this.txtContract = new RichTextBox();
            this.checkAgree = new CheckBox();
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
            this.INNTextBox = new TextBox();
            this.label1 = new Label();
            this.CompanyTextBox = new TextBox();
            this.label2 = new Label();
            this.label3 = new Label();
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
            this.btnToStep1.BackColor = Color.Transparent;
            this.btnToStep1.BackgroundImage = Resources.main_bcground;
            this.btnToStep1.BackgroundImageLayout = ImageLayout.Stretch;
            this.btnToStep1.FlatAppearance.BorderSize = 0;
            this.btnToStep1.FlatStyle = FlatStyle.Flat;
            this.btnToStep1.Image = Resources.Back;
            this.btnToStep1.Location = new Point(20, 0x1bf);
            this.btnToStep1.Name = "btnToStep1";
            this.btnToStep1.Size = new Size(0x8b, 0x22);
            this.btnToStep1.TabIndex = 0;
            this.btnToStep1.UseVisualStyleBackColor = false;
            this.btnToStep1.Click += new EventHandler(this.btnToStep1_Click);
            this.lblEmail.AutoSize = true;
            this.lblEmail.BackColor = Color.Transparent;
            this.lblEmail.Location = new Point(0x15, 0x86);
            this.lblEmail.Name = "lblEmail";
            this.lblEmail.Size = new Size(0x3d, 13);
            this.lblEmail.TabIndex = 2;
            this.lblEmail.Text = "Bаш e-mail:";
            this.txtEmail.Location = new Point(0x6d, 0x83);
            this.txtEmail.Name = "txtEmail";
            this.txtEmail.Size = new Size(0x176, 20);
            this.txtEmail.TabIndex = 3;
            this.btnToStep3.BackColor = Color.Transparent;
            this.btnToStep3.BackgroundImage = Resources.main_bcground;
            this.btnToStep3.BackgroundImageLayout = ImageLayout.Stretch;
            this.btnToStep3.FlatAppearance.BorderSize = 0;
            this.btnToStep3.FlatStyle = FlatStyle.Flat;
            this.btnToStep3.Image = Resources.ToStep3;
            this.btnToStep3.Location = new Point(0x158, 0x1bf);
            this.btnToStep3.Name = "btnToStep3";
            this.btnToStep3.Size = new Size(0x8b, 0x22);
            this.btnToStep3.TabIndex = 4;
            this.btnToStep3.UseVisualStyleBackColor = false;
            this.btnToStep3.Click += new EventHandler(this.btnToStep3_Click);
            this.lblSurname.AutoSize = true;
            this.lblSurname.BackColor = Color.Transparent;
            this.lblSurname.Location = new Point(0x15, 0xa7);
            this.lblSurname.Name = "lblSurname";
            this.lblSurname.Size = new Size(0x55, 13);
            this.lblSurname.TabIndex = 5;
            this.lblSurname.Text = "Фамилия, имя:";
            this.txtSurname.Location = new Point(0x6d, 0xa4);
            this.txtSurname.Name = "txtSurname";
            this.txtSurname.Size = new Size(0x176, 20);
            this.txtSurname.TabIndex = 7;
            this.txtTelephone.Location = new Point(0x6d, 0xc6);
            this.txtTelephone.Name = "txtTelephone";
            this.txtTelephone.Size = new Size(120, 20);
            this.txtTelephone.TabIndex = 8;
            this.lblTelephone.AutoSize = true;
            this.lblTelephone.BackColor = Color.Transparent;
            this.lblTelephone.Location = new Point(0x15, 0xcc);
            this.lblTelephone.Name = "lblTelephone";
            this.lblTelephone.Size = new Size(0x37, 13);
            this.lblTelephone.TabIndex = 9;
            this.lblTelephone.Text = "Телефон:";
            this.lblTelephoneInfo.AutoSize = true;
            this.lblTelephoneInfo.BackColor = Color.Transparent;
            this.lblTelephoneInfo.Font = new Font("Microsoft Sans Serif", 7f, FontStyle.Regular, GraphicsUnit.Point, 0xcc);
            this.lblTelephoneInfo.Location = new Point(0xe8, 0xc9);
            this.lblTelephoneInfo.Name = "lblTelephoneInfo";
            this.lblTelephoneInfo.Size = new Size(0x10f, 13);
            this.lblTelephoneInfo.TabIndex = 10;
            this.lblTelephoneInfo.Text = "Телефон состоит из 10 цифр. Например, 9161234567";
            this.txtContract.Location = new Point(0x18, 0x130);
            this.txtContract.Name = "txtContract";
            this.txtContract.Size = new Size(0x1cb, 0x74);
            this.txtContract.TabIndex = 12;
            this.txtContract.Text = "";
            this.checkAgree.AutoSize = true;
            this.checkAgree.BackColor = Color.Transparent;
            this.checkAgree.BackgroundImage = Resources.main_bcground;
            this.checkAgree.BackgroundImageLayout = ImageLayout.Stretch;
            this.checkAgree.Location = new Point(0x128, 0x1aa);
            this.checkAgree.Name = "checkAgree";
            this.checkAgree.Size = new Size(0xc1, 0x11);
            this.checkAgree.TabIndex = 13;
            this.checkAgree.Text = "С текстом договора ознакомлен";
            this.checkAgree.UseVisualStyleBackColor = false;
            this.pictStep.BackgroundImage = Resources.step2;
            this.pictStep.Location = new Point(20, 0);
            this.pictStep.Name = "pictStep";
            this.pictStep.Size = new Size(0x5f, 0x21);
            this.pictStep.TabIndex = 30;
            this.pictStep.TabStop = false;
            this.pictUpper.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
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
            this.btnClose.TabIndex = 0x20;
            this.btnClose.UseVisualStyleBackColor = true;
            this.btnClose.Click += new EventHandler(this.btnClose_Click);
            this.btnCollapse.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            this.btnCollapse.BackgroundImage = Resources.collapse_modified;
            this.btnCollapse.FlatAppearance.BorderSize = 0;
            this.btnCollapse.FlatStyle = FlatStyle.Flat;
            this.btnCollapse.Location = new Point(430, 0);
            this.btnCollapse.Name = "btnCollapse";
            this.btnCollapse.Size = new Size(0x26, 0x18);
            this.btnCollapse.TabIndex = 0x1f;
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
            this.pictureBox2.Image = Resources.Step_2;
            this.pictureBox2.Location = new Point(2, 0x35);
            this.pictureBox2.Name = "pictureBox2";
            this.pictureBox2.Size = new Size(0x1fd, 0x21);
            this.pictureBox2.TabIndex = 0x31;
            this.pictureBox2.TabStop = false;
            this.INNTextBox.Location = new Point(0x6c, 0x10c);
            this.INNTextBox.Name = "INNTextBox";
            this.INNTextBox.Size = new Size(0x177, 20);
            this.INNTextBox.TabIndex = 0x35;
            this.label1.AutoSize = true;
            this.label1.BackColor = Color.Transparent;
            this.label1.Location = new Point(0x15, 0x10f);
            this.label1.Name = "label1";
            this.label1.Size = new Size(0x57, 13);
            this.label1.TabIndex = 0x34;
            this.label1.Text = "ИНН компании:";
            this.CompanyTextBox.Location = new Point(0x6c, 0xe9);
            this.CompanyTextBox.Name = "CompanyTextBox";
            this.CompanyTextBox.Size = new Size(0x177, 20);
            this.CompanyTextBox.TabIndex = 0x33;
            this.label2.AutoSize = true;
            this.label2.BackColor = Color.Transparent;
            this.label2.Location = new Point(0x15, 0xec);
            this.label2.Name = "label2";
            this.label2.Size = new Size(90, 13);
            this.label2.TabIndex = 50;
            this.label2.Text = "Bаша компания:";
            this.label3.AutoSize = true;
            this.label3.BackColor = Color.Transparent;
            this.label3.Font = new Font("Microsoft Sans Serif", 9.75f, FontStyle.Regular, GraphicsUnit.Point, 0xcc);
            this.label3.Location = new Point(0x11, 0x66);
            this.label3.Name = "label3";
            this.label3.Size = new Size(0x1e4, 0x10);
            this.label3.TabIndex = 0x36;
            this.label3.Text = "Введите, пожалуйста, свои данные. Они нужны, чтобы оформить платеж.";
            this.AutoScaleDimensions = new SizeF(6f, 13f);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.BackgroundImage = Resources.main_bcground;
            this.BackgroundImageLayout = ImageLayout.Stretch;
            base.Controls.Add(this.label3);
            base.Controls.Add(this.INNTextBox);
            base.Controls.Add(this.label1);
            base.Controls.Add(this.CompanyTextBox);
            base.Controls.Add(this.label2);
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
            base.Controls.Add(this.checkAgree);
            base.Controls.Add(this.txtContract);
            base.Controls.Add(this.lblTelephoneInfo);
            base.Controls.Add(this.lblTelephone);
            base.Controls.Add(this.txtTelephone);
            base.Controls.Add(this.txtSurname);
            base.Controls.Add(this.lblSurname);
            base.Controls.Add(this.btnToStep3);
            base.Controls.Add(this.txtEmail);
            base.Controls.Add(this.lblEmail);
            base.Controls.Add(this.btnToStep1);
            base.Name = "Step2";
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
        /// Receives the order number parsed from the server address, or 0 when no order request was
        /// made.
        /// </summary>
        public delegate void ToStep3Handler(int checkId);

        /// <summary>
        /// Takes no arguments; the step's data reaches the caller only through the saved settings.
        /// </summary>
        public delegate void ToStepHandler();
    }
}
