/*
 * Serializable data contract describing one feed entry returned by the service.
 */
using System;
using System.Runtime.Serialization;
using System.Web;

namespace RSSReader.Web
{
    [DataContract]
    public class RSSItem
    {

        #region Properties

        [DataMember]
        public string Title
        {
            get;
            set;
        }

        [DataMember]
        public string Summary
        {
            get;
            set;
        }

        /// <summary>
        /// Null when the source entry has no links.
        /// </summary>
        [DataMember]
        public Uri Permalink
        {
            get;
            set;
        }

        /// <summary>
        /// Held as text: the service fills it already formatted as day, abbreviated month and year
        /// in local time.
        /// </summary>
        [DataMember]
        public string PublishDate
        {
            get;
            set;
        }
        #endregion

    }

}
