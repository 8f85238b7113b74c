using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net;
using System.Text.RegularExpressions;
using System.Xml.Linq;

namespace RSSReader.Misc
{
    /// <summary>
    /// Downloads feeds into their local XML files and reads them back.
    /// Each channel/item of a local file carries the attributes id and isRead.
    /// </summary>
    public static class Reader
    {
        public delegate void NewItemHandler(string feedname, int newquantity);

        /// <summary>
        /// Raised when a download brings items that the feed's file did not hold.
        /// </summary>
        public static event NewItemHandler NewItem;

        /// <summary>
        /// Downloads the feed of the config into its XML file, keeping the id and isRead of the items already there.
        /// </summary>
        public static RSSObject getFeed(Config config)
        {
            XDocument xDoc;
            try
            {
                using (WebClient client = new WebClient())
                using (MemoryStream stream = new MemoryStream(client.DownloadData(config.URL)))
                {
                    xDoc = XDocument.Load(stream);
                }
            }
            catch (Exception e)
            {
                throw new FileDownloadException(String.Format("could not download {0}: {1}", config.URL, e.Message), e);
            }

            List<XElement> known = new List<XElement>();
            if (File.Exists(config.File))
                known = ReadFromFile(config.File).Root.Element("channel").Elements("item").ToList();
            int lastId = known.Select(old => (int)old.Attribute("id")).DefaultIfEmpty(0).Max();

            int newItems = 0;
            foreach (XElement item in xDoc.Root.Element("channel").Elements("item"))
            {
                XElement old = known.FirstOrDefault(o => Key(o) == Key(item));
                if (old != null)
                {
                    known.Remove(old);
                    item.SetAttributeValue("id", old.Attribute("id").Value);
                    item.SetAttributeValue("isRead", old.Attribute("isRead").Value);
                }
                else
                {
                    newItems++;
                    item.SetAttributeValue("id", ++lastId);
                    item.SetAttributeValue("isRead", 0);
                }
            }
            xDoc.Save(config.File);

            RSSObject feed = new RSSObject();
            feed.title = String.IsNullOrEmpty(config.Title) ? (string)xDoc.Root.Element("channel").Element("title") : config.Title;
            feed.filename = config.File;
            feed.items = ToRssItemList(xDoc);
            feed.unreadItems = feed.items.Count(i => !i.isRead);
            if (newItems > 0 && NewItem != null)
                NewItem(feed.title, newItems);
            return feed;
        }

        public static XDocument ReadFromFile(string filename)
        {
            return XDocument.Load(filename);
        }

        public static List<RSSObject.item> ToRssItemList(XDocument xDoc)
        {
            return xDoc.Root.Element("channel").Elements("item").Select(item => new RSSObject.item
            {
                id = (int)item.Attribute("id"),
                title = (string)item.Element("title"),
                description = (string)item.Element("description"),
                pubDate = (string)item.Element("pubDate"),
                isRead = (string)item.Attribute("isRead") == "1"
            }).ToList();
        }

        /// <summary>
        /// The publication date (RFC 822, as feeds write it) in local time, or the text itself when it is no date.
        /// </summary>
        public static string getDateTime(string pubDate)
        {
            DateTime date;
            string text = Regex.Replace(pubDate ?? "", @"([+-]\d\d)(\d\d)$", "$1:$2");
            if (DateTime.TryParse(text, CultureInfo.InvariantCulture, DateTimeStyles.None, out date))
                return date.ToString("yyyy-MM-dd HH:mm");
            return pubDate;
        }

        // what tells an item apart across downloads: its guid, else its link, else its title
        private static string Key(XElement item)
        {
            return (string)item.Element("guid") ?? (string)item.Element("link") ?? (string)item.Element("title") ?? "";
        }
    }
}
