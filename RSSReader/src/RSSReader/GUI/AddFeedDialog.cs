/*
 * Asks for a feed's address and title. OK gives the feed the next free ID, appends it to
 * App.Config with a file named after that ID, saves the configuration and closes with
 * DialogResult.OK. FormView then loads the last App.Config entry as the new feed. Cancel closes
 * without touching the configuration.
 */
using System;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;

using RSSReader.Misc;

namespace RSSReader.GUI
{
    /// <summary>
    /// File > Add feed: asks for a feed's address and title; OK adds it to the configuration and saves it.
    /// </summary>
    public class AddFeedDialog : Form
    {
        private TextBox Address;
        private TextBox FeedTitle;
        private Button OK;

        public AddFeedDialog()
        {
            Label addressLabel = new Label();
            Label titleLabel = new Label();
            Button cancel = new Button();
            this.Address = new TextBox();
            this.FeedTitle = new TextBox();
            this.OK = new Button();
            addressLabel.Text = "Address:";
            addressLabel.SetBounds(12, 15, 60, 20);
            this.Address.Name = "Address";
            this.Address.SetBounds(78, 12, 330, 20);
            titleLabel.Text = "Title:";
            titleLabel.SetBounds(12, 41, 60, 20);
            this.FeedTitle.Name = "FeedTitle";
            this.FeedTitle.SetBounds(78, 38, 330, 20);
            this.OK.Name = "OK";
            this.OK.Text = "OK";
            this.OK.SetBounds(252, 70, 75, 23);
            // OK has no DialogResult of its own, so the dialog closes only after the handler has
            // saved the entry.
            this.OK.Click += new EventHandler(this.OK_Click);
            cancel.Text = "Cancel";
            cancel.DialogResult = DialogResult.Cancel;
            cancel.SetBounds(333, 70, 75, 23);
            this.Controls.AddRange(new Control[] { addressLabel, this.Address, titleLabel, this.FeedTitle, this.OK, cancel });
            this.AcceptButton = this.OK;
            this.CancelButton = cancel;
            this.ClientSize = new Size(420, 105);
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "Add feed";
        }

        private void OK_Click(object sender, EventArgs e)
        {
            // The ID is one more than the highest in use, not the count. With IDs 1, 2 and 5 the
            // new one is 6, so gaps cause no clash. An empty list starts at 1.
            int id = App.Config.Count > 0 ? App.Config.Max(c => c.ID) + 1 : 1;
            // The feed's file is named after its ID, for example 6.xml in App.AppDataPath.
            App.Config.Add(new Config(id, this.FeedTitle.Text, this.Address.Text, Path.Combine(App.AppDataPath, id + ".xml")));
            App.SaveConfig();
            this.DialogResult = DialogResult.OK;
        }
    }
}
