// Stand-in for the browser engine (mono-webkit) that Mono's WebBrowser loads when MONO_BROWSER_ENGINE=webkit:
// no browser engine can be had here. It keeps the HTML it is given, so DocumentText reads it back, parses it
// into a document element, a body and elements with their attributes and Click event, estimates the height of
// the text for scrolling, and reports each document as loaded, so Navigated and DocumentCompleted fire.
// It draws nothing, runs no script and fetches nothing; every other member does nothing or answers empty.
using System;
using System.Text;
using System.Windows.Forms;
using HarmonyLib;
using Mono.WebBrowser;
using Mono.WebBrowser.DOM;

namespace Mono.WebKit
{
    /// <summary>The engine behind one WebBrowser control.</summary>
    public class WebBrowser : IWebBrowser, INavigation, IMessageFilter
    {
        static WebBrowser()
        {
            // Mono's HtmlWindow.DomWindow throws instead of asking the engine; here it hands out the engine's window,
            // which carries the mshtml window events.
            new Harmony("mono-webkit").Patch(AccessTools.PropertyGetter(typeof(HtmlWindow), "DomWindow"),
                new HarmonyMethod(typeof(WebBrowser), nameof(DomWindow)));
            // Mono's WebBrowser.ShowPrintPreviewDialog throws NotImplementedException; here it shows the preview
            // dialog over an empty page, as this engine draws nothing.
            new Harmony("mono-webkit").Patch(AccessTools.Method(typeof(System.Windows.Forms.WebBrowser), "ShowPrintPreviewDialog"),
                new HarmonyMethod(typeof(WebBrowser), nameof(ShowPrintPreviewDialog)));
        }

        static bool ShowPrintPreviewDialog()
        {
            using (PrintPreviewDialog dialog = new PrintPreviewDialog())
            {
                dialog.Document = new System.Drawing.Printing.PrintDocument();
                dialog.ShowDialog();
            }
            return false;
        }

        static bool DomWindow(IWindow ___window, ref object __result)
        {
            __result = ___window;
            return false;
        }

        readonly Document document;
        IntPtr handle;
        bool loaded;

        public WebBrowser()
        {
            document = new Document(this);
        }

        internal int Width { get; private set; }

        internal int Height { get; private set; }

        public bool Load(IntPtr handle, int width, int height)
        {
            this.handle = handle;
            Resize(width, height);
            Application.AddMessageFilter(this);
            return true;
        }

        /// <summary>The mouse wheel over the pane scrolls the page, three lines a notch.</summary>
        public bool PreFilterMessage(ref Message m)
        {
            if (m.Msg == 0x20A && m.HWnd == handle) document.ScrollTop -= (short)((long)m.WParam >> 16) / 120 * 3 * Mono.WebKit.Document.LineHeight;
            return false;
        }

        public void Resize(int width, int height)
        {
            Width = width;
            Height = height;
        }

        public void Render(byte[] data)
        {
            Render(Encoding.UTF8.GetString(data));
        }

        public void Render(string html)
        {
            Render(html, "about:blank", "text/html");
        }

        public void Render(string html, string uri, string contentType)
        {
            if (!loaded)
            {
                // The control hands out its Document only once a first, blank, document has finished loading.
                loaded = true;
                if (LoadFinished != null) LoadFinished(this, new LoadFinishedEventArgs("about:blank"));
            }
            document.Open(html, uri);
            if (LoadCommited != null) LoadCommited(this, new LoadCommitedEventArgs(uri));
            document.window.Raise("load");
            if (LoadFinished != null) LoadFinished(this, new LoadFinishedEventArgs(uri));
        }

        /// <summary>Runs the action after the current event, as a browser raises its scroll events.</summary>
        internal void Post(Action action)
        {
            Control control = Control.FromHandle(handle);
            if (control != null && control.IsHandleCreated && !control.IsDisposed)
                control.BeginInvoke(action);
            else
                action();
        }

        public void Shutdown() { Application.RemoveMessageFilter(this); }
        public void FocusIn(FocusOption focus) { }
        public void FocusOut() { }
        public void Activate() { }
        public void Deactivate() { }
        public void ExecuteScript(string script) { }
        public bool Initialized { get { return true; } }
        public IWindow Window { get { return document.window; } }
        public IDocument Document { get { return document; } }
        public bool Offline { get; set; }
        public INavigation Navigation { get { return this; } }

#pragma warning disable 67
        public event NodeEventHandler KeyDown, KeyPress, KeyUp, MouseClick, MouseDoubleClick, MouseDown, MouseEnter, MouseLeave, MouseMove, MouseUp;
        public event EventHandler Focus;
        public event CreateNewWindowEventHandler CreateNewWindow;
        public event AlertEventHandler Alert;
        public event LoadStartedEventHandler LoadStarted;
        public event LoadCommitedEventHandler LoadCommited;
        public event ProgressChangedEventHandler ProgressChanged;
        public event LoadFinishedEventHandler LoadFinished;
        public event StatusChangedEventHandler StatusChanged;
        public event SecurityChangedEventHandler SecurityChanged;
        public event ContextMenuEventHandler ContextMenuShown;
        public event NavigationRequestedEventHandler NavigationRequested;
#pragma warning restore 67

        // Navigation: there is no history and nothing is fetched.
        public bool Back() { return false; }
        public bool Forward() { return false; }
        public void Home() { }
        public void Reload() { Reload(ReloadOption.None); }

        /// <summary>Loads the page again where it was scrolled to. Mono's WebBrowser forgets its Document on Refresh, which it
        /// calls whenever its form is enabled or disabled (around every modal dialog), until the page has loaded again.</summary>
        public void Reload(ReloadOption option)
        {
            document.Open(document.source, document.Url, document.ScrollTop);
            document.window.Raise("load");
            if (LoadFinished != null) LoadFinished(this, new LoadFinishedEventArgs(document.Url));
        }
        public void Stop() { }
        public void Go(int offset) { }
        public void Go(int offset, bool relative) { }
        public void Go(string url) { }
        public void Go(string url, LoadFlags flags) { }
        public bool CanGoBack { get { return false; } }
        public bool CanGoForward { get { return false; } }
        public int HistoryCount { get { return 0; } }
    }
}
