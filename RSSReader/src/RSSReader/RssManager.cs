/*
 * Fetches two XML feeds over HTTP POST, a main flow of legal documents and a set of editors'
 * messages, and turns their rows into RssFeedItem and RssEditorsMessage objects kept in two lists.
 * ReadFeed drives everything: for each feed it builds a request with CreateRequest, fills a
 * DataSet through LoadData, then walks the "item" table. Document rows get a group number and a
 * ready-made HTML description from GetInfoByMinistryName and GenerateDescription. The main flow is
 * always requested first, and the first failing request ends the call with LoadData's result code.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Net;
using System.Text;

namespace RSSReader
{
    public class RssManager
    {
        /// <summary>
        /// Both lists are created once and only cleared and refilled by ReadFeed, so the objects
        /// returned by the properties stay the same across calls.
        /// </summary>
        private List<RssFeedItem> _feedItems;
        private List<RssEditorsMessage> _editorMessages;

        public RssManager()
        {
            _feedItems = new List<RssFeedItem>();
            _editorMessages = new List<RssEditorsMessage>();
        }

        /// <summary>
        /// Returns the live list, not a copy, so a later ReadFeed empties and refills what the
        /// caller holds.
        /// </summary>
        public List<RssFeedItem> FeedItems
        {
            get { return _feedItems; }
        }

        public List<RssEditorsMessage> EditorMessages
        {
            get { return _editorMessages; }
        }

        /// <summary>
        /// Loads the main flow of documents and the editors' messages.
        /// Returns 1 on success, 2 on a general error and 3 on a network error.
        /// </summary>
        public int ReadFeed(string mainFlowUrl, string messagesUrl, int timeout, out string error)
        {
            error = string.Empty;
            // Clearing up front means a failed main-flow request leaves both lists empty, while a
            // failed messages request keeps the document items but no messages.
            _feedItems.Clear();
            _editorMessages.Clear();

            HttpWebRequest request = CreateRequest(mainFlowUrl, timeout);
            // The values are placed into the form body as they are, with no URL encoding; the two
            // CountDaysForUpdate calls differ only in their boolean argument.
            string postData = string.Format("type=update&id={0}&days={1}&version=2",
                Utils.GetUniqueCode(), Utils.CountDaysForUpdate(true));

            using (DataSet feedData = new DataSet())
            {
                int result = LoadData(request, postData, feedData, out error);
                // LoadData's code and error text are passed straight through; column lookups and
                // conversions below are outside its try block, so a missing column or an
                // unconvertible value throws out of ReadFeed instead.
                if (result != (int)RSSData.RssResult.Success)
                    return result;

                // ReadXml names tables after XML elements; with no "item" table nothing is added
                // and the call still goes on to the messages feed.
                DataTable items = feedData.Tables["item"];
                if (items != null)
                {
                    foreach (DataRow row in items.Rows)
                    {
                        int documentGroup = -1;
                        if (row["channel_Id"] != null)
                        {
                            // The group is the 1-based position of the docID in groupsFromRss: a
                            // match at index 2 gives group 3. If several entries match, the last
                            // one wins.
                            for (int i = 0; i < RSSData.groupsFromRss.Length; i++)
                            {
                                if (RSSData.groupsFromRss[i] == row["docID"].ToString())
                                    documentGroup = i + 1;
                            }
                        }

                        // Rows whose docID matches no entry are dropped rather than stored with an
                        // unknown group.
                        if (documentGroup == -1)
                            continue;

                        string fullName = row["FULLNAME"].ToString();
                        string ministry = row["ministryName"].ToString();
                        string number = row["number"].ToString();
                        string otchisla = row["otchisla"].ToString();
                        string docsAuthor = row["DOCSAUTHOR"].ToString();
                        string fulltext = row["fulltext"].ToString();
                        string commAuthor = row["COMMAUTHOR"].ToString();
                        string description = row["description"].ToString();
                        bool hasComments = !string.IsNullOrEmpty(row["ifcommentyes"].ToString());

                        string typeName;
                        string pathToImage;
                        // typeName is the group word followed by the ministry name, and
                        // pathToImage is the ministry's icon or the default file.
                        GetInfoByMinistryName(documentGroup, ministry, out typeName, out pathToImage);

                        string html = GenerateDescription(documentGroup, ministry, otchisla, number, fullName,
                            description, docsAuthor, fulltext, commAuthor, typeName, pathToImage, hasComments);

                        RssFeedItem item = new RssFeedItem();
                        item.DocumentGroup = documentGroup;
                        item.ChannelId = row["channel_Id"] != DBNull.Value ? Convert.ToInt32(row["channel_Id"]) : -1;
                        item.Description = html;
                        // With typeName "Закон X", otchisla "01.02" and number "5" this gives
                        // "Закон X от 01.02 № 5".
                        item.Type = string.Format("{0} от {1} № {2}", typeName, otchisla, number);
                        item.ItemId = row["ID"] != DBNull.Value ? Convert.ToInt32(row["ID"]) : -1;
                        item.Link = row["link"] != null ? Convert.ToString(row["link"]) : string.Empty;
                        // A missing date is replaced by the time of reading, so such items sort as
                        // the newest.
                        item.PublishDate = row["pubDate"] != DBNull.Value ? Convert.ToDateTime(row["pubDate"]) : DateTime.Now;
                        item.Title = row["FULLNAME"] != null ? Convert.ToString(row["FULLNAME"]) : string.Empty;
                        _feedItems.Add(item);
                    }
                }
            }

            // A new request object is needed because an HttpWebRequest can send its body and get a
            // response only once.
            request = CreateRequest(messagesUrl, timeout);
            postData = string.Format("id={0}&days={1}",
                Utils.GetUniqueCode(), Utils.CountDaysForUpdate(false));

            using (DataSet messagesData = new DataSet())
            {
                int result = LoadData(request, postData, messagesData, out error);
                if (result != (int)RSSData.RssResult.Success)
                    return result;

                DataTable items = messagesData.Tables["item"];
                if (items != null)
                {
                    foreach (DataRow row in items.Rows)
                    {
                        // Single quotes become double quotes and newlines become HTML line breaks,
                        // so the text can be shown as HTML.
                        string description = row["description"].ToString()
                            .Replace("'", "\"")
                            .Replace("\n", "<br>");

                        DateTime fromDate;
                        // The parse result is ignored; on failure fromDate stays
                        // DateTime.MinValue, so the label reads day 01, month 01, year 1.
                        DateTime.TryParse(row["fromdate"].ToString(), out fromDate);
                        // Day and month are padded to two digits and the year is not: day 5, month
                        // 3 give "05.03".
                        string type = string.Format("{0} от {1:00}.{2:00}.{3}",
                            "Сообщение от редакции", fromDate.Day, fromDate.Month, fromDate.Year);

                        RssEditorsMessage message = new RssEditorsMessage();
                        message.Id = row["ID"] != DBNull.Value ? Convert.ToInt32(row["ID"]) : -1;
                        message.Title = row["title"] != null ? Convert.ToString(row["title"]) : string.Empty;
                        message.Fulltext = row["fulltext"] != null ? Convert.ToString(row["fulltext"]) : string.Empty;
                        message.Announce = row["announce"] != null ? Convert.ToString(row["announce"]) : string.Empty;
                        message.Description = description;
                        message.Type = type;
                        _editorMessages.Add(message);
                    }
                }
            }

            return (int)RSSData.RssResult.Success;
        }

        /// <summary>
        /// Timeout and ReadWriteTimeout are both in milliseconds and share one value, covering the
        /// wait for the response as well as stream reads and writes.
        /// </summary>
        private static HttpWebRequest CreateRequest(string url, int timeout)
        {
            HttpWebRequest request = (HttpWebRequest)WebRequest.Create(url);
            request.Method = "post";
            request.Timeout = timeout;
            request.ReadWriteTimeout = timeout;
            request.ContentType = "application/x-www-form-urlencoded";
            return request;
        }

        /// <summary>
        /// Sends postData as the form body and loads the XML reply into the caller's DataSet,
        /// turning exceptions into result codes.
        /// </summary>
        private static int LoadData(HttpWebRequest request, string postData, DataSet data, out string error)
        {
            error = string.Empty;
            // ASCII encoding turns any non-ASCII character into '?'; ContentLength has to be set
            // before GetRequestStream is called.
            byte[] body = Encoding.ASCII.GetBytes(postData);
            request.ContentLength = body.Length;

            try
            {
                using (Stream requestStream = request.GetRequestStream())
                {
                    requestStream.Write(body, 0, body.Length);
                }

                using (HttpWebResponse response = (HttpWebResponse)request.GetResponse())
                {
                    data.ReadXml(response.GetResponseStream());
                }
            }
            catch (WebException ex)
            {
                error = ex.ToString();
                return (int)RSSData.RssResult.TimedOut;
            }
            catch (Exception ex)
            {
                error = ex.ToString();
                return (int)RSSData.RssResult.Failed;
            }

            return (int)RSSData.RssResult.Success;
        }

        /// <summary>
        /// Builds the item's HTML page: a header table with icon, type, date and number, the bold
        /// title, a separator, the body and author, then the commentary section when there is one.
        /// </summary>
        private string GenerateDescription(int docGroup, string ministry, string otchisla, string number,
            string fullName, string description, string docsAuthor, string fulltext, string commAuthor,
            string typeName, string pathToImage, bool hasComments)
        {
            const string curDir = "<pathToCurDir>";
            // The anchor named "comment" is the target of the "#comment" link added under the
            // title when hasComments is set.
            string commentHeader = string.Format(
                "<A NAME=\"comment\"><IMG hspace=\"0\" vspace=\"0\" SRC=\"{0}\\TypeImages\\{1}\" alt=\"\"></A><IMG hspace=\"0\" width=\"100%\" height=\"1px\" vspace=\"0\" SRC=\"{0}\\TypeImages\\{2}\" style=\"border-width:0px; vertical-align:100%;\" alt=\"\">",
                curDir, "comment.png", "comment-line.png");

            StringBuilder html = new StringBuilder();

            // Header: type image on the left, issuer, date and number on the right
            html.Append("<table width=100%>\n");
            html.Append("<tr>\n");
            html.Append("<td align=\"left\" valign=\"top\" width=70%>\n");
            html.AppendFormat("<IMG SRC=\"{0}\\TypeImages\\{1}\" alt=\"\" width=\"80\">\n", curDir, pathToImage);
            html.Append("</td>\n");
            html.Append("<td align=\"left\" valign=\"top\" width=30%>\n");
            html.Append("<font color=\"gray\"><small>\n");
            html.Append(typeName).Append("\n");
            html.Append("<br/>\n");
            html.Append("от ").Append(otchisla).Append("\n");
            html.Append("<br/>\n");
            html.Append("№ ").Append(number).Append("\n");
            html.Append("</small></font>\n");
            html.Append("</td>\n");
            html.Append("</tr>\n");
            html.Append("</table>\n");
            html.Append("<br/>\n");

            // Title
            html.Append("<big><b>\n");
            html.Append(fullName).Append("\n");
            html.Append("</b></big>");

            // Items with comments get an image rule and a link down to the commentary; others get
            // a plain horizontal rule.
            if (hasComments)
            {
                html.AppendFormat(
                    "<IMG hspace=\"0\" width=\"100%\" height=\"1px\" align=\"top\" vspace=\"0\" SRC=\"{0}\\TypeImages\\{2}\" alt=\"\"><br/><A href=\"#comment\"><IMG hspace=\"0\" vspace=\"0\" style=\"border-width:0px;\" SRC=\"{0}\\TypeImages\\{1}\" alt=\"\"></A>",
                    curDir, "comment-link.png", "comment-line.png");
            }
            else
            {
                html.Append("<hr noshade color=\"black\" align=\"horizontal\" size=\"1\">\n");
            }

            // Body
            html.Append("<start_scrolling>");
            html.Append("<br/>\n");
            html.Append(description);
            html.Append("<br/>\n");
            html.Append("<table width=\"100%\"><tr><td align=\"left\">\n");
            html.Append("<i>&nbsp&nbsp&nbsp\n");
            html.Append(docsAuthor).Append("\n");
            html.Append("</i>\n");
            html.Append("</td></tr></table>\n");

            // Commentary
            if (!string.IsNullOrEmpty(fulltext))
            {
                html.Append("<br/><br/>\n");
                html.Append(commentHeader);
                html.Append(fulltext).Append("\n");
            }
            else if (hasComments)
            {
                html.Append("<br/><br/>\n");
                html.Append(commentHeader);
                html.Append("\n<a href=\"javascript:\" id=\"buyLink\">Чтобы получать новые акты с комментариями, пожалуйста, купите полную версию программы.<br />Внимание! Комментарии будут доступны только у новых актов, полученных во время действия полной версии программы.</a>\n");
            }

            // The commentator's name appears only when comment text was actually included.
            if (!string.IsNullOrEmpty(fulltext))
            {
                html.Append("<table width=\"100%\"><tr><td align=\"left\">\n");
                html.Append("<i>&nbsp&nbsp&nbsp\n");
                html.Append(commAuthor).Append("\n");
                html.Append("</i>\n");
                html.Append("</td></tr></table>\n");
            }

            // Every single quote is doubled, so "it's" becomes "it''s", and root-relative links
            // are made absolute against a fixed site address.
            return html.ToString()
                .Replace("'", "''")
                .Replace("href=\"/", "href=\"http://na.news-portal.example/");
        }

        /// <summary>
        /// Starts from an empty type word and the default icon "0000.gif"; a group outside the
        /// switch leaves just the ministry name.
        /// </summary>
        private void GetInfoByMinistryName(int docGroup, string ministryName, out string name, out string pathToImage)
        {
            name = string.Empty;
            pathToImage = "0000.gif";

            switch (docGroup)
            {
                case (int)RSSData.DocumentGroup.FederalLaws:
                    name = "Закон ";
                    break;
                case (int)RSSData.DocumentGroup.GovernmentRegulations:
                    name = "Постановление ";
                    break;
                case (int)RSSData.DocumentGroup.MinistriesOrders:
                    name = "Приказ ";
                    break;
                case (int)RSSData.DocumentGroup.MinistriesLetters:
                    name = "Письмо ";
                    break;
                case (int)RSSData.DocumentGroup.JudicialDecisions:
                    name = "Судебное решение ";
                    break;
                case (int)RSSData.DocumentGroup.InfoLetters:
                    name = "Информационное письмо ";
                    break;
                case (int)RSSData.DocumentGroup.RedactionMessages:
                    name = "Сообщение ";
                    break;
            }

            // For FederalLaws and ministry "M" the name becomes "Закон M".
            name = name + ministryName;

            // The first ministry whose name matches exactly supplies the icon; with no match the
            // default stays.
            foreach (RSSData.Ministry ministry in RSSData.Ministries)
            {
                if (ministry.Name == ministryName)
                {
                    pathToImage = ministry.PathToImage;
                    return;
                }
            }
        }
    }
}
