/*
 * Describes the logging plugin to a MEF host. The class is exported as IPDefine under the metadata
 * name "logging" and exposes fixed resource IDs, the assembly file name and the supported device
 * names. GetResourceString and GetResourceObject resolve those IDs through the assembly's resource
 * manager.
 */
using PluginContract;
using System.Collections.Generic;
using System.ComponentModel.Composition;
using System.Text;

namespace PLogging
{
    /// <summary>
    /// InheritedExport also exports any subclass as IPDefine.
    /// </summary>
    [InheritedExport(typeof(IPDefine))]
    [ExportMetadata("Name", "logging")]
    public class PDefineLogging : IPDefine
    {
        /// <summary>
        /// Valid is the only settable property, and it starts as true.
        /// </summary>
        public bool Valid
        {
            get { return mValid; }
            set { mValid = value; } 
        }
        public string Assembly { get { return mAssembly; } }
        public string ResourceID_Name { get { return mResourceID_Name; } }
        public string ResourceID_DataType { get { return mResourceID_DataType; } }
        public string ResourceID_Instrument { get { return mResourceID_Instrument; } }
        public string ResourceID_PluginIcon { get { return mResourceID_PluginIcon; } }
        public string ResourceID_DeviceIcon { get { return mResourceID_DeviceIcon; } }
        public string ResourceID_HelpFileDispName { get { return mResourceID_HelpFileDispName; } }
        public List<string> SupportDeviceName { get { return mSupportDeviceName; } }
        public Dictionary<string, System.Drawing.Icon> MapDeviceNameIcon { get { return mMapDeviceNameIcon; } }
        public Dictionary<string,string> PluginSpecificData { get { return mPluginSpecificData; } }

        /// <summary>
        /// ResourceManager.GetString returns null when ID has no entry.
        /// </summary>
        public string GetResourceString(string ID)
        {
            return Properties.Resources.ResourceManager.GetString(ID);
        }
        public object GetResourceObject(string ID)
        {
            return Properties.Resources.ResourceManager.GetObject(ID);
        }

        private bool mValid = true;
        private string mAssembly = "PLogging.dll";
        private string mResourceID_Name = "Txt_Plugin_Name";
        private string mResourceID_DataType = "Txt_Plugin_DataType";
        private string mResourceID_Instrument = "";
        private string mResourceID_PluginIcon = "home_function_logging";
        private string mResourceID_DeviceIcon = "";
        private string mResourceID_HelpFileDispName = "Txt_Plugin_HelpFileDispName";
        /// <summary>
        /// These names are returned by SupportDeviceName, while MapDeviceNameIcon starts empty.
        /// </summary>
        private List<string> mSupportDeviceName = new List<string>() { "BT3554", "BT3554-01", "CM4372", 
                                                                       "CM4374", "CM7291" };
        private Dictionary<string, System.Drawing.Icon> mMapDeviceNameIcon = new Dictionary<string, System.Drawing.Icon>();
        private Dictionary<string, string> mPluginSpecificData = new Dictionary<string, string>();
    }
}
