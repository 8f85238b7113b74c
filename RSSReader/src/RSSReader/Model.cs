/*
 * Holds shared static lookups, a fixed list of group names and a read-status enum, plus a
 * property-only message record.
 */
using System;

namespace RSSReader
{
    class Data
    {
        public Data()
        {
            
        }

        /// <summary>
        /// The field is public and static, and its elements are not read-only, so any code can
        /// replace them.
        /// </summary>
        public static string[] groups = { "Федеральные законы. Указы", 
                                        "Постановления правительства", 
                                        "Приказы министерств", 
                                        "Письма министерств", 
                                        "Судебные решения", 
                                        "Информационные письма", 
                                        "Сообщения от редакции" 
                                      };

        public enum Statuses
        {
            /// <summary>
            /// Values start at 1, so the enum default of 0 is not a named member.
            /// </summary>
            NotReaded = 1,
            Readed = 2,
        }

    }

    /// <summary>
    /// Has no validation: Id defaults to 0 and the strings to null.
    /// </summary>
    public class RssEditorsMessage
    {
        public int Id { get; set; }
        public string Title { get; set; }
        public string Fulltext { get; set; }
        public string Announce { get; set; }
        public string Description { get; set; }
        public string Type { get; set; }
    }
	
}
