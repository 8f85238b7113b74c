/*
 * Runs a small loopback HTTP server for the tests. The constructor picks a port, starts the
 * listener and starts a background thread running Serve, which handles requests one at a time.
 * Each request body is stored in Posted under its path, replacing any earlier body for that path.
 * Only then is the answer function asked for the status and text to send back. Dispose closes the
 * listener, which makes the waiting GetContext throw and ends the thread.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace RSSReader1.Tests
{
    /// <summary>
    /// An HTTP server on 127.0.0.1 at a free port for the tests: answers each request through the
    /// given function (path and body in; status and text out) and keeps the bodies posted to each path.
    /// </summary>
    public sealed class TestServer : IDisposable
    {
        private readonly HttpListener _listener = new HttpListener();
        private readonly Func<string, string, Tuple<int, string>> _answer;
        public readonly Dictionary<string, string> Posted = new Dictionary<string, string>();
        public readonly string Url;

        public TestServer(Func<string, string, Tuple<int, string>> answer)
        {
            _answer = answer;
            Url = string.Format("http://127.0.0.1:{0}/", FreePort());
            _listener.Prefixes.Add(Url);
            _listener.Start();
            // A background thread, so a server that is still waiting does not keep the test
            // process alive.
            Thread thread = new Thread(Serve);
            thread.IsBackground = true;
            thread.Start();
        }

        /// <summary>
        /// Binds port 0 on loopback so the system assigns a free port, reads that number and
        /// releases the port for the caller to use.
        /// </summary>
        public static int FreePort()
        {
            TcpListener probe = new TcpListener(IPAddress.Loopback, 0);
            probe.Start();
            int port = ((IPEndPoint)probe.LocalEndpoint).Port;
            probe.Stop();
            return port;
        }

        private void Serve()
        {
            while (_listener.IsListening)
            {
                HttpListenerContext context;
                try
                {
                    context = _listener.GetContext();
                }
                catch (Exception)
                {
                    // Reached when the listener is closed by Dispose, which ends the serving
                    // thread.
                    return;
                }
                string body = new StreamReader(context.Request.InputStream).ReadToEnd();
                string path = context.Request.Url.AbsolutePath;
                lock (Posted) Posted[path] = body;
                Tuple<int, string> answer = _answer(path, body);
                byte[] data = Encoding.UTF8.GetBytes(answer.Item2);
                // A failure while sending the reply is ignored so one broken connection does not
                // stop the loop.
                try
                {
                    context.Response.StatusCode = answer.Item1;
                    context.Response.OutputStream.Write(data, 0, data.Length);
                    context.Response.Close();
                }
                catch (Exception)
                {
                }
            }
        }

        public void Dispose()
        {
            _listener.Close();
        }
    }
}
