using System;
using System.Collections.Generic;
using System.Data;
using System.Text.RegularExpressions;

namespace RSSReader
{
    /// <summary>
    /// The reader's queries over rssDB.sl3 (schema in rssDB.sql): the acts of groups 1 to 6
    /// and the editors' messages of group 7, their status, favourites and the basket.
    /// </summary>
    public static class DB
    {
        private const int EditorsGroup = (int)RSSData.DocumentGroup.RedactionMessages;
        private const string GridColumns = "SELECT ID, GroupID, Title, Type, Received, Status, IsFavourite, IsRemoved FROM News ";

        /// <summary>
        /// Stores the acts and editors' messages not received before.
        /// Returns true when anything was stored; counts the new messages and keeps the last one's ID.
        /// </summary>
        public static bool AddNews(SQLiteDatabase db, List<RssFeedItem> items, List<RssEditorsMessage> messages,
            ref int newMessagesCount, ref int lastMessageId)
        {
            bool added = false;
            foreach (RssFeedItem item in items)
            {
                if (MarkReceived(db, item.DocumentGroup, item.ItemId))
                {
                    // RssManager doubles the quotes of the description for SQL text; here it goes in as a parameter.
                    Insert(db, item.DocumentGroup, item.Title, item.Type, item.PublishDate, item.Description.Replace("''", "'"));
                    added = true;
                }
            }
            foreach (RssEditorsMessage message in messages)
            {
                if (MarkReceived(db, EditorsGroup, message.Id))
                {
                    lastMessageId = Insert(db, EditorsGroup, message.Title, message.Type, DateTime.Now, message.Description);
                    newMessagesCount++;
                    added = true;
                }
            }
            return added;
        }

        /// <summary>
        /// Adds a message of the program itself to the editors' messages, once for the same text and date.
        /// </summary>
        public static void AddEditorMessage(SQLiteDatabase db, string text, DateTime date, ref int newMessagesCount, ref int lastMessageId)
        {
            object count = db.ExecuteScalar("SELECT COUNT(*) FROM News WHERE GroupID = @p0 AND Description = @p1 AND Received = @p2",
                EditorsGroup, text, date);
            if (Convert.ToInt32(count) > 0)
            {
                return;
            }
            string title = Regex.Replace(text, "<[^>]*>", " ").Trim();
            string type = string.Format("{0} от {1:00}.{2:00}.{3}", "Сообщение от редакции", date.Day, date.Month, date.Year);
            lastMessageId = Insert(db, EditorsGroup, title, type, date, text);
            newMessagesCount++;
        }

        public static string GetDescriptionById(SQLiteDatabase db, int id)
        {
            return Convert.ToString(db.ExecuteScalar("SELECT Description FROM News WHERE ID = @p0", id));
        }

        public static string GetTitleById(SQLiteDatabase db, int id)
        {
            return Convert.ToString(db.ExecuteScalar("SELECT Title FROM News WHERE ID = @p0", id));
        }

        public static DataView GetAllNews(SQLiteDatabase db)
        {
            return Select(db, "WHERE GroupID <> @p0 AND IsRemoved = 0", EditorsGroup);
        }

        public static DataView GetNewsForGroup(SQLiteDatabase db, int group)
        {
            return Select(db, "WHERE GroupID = @p0 AND IsRemoved = 0", group);
        }

        public static DataView GetFavouriteNews(SQLiteDatabase db)
        {
            return Select(db, "WHERE IsFavourite = 1 AND IsRemoved = 0");
        }

        public static DataView GetRemovedNews(SQLiteDatabase db)
        {
            return Select(db, "WHERE IsRemoved = 1");
        }

        /// <summary>
        /// The acts whose title or text (the description without its markup) hold the phrase, in any letter case
        /// (lower and plaintext are DataBase.LowerFunction and DataBase.PlainTextFunction).
        /// </summary>
        public static DataView FindByPhrase(SQLiteDatabase db, string phrase)
        {
            return Select(db, "WHERE GroupID <> @p0 AND IsRemoved = 0 AND (lower(Title) LIKE '%' || lower(@p1) || '%'"
                + " OR lower(plaintext(Description)) LIKE '%' || lower(@p1) || '%')", EditorsGroup, phrase);
        }

        public static void PutNewsIntoBasket(SQLiteDatabase db, int id)
        {
            db.ExecuteNonQuery("UPDATE News SET IsRemoved = 1 WHERE ID = @p0", id);
        }

        public static void RestoreNewsFromBasket(SQLiteDatabase db, int id)
        {
            db.ExecuteNonQuery("UPDATE News SET IsRemoved = 0 WHERE ID = @p0", id);
        }

        public static void DelNews(SQLiteDatabase db, int id)
        {
            db.ExecuteNonQuery("DELETE FROM News WHERE ID = @p0", id);
        }

        public static void UpdateNewsReaded(SQLiteDatabase db, int id)
        {
            db.ExecuteNonQuery("UPDATE News SET Status = @p0 WHERE ID = @p1", (int)Data.Statuses.Readed, id);
        }

        public static void MakeNewsFavourite(SQLiteDatabase db, int id)
        {
            db.ExecuteNonQuery("UPDATE News SET IsFavourite = 1 WHERE ID = @p0", id);
        }

        public static void RemoveNewsFromFavourite(SQLiteDatabase db, int id)
        {
            db.ExecuteNonQuery("UPDATE News SET IsFavourite = 0 WHERE ID = @p0", id);
        }

        public static int CountAllUnreadNews(SQLiteDatabase db)
        {
            return Convert.ToInt32(db.ExecuteScalar("SELECT COUNT(*) FROM News WHERE GroupID <> @p0 AND IsRemoved = 0 AND Status = @p1",
                EditorsGroup, (int)Data.Statuses.NotReaded));
        }

        public static int CountUnreadNewsForGroup(SQLiteDatabase db, int group)
        {
            return Convert.ToInt32(db.ExecuteScalar("SELECT COUNT(*) FROM News WHERE GroupID = @p0 AND IsRemoved = 0 AND Status = @p1",
                group, (int)Data.Statuses.NotReaded));
        }

        private static DataView Select(SQLiteDatabase db, string where, params object[] values)
        {
            return db.GetDataTable(GridColumns + where + " ORDER BY Received DESC", values).DefaultView;
        }

        /// <summary>
        /// Notes an item of the server as received; false when it was received before.
        /// </summary>
        private static bool MarkReceived(SQLiteDatabase db, int group, int itemId)
        {
            return db.ExecuteNonQuery("INSERT OR IGNORE INTO ReceivedItems (GroupID, ItemID) VALUES (@p0, @p1)", group, itemId) == 1;
        }

        private static int Insert(SQLiteDatabase db, int group, string title, string type, DateTime received, string description)
        {
            return Convert.ToInt32(db.ExecuteScalar("INSERT INTO News (GroupID, Title, Type, Received, Description) VALUES (@p0, @p1, @p2, @p3, @p4);"
                + " SELECT last_insert_rowid();", group, title, type, received, description));
        }
    }
}
