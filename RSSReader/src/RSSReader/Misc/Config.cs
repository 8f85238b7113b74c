/*
 * Holds one configuration record: an integer ID plus title, URL and file strings, set through
 * properties or the four-argument constructor.
 */
namespace RSSReader.Misc
{
    public class Config
    {
        public int ID { get; set; }
        public string Title { get; set; }
        public string URL { get; set; }
        public string File { get; set; }

        /// <summary>
        /// Leaves ID at zero and all three strings null until assigned.
        /// </summary>
        public Config()
        {

        }
        public Config(int id, string title, string url, string file)
        {
            this.ID = id;
            this.Title = title;
            this.URL = url;
            this.File = file;
        }
    }
}
