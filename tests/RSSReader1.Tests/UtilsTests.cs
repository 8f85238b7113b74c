/*
 * Tests the Utils helpers the reader depends on. These cover grouping received dates into the
 * grid's intervals and ordering those intervals, and the days to fetch on update from the stored
 * last-update setting. They also cover saving and restoring splitter positions in a file, counting
 * font tags and substituting the image path. Finally, they cover the two calls to the licence
 * server, checked against a TestServer that records what was posted.
 */
using System;
using System.IO;
using System.Linq;
using RSSReader;
using RSSReader.Properties;
using Xunit;

namespace RSSReader1.Tests
{
    /// <summary>
    /// The rules of Utils that the reader rests on.
    /// </summary>
    public class UtilsTests
    {
        [Fact]
        public void ReceivedDatesFallIntoTheGridsIntervalsNewestFirst()
        {
            DateTime today = DateTime.Today;
            // Steps back to this week's Monday: Sunday (0) gives (0+6)%7 = 6 days back, and
            // Wednesday (3) gives 2.
            DateTime monday = today.AddDays(-(((int)today.DayOfWeek + 6) % 7));
            Assert.Equal("Сегодня", Utils.IntervalByValue(Utils.IndexIntervalByValue(today.AddHours(1))));
            Assert.Equal("Вчера", Utils.IntervalByValue(Utils.IndexIntervalByValue(today.AddHours(-1))));
            // The this-week interval is only checked when two days ago is still in the current
            // week, that is from Wednesday on.
            if (today.AddDays(-2) >= monday)
                Assert.Equal("На этой неделе", Utils.IntervalByValue(Utils.IndexIntervalByValue(today.AddDays(-2))));
            // Monday minus three days is the Friday of the previous week.
            Assert.Equal("На прошлой неделе", Utils.IntervalByValue(Utils.IndexIntervalByValue(monday.AddDays(-3))));
            Assert.Equal("Ранее", Utils.IntervalByValue(Utils.IndexIntervalByValue(today.AddMonths(-2))));

            // CompareTwoTimes takes objects, so the wrapper boxes the ints. Ascending index order
            // puts today's interval (index 0) first, newest first.
            int[] sorted = new[] { 5, 0, 3, 1 }.OrderBy(i => i, Comparer(Utils.CompareTwoTimes)).ToArray();
            Assert.Equal(new[] { 0, 1, 3, 5 }, sorted);
        }

        private static System.Collections.Generic.IComparer<int> Comparer(Func<object, object, int> compare)
        {
            return System.Collections.Generic.Comparer<int>.Create((a, b) => compare(a, b));
        }

        [Fact]
        public void DaysForUpdateRunFromTheLastUpdateOrAWeekAndAMonthAtFirst()
        {
            // p2 is a saved user setting, so its value is put back and saved in finally whatever
            // the asserts do.
            string saved = Settings.Default.p2;
            try
            {
                // With p2 empty, the label has no date, and the day count falls back to 7 or 30
                // depending on the flag.
                Settings.Default.p2 = "";
                Assert.Equal("Обновлено", Utils.GetLastUpdateDate());
                Assert.Equal(7, Utils.CountDaysForUpdate(true));
                Assert.Equal(30, Utils.CountDaysForUpdate(false));

                // 10.5 hours gives 10:30 three days ago. From that date both flags give 4 days.
                Utils.SetLastUpdateDate(DateTime.Today.AddDays(-3).AddHours(10.5));
                Assert.Equal("Обновлено " + DateTime.Today.AddDays(-3).ToString("dd.MM.yyyy") + " 10:30", Utils.GetLastUpdateDate());
                Assert.Equal(4, Utils.CountDaysForUpdate(true));
                Assert.Equal(4, Utils.CountDaysForUpdate(false));
            }
            finally
            {
                Settings.Default.p2 = saved;
                Settings.Default.Save();
            }
        }

        [Fact]
        public void SplittersAreSavedAndRestoredAndAMissingFileRestoresNothing()
        {
            // A random name under the temp folder, so the file does not exist before the first
            // restore.
            string file = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") + ".txt");
            int right, left;
            Assert.False(Utils.RestoreAreasLayoutFromFile(out right, out left, file));

            Utils.SaveAreasLayoutToFile(854, 248, file);
            Assert.True(Utils.RestoreAreasLayoutFromFile(out right, out left, file));
            Assert.Equal(854, right);
            Assert.Equal(248, left);
            File.Delete(file);
        }

        [Fact]
        public void FontStepsCountTheTagsAndImagesPointAtTheCurrentFolder()
        {
            Assert.Equal(2, Utils.CountOccurrences("<big><big>текст</big></big>", "<big>"));
            Assert.Equal(0, Utils.CountOccurrences("текст", "<small>"));
            // The <pathToCurDir> placeholder is replaced by the current working directory.
            Assert.Equal("<IMG SRC=\"" + Directory.GetCurrentDirectory() + "\\TypeImages\\1.gif\">",
                Utils.ReplaceCurDirInDescription("<IMG SRC=\"<pathToCurDir>\\TypeImages\\1.gif\">"));
        }

        [Fact]
        public void TheLicenceServersRefusalLeavesNoPaidDate()
        {
            using (TestServer server = new TestServer((path, body) => Tuple.Create(403, "refused")))
            {
                // Every request is refused with 403, which yields the default DateTime.
                Assert.Equal(default(DateTime), Utils.GetLastPaidDate(server.Url + "rss/programm_type/index.php", 5));
                Assert.Equal("id=" + Utils.GetUniqueCode(), server.Posted["/rss/programm_type/index.php"]);
            }
        }

        [Fact]
        public void TheCodeCheckPostsTheCodeAndTellsWhenTheServerCantBeReached()
        {
            string error;
            using (TestServer server = new TestServer((path, body) => Tuple.Create(200, "OK")))
            {
                Assert.True(Utils.CheckCode(server.Url + "rss/na/index.php", 5000, out error));
                Assert.Equal("type=check&id=" + Utils.GetUniqueCode(), server.Posted["/rss/na/index.php"]);
            }
            // A fresh free port with nothing listening, so the connection fails and the error text
            // explains why.
            Assert.False(Utils.CheckCode(string.Format("http://127.0.0.1:{0}/", TestServer.FreePort()), 5000, out error));
            Assert.StartsWith("Не удалось связаться с сервером.", error);
        }
    }
}
