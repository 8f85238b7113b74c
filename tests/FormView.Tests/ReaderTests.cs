/*
 * Checks how Reader downloads a feed into its local file and how it merges a new download with
 * that file. Items keep their ids and isRead values across downloads, matched by guid, and by
 * title when there is no guid or link. The NewItem event gets the count of new items. A failed
 * download throws FileDownloadException and leaves the file unchanged. getDateTime turns RFC 822
 * dates into local time and passes any other text through.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Xml.Linq;
using RSSReader.Misc;
using Xunit;

namespace FormView.Tests
{
    public class ReaderTests
    {
        private readonly string dir = FeedServer.NewAppData();

        private static string[] Attributes(string file, string name)
        {
            return XDocument.Load(file).Root.Element("channel").Elements("item").Select(i => (string)i.Attribute(name)).ToArray();
        }

        [Fact]
        public void GetFeedDownloadsIntoTheFileKeepsIsReadAndCountsNewItems()
        {
            List<string> raised = new List<string>();
            // Records each NewItem as "feed:count", in the order the events were raised.
            Reader.NewItemHandler handler = (name, count) => raised.Add(name + ":" + count);
            Reader.NewItem += handler;
            try
            {
                using (FeedServer server = new FeedServer(FeedServer.Rss("a", "b")))
                {
                    Config config = new Config(1, "Test", server.Url, Path.Combine(dir, "1.xml"));
                    RSSObject feed = Reader.getFeed(config);
                    Assert.Equal(new[] { "a", "b" }, feed.items.Select(i => i.title));
                    Assert.Equal(2, feed.unreadItems);
                    // Items are numbered 1 and 2 in file order on the first download.
                    Assert.Equal(new[] { "1", "2" }, Attributes(config.File, "id"));

                    XDocument xDoc = XDocument.Load(config.File);
                    // Marks a as read in the file, as the window would.
                    xDoc.Root.Element("channel").Elements("item").First().SetAttributeValue("isRead", 1);
                    xDoc.Save(config.File);
                    // c is the only new item, and it is placed before a and b.
                    server.Body = FeedServer.Rss("c", "a", "b");
                    feed = Reader.getFeed(config);

                    // The first download had 2 new items and the second only c.
                    Assert.Equal(new[] { "Test:2", "Test:1" }, raised);
                    // c gets the next free id, 3, while a and b keep 1 and 2.
                    Assert.Equal(new[] { "3", "1", "2" }, Attributes(config.File, "id"));
                    // The isRead value of a survives the merge, and c starts as 0.
                    Assert.Equal(new[] { "0", "1", "0" }, Attributes(config.File, "isRead"));
                    Assert.Equal(new[] { false, true, false }, feed.items.Select(i => i.isRead));
                    // c and b are unread.
                    Assert.Equal(2, feed.unreadItems);
                    Assert.Equal("<p>c</p>", feed.items[0].description);
                }
            }
            finally
            {
                // Reader.NewItem is static, so the handler is removed even if an assertion fails.
                Reader.NewItem -= handler;
            }
        }

        [Fact]
        public void AFailedDownloadThrowsFileDownloadExceptionAndLeavesTheFile()
        {
            using (FeedServer server = new FeedServer(FeedServer.Rss("a")))
            {
                Config config = new Config(1, "Test", server.Url, Path.Combine(dir, "1.xml"));
                Reader.getFeed(config);
                string before = File.ReadAllText(config.File);

                config.URL = server.Url.Replace("feed.xml", "missing.xml");
                // A 404 answer throws FileDownloadException.
                Assert.Throws<FileDownloadException>(() => Reader.getFeed(config));
                server.Body = "not xml";
                config.URL = server.Url;
                // A body that is not XML throws the same exception.
                Assert.Throws<FileDownloadException>(() => Reader.getFeed(config));
                // Neither failure changed the file saved by the first download.
                Assert.Equal(before, File.ReadAllText(config.File));
            }
        }

        [Fact]
        public void ItemsWithoutGuidOrLinkAreToldApartByTitleAndGetTheirOwnIds()
        {
            // No item has a guid or a link, and two share the title "same".
            string rss = "<rss><channel><title>Channel</title><item><title>same</title></item><item><title>same</title></item>"
                + "<item><title>other</title></item></channel></rss>";
            using (FeedServer server = new FeedServer(rss))
            {
                // An empty config title makes the channel's own title, "Channel", the feed title.
                Config config = new Config(1, "", server.Url, Path.Combine(dir, "1.xml"));
                RSSObject feed = Reader.getFeed(config);
                Assert.Equal("Channel", feed.title);
                // The two items with the same title still get their own ids.
                Assert.Equal(new[] { "1", "2", "3" }, Attributes(config.File, "id"));

                server.Body = rss.Replace("<item><title>other</title></item>", "");
                Reader.getFeed(config);
                // Once other is gone, the two items titled same keep ids 1 and 2.
                Assert.Equal(new[] { "1", "2" }, Attributes(config.File, "id"));
            }
        }

        [Fact]
        public void GetDateTimeShowsRfc822DatesInLocalTimeAndOtherTextAsItIs()
        {
            // The expected value is worked out in the test machine's local time zone.
            string expected = new DateTime(2024, 1, 1, 10, 0, 0, DateTimeKind.Utc).ToLocalTime().ToString("yyyy-MM-dd HH:mm");
            Assert.Equal(expected, Reader.getDateTime("Mon, 01 Jan 2024 10:00:00 GMT"));
            // 11:00 at +0100 is the same instant as 10:00 GMT, so it shows the same local time.
            Assert.Equal(expected, Reader.getDateTime("Mon, 01 Jan 2024 11:00:00 +0100"));
            // Text that is not an RFC 822 date is returned unchanged.
            Assert.Equal("yesterday", Reader.getDateTime("yesterday"));
        }
    }
}
