/*
 * Runs the reader's load against a local test server whose handler picks the reply by request
 * path, then checks which single outcome event fired and what was parsed. Raised subscribes to all
 * three events before StartLoad and reads the collected names as soon as StartLoad returns, so
 * every test relies on the event firing within that call.
 */
using System;
using System.Linq;
using System.Threading;
using RSSReader;
using Xunit;

namespace RSSReader1.Tests
{
    /// <summary>
    /// RssManager.ReadFeed through RssTimeout against a server of the test's own.
    /// </summary>
    public class FeedTests
    {
        private const string Acts = @"<rss version=""2.0""><channel><title>t</title>
<item><docID>Федеральные законы. Указы</docID><FULLNAME>О налогах</FULLNAME><ministryName>Правительства РФ</ministryName>
<number>305-ФЗ</number><otchisla>12.12.2026</otchisla><DOCSAUTHOR>Президент</DOCSAUTHOR><fulltext></fulltext><COMMAUTHOR>Эксперт</COMMAUTHOR>
<description>&lt;p&gt;Текст закона&lt;/p&gt;</description><ifcommentyes>1</ifcommentyes><ID>1001</ID><link>http://l/1</link><pubDate>2026-12-12T09:30:00</pubDate></item>
<item><docID>Письма министерств</docID><FULLNAME>О взносах</FULLNAME><ministryName>Министерства финансов РФ</ministryName>
<number>03-04</number><otchisla>05.12.2026</otchisla><DOCSAUTHOR>Директор</DOCSAUTHOR><fulltext>Комментарий эксперта</fulltext><COMMAUTHOR>Эксперт</COMMAUTHOR>
<description>Письмо</description><ifcommentyes>1</ifcommentyes><ID>1002</ID><link>http://l/2</link></item>
<item><docID>Неизвестная группа</docID><FULLNAME>x</FULLNAME><ministryName>x</ministryName><number>1</number><otchisla>x</otchisla><DOCSAUTHOR>x</DOCSAUTHOR>
<fulltext></fulltext><COMMAUTHOR></COMMAUTHOR><description>x</description><ifcommentyes></ifcommentyes><ID>1003</ID><link></link><pubDate>2026-12-05T10:00:00</pubDate></item>
</channel></rss>";

        private const string Messages = @"<rss version=""2.0""><channel><title>t</title>
<item><ID>501</ID><title>Новая версия</title><fulltext>Полный</fulltext><announce>Анонс</announce>
<description>Строка 'один'
строка два</description><fromdate>2026-12-18T08:00:00</fromdate></item>
<item><title>Без номера</title><description>x</description></item></channel></rss>";

        /// <summary>
        /// Returns the names of the events raised during StartLoad, joined in order; comparing with
        /// one name checks that exactly one event fired, and an empty result means none fired
        /// before StartLoad returned.
        /// </summary>
        private static string Raised(RssTimeout reader)
        {
            string raised = "";
            reader.OnLoaded += delegate { raised += "loaded"; };
            reader.OnTimeout += delegate { raised += "timeout"; };
            reader.OnErrorOccured += delegate(string error) { raised += "error"; };
            reader.StartLoad();
            return raised;
        }

        [Fact]
        public void UpdateReadsTheActsOfKnownGroupsAndTheEditorsMessages()
        {
            // Any path containing message gets the editors' feed and every other path the acts
            // feed, both with status 200.
            using (TestServer server = new TestServer((path, body) => Tuple.Create(200, path.Contains("message") ? Messages : Acts)))
            {
                RssTimeout reader = new RssTimeout(server.Url + "rss/na/index.php", server.Url + "rss/message/index.php", 5);
                Assert.Equal("loaded", Raised(reader));

                string code = Utils.GetUniqueCode();
                // The acts request posts an update with the unique code, a numeric days count and
                // version 2; the messages request posts only the code and the days.
                Assert.Matches("^type=update&id=" + code + @"&days=\d+&version=2$", server.Posted["/rss/na/index.php"]);
                Assert.Matches("^id=" + code + @"&days=\d+$", server.Posted["/rss/message/index.php"]);

                // The third item's document group is not one the reader knows, so only two items
                // are expected.
                Assert.Equal(new[] { 1001, 1002 }, reader.FeedItems.Select(i => i.ItemId));
                RssFeedItem law = reader.FeedItems[0];
                Assert.Equal(1, law.DocumentGroup);
                Assert.Equal("О налогах", law.Title);
                // Type joins the word for a law with ministryName, the otchisla text and number,
                // each copied verbatim from the feed.
                Assert.Equal("Закон Правительства РФ от 12.12.2026 № 305-ФЗ", law.Type);
                Assert.Equal(new DateTime(2026, 12, 12, 9, 30, 0), law.PublishDate);
                // The law has an empty fulltext; its description keeps the pathToCurDir marker
                // unresolved in the image path and gains the buy link.
                Assert.Contains(@"<pathToCurDir>\TypeImages\33123.png", law.Description);
                Assert.Contains("id=\"buyLink\"", law.Description);

                RssFeedItem letter = reader.FeedItems[1];
                Assert.Equal(4, letter.DocumentGroup);
                Assert.Contains("Комментарий эксперта", letter.Description);
                // The letter has no pubDate, so its PublishDate falls back to about the current
                // time, checked within one minute.
                Assert.True(DateTime.Now - letter.PublishDate < TimeSpan.FromMinutes(1));
                Assert.DoesNotContain("buyLink", letter.Description);

                // The second message has no ID element and gets -1.
                Assert.Equal(new[] { 501, -1 }, reader.EditorMessages.Select(m => m.Id));
                RssEditorsMessage message = reader.EditorMessages[0];
                Assert.Equal(501, message.Id);
                Assert.Equal("Новая версия", message.Title);
                Assert.Equal("Сообщение от редакции от 18.12.2026", message.Type);
                // Single quotes in the description become double quotes, and the line break
                // becomes a br tag.
                Assert.Equal("Строка \"один\"<br>строка два", message.Description);
            }
        }

        /// <summary>
        /// A 200 answer that is not XML gives the error; a 500 answer gives the timeout rather than
        /// the error; a 4000 ms delay against a reader built with 2 gives the timeout.
        /// </summary>
        [Theory]
        [InlineData(200, "not xml", 0, "error")]
        [InlineData(500, "", 0, "timeout")]
        [InlineData(200, Acts, 4000, "timeout")]
        public void AServerThatFailsOrDoesNotAnswerInTimeGivesTheErrorOrTheTimeout(int status, string text, int delay, string raised)
        {
            using (TestServer server = new TestServer((path, body) => { Thread.Sleep(delay); return Tuple.Create(status, text); }))
            {
                RssTimeout reader = new RssTimeout(server.Url + "rss/na/index.php", server.Url + "rss/message/index.php", 2);
                DateTime start = DateTime.Now;
                Assert.Equal(raised, Raised(reader));
                // The 3.5 second bound shows StartLoad stops waiting before the delayed server
                // answers, and a failed load leaves no items.
                Assert.True(DateTime.Now - start < TimeSpan.FromSeconds(3.5));
                Assert.Empty(reader.FeedItems);
            }
        }

        [Fact]
        public void NoServerGivesTheTimeout()
        {
            // FreePort gives a port nothing listens on, so the refused connection ends in the
            // timeout event, not the error.
            string url = string.Format("http://127.0.0.1:{0}/", TestServer.FreePort());
            Assert.Equal("timeout", Raised(new RssTimeout(url + "rss/na/index.php", url + "rss/message/index.php", 2)));
        }
    }
}
