/*
 * Test helpers: a small HTTP server that answers with whatever Body holds, a builder for RSS
 * documents, and a fresh config folder for each test. The server reads Body again on every
 * request, so a test can change the feed between two downloads. The assembly attribute runs tests
 * one at a time, because they share XDG_CONFIG_HOME, the static App.Config and the static
 * Reader.NewItem event.
 */
using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;
using System.Xml.Linq;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace FormView.Tests
{
    /// <summary>
    /// Serves Body as an RSS feed at Url on 127.0.0.1 (a free port); other paths answer 404.
    /// </summary>
    sealed class FeedServer : IDisposable
    {
        private readonly HttpListener listener = new HttpListener();
        public string Body;
        public readonly string Url;

        public FeedServer(string body)
        {
            // Binding to port 0 makes the OS pick a free port. The probe is then stopped so that
            // HttpListener can take that port.
            TcpListener probe = new TcpListener(IPAddress.Loopback, 0);
            probe.Start();
            int port = ((IPEndPoint)probe.LocalEndpoint).Port;
            probe.Stop();
            Body = body;
            Url = string.Format("http://127.0.0.1:{0}/feed.xml", port);
            listener.Prefixes.Add(string.Format("http://127.0.0.1:{0}/", port));
            listener.Start();
            // The thread is a background thread, so a server left running does not keep the test
            // process alive.
            new Thread(Serve) { IsBackground = true }.Start();
        }

        private void Serve()
        {
            try
            {
                while (true)
                {
                    HttpListenerContext context = listener.GetContext();
                    // Body is read on each request, so an assignment takes effect at the next
                    // download.
                    byte[] data = Encoding.UTF8.GetBytes(Body);
                    // Other paths get 404 but still receive the body.
                    context.Response.StatusCode = context.Request.Url.AbsolutePath == "/feed.xml" ? 200 : 404;
                    context.Response.OutputStream.Write(data, 0, data.Length);
                    context.Response.Close();
                }
            }
            catch (Exception)
            {
                // the listener was stopped
            }
        }

        public void Dispose()
        {
            // Closing the listener makes the blocked GetContext throw, which ends the loop through
            // the catch.
            listener.Close();
        }

        public static string Rss(params string[] titles)
        {
            // For example, Rss("a") gives one item with title a, guid guid-a and description
            // "<p>a</p>", stored as escaped text. Every item gets the same pubDate. Rss() gives a
            // channel with no items.
            return new XElement("rss", new XAttribute("version", "2.0"), new XElement("channel",
                new XElement("title", "Channel"),
                titles.Select(t => new XElement("item", new XElement("title", t), new XElement("guid", "guid-" + t),
                    new XElement("description", "<p>" + t + "</p>"), new XElement("pubDate", "Mon, 01 Jan 2024 10:00:00 GMT"))))).ToString();
        }

        /// <summary>
        /// A fresh folder that the program takes as the user's application-data folder.
        /// </summary>
        public static string NewAppData()
        {
            // The "N" format gives 32 hex digits without hyphens, so the folder name is unique.
            string dir = Path.Combine(Path.GetTempPath(), "formview-tests-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(dir);
            // Sets the variable for the whole process, and the tests run one at a time because of
            // that.
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", dir);
            return dir;
        }
    }
}
