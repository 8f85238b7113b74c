/*
 * Checks that the feed list survives a save and read through the config file, that a config folder
 * or file which cannot be made raises its own exception, and that the add-feed dialog's OK stores
 * a new feed. Each test starts from the empty folder that NewAppData makes and points
 * XDG_CONFIG_HOME at.
 */
using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using RSSReader.GUI;
using RSSReader.Misc;
using Xunit;

namespace FormView.Tests
{
    public class AppTests
    {
        /// <summary>
        /// xUnit builds a new instance for each test, so every test gets its own empty config
        /// folder.
        /// </summary>
        private readonly string dir = FeedServer.NewAppData();

        [Fact]
        public void SaveConfigWritesTheFeedsThatReadConfigReadsBack()
        {
            // An empty folder yields no feeds, and reading creates RSSReader/config.xml in it.
            Assert.Empty(App.ReadConfig());
            Assert.True(File.Exists(Path.Combine(dir, "RSSReader", "config.xml")));

            // App.Config is static, so it is cleared first to hold only this feed.
            App.Config.Clear();
            App.Config.Add(new Config(7, "Title", "http://127.0.0.1/feed.xml", "/tmp/7.xml"));
            App.SaveConfig();
            Config read = App.ReadConfig().Single();
            Assert.Equal(new object[] { 7, "Title", "http://127.0.0.1/feed.xml", "/tmp/7.xml" },
                new object[] { read.ID, read.Title, read.URL, read.File });
        }

        [Fact]
        public void AFolderOrFileThatCannotBeMadeRaisesItsException()
        {
            // A directory where config.xml should be blocks the file from being made.
            Directory.CreateDirectory(Path.Combine(dir, "RSSReader", "config.xml"));
            Assert.Throws<CreateConfigFileException>(() => App.ReadConfig());

            string file = Path.Combine(dir, "file");
            File.WriteAllText(file, "");
            // With XDG_CONFIG_HOME pointing at a plain file, the RSSReader folder cannot be made
            // inside it.
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", file);
            Assert.Throws<CreateConfigDirException>(() => App.ReadConfig());
        }

        [Fact]
        public void AddFeedDialogStoresTheFeedInTheConfigOnOk()
        {
            App.ReadConfig();
            App.Config.Clear();
            App.Config.Add(new Config(4, "Old", "http://127.0.0.1/old.xml", "/tmp/4.xml"));
            using (AddFeedDialog dialog = new AddFeedDialog())
            {
                dialog.Show();
                dialog.Controls["Address"].Text = "http://127.0.0.1/new.xml";
                dialog.Controls["FeedTitle"].Text = "New";
                ((Button)dialog.Controls["OK"]).PerformClick();
                Assert.Equal(DialogResult.OK, dialog.DialogResult);
            }
            // Reading back from disk shows that the dialog saved the config, not just changed it
            // in memory.
            Config added = App.ReadConfig().Last();
            // With one feed of ID 4 already there, the new one is expected to get ID 5 and a file
            // named after that ID.
            Assert.Equal(new object[] { 5, "New", "http://127.0.0.1/new.xml", Path.Combine(dir, "RSSReader", "5.xml") },
                new object[] { added.ID, added.Title, added.URL, added.File });
        }
    }
}
