namespace RSSReader
{
    using System.Drawing;
    using System.Windows.Forms;

    /// <summary>
    /// The borderless window of the purchase: RSSReader1 sets its title and swaps in the step controls,
    /// which draw their own frame, close and minimise buttons; the window takes their size.
    /// </summary>
    public class BuyForm : Form
    {
        public BuyForm()
        {
            this.AutoSize = true;
            this.AutoSizeMode = AutoSizeMode.GrowAndShrink;
            this.ClientSize = new Size(0x201, 500);
            this.FormBorderStyle = FormBorderStyle.None;
            this.MaximizeBox = false;
            this.Name = "BuyForm";
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "Покупка";
        }
    }
}
