namespace MonitoringLibrary.Properties
{
    /// <summary>
    /// アプリケーション設定(ユーザー スコープ)
    /// </summary>
    internal sealed partial class Settings : global::System.Configuration.ApplicationSettingsBase
    {
        private static Settings defaultInstance = ((Settings)(global::System.Configuration.ApplicationSettingsBase.Synchronized(new Settings())));

        public static Settings Default
        {
            get { return defaultInstance; }
        }

        /// <summary>
        /// Import plug-ins (MEF metadata Name) whose validity is kept
        /// </summary>
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("<?xml version=\"1.0\" encoding=\"utf-16\"?>\r\n<ArrayOfString xmlns:xsi=\"http://www.w3.org/2001/XMLSchema-instance\" xmlns:xsd=\"http://www.w3.org/2001/XMLSchema\"><string>battery</string><string>all_image</string><string>pdf</string></ArrayOfString>")]
        public global::System.Collections.Specialized.StringCollection ImportPluginsKey
        {
            get { return ((global::System.Collections.Specialized.StringCollection)(this["ImportPluginsKey"])); }
            set { this["ImportPluginsKey"] = value; }
        }

        /// <summary>
        /// Validity of each import plug-in, in the order of ImportPluginsKey
        /// </summary>
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("<?xml version=\"1.0\" encoding=\"utf-16\"?>\r\n<ArrayOfString xmlns:xsi=\"http://www.w3.org/2001/XMLSchema-instance\" xmlns:xsd=\"http://www.w3.org/2001/XMLSchema\"><string>True</string><string>True</string><string>True</string></ArrayOfString>")]
        public global::System.Collections.Specialized.StringCollection ImportPluginsValue
        {
            get { return ((global::System.Collections.Specialized.StringCollection)(this["ImportPluginsValue"])); }
            set { this["ImportPluginsValue"] = value; }
        }

        /// <summary>
        /// Viewer plug-ins (MEF metadata Name) whose validity is kept
        /// </summary>
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("<?xml version=\"1.0\" encoding=\"utf-16\"?>\r\n<ArrayOfString xmlns:xsi=\"http://www.w3.org/2001/XMLSchema-instance\" xmlns:xsd=\"http://www.w3.org/2001/XMLSchema\"><string>general</string><string>logging</string><string>battery</string><string>all_img</string><string>Logger</string><string>pdf</string></ArrayOfString>")]
        public global::System.Collections.Specialized.StringCollection ViewerPluginsKey
        {
            get { return ((global::System.Collections.Specialized.StringCollection)(this["ViewerPluginsKey"])); }
            set { this["ViewerPluginsKey"] = value; }
        }

        /// <summary>
        /// Validity of each viewer plug-in, in the order of ViewerPluginsKey
        /// </summary>
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("<?xml version=\"1.0\" encoding=\"utf-16\"?>\r\n<ArrayOfString xmlns:xsi=\"http://www.w3.org/2001/XMLSchema-instance\" xmlns:xsd=\"http://www.w3.org/2001/XMLSchema\"><string>True</string><string>True</string><string>True</string><string>True</string><string>True</string><string>True</string></ArrayOfString>")]
        public global::System.Collections.Specialized.StringCollection ViewerPluginsValue
        {
            get { return ((global::System.Collections.Specialized.StringCollection)(this["ViewerPluginsValue"])); }
            set { this["ViewerPluginsValue"] = value; }
        }

        /// <summary>
        /// Folders made under each plug-in's data folder
        /// </summary>
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("<?xml version=\"1.0\" encoding=\"utf-16\"?>\r\n<ArrayOfString xmlns:xsi=\"http://www.w3.org/2001/XMLSchema-instance\" xmlns:xsd=\"http://www.w3.org/2001/XMLSchema\"><string>setting</string><string>temp</string></ArrayOfString>")]
        public global::System.Collections.Specialized.StringCollection PluginSubFolders
        {
            get { return ((global::System.Collections.Specialized.StringCollection)(this["PluginSubFolders"])); }
            set { this["PluginSubFolders"] = value; }
        }

        /// <summary>
        /// UI languages the plug-ins support
        /// </summary>
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("<?xml version=\"1.0\" encoding=\"utf-16\"?>\r\n<ArrayOfString xmlns:xsi=\"http://www.w3.org/2001/XMLSchema-instance\" xmlns:xsd=\"http://www.w3.org/2001/XMLSchema\"><string>ja-JP</string><string>en-US</string><string>zh-CN</string><string>it-IT</string></ArrayOfString>")]
        public global::System.Collections.Specialized.StringCollection SupportLanguage
        {
            get { return ((global::System.Collections.Specialized.StringCollection)(this["SupportLanguage"])); }
            set { this["SupportLanguage"] = value; }
        }

        /// <summary>
        /// Instrument ports offered for a LAN instrument (JSON list of InstrumentPortItem)
        /// </summary>
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("[{\"instrument_port\":\"\",\"is_default_port\":true,\"port_item_type\":0},{\"instrument_port\":\"Auto\",\"is_default_port\":true,\"port_item_type\":1},{\"instrument_port\":\"Manual\",\"is_default_port\":true,\"port_item_type\":2},{\"instrument_port\":\"LR8450\",\"is_default_port\":true,\"port_item_type\":3},{\"instrument_port\":\"LR8410\",\"is_default_port\":true,\"port_item_type\":3},{\"instrument_port\":\"MR6000\",\"is_default_port\":true,\"port_item_type\":3},{\"instrument_port\":\"PQ3100\",\"is_default_port\":true,\"port_item_type\":3},{\"instrument_port\":\"PW3360\",\"is_default_port\":true,\"port_item_type\":3},{\"instrument_port\":\"PW3365\",\"is_default_port\":true,\"port_item_type\":3}]")]
        public string InstrumentPortItemDefaultRepository
        {
            get { return ((string)(this["InstrumentPortItemDefaultRepository"])); }
            set { this["InstrumentPortItemDefaultRepository"] = value; }
        }

        /// <summary>
        /// Port numbers entered by hand (JSON list of InstrumentPortItem)
        /// </summary>
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("")]
        public string InstrumentPortItemManualRepository
        {
            get { return ((string)(this["InstrumentPortItemManualRepository"])); }
            set { this["InstrumentPortItemManualRepository"] = value; }
        }

        /// <summary>
        /// Where LogManager.Upload posts the usage log (this machine)
        /// </summary>
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8080/api/log")]
        public string HdmsUrl
        {
            get { return ((string)(this["HdmsUrl"])); }
            set { this["HdmsUrl"] = value; }
        }

        /// <summary>
        /// The API key sent with the usage log (empty: none)
        /// </summary>
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("")]
        public string HdmsApiKey
        {
            get { return ((string)(this["HdmsApiKey"])); }
            set { this["HdmsApiKey"] = value; }
        }
    }
}
