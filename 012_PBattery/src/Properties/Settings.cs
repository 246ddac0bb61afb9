/*
 * Plugin settings backed by ApplicationSettingsBase and reached through one shared instance. The
 * two folder paths are user-scoped, start empty, and can be changed and saved. The threshold work
 * path is application-scoped, read-only here, and defaults to "ThresholdWork".
 */
using System.Configuration;

namespace PBattery.Properties
{
    /// <summary>
    /// プラグインの設定 (前回のフォルダ、しきい値の作業フォルダ)
    /// </summary>
    internal sealed class Settings : ApplicationSettingsBase
    {
        /// <summary>
        /// Synchronized wraps the instance so that access from several threads is serialized.
        /// </summary>
        private static Settings defaultInstance = (Settings)Synchronized(new Settings());

        public static Settings Default
        {
            get { return defaultInstance; }
        }

        [UserScopedSetting]
        [DefaultSettingValue("")]
        public string InitExportDir
        {
            get { return (string)this["InitExportDir"]; }
            set { this["InitExportDir"] = value; }
        }

        [UserScopedSetting]
        [DefaultSettingValue("")]
        public string InitImportDir_Files
        {
            get { return (string)this["InitImportDir_Files"]; }
            set { this["InitImportDir_Files"] = value; }
        }

        [ApplicationScopedSetting]
        [DefaultSettingValue("ThresholdWork")]
        public string ThresholdWorkPath
        {
            get { return (string)this["ThresholdWorkPath"]; }
        }
    }
}
