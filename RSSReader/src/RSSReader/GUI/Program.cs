using System;
using System.Windows.Forms;

namespace RSSReader.GUI
{
    static class Program
    {
        /// <summary>
        /// The window that the program shows once the splash is done.
        /// </summary>
        public static IView View;

        [STAThread]
        static void Main()
        {
            View = FormView.GetInstance();
            View.ShowView();
            // the tray icon goes with its window
            ((Form)View).Dispose();
        }
    }
}
