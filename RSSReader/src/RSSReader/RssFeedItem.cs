using System;

namespace RSSReader
{
    /// <summary>
    /// An act read from the main flow by RssManager.
    /// </summary>
    public class RssFeedItem
    {
        public int DocumentGroup { get; set; }
        public int ChannelId { get; set; }
        public int ItemId { get; set; }
        public string Title { get; set; }
        public string Type { get; set; }
        public string Description { get; set; }
        public string Link { get; set; }
        public DateTime PublishDate { get; set; }
    }
}
