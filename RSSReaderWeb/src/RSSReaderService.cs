/*
 * Validates a feed address, downloads and parses the feed, and maps each entry to an RSSItem. The
 * document is loaded fully inside the using block, so the reader is closed before any mapping
 * runs.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Web;
using System.Xml;
using System.ServiceModel.Web;
using System.ServiceModel;
using System.ServiceModel.Activation;
using System.ServiceModel.Syndication;

namespace RSSReader.Web
{
    [AspNetCompatibilityRequirements(RequirementsMode = AspNetCompatibilityRequirementsMode.Allowed)]

    public class RSSReaderService : IRSSReaderService
    {
        public IEnumerable<RSSItem> GetFeed(string uri)
        {
            Uri feedUri;
            if (!Uri.TryCreate(uri, UriKind.Absolute, out feedUri) ||
                (feedUri.Scheme != Uri.UriSchemeHttp && feedUri.Scheme != Uri.UriSchemeHttps))
            {
                throw new ArgumentException("The feed address must be an absolute http or https URI.", "uri");
            }

            SyndicationFeed syndicationFeed;
            using (XmlReader xmlReader = XmlReader.Create(feedUri.AbsoluteUri))
                syndicationFeed = SyndicationFeed.Load(xmlReader);
            // Deferred query: entries are projected only when the caller enumerates the result,
            // but from the feed already held in memory.
            var rssItems = from p in syndicationFeed.Items
                           select new RSSItem
                           {
                               Title = p.Title != null ? p.Title.Text : null,
                               Summary = p.Summary != null && p.Summary.Text != null ? p.Summary.Text.Trim() : null,
                               Permalink = p.Links.FirstOrDefault() != null ? p.Links.FirstOrDefault().GetAbsoluteUri() : null,
                               PublishDate = p.PublishDate.LocalDateTime.ToString("dd/MMM/yyyy")
                           };

            return rssItems;
        }
    }
}
