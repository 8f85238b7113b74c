/*
 * Appends timestamped lines, each tagged with its source, to one log file through a single shared
 * instance.
 */
using System;
using System.IO;

namespace RSSReader.Misc
{
    /// <summary>
    /// Writes the program's messages to rssreader.log in the application-data folder.
    /// </summary>
    public class Logger
    {
        private static readonly Logger instance = new Logger();
        private readonly object sync = new object();

        private Logger()
        {
        }

        public static Logger Instance
        {
            get { return instance; }
        }

        public void Log(string source, string message)
        {
            // The lock keeps lines from concurrent callers in this process from interleaving.
            lock (sync)
            {
                // Makes the folder when it is missing, so a log written before App creates it
                // still succeeds.
                Directory.CreateDirectory(App.AppDataPath);
                File.AppendAllText(Path.Combine(App.AppDataPath, "rssreader.log"),
                    String.Format("{0:yyyy-MM-dd HH:mm:ss} [{1}] {2}{3}", DateTime.Now, source, message, Environment.NewLine));
            }
        }
    }
}
