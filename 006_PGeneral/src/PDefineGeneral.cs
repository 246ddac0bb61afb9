/*
 * Describes the general plugin to a MEF host: the class is exported as IPDefine under the name
 * "general". It exposes its assembly name, resource IDs for its name, data type, help file and
 * icon, the device names it supports, and lookups into the assembly's resources. Only Valid has a
 * setter. The lists and dictionaries are returned as the live instances, so callers that modify
 * them change what this object reports.
 */
using System.Collections.Generic;
using System.Drawing;
using System.Text;
using System.ComponentModel.Composition;
using PluginContract;
using PGeneral.Helper;

namespace PGeneral
{
    /// <summary>
    /// InheritedExport exports this class and any subclass as IPDefine; the Name metadata "general"
    /// identifies it to the importer.
    /// </summary>
    [InheritedExport(typeof(IPDefine))]
    [ExportMetadata("Name", "general")]
    public class PDefineGeneral : IPDefine
    {
        /// <summary>
        /// Starts true; Valid is the only property a caller can reassign.
        /// </summary>
        private bool mValid = true;

        /// <summary>
        /// 有効性
        /// </summary>
        public bool Valid
        {
            get { return mValid; }
            set { mValid = value; }
        }

        private string mAssembly = "PGeneral.dll";

        /// <summary>
        /// アセンブリ名
        /// </summary>
        public string Assembly
        {
            get { return mAssembly; }
        }

        private string mResourceID_Name = "Txt_Plugin_Name";

        /// <summary>
        /// 名前のリソースID
        /// </summary>
        public string ResourceID_Name
        {
            get { return mResourceID_Name; }
        }

        private string mResourceID_DataType = "Txt_Plugin_DataType";

        /// <summary>
        /// データ種別のリソースID
        /// </summary>
        public string ResourceID_DataType
        {
            get { return mResourceID_DataType; }
        }

        /// <summary>
        /// Instrument and device-icon resource IDs are empty strings, unlike the other IDs.
        /// </summary>
        private string mResourceID_Instrument = "";

        /// <summary>
        /// 対応機種のリソースＩＤ
        /// </summary>
        public string ResourceID_Instrument
        {
            get { return mResourceID_Instrument; }
        }

        private string mResourceID_PluginIcon = "home_general_function";

        /// <summary>
        /// プラグインで使用するアイコンリソースID
        /// </summary>
        public string ResourceID_PluginIcon
        {
            get { return mResourceID_PluginIcon; }
        }

        private string mResourceID_DeviceIcon = "";

        /// <summary>
        /// デバイス名に対するアイコンのリソースID
        /// </summary>
        public string ResourceID_DeviceIcon
        {
            get { return mResourceID_DeviceIcon; }
        }

        private string mResourceID_HelpFileDispName = "Txt_Plugin_HelpFileDispName";

        /// <summary>
        /// ヘルプファイルのリソースID
        /// </summary>
        public string ResourceID_HelpFileDispName
        {
            get { return mResourceID_HelpFileDispName; }
        }

        /// <summary>
        /// Eight fixed model names, including two variants of BT3554.
        /// </summary>
        private List<string> mSupportDeviceName = new List<string> { "BT3554","BT3554-01","CM4372",
                                                                        "CM4374","CM7291","IR4054","IR4055","IR4058"};

        /// <summary>
        /// ブレインストレッジ上に表示する機器の名称
        /// </summary>
        public List<string> SupportDeviceName
        {
            get { return mSupportDeviceName; }
        }

        /// <summary>
        /// Starts empty, and nothing in this class adds entries.
        /// </summary>
        private Dictionary<string, Icon> mMapDeviceNameIcon = new Dictionary<string, Icon>();

        /// <summary>
        /// 機器の名称をキーに、ブレインストレッジに表示するアイコンの辞書
        /// </summary>
        public Dictionary<string, System.Drawing.Icon> MapDeviceNameIcon
        {
            get { return mMapDeviceNameIcon; }
        }

        private Dictionary<string, string> mPluginSpecificData = new Dictionary<string,string>();

        /// <summary>
        /// プラグイン独自の固有データ
        /// </summary>
        public Dictionary<string, string> PluginSpecificData
        {
            get { return mPluginSpecificData; }
        }

        public string GetResourceString(string ID)
        {
            // ResourceManager.GetString returns null when no resource has this ID.
            return Properties.Resources.ResourceManager.GetString(ID);
        }

        public object GetResourceObject(string ID)
        {
            // Returns the resource as an object, or null when the ID is not found; callers cast it
            // themselves.
            return Properties.Resources.ResourceManager.GetObject(ID);
        }
    }
}
