/*
 * Typed access to user-scoped string settings. Each property reads and writes its own key through
 * the ApplicationSettingsBase indexer, and reads an empty string until a value is stored. Changes
 * stay in memory on the shared Default instance and reach the user's config file only when Save is
 * called.
 */
namespace RSSReader.Properties
{
    /// <summary>
    /// The user's settings of RSSReader1, kept between runs by Save.
    /// </summary>
    internal sealed partial class Settings : global::System.Configuration.ApplicationSettingsBase
    {
        /// <summary>
        /// Built once, when the class is first used. Synchronized wraps it so that reads and writes
        /// through the indexer from several threads are serialized.
        /// </summary>
        private static Settings defaultInstance = ((Settings)(global::System.Configuration.ApplicationSettingsBase.Synchronized(new Settings())));

        public static Settings Default
        {
            // Every caller gets this same instance, so a value set in one place is seen
            // everywhere, even before it is saved.
            get { return defaultInstance; }
        }

        /// <summary>the client's code (Utils.GetUniqueCode)</summary>
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("")]
        public string p1
        {
            // The key must match the property name exactly, because the settings provider looks
            // the property up by that name; a mismatch throws at run time.
            get { return ((string)(this["p1"])); }
            // Only the in-memory value changes here; callers such as Utils.SetLastUpdateDate call
            // Save afterwards to persist it.
            set { this["p1"] = value; }
        }

        /// <summary>the last update (Utils.SetLastUpdateDate)</summary>
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("")]
        public string p2
        {
            get { return ((string)(this["p2"])); }
            set { this["p2"] = value; }
        }

        /// <summary>the buyer's e-mail</summary>
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("")]
        public string p3
        {
            get { return ((string)(this["p3"])); }
            set { this["p3"] = value; }
        }

        /// <summary>the buyer's name</summary>
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("")]
        public string p4
        {
            get { return ((string)(this["p4"])); }
            set { this["p4"] = value; }
        }

        /// <summary>the buyer's telephone</summary>
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("")]
        public string p5
        {
            get { return ((string)(this["p5"])); }
            set { this["p5"] = value; }
        }

        /// <summary>the buyer's company</summary>
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("")]
        public string p7
        {
            get { return ((string)(this["p7"])); }
            set { this["p7"] = value; }
        }

        /// <summary>the company's INN</summary>
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("")]
        public string p8
        {
            get { return ((string)(this["p8"])); }
            set { this["p8"] = value; }
        }
    }
}
