/*
 * Shows a borderless, centred loading window with a label and a progress bar, as one shared
 * instance from GetInstance. A caller sets the maximum first, then increments once per step. The
 * step that fills the bar hides the splash and shows Program.View, which by then must be assigned
 * and be a Form.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace RSSReader.GUI
{
    /// <summary>
    /// The loading splash: counts up while the feeds load, then gives way to the program's window.
    /// </summary>
    public class ProgressBarSplash : Form
    {
        /// <summary>
        /// These match the signatures of SetProgressBarMax, IncreaseProgressBar and SetLoadingText.
        /// </summary>
        public delegate void pbssetmax(int max);
        public delegate void pbsincrease();
        public delegate void pbssettext(string text);

        private static ProgressBarSplash instance;
        private Label LoadingText;
        private ProgressBar ProgressBar;

        private ProgressBarSplash()
        {
            this.LoadingText = new Label();
            this.ProgressBar = new ProgressBar();
            this.LoadingText.Text = "Loading feeds...";
            this.LoadingText.SetBounds(12, 20, 296, 20);
            this.ProgressBar.SetBounds(12, 50, 296, 20);
            this.Controls.Add(this.LoadingText);
            this.Controls.Add(this.ProgressBar);
            this.ClientSize = new Size(320, 90);
            this.FormBorderStyle = FormBorderStyle.None;
            this.StartPosition = FormStartPosition.CenterScreen;
            this.ShowInTaskbar = false;
            this.Text = "RSS Reader";
        }

        public static ProgressBarSplash GetInstance()
        {
            if (instance == null)
                instance = new ProgressBarSplash();

            return instance;
        }

        public void SetProgressBarMax(int max)
        {
            this.ProgressBar.Maximum = max;
            // Resetting Value lets the shared instance start a new count from empty.
            this.ProgressBar.Value = 0;
        }

        public void IncreaseProgressBar()
        {
            this.ProgressBar.Increment(1);
            // Increment stops at Maximum, so this holds from the last step on; with a maximum of 0
            // the first call already hides the splash.
            if (this.ProgressBar.Value >= this.ProgressBar.Maximum)
            {
                this.Hide();
                ((Form)Program.View).Show();
            }
        }

        public void SetLoadingText(string text)
        {
            this.LoadingText.Text = text;
        }
    }
}
