using System;
using System.Collections.Generic;
using System.IO;
using System.Xml.Serialization;

namespace RSSReader.Misc
{
    /// <summary>
    /// The program's configuration: the list of feeds, kept in config.xml in the user's application-data folder.
    /// </summary>
    public static class App
    {
        private static readonly XmlSerializer serializer = new XmlSerializer(typeof(List<Config>));
        private static List<Config> config;

        public static string AppDataPath
        {
            get { return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "RSSReader"); }
        }

        public static string ConfigFile
        {
            get { return Path.Combine(AppDataPath, "config.xml"); }
        }

        /// <summary>
        /// The configured feeds, read from the config file on first use.
        /// </summary>
        public static List<Config> Config
        {
            get
            {
                if (config == null)
                    config = ReadConfig();
                return config;
            }
        }

        /// <summary>
        /// Reads the config file, creating its folder and an empty file when they are missing.
        /// </summary>
        public static List<Config> ReadConfig()
        {
            if (!Directory.Exists(AppDataPath))
            {
                try
                {
                    Directory.CreateDirectory(AppDataPath);
                }
                catch (Exception e)
                {
                    throw new CreateConfigDirException("could not create the folder " + AppDataPath, e);
                }
            }
            if (!File.Exists(ConfigFile))
            {
                try
                {
                    Save(new List<Config>());
                }
                catch (Exception e)
                {
                    throw new CreateConfigFileException("could not create the file " + ConfigFile, e);
                }
            }
            using (Stream stream = File.OpenRead(ConfigFile))
            {
                return (List<Config>)serializer.Deserialize(stream);
            }
        }

        public static void SaveConfig()
        {
            Save(Config);
        }

        private static void Save(List<Config> list)
        {
            using (Stream stream = File.Create(ConfigFile))
            {
                serializer.Serialize(stream, list);
            }
        }
    }
}
