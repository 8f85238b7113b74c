using System.Drawing;
using System.Windows.Forms;

namespace RSSReader
{
    /// <summary>
    /// A small window that tells the user to wait while a long job runs.
    /// </summary>
    public class SplashForm : Form
    {
        public SplashForm(string text)
        {
            Label label = new Label();
            label.Dock = DockStyle.Fill;
            label.TextAlign = ContentAlignment.MiddleCenter;
            label.Text = text;
            label.BorderStyle = BorderStyle.FixedSingle;
            Controls.Add(label);
            FormBorderStyle = FormBorderStyle.None;
            StartPosition = FormStartPosition.CenterScreen;
            ShowInTaskbar = false;
            BackColor = Color.White;
            Size = new Size(320, 60);
        }
    }
}
