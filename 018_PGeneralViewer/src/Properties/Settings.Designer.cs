namespace PGeneralViewer.Properties
{
    using System.Configuration;
    using System.Drawing;
    using System.Windows.Forms;

    /// <summary>The viewer's user settings: window place, report fields and logo.</summary>
    internal sealed class Settings : ApplicationSettingsBase
    {
        private static readonly Settings defaultInstance = (Settings)Synchronized(new Settings());

        public static Settings Default { get { return defaultInstance; } }

        [UserScopedSetting, DefaultSettingValue("False")]
        public bool IsUpgrade { get { return (bool)this["IsUpgrade"]; } set { this["IsUpgrade"] = value; } }

        [UserScopedSetting, DefaultSettingValue("Normal")]
        public FormWindowState WindowState { get { return (FormWindowState)this["WindowState"]; } set { this["WindowState"] = value; } }

        [UserScopedSetting, DefaultSettingValue("100, 100, 1200, 800")]
        public Rectangle Bounds { get { return (Rectangle)this["Bounds"]; } set { this["Bounds"] = value; } }

        [UserScopedSetting, DefaultSettingValue("")]
        public string Report_Title { get { return (string)this["Report_Title"]; } set { this["Report_Title"] = value; } }

        [UserScopedSetting, DefaultSettingValue("")]
        public string Report_Subtitle { get { return (string)this["Report_Subtitle"]; } set { this["Report_Subtitle"] = value; } }

        [UserScopedSetting, DefaultSettingValue("")]
        public string Report_Creator { get { return (string)this["Report_Creator"]; } set { this["Report_Creator"] = value; } }

        [UserScopedSetting, DefaultSettingValue("")]
        public string Report_Destination { get { return (string)this["Report_Destination"]; } set { this["Report_Destination"] = value; } }

        [UserScopedSetting, DefaultSettingValue("")]
        public string logo_path { get { return (string)this["logo_path"]; } set { this["logo_path"] = value; } }

        [UserScopedSetting, DefaultSettingValue("")]
        public string init_logo_dir { get { return (string)this["init_logo_dir"]; } set { this["init_logo_dir"] = value; } }
    }
}
