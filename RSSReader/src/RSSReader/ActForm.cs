/*
 * Shows a piece of HTML in a browser window and reports clicks on its element with id buyLink
 * through BuyLinkWasPressed. The click handler is hooked only after the document has loaded,
 * because the element does not exist before then.
 */
using System.Drawing;
using System.Windows.Forms;

namespace RSSReader
{
    /// <summary>
    /// An act in a window of its own; its buy link raises BuyLinkWasPressed.
    /// </summary>
    public class ActForm : Form
    {
        public delegate void LinkPressedEvent();

        public event LinkPressedEvent BuyLinkWasPressed;

        private readonly WebBrowser _browser;

        public ActForm(string html, string title)
        {
            _browser = new WebBrowser();
            _browser.Dock = DockStyle.Fill;
            _browser.IsWebBrowserContextMenuEnabled = false;
            // Subscribed before DocumentText is set below, so the completion of that load is not
            // missed.
            _browser.DocumentCompleted += new WebBrowserDocumentCompletedEventHandler(browser_DocumentCompleted);
            Controls.Add(_browser);
            Text = title;
            Size = new Size(800, 600);
            StartPosition = FormStartPosition.CenterScreen;
            _browser.DocumentText = html;
        }

        private void browser_DocumentCompleted(object sender, WebBrowserDocumentCompletedEventArgs e)
        {
            HtmlElement buyLink = _browser.Document.GetElementById("buyLink");
            if (buyLink != null)
            {
                // A page without a buyLink element gets no handler and never raises the event.
                buyLink.Click += delegate
                {
                    if (BuyLinkWasPressed != null) BuyLinkWasPressed();
                };
            }
        }
    }
}
