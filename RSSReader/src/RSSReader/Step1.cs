/*
 * First page of a purchase wizard. The constructor checks the radio buttons that match the given
 * period and payment method. Next reads them back into a period and a method, which it passes out
 * through OnStep2Clicked. The close and minimize buttons act on the form that directly hosts the
 * control, and InitializeComponent draws a custom frame from images and colored strips.
 */
namespace RSSReader
{
    using System;
    using System.Drawing;
    using System.Windows.Forms;
    using RSSReader.Properties;

    /// <summary>
    /// The first page of the purchase: the licence period and the way of paying, handed on by OnStep2Clicked.
    /// </summary>
    public class Step1 : UserControl
    {
        private Button btnClose;
        private Button btnCollapse;
        private Button btnToStep2;
        private GroupBox groupMethod;
        private GroupBox groupPeriod;
        private Label label3;
        private Label lblStep;
        private Label lblStepTitle;
        private PictureBox pictBottomLeft;
        private PictureBox pictBottomRight;
        private PictureBox pictLeft;
        private PictureBox pictRight;
        private PictureBox pictTopLeft;
        private PictureBox pictUpper;
        private PictureBox pictureBox1;
        private PictureBox puctTopRight;
        private RadioButton radioCheck;
        private RadioButton radioMonth;
        private RadioButton radioQiwi;
        private RadioButton radioSberbank;
        private RadioButton radioYear;

        /// <summary>
        /// A handler must be attached before Next can be clicked, since the click raises this event
        /// directly.
        /// </summary>
        public event Step1Handler OnStep2Clicked;

        public Step1(Buy.LicensePeriod period, Buy.PayMethod method)
        {
            this.InitializeComponent();
            this.radioYear.Checked = period == Buy.LicensePeriod.Year;
            // Any period other than Year selects the month option, so exactly one period radio
            // starts checked.
            this.radioMonth.Checked = period != Buy.LicensePeriod.Year;
            // A method that matches none of the three leaves every payment radio unchecked; Next
            // then falls back to the default set at the start of its click handler.
            this.radioQiwi.Checked = method == Buy.PayMethod.Qiwi;
            this.radioSberbank.Checked = method == Buy.PayMethod.Sberbank;
            this.radioCheck.Checked = method == Buy.PayMethod.Check;
        }

        private void btnToStep2_Click(object sender, EventArgs e)
        {
            Buy.LicensePeriod period = this.radioYear.Checked ? Buy.LicensePeriod.Year : Buy.LicensePeriod.Month;
            // This default holds when no payment radio is checked. The radios share one group box,
            // so at most one of the following checks replaces it.
            Buy.PayMethod method = Buy.PayMethod.Sberbank;
            if (this.radioQiwi.Checked)
            {
                method = Buy.PayMethod.Qiwi;
            }
            if (this.radioCheck.Checked)
            {
                method = Buy.PayMethod.Check;
            }
            this.OnStep2Clicked(period, method);
        }

        /// <summary>
        /// Assumes the direct parent is a Form; inside any other container the as cast yields null
        /// and this line throws.
        /// </summary>
        private void btnCollapse_Click(object sender, EventArgs e)
        {
            (this.Parent as Form).WindowState = FormWindowState.Minimized;
        }

        private void btnClose_Click(object sender, EventArgs e)
        {
            (this.Parent as Form).Close();
        }

        private static RadioButton AddRadio(GroupBox group, string text, int top)
        {
            RadioButton radio = new RadioButton();
            radio.AutoSize = true;
            radio.BackColor = Color.Transparent;
            radio.Location = new Point(0x10, top);
            radio.Text = text;
            group.Controls.Add(radio);
            return radio;
        }

        private static PictureBox AddPicture(Control parent, Image image, Color color, int x, int y, int width, int height)
        {
            PictureBox picture = new PictureBox();
            picture.BackColor = color;
            picture.BackgroundImage = image;
            picture.Location = new Point(x, y);
            picture.Size = new Size(width, height);
            picture.TabStop = false;
            parent.Controls.Add(picture);
            return picture;
        }

        /// <summary>
        /// Anchored top and right, so the button keeps its distance from the right edge when the
        /// control is resized.
        /// </summary>
        private static Button AddButton(Control parent, Image image, int x, int width, int height, EventHandler click)
        {
            Button button = new Button();
            button.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            button.BackgroundImage = image;
            button.FlatAppearance.BorderSize = 0;
            button.FlatStyle = FlatStyle.Flat;
            button.Location = new Point(x, 0);
            button.Size = new Size(width, height);
            button.UseVisualStyleBackColor = true;
            button.Click += click;
            parent.Controls.Add(button);
            return button;
        }

        /// <summary>
        /// The sizes fit a 513 by 500 control (0x201 by 500): the right corners sit at 0x1fb (513
        /// minus 6), the bottom corners at 0x1ee (500 minus 6) and the right strip at 0x1ff (513
        /// minus 2). The header image is added after the buttons and the step label, so it lies
        /// behind them in z-order.
        /// </summary>
        private void InitializeComponent()
        {
            Color border = Color.FromArgb(0x9c, 0x4d, 0x4a);
            Color corner = Color.FromArgb(0x6b, 8, 8);
            base.SuspendLayout();
            this.AutoScaleDimensions = new SizeF(6f, 13f);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.BackgroundImage = Resources.main_bcground;
            this.BackgroundImageLayout = ImageLayout.Stretch;
            base.Name = "Step1";
            base.Size = new Size(0x201, 500);
            this.pictTopLeft = AddPicture(this, Resources.top_left, corner, 0, 0, 6, 6);
            this.puctTopRight = AddPicture(this, Resources.top_right, corner, 0x1fb, 0, 6, 6);
            this.pictBottomRight = AddPicture(this, Resources.bottom_right, Color.Transparent, 0x1fb, 0x1ee, 6, 6);
            this.pictBottomLeft = AddPicture(this, Resources.bottom_left, Color.Transparent, 0, 0x1ee, 6, 6);
            this.pictureBox1 = AddPicture(this, null, border, 0, 0x1f2, 0x201, 2);
            this.pictLeft = AddPicture(this, null, border, 0, 0, 2, 500);
            this.pictRight = AddPicture(this, null, border, 0x1ff, 0, 2, 500);
            this.btnClose = AddButton(this, Resources.close_modified, 0x1d2, 0x24, 0x18, new EventHandler(this.btnClose_Click));
            this.btnCollapse = AddButton(this, Resources.collapse_modified, 430, 0x26, 0x18, new EventHandler(this.btnCollapse_Click));
            this.lblStep = new Label();
            this.lblStep.AutoSize = true;
            this.lblStep.BackColor = Color.Transparent;
            this.lblStep.Font = new Font("Microsoft Sans Serif", 12f, FontStyle.Bold, GraphicsUnit.Point, 0xcc);
            this.lblStep.ForeColor = Color.White;
            this.lblStep.Location = new Point(20, 8);
            this.lblStep.Text = "Шаг 1";
            base.Controls.Add(this.lblStep);
            this.pictUpper = AddPicture(this, Resources.upper_act_background, Color.Transparent, 0, 0, 0x201, 0x34);
            this.pictUpper.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
            this.lblStepTitle = new Label();
            this.lblStepTitle.BackColor = Color.Transparent;
            this.lblStepTitle.Font = new Font("Microsoft Sans Serif", 9.75f, FontStyle.Bold, GraphicsUnit.Point, 0xcc);
            this.lblStepTitle.Location = new Point(0x11, 0x3e);
            this.lblStepTitle.Size = new Size(0x1e4, 0x14);
            this.lblStepTitle.Text = "Выбор срока подписки и способа оплаты";
            base.Controls.Add(this.lblStepTitle);
            this.label3 = new Label();
            this.label3.BackColor = Color.Transparent;
            this.label3.Font = new Font("Microsoft Sans Serif", 9.75f, FontStyle.Regular, GraphicsUnit.Point, 0xcc);
            this.label3.Location = new Point(0x11, 0x66);
            this.label3.Size = new Size(0x1e4, 0x10);
            this.label3.Text = "Выберите, пожалуйста, срок подписки и способ оплаты.";
            base.Controls.Add(this.label3);
            this.groupPeriod = new GroupBox();
            this.groupPeriod.BackColor = Color.Transparent;
            this.groupPeriod.Location = new Point(0x18, 0x86);
            this.groupPeriod.Size = new Size(0x1cb, 0x48);
            this.groupPeriod.Text = "Срок подписки";
            this.radioMonth = AddRadio(this.groupPeriod, "На месяц", 0x14);
            this.radioYear = AddRadio(this.groupPeriod, "На год", 0x2c);
            base.Controls.Add(this.groupPeriod);
            this.groupMethod = new GroupBox();
            this.groupMethod.BackColor = Color.Transparent;
            this.groupMethod.Location = new Point(0x18, 0xe0);
            this.groupMethod.Size = new Size(0x1cb, 0x60);
            this.groupMethod.Text = "Способ оплаты";
            this.radioQiwi = AddRadio(this.groupMethod, "Qiwi", 0x14);
            this.radioSberbank = AddRadio(this.groupMethod, "Квитанция Сбербанка (для физических лиц)", 0x2c);
            this.radioCheck = AddRadio(this.groupMethod, "Счет (для юридических лиц)", 0x44);
            base.Controls.Add(this.groupMethod);
            this.btnToStep2 = new Button();
            this.btnToStep2.BackColor = Color.Transparent;
            this.btnToStep2.BackgroundImage = Resources.main_bcground;
            this.btnToStep2.BackgroundImageLayout = ImageLayout.Stretch;
            this.btnToStep2.Font = new Font("Microsoft Sans Serif", 9.75f, FontStyle.Bold, GraphicsUnit.Point, 0xcc);
            this.btnToStep2.Location = new Point(0x158, 0x1bf);
            this.btnToStep2.Name = "btnToStep2";
            this.btnToStep2.Size = new Size(0x8b, 0x22);
            this.btnToStep2.Text = "Далее >";
            this.btnToStep2.UseVisualStyleBackColor = false;
            this.btnToStep2.Click += new EventHandler(this.btnToStep2_Click);
            base.Controls.Add(this.btnToStep2);
            base.ResumeLayout(false);
            base.PerformLayout();
        }

        public delegate void Step1Handler(Buy.LicensePeriod period, Buy.PayMethod method);
    }
}
