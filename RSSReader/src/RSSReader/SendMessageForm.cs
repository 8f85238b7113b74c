/*
 * A modal feedback dialog whose e-mail and name fields start from settings p3 and p4. Send puts
 * the client code p1 and the three fields into a URL-encoded form body and posts it synchronously
 * on the UI thread. Success closes the dialog; a failure keeps it open with the typed text intact
 * and shows the error.
 */
namespace RSSReader
{
    using System;
    using System.Drawing;
    using System.IO;
    using System.Net;
    using System.Text;
    using System.Windows.Forms;
    using RSSReader.Properties;

    /// <summary>
    /// The user writes to the publisher: the message is posted to the publisher's server with the
    /// client id, e-mail and name, as the program posts its other requests there.
    /// </summary>
    public class SendMessageForm : Form
    {
        private readonly string messageUrl = "http://news-publisher.example/rss/feedback/index.php";
        /// <summary>
        /// Milliseconds, used as HttpWebRequest.Timeout when getting the request stream and the
        /// response.
        /// </summary>
        private readonly int timeout = 15000;

        private Button btnCancel;
        private Button btnSend;
        private Label lblEmail;
        private Label lblMessage;
        private Label lblName;
        private TextBox txtEmail;
        private TextBox txtMessage;
        private TextBox txtName;

        public SendMessageForm()
        {
            this.InitializeComponent();
            // Edits to these fields are sent with the message but never written back to settings.
            this.txtEmail.Text = Settings.Default.p3;
            this.txtName.Text = Settings.Default.p4;
            this.ActiveControl = this.txtMessage;
        }

        private void btnSend_Click(object sender, EventArgs e)
        {
            // Trim rejects a message made only of spaces or line breaks, while the text posted
            // later is the untrimmed original.
            if (string.IsNullOrEmpty(this.txtMessage.Text.Trim()))
            {
                MessageBox.Show("Напишите, пожалуйста, текст сообщения", "Ошибка", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                return;
            }
            string error;
            // p1 is read directly, not through Utils.GetUniqueCode, so no code is created here; an
            // empty code is posted as an empty id.
            if (Send(this.messageUrl, this.timeout, Settings.Default.p1, this.txtEmail.Text, this.txtName.Text, this.txtMessage.Text, out error))
            {
                MessageBox.Show("Спасибо. Ваше сообщение отправлено.", "Сообщение", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                this.Close();
            }
            else
            {
                MessageBox.Show("Не удалось отправить сообщение. Повторите попытку позднее.\n" + error, "Ошибка", MessageBoxButtons.OK, MessageBoxIcon.Hand);
            }
        }

        /// <summary>
        /// Posts the message and returns whether the server took it.
        /// </summary>
        private static bool Send(string url, int timeout, string clientId, string email, string name, string text, out string error)
        {
            error = string.Empty;
            // EscapeDataString percent-encodes every non-ASCII character as its UTF-8 bytes (a
            // Cyrillic letter becomes two %XX triplets), so the ASCII encoding below loses
            // nothing.
            string postData = string.Format("id={0}&mail={1}&name={2}&text={3}", Uri.EscapeDataString(clientId ?? ""),
                Uri.EscapeDataString(email), Uri.EscapeDataString(name), Uri.EscapeDataString(text));
            byte[] body = Encoding.ASCII.GetBytes(postData);
            try
            {
                HttpWebRequest request = (HttpWebRequest)WebRequest.Create(url);
                request.Method = "POST";
                request.Timeout = timeout;
                request.ContentType = "application/x-www-form-urlencoded";
                request.ContentLength = body.Length;
                using (Stream stream = request.GetRequestStream())
                {
                    stream.Write(body, 0, body.Length);
                }
                using (HttpWebResponse response = (HttpWebResponse)request.GetResponse())
                {
                    return response.StatusCode == HttpStatusCode.OK;
                }
            }
            catch (WebException ex)
            {
                // Timeouts, unreachable hosts and 4xx or 5xx statuses all arrive here, because
                // GetResponse throws WebException for error statuses; the message is appended to
                // the error box.
                error = ex.Message;
                return false;
            }
        }

        private void InitializeComponent()
        {
            this.lblEmail = new Label();
            this.txtEmail = new TextBox();
            this.lblName = new Label();
            this.txtName = new TextBox();
            this.lblMessage = new Label();
            this.txtMessage = new TextBox();
            this.btnSend = new Button();
            this.btnCancel = new Button();
            base.SuspendLayout();
            this.lblEmail.AutoSize = true;
            this.lblEmail.Location = new Point(12, 15);
            this.lblEmail.Text = "Ваш e-mail:";
            this.txtEmail.Location = new Point(110, 12);
            this.txtEmail.Size = new Size(312, 20);
            this.lblName.AutoSize = true;
            this.lblName.Location = new Point(12, 41);
            this.lblName.Text = "Фамилия, имя:";
            this.txtName.Location = new Point(110, 38);
            this.txtName.Size = new Size(312, 20);
            this.lblMessage.AutoSize = true;
            this.lblMessage.Location = new Point(12, 67);
            this.lblMessage.Text = "Сообщение:";
            this.txtMessage.Location = new Point(12, 86);
            this.txtMessage.Multiline = true;
            this.txtMessage.ScrollBars = ScrollBars.Vertical;
            this.txtMessage.Size = new Size(410, 170);
            this.btnSend.Location = new Point(266, 266);
            this.btnSend.Size = new Size(75, 23);
            this.btnSend.Text = "Отправить";
            this.btnSend.Click += new EventHandler(this.btnSend_Click);
            this.btnCancel.DialogResult = DialogResult.Cancel;
            this.btnCancel.Location = new Point(347, 266);
            this.btnCancel.Size = new Size(75, 23);
            this.btnCancel.Text = "Отмена";
            this.AutoScaleDimensions = new SizeF(6f, 13f);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.CancelButton = this.btnCancel;
            this.ClientSize = new Size(434, 301);
            this.Controls.Add(this.lblEmail);
            this.Controls.Add(this.txtEmail);
            this.Controls.Add(this.lblName);
            this.Controls.Add(this.txtName);
            this.Controls.Add(this.lblMessage);
            this.Controls.Add(this.txtMessage);
            this.Controls.Add(this.btnSend);
            this.Controls.Add(this.btnCancel);
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "SendMessageForm";
            this.ShowInTaskbar = false;
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "Написать в редакцию";
            base.ResumeLayout(false);
            base.PerformLayout();
        }
    }
}
