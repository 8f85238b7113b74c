/*
 * Hosts RSSReaderService on a free loopback port over BasicHttpBinding and calls it through a
 * channel of the same contract. xUnit builds a new instance for each test, so every test gets its
 * own host, port and channel, and Dispose aborts both. One test serves a two-item RSS feed from a
 * one-shot HttpListener and checks the mapped items. The others check that addresses which are not
 * absolute HTTP come back as faults.
 */
using System;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.ServiceModel;
using System.Text;
using System.Threading.Tasks;
using RSSReader.Web;
using Xunit;

namespace Web.Tests
{
    // Hosts RSSReaderService as the example host does and calls it through a WCF channel.
    public class RSSReaderServiceTests : IDisposable
    {
        private readonly ServiceHost host = new ServiceHost(typeof(RSSReaderService));
        private readonly ChannelFactory<IRSSReaderService> factory;
        private readonly IRSSReaderService client;

        public RSSReaderServiceTests()
        {
            // Host and client share this address, so the channel reaches exactly the endpoint just
            // opened.
            EndpointAddress address = new EndpointAddress("http://127.0.0.1:" + FreePort() + "/RSSReaderService.svc");
            host.AddServiceEndpoint(typeof(IRSSReaderService), new BasicHttpBinding(), address.Uri);
            host.Open();
            factory = new ChannelFactory<IRSSReaderService>(new BasicHttpBinding(), address);
            client = factory.CreateChannel();
        }

        public void Dispose()
        {
            factory.Abort();
            host.Abort();
        }

        private static int FreePort()
        {
            TcpListener listener = new TcpListener(IPAddress.Loopback, 0);
            listener.Start();
            int port = ((IPEndPoint)listener.LocalEndpoint).Port;
            listener.Stop();
            return port;
        }

        [Fact]
        public void GetFeedReturnsTheItemsOfAnRssFeed()
        {
            const string feed = "<?xml version=\"1.0\"?><rss version=\"2.0\"><channel><title>Feed</title>" +
                "<link>http://127.0.0.1/</link><description>Test feed</description>" +
                "<item><title>First post</title><link>http://127.0.0.1/first.html</link>" +
                "<description>\n  Hello world  \n</description><pubDate>Tue, 05 Mar 2024 12:00:00 GMT</pubDate></item>" +
                "<item><title>Second post</title><link>http://127.0.0.1/second.html</link>" +
                "<description>Bye</description><pubDate>Wed, 06 Mar 2024 12:00:00 GMT</pubDate></item>" +
                "</channel></rss>";
            string prefix = "http://127.0.0.1:" + FreePort() + "/";
            using (HttpListener server = new HttpListener())
            {
                server.Prefixes.Add(prefix);
                server.Start();
                // Answers exactly one request, the service's fetch of the feed, and then closes
                // the response.
                Task.Run(() =>
                {
                    HttpListenerContext context = server.GetContext();
                    byte[] body = Encoding.UTF8.GetBytes(feed);
                    context.Response.ContentType = "application/rss+xml";
                    context.Response.OutputStream.Write(body, 0, body.Length);
                    context.Response.Close();
                });

                // The service itself downloads the feed from the local listener and maps each
                // item.
                RSSItem[] items = client.GetFeed(prefix + "feed.xml").ToArray();

                Assert.Equal(new[] { "First post", "Second post" }, items.Select(i => i.Title));
                // The description's surrounding newlines and spaces are trimmed away in the
                // summary.
                Assert.Equal("Hello world", items[0].Summary);
                Assert.Equal(new Uri("http://127.0.0.1/first.html"), items[0].Permalink);
                // Publish dates come back as day/abbreviated month/year text.
                Assert.Equal(new[] { "05/Mar/2024", "06/Mar/2024" }, items.Select(i => i.PublishDate));
            }
        }

        [Theory]
        [InlineData("feed.xml")]
        [InlineData("ftp://host/feed")]
        public void GetFeedFaultsOnAnAddressThatIsNotAbsoluteHttp(string uri)
        {
            // A relative address and an ftp address both reach the client as a FaultException.
            Assert.Throws<FaultException>(() => client.GetFeed(uri));
        }
    }
}
