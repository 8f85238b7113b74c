using System;
using System.Globalization;
using System.IO;
using System.Net;
using System.Text;
using System.Text.RegularExpressions;
using System.Threading;
using Microsoft.Win32;
using RSSReader.Properties;

namespace RSSReader
{
    /// <summary>
    /// The reader's helpers: the client's code and dates kept in the settings, the calls to the
    /// publisher's server, the layout files, the grid's date intervals and the checks of the buyer's details.
    /// </summary>
    public static class Utils
    {
        private const string StatisticsUrl = "http://news-publisher.example/rss/na/index.php";
        private const string CurDirMark = "<pathToCurDir>";
        private const string DateFormat = "dd.MM.yyyy HH:mm";

        private static readonly string[] Intervals =
        {
            "Сегодня", "Вчера", "На этой неделе", "На прошлой неделе", "В этом месяце", "Ранее"
        };

        /// <summary>
        /// The client's code (setting p1), made once.
        /// </summary>
        public static string GetUniqueCode()
        {
            if (string.IsNullOrEmpty(Settings.Default.p1))
            {
                Settings.Default.p1 = Guid.NewGuid().ToString("N");
                Settings.Default.Save();
            }
            return Settings.Default.p1;
        }

        /// <summary>
        /// The text of the last-update label (setting p2).
        /// </summary>
        public static string GetLastUpdateDate()
        {
            DateTime date;
            if (TryGetLastUpdate(out date))
            {
                return "Обновлено " + date.ToString(DateFormat, CultureInfo.InvariantCulture);
            }
            return "Обновлено";
        }

        public static void SetLastUpdateDate(DateTime date)
        {
            Settings.Default.p2 = date.ToString(DateFormat, CultureInfo.InvariantCulture);
            Settings.Default.Save();
        }

        /// <summary>
        /// The days to ask the server for: from the day of the last update to today,
        /// or, before the first update, a week of acts and a month of messages.
        /// </summary>
        public static int CountDaysForUpdate(bool mainFlow)
        {
            DateTime date;
            if (TryGetLastUpdate(out date))
            {
                return (DateTime.Today - date.Date).Days + 1;
            }
            return mainFlow ? 7 : 30;
        }

        /// <summary>
        /// Makes the client's code known to the server; false with the error when the server can't be reached.
        /// </summary>
        public static bool CheckCode(string url, int timeout, out string error)
        {
            error = string.Empty;
            try
            {
                Post(url, "type=check&id=" + GetUniqueCode(), timeout);
                return true;
            }
            catch (Exception ex)
            {
                error = "Не удалось связаться с сервером.\n" + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// The day to which the client's licence is paid, as the server tells; default(DateTime) when it tells none.
        /// </summary>
        /// <param name="timeout">Seconds.</param>
        public static DateTime GetLastPaidDate(string url, int timeout)
        {
            try
            {
                DateTime date;
                string answer = Post(url, "id=" + GetUniqueCode(), timeout * 1000);
                if (DateTime.TryParseExact(answer.Trim(), "dd.MM.yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, out date))
                {
                    return date;
                }
            }
            catch (WebException)
            {
            }
            return default(DateTime);
        }

        /// <summary>
        /// Sends the start with the program's version (1 free, 2 paid) to the server, in the background.
        /// </summary>
        public static void AddIntoStatistics(int version)
        {
            string body = string.Format("type=statistics&id={0}&version={1}", GetUniqueCode(), version);
            Thread sender = new Thread(delegate()
            {
                try
                {
                    Post(StatisticsUrl, body, 15000);
                }
                catch (WebException)
                {
                }
            });
            sender.IsBackground = true;
            sender.Start();
        }

        /// <summary>
        /// Prints the content pane without the browser's page header and footer.
        /// </summary>
        public static void SetupHeaderWB()
        {
            using (RegistryKey key = Registry.CurrentUser.CreateSubKey(@"Software\Microsoft\Internet Explorer\PageSetup"))
            {
                key.SetValue("header", string.Empty);
                key.SetValue("footer", string.Empty);
            }
        }

        public static bool RestoreAreasLayoutFromFile(out int rightSplitter, out int leftSplitter, string fileName)
        {
            rightSplitter = leftSplitter = 0;
            if (!File.Exists(fileName))
            {
                return false;
            }
            string[] lines = File.ReadAllLines(fileName);
            return lines.Length >= 2 && int.TryParse(lines[0], out rightSplitter) && int.TryParse(lines[1], out leftSplitter);
        }

        public static void SaveAreasLayoutToFile(int rightSplitter, int leftSplitter, string fileName)
        {
            File.WriteAllLines(fileName, new string[] { rightSplitter.ToString(), leftSplitter.ToString() });
        }

        /// <summary>
        /// Points the images of an act's description at the program's folder.
        /// </summary>
        public static string ReplaceCurDirInDescription(string description)
        {
            return description.Replace(CurDirMark, Directory.GetCurrentDirectory());
        }

        /// <summary>
        /// The interval of the grid's groups that a received date falls in: 0 today, 1 yesterday,
        /// 2 this week, 3 last week, 4 this month, 5 earlier.
        /// </summary>
        public static int IndexIntervalByValue(object received)
        {
            DateTime date = Convert.ToDateTime(received).Date;
            DateTime today = DateTime.Today;
            DateTime weekStart = today.AddDays(-(((int)today.DayOfWeek + 6) % 7));
            if (date >= today) return 0;
            if (date == today.AddDays(-1)) return 1;
            if (date >= weekStart) return 2;
            if (date >= weekStart.AddDays(-7)) return 3;
            if (date >= new DateTime(today.Year, today.Month, 1)) return 4;
            return 5;
        }

        public static string IntervalByValue(object index)
        {
            return Intervals[Convert.ToInt32(index)];
        }

        /// <summary>
        /// Orders two intervals, the newest first.
        /// </summary>
        public static int CompareTwoTimes(object first, object second)
        {
            return Convert.ToInt32(first).CompareTo(Convert.ToInt32(second));
        }

        /// <summary>
        /// How many times the part occurs in the text.
        /// </summary>
        public static int CountOccurrences(string text, string part)
        {
            int count = 0;
            for (int i = text.IndexOf(part, StringComparison.Ordinal); i >= 0; i = text.IndexOf(part, i + part.Length, StringComparison.Ordinal))
            {
                count++;
            }
            return count;
        }

        public static bool IsEmail(string text)
        {
            return Regex.IsMatch(text, @"^[\w.+-]+@[\w-]+(\.[\w-]+)+$");
        }

        /// <summary>
        /// A telephone of 10 digits, such as 9161234567.
        /// </summary>
        public static bool IsTelephone(string text)
        {
            return Regex.IsMatch(text, @"^\d{10}$");
        }

        /// <summary>
        /// An INN: 10 digits for a company, 12 for a person.
        /// </summary>
        public static bool IsINN(string text)
        {
            return Regex.IsMatch(text, @"^(\d{10}|\d{12})$");
        }

        private static bool TryGetLastUpdate(out DateTime date)
        {
            return DateTime.TryParseExact(Settings.Default.p2, DateFormat, CultureInfo.InvariantCulture, DateTimeStyles.None, out date);
        }

        private static string Post(string url, string body, int timeout)
        {
            HttpWebRequest request = (HttpWebRequest)WebRequest.Create(url);
            request.Method = "POST";
            request.Timeout = timeout;
            request.ReadWriteTimeout = timeout;
            request.ContentType = "application/x-www-form-urlencoded";
            byte[] data = Encoding.ASCII.GetBytes(body);
            request.ContentLength = data.Length;
            using (Stream stream = request.GetRequestStream())
            {
                stream.Write(data, 0, data.Length);
            }
            using (HttpWebResponse response = (HttpWebResponse)request.GetResponse())
            using (StreamReader reader = new StreamReader(response.GetResponseStream(), Encoding.UTF8))
            {
                return reader.ReadToEnd();
            }
        }
    }
}
