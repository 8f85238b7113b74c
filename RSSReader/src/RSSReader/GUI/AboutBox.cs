/*
 * Builds a small fixed dialog in code. It shows the program name, the version of the running
 * assembly and an OK button.
 */
using System;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;

namespace RSSReader.GUI
{
    /// <summary>
    /// Help > About: the program's name and version.
    /// </summary>
    public class AboutBox : Form
    {
        public AboutBox()
        {
            Label text = new Label();
            Button ok = new Button();
            text.Text = String.Format("RSS Reader\nVersion {0}\n\nReads RSS feeds: a tree of feeds and items, each item's text beside it.",
                Assembly.GetExecutingAssembly().GetName().Version);
            text.SetBounds(12, 12, 296, 80);
            ok.Text = "OK";
            // DialogResult closes the modal dialog when the button is clicked, and AcceptButton
            // lets Enter do the same.
            ok.DialogResult = DialogResult.OK;
            ok.SetBounds(233, 100, 75, 23);
            this.Controls.Add(text);
            this.Controls.Add(ok);
            this.AcceptButton = ok;
            // A client area of 320 by 135 fits the label, which ends at y 92, and the button,
            // which ends at y 123.
            this.ClientSize = new Size(320, 135);
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "About RSS Reader";
        }
    }
}
