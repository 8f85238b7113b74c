/*
 * Checks the DB methods on a new SQLite file for each test, built from the rssDB.sql script copied
 * next to the tests. Acts and editors' messages go in through AddNews or AddEditorMessage. Each
 * call returns whether anything new was stored, and through its ref arguments it gives the count
 * of new messages and the id of the last one. The tests then cover the operations that change a
 * row's status: read, favourite, basket and delete. They also check that the unread counts, group
 * lists and phrase search follow those changes.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SQLite;
using System.IO;
using System.Linq;
using RSSReader;
using Xunit;

namespace RSSReader1.Tests
{
    /// <summary>
    /// DB over a database made from the shipped schema rssDB.sql.
    /// </summary>
    public class DbTests : IDisposable
    {
        /// <summary>
        /// A unique file name keeps each test's database apart.
        /// </summary>
        private readonly string _file = Path.Combine(Path.GetTempPath(), "rssDB-" + Guid.NewGuid().ToString("N") + ".sl3");
        private readonly SQLiteDatabase _db;

        public DbTests()
        {
            using (SQLiteConnection connection = new SQLiteConnection("Data Source=" + _file))
            {
                connection.Open();
                // The whole schema script runs as a single command.
                using (SQLiteCommand command = new SQLiteCommand(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "rssDB.sql")), connection))
                {
                    command.ExecuteNonQuery();
                }
            }
            _db = new SQLiteDatabase(_file);
        }

        public void Dispose()
        {
            // Releases pooled connections that would otherwise keep the file open while it is
            // deleted.
            SQLiteConnection.ClearAllPools();
            File.Delete(_file);
        }

        /// <summary>
        /// daysAgo moves PublishDate back in time, which sets the newest-first order in the lists.
        /// The Type text includes the id.
        /// </summary>
        private static RssFeedItem Act(int id, int group, string title, string text, int daysAgo = 0)
        {
            return new RssFeedItem
            {
                ItemId = id, DocumentGroup = group, Title = title, Type = "Закон от 01.12.2026 № " + id,
                Description = "<p>" + text + "</p>", PublishDate = DateTime.Now.AddDays(-daysAgo)
            };
        }

        private static RssEditorsMessage Message(int id, string title)
        {
            return new RssEditorsMessage { Id = id, Title = title, Type = "Сообщение от редакции", Description = "Текст " + title };
        }

        /// <summary>
        /// Returns true when AddNews stored anything new. newMessages and lastId carry its counts
        /// back to the caller.
        /// </summary>
        private bool Add(IEnumerable<RssFeedItem> acts, IEnumerable<RssEditorsMessage> messages, ref int newMessages, ref int lastId)
        {
            return DB.AddNews(_db, acts.ToList(), messages.ToList(), ref newMessages, ref lastId);
        }

        /// <summary>
        /// Stores three acts: two in group 1 and one in group 2. The third act's description mixes
        /// an &amp;nbsp without a semicolon, an img tag and &amp;quot;, which the search test uses.
        /// One editors' message is added too. Returns the id of the last new message.
        /// </summary>
        private int AddSample()
        {
            int newMessages = 0, lastId = 0;
            Add(new[]
            {
                Act(1, 1, "О налоге на добавленную стоимость", "Ставка&nbsp;НДС", 2),
                Act(2, 1, "О бухгалтерском учете", "Учет ведется в рублях", 0),
                Act(3, 2, "О порядке ведения книги покупок", "Формы&nbsp<img src=\"<pathToCurDir>\\comment-line.png\" alt=\"\">книги &quot;Покупки&quot;", 1),
            }, new[] { Message(10, "Новая версия") }, ref newMessages, ref lastId);
            return lastId;
        }

        private static List<int> Ids(DataView view)
        {
            // SQLite gives IDs as long, so Convert is used rather than a cast.
            return view.Cast<DataRowView>().Select(r => Convert.ToInt32(r["ID"])).ToList();
        }

        private int IdOf(string title)
        {
            // Single throws unless exactly one listed row has this title.
            return Convert.ToInt32(DB.GetAllNews(_db).Cast<DataRowView>().Single(r => (string)r["Title"] == title)["ID"]);
        }

        [Fact]
        public void AddNewsStoresNewActsAndMessagesOnceUnreadNewestFirst()
        {
            int newMessages = 0, lastId = 0;
            var acts = new[] { Act(1, 1, "Старый", "a", 3), Act(2, 1, "Новый", "It''s", 0), Act(3, 7, "x", "x") };
            Assert.True(Add(acts.Take(2), new[] { Message(1, "Первое"), Message(2, "Второе") }, ref newMessages, ref lastId));
            // newMessages counts the two messages, not the acts.
            Assert.Equal(2, newMessages);
            // lastId points to the last message added, "Второе".
            Assert.Equal("Второе", DB.GetTitleById(_db, lastId));

            DataView laws = DB.GetNewsForGroup(_db, 1);
            Assert.Equal(new[] { "ID", "GroupID", "Title", "Type", "Received", "Status", "IsFavourite", "IsRemoved" },
                laws.Table.Columns.Cast<DataColumn>().Select(c => c.ColumnName));
            // Newest first: "Новый" is from today and "Старый" from 3 days ago.
            Assert.Equal(new[] { "Новый", "Старый" }, laws.Cast<DataRowView>().Select(r => (string)r["Title"]));
            // New rows are stored with Status 1, which SQLite returns as a long.
            Assert.Equal(1L, laws[0]["Status"]);
            Assert.False((bool)laws[0]["IsFavourite"]);
            // The doubled quote in "It''s" is stored as a single one.
            Assert.Equal("<p>It's</p>", DB.GetDescriptionById(_db, Convert.ToInt32(laws[0]["ID"])));
            // Both editors' messages are listed in group 7. The third act, also in group 7, is not
            // added here.
            Assert.Equal(2, DB.GetNewsForGroup(_db, 7).Count);

            // Adding the same acts and message again stores nothing and returns false, and
            // newMessages keeps its value.
            Assert.False(Add(acts.Take(2), new[] { Message(2, "Второе") }, ref newMessages, ref lastId));
            Assert.Equal(2, newMessages);
            Assert.Equal(2, DB.GetAllNews(_db).Count);
        }

        [Fact]
        public void ReadingAnActLowersTheUnreadCountsOfItsGroupAndOfAll()
        {
            AddSample();
            Assert.Equal(3, DB.CountAllUnreadNews(_db));
            Assert.Equal(2, DB.CountUnreadNewsForGroup(_db, 1));
            Assert.Equal(1, DB.CountUnreadNewsForGroup(_db, 7));

            DB.UpdateNewsReaded(_db, IdOf("О бухгалтерском учете"));

            Assert.Equal(2, DB.CountAllUnreadNews(_db));
            Assert.Equal(1, DB.CountUnreadNewsForGroup(_db, 1));
            // Group 2's count does not change when an act in group 1 is read.
            Assert.Equal(1, DB.CountUnreadNewsForGroup(_db, 2));
        }

        [Fact]
        public void FavouritesAreMadeAndRemoved()
        {
            AddSample();
            int id = IdOf("О порядке ведения книги покупок");
            Assert.Empty(DB.GetFavouriteNews(_db));

            DB.MakeNewsFavourite(_db, id);
            Assert.Equal(new[] { id }, Ids(DB.GetFavouriteNews(_db)));
            Assert.True((bool)DB.GetNewsForGroup(_db, 2)[0]["IsFavourite"]);

            DB.RemoveNewsFromFavourite(_db, id);
            Assert.Empty(DB.GetFavouriteNews(_db));
        }

        [Fact]
        public void BasketHoldsRemovedActsUntilRestoredOrDeletedForGood()
        {
            AddSample();
            int id = IdOf("О бухгалтерском учете");
            DB.MakeNewsFavourite(_db, id);

            // The basket takes the act out of every list, favourites included. Group 1's unread
            // count drops from 2 to 1.
            DB.PutNewsIntoBasket(_db, id);
            Assert.DoesNotContain(id, Ids(DB.GetAllNews(_db)));
            Assert.DoesNotContain(id, Ids(DB.GetNewsForGroup(_db, 1)));
            Assert.Empty(DB.GetFavouriteNews(_db));
            Assert.Equal(new[] { id }, Ids(DB.GetRemovedNews(_db)));
            Assert.Equal(1, DB.CountUnreadNewsForGroup(_db, 1));

            // Restoring puts the act back into its group and takes it out of the basket.
            DB.RestoreNewsFromBasket(_db, id);
            Assert.Contains(id, Ids(DB.GetNewsForGroup(_db, 1)));
            Assert.Empty(DB.GetRemovedNews(_db));

            DB.PutNewsIntoBasket(_db, id);
            DB.DelNews(_db, id);
            Assert.Empty(DB.GetRemovedNews(_db));
            int newMessages = 0, lastId = 0;
            // The act deleted for good is not stored again when added once more: the list keeps
            // the other 2 acts.
            Assert.False(Add(new[] { Act(2, 1, "О бухгалтерском учете", "Учет ведется в рублях") }, new RssEditorsMessage[0], ref newMessages, ref lastId));
            Assert.Equal(2, DB.GetAllNews(_db).Count);
        }

        [Fact]
        public void SearchFindsThePhraseInTitleOrTextInAnyLetterCase()
        {
            AddSample();
            // "ндс" matches "НДС" in the act's text, not its title, so the search ignores Cyrillic
            // letter case.
            Assert.Equal(new[] { "О налоге на добавленную стоимость" },
                DB.FindByPhrase(_db, "ндс").Cast<DataRowView>().Select(r => (string)r["Title"]));
            Assert.Equal(new[] { "О бухгалтерском учете" },
                DB.FindByPhrase(_db, "БУХГАЛТЕРСКОМ").Cast<DataRowView>().Select(r => (string)r["Title"]));
            // &quot; in the stored text is matched as a plain double quote.
            Assert.Single(DB.FindByPhrase(_db, "книги \"покупки").Cast<DataRowView>());
            // The &nbsp; between the two words is matched as a space.
            Assert.Single(DB.FindByPhrase(_db, "ставка ндс").Cast<DataRowView>());
            // Tags, attribute values and entity names are not searched, and neither are editors'
            // messages.
            Assert.Empty(DB.FindByPhrase(_db, "P>Учет"));
            Assert.Empty(DB.FindByPhrase(_db, "comment-line"));
            Assert.Empty(DB.FindByPhrase(_db, "nbsp"));
            Assert.Empty(DB.FindByPhrase(_db, "Новая версия"));
            Assert.Empty(DB.FindByPhrase(_db, "акциз"));
            // Checks that the database's lower and upper return NULL for NULL and give numbers'
            // text unchanged.
            Assert.Equal(1L, _db.ExecuteScalar("SELECT lower(NULL) IS NULL AND upper(NULL) IS NULL AND lower(12) = '12' AND upper(1.5) = '1.5'"));

            DB.PutNewsIntoBasket(_db, IdOf("О налоге на добавленную стоимость"));
            // Acts in the basket are not found.
            Assert.Empty(DB.FindByPhrase(_db, "НДС"));
        }

        [Fact]
        public void TheProgramsOwnEditorsMessageIsAddedOnceForItsTextAndDate()
        {
            int newMessages = 0, lastId = 0;
            DateTime date = new DateTime(2026, 12, 4);
            string text = "Срок заканчивается через 2 недели.<p align=\"right\"><a href=\"javascript:\" id=\"buyLink\">Продлить лицензию</a>";
            DB.AddEditorMessage(_db, text, date, ref newMessages, ref lastId);
            // The same text and date given twice are stored only once, so newMessages is 1.
            DB.AddEditorMessage(_db, text, date, ref newMessages, ref lastId);

            Assert.Equal(1, newMessages);
            Assert.Equal(text, DB.GetDescriptionById(_db, lastId));
            // The title is the text without its markup, as asserted here.
            Assert.Equal("Срок заканчивается через 2 недели.  Продлить лицензию", DB.GetTitleById(_db, lastId));
            Assert.Equal(1, DB.CountUnreadNewsForGroup(_db, 7));
            Assert.Equal(0, DB.CountAllUnreadNews(_db));
        }
    }
}
