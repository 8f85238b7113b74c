using System.Collections.Generic;

namespace RSSReader.Misc
{
    /// <summary>
    /// A feed as the reader shows it: its title, its local XML file and its items.
    /// </summary>
    public class RSSObject
    {
        public string title { get; set; }
        public string filename { get; set; }
        public List<item> items { get; set; }
        public int unreadItems { get; set; }

        /// <summary>
        /// One item of a feed; id and isRead are kept as attributes in the feed's XML file.
        /// </summary>
        public class item
        {
            public int id { get; set; }
            public string title { get; set; }
            public string description { get; set; }
            public string pubDate { get; set; }
            public bool isRead { get; set; }
        }
    }
}
