/*
 * Describes the power analyzer plugin to a host that discovers it through MEF under the IPDefine
 * contract. It supplies the assembly name, resource IDs, supported device names and an icon for
 * each device. Resource IDs from these properties are resolved to text or objects through the
 * assembly's generated resource manager. Valid is the only settable member.
 */
using PluginContract;
using System.Collections.Generic;
using System.ComponentModel.Composition;
using System.Text;
using System.Drawing;

namespace PPowerAnalyzer
{
    /// <summary>
    /// InheritedExport also exports subclasses under IPDefine, and the "Name" metadata lets a host
    /// identify this plugin by name.
    /// </summary>
    [InheritedExport(typeof(IPDefine))]
    [ExportMetadata("Name", "PowerAnalyzer")]
    public class PDefinePowerAnalyzer : IPDefine
    {
        private bool mValid = true;
        private string mAssembly = "PPowerAnalyzer.dll";
        private string mResourceID_Name = "Txt_Plugin_Name";
        private string mResourceID_DataType = "";
        private string mResourceID_Instrument = "";
        private string mResourceID_PluginIcon = "";
        /// <summary>
        /// This ID is also a key in mMapDeviceNameIcon and a resource name, so the default device
        /// icon can be found either way.
        /// </summary>
        private string mResourceID_DeviceIcon = "PW3390";
        private string mResourceID_HelpFileDispName = "";
        /// <summary>
        /// Keep this list and mMapDeviceNameIcon in step: each supported name here has a matching
        /// icon key below.
        /// </summary>
        private List<string> mSupportDeviceName = new List<string>
        {
            "PW3390",
            "3390",
            "PW6001",
        };
        /// <summary>
        /// The "3390" entry uses the resource property _3390 because a C# identifier cannot start
        /// with a digit.
        /// </summary>
        private Dictionary<string, Icon> mMapDeviceNameIcon = new Dictionary<string, Icon>
        {
            {"PW3390", Properties.Resources.PW3390},
            {"3390", Properties.Resources._3390},
            {"PW6001", Properties.Resources.PW6001},
        };
        private Dictionary<string, string> mPluginSpecificData = new Dictionary<string, string>
        {

        };

        #region IF-IPDefine
        /// <summary>
        /// 有効性
        /// true:本DEFINEは有効
        /// </summary>
        public bool Valid
        {
            get { return mValid; }
            // Lets the host switch this definition off without unloading the plugin.
            set { mValid = value; }
        }

        /// <summary>
        /// このプラグインCLASSを含むアセンブリ名
        /// </summary>
        public string Assembly
        {
            get { return mAssembly; }
        }

        /// <summary>
        /// プラグイン名
        /// </summary>
        public string ResourceID_Name
        {
            get { return mResourceID_Name; }
        }

        /// <summary>
        /// データ種別
        /// </summary>
        public string ResourceID_DataType
        {
            get { return mResourceID_DataType; }
        }

        /// <summary>
        /// 信号源
        /// </summary>
        public string ResourceID_Instrument
        {
            get { return mResourceID_Instrument; }
        }

        /// <summary>
        /// アイコン
        /// </summary>
        public string ResourceID_PluginIcon
        {
            get { return mResourceID_PluginIcon; }
        }

        /// <summary>
        /// 対象DEVICEのアイコン
        /// </summary>
        public string ResourceID_DeviceIcon
        {
            get { return mResourceID_DeviceIcon; }
        }

        /// <summary>
        /// ヘルプファイル表示名
        /// </summary>
        public string ResourceID_HelpFileDispName
        {
            get { return mResourceID_HelpFileDispName; }
        }

        /// <summary>
        /// サポートするデバイス名
        /// </summary>
        public List<string> SupportDeviceName
        {
            // Returns the field itself, not a copy, so a caller that edits the list changes what
            // this plugin reports afterwards.
            get { return mSupportDeviceName; }
        }

        /// <summary>
        /// マップデバイス名アイコン
        /// </summary>
        public Dictionary<string, Icon> MapDeviceNameIcon
        {
            get { return mMapDeviceNameIcon; }
        }

        /// <summary>
        /// プラグイン固有データ
        /// </summary>
        public Dictionary<string, string> PluginSpecificData
        {
            get { return mPluginSpecificData; }
        }

        /// <summary>
        /// リソース取得：STRING
        /// </summary>
        /// <param name="ID">ID</param>
        /// <returns>リソースSTRING</returns>
        public string GetResourceString(string ID)
        {
            // Looks the ID up for the current UI culture; ResourceManager returns null when no
            // string has that ID.
            return Properties.Resources.ResourceManager.GetString(ID);
        }

        /// <summary>
        /// リソース取得：OBJECT
        /// </summary>
        /// <param name="ID">ID</param>
        /// <returns>リソースOBJECT</returns>
        public object GetResourceObject(string ID)
        {
            // Also yields null for an unknown ID, so callers must cast and null-check the result.
            return Properties.Resources.ResourceManager.GetObject(ID);
        }
        #endregion
    }
}
