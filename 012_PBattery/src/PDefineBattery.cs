/*
 * Describes the battery plugin to the host through the IPDefine contract, exported via MEF
 * metadata under the name "battery". Every property returns a constant resource key, file name or
 * collection, and the three supported device names all map to the same icon resource.
 * GetResourceString and GetResourceObject resolve keys against this assembly's resource manager,
 * which is how the host turns the returned keys into captions and images.
 */
using System.Collections.Generic;
using System.Drawing;
using System.ComponentModel.Composition;
using PluginContract;

namespace PBattery
{
    /// <summary>
    /// バッテリプラグインの定義
    /// </summary>
    [InheritedExport(typeof(IPDefine))]
    [ExportMetadata("Name", "battery")]
    public class PDefineBattery : IPDefine
    {
        private bool mValid = true;

        public bool Valid
        {
            get { return mValid; }
            set { mValid = value; }
        }

        public string Assembly
        {
            get { return "PBattery.dll"; }
        }

        public string ResourceID_Name
        {
            get { return "Txt_Plugin_Name"; }
        }

        public string ResourceID_DataType
        {
            get { return "Txt_Plugin_DataType"; }
        }

        public string ResourceID_Instrument
        {
            get { return ""; }
        }

        public string ResourceID_PluginIcon
        {
            get { return "home_battery_function"; }
        }

        public string ResourceID_DeviceIcon
        {
            get { return "BT3554"; }
        }

        public string ResourceID_HelpFileDispName
        {
            get { return "Txt_Plugin_HelpFileDispName"; }
        }

        /// <summary>
        /// The same list instance is returned on every call, so a caller that modifies it changes
        /// what later callers see.
        /// </summary>
        private List<string> mSupportDeviceName = new List<string> { "BT3554", "BT3554-01", "3554" };

        public List<string> SupportDeviceName
        {
            get { return mSupportDeviceName; }
        }

        private Dictionary<string, Icon> mMapDeviceNameIcon = new Dictionary<string, Icon>
        {
            { "BT3554", Properties.Resources.BT3554 },
            { "BT3554-01", Properties.Resources.BT3554 },
            { "3554", Properties.Resources.BT3554 },
        };

        public Dictionary<string, Icon> MapDeviceNameIcon
        {
            get { return mMapDeviceNameIcon; }
        }

        private Dictionary<string, string> mPluginSpecificData = new Dictionary<string, string>();

        public Dictionary<string, string> PluginSpecificData
        {
            get { return mPluginSpecificData; }
        }

        public string GetResourceString(string ID)
        {
            // No culture is passed, so the current UI culture is used, and an unknown ID yields
            // null rather than an exception.
            return Properties.Resources.ResourceManager.GetString(ID);
        }

        public object GetResourceObject(string ID)
        {
            return Properties.Resources.ResourceManager.GetObject(ID);
        }
    }
}
