/*
 * Builds a fixed About dialog whose OK button both accepts and cancels it.
 */
namespace RSSReader
{
    using System.Drawing;
    using System.Windows.Forms;

    /// <summary>
    /// Information about the program: its name, version and what it does.
    /// </summary>
    public class InformationForm : Form
    {
        private Button btnOk;
        private Label lblText;
        private Label lblTitle;

        public InformationForm()
        {
            this.InitializeComponent();
            // Runs after InitializeComponent, which puts the {0} into lblText, and fills that slot
            // with the assembly version.
            this.lblText.Text = string.Format(this.lblText.Text, typeof(InformationForm).Assembly.GetName().Version);
        }

        private void InitializeComponent()
        {
            this.lblTitle = new Label();
            this.lblText = new Label();
            this.btnOk = new Button();
            base.SuspendLayout();
            this.lblTitle.Font = new Font("Microsoft Sans Serif", 12f, FontStyle.Bold, GraphicsUnit.Point, 0xcc);
            this.lblTitle.Location = new Point(12, 12);
            this.lblTitle.Size = new Size(360, 24);
            this.lblTitle.Text = "Нормативные акты для бухгалтера";
            this.lblText.Location = new Point(12, 44);
            this.lblText.Size = new Size(360, 90);
            this.lblText.Text = "Версия {0}\r\n\r\nПрограмма ежедневно получает вышедшие нормативные акты для бухгалтера " +
                "и сообщения от редакции. В платной версии к актам приходят комментарии экспертов.";
            this.btnOk.DialogResult = DialogResult.OK;
            this.btnOk.Location = new Point(297, 140);
            this.btnOk.Size = new Size(75, 23);
            this.btnOk.Text = "OK";
            this.AcceptButton = this.btnOk;
            this.AutoScaleDimensions = new SizeF(6f, 13f);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.CancelButton = this.btnOk;
            this.ClientSize = new Size(384, 175);
            this.Controls.Add(this.lblTitle);
            this.Controls.Add(this.lblText);
            this.Controls.Add(this.btnOk);
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "InformationForm";
            this.ShowInTaskbar = false;
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "О программе";
            base.ResumeLayout(false);
        }
    }
}
