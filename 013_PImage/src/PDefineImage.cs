/*
 * Declares two plugin definitions that MEF discovers as IPDefine exports, named "picture_img" and
 * "memo_img" through their Name metadata. These names carry the "_img" suffix that ImageExporter's
 * type check accepts. The two classes have the same shape and differ only in the resource IDs they
 * return for the name and data type. Those IDs are keys, not display text: callers turn them into
 * strings or objects through GetResourceString and GetResourceObject, which read this assembly's
 * Resources. Instrument, icon and help IDs are empty, and the device list and maps start empty.
 * Valid is the only property with a setter, but the collection properties return the stored
 * instances, so callers can change their contents.
 */
using System.Collections.Generic;
using System.ComponentModel.Composition;
using System.Drawing;
using PImage.Properties;
using PluginContract;

namespace PImage
{
    /// <summary>
    /// PImage.dll のプラグイン定義です。
    /// </summary>
    [InheritedExport(typeof(IPDefine))]
    [ExportMetadata("Name", "picture_img")]
    public class PDefineImagePicture : IPDefine
    {
        /// <summary>
        /// Starts true and can be changed by any holder of the definition. It is the only value
        /// here that can be reassigned from outside.
        /// </summary>
        private bool mValid = true;
        /// <summary>
        /// Reported as a plain file name string. Nothing in this class loads or checks it.
        /// </summary>
        private string mAssembly = "PImage.dll";
        /// <summary>
        /// Resource key for the display name, resolved through GetResourceString instead of being
        /// shown directly.
        /// </summary>
        private string mResourceID_Name = "Txt_Plugin_Name_Picture";
        private string mResourceID_DataType = "Txt_Plugin_DataType_Picture";
        /// <summary>
        /// The remaining IDs are empty strings, so this definition supplies no instrument, icon or
        /// help-file resource key.
        /// </summary>
        private string mResourceID_Instrument = "";
        private string mResourceID_PluginIcon = "";
        private string mResourceID_DeviceIcon = "";
        private string mResourceID_HelpFileDispName = "";

        /// <summary>
        /// Starts empty. SupportDeviceName returns this same instance, so entries added by a caller
        /// persist for the life of the object.
        /// </summary>
        private List<string> mSupportDeviceName = new List<string>()
        {
        };
        /// <summary>
        /// Device name to icon map, empty here and exposed by reference through MapDeviceNameIcon.
        /// </summary>
        private Dictionary<string, Icon> mMapDeviceNameIcon = new Dictionary<string, Icon>
        {
        };

        /// <summary>
        /// Free-form key/value data, empty for this plugin and returned by reference.
        /// </summary>
        private Dictionary<string, string> mPluginSpecificData = new Dictionary<string, string>()
        {
        };

        public bool Valid
        {
            get { return mValid; }
            set { mValid = value; }
        }
        public string Assembly
        {
            get { return mAssembly; }
        }
        public string ResourceID_Name
        {
            get { return mResourceID_Name; }
        }
        public string ResourceID_DataType
        {
            get { return mResourceID_DataType; }
        }
        public string ResourceID_Instrument
        {
            get { return mResourceID_Instrument; }
        }
        public string ResourceID_PluginIcon
        {
            get { return mResourceID_PluginIcon; }
        }
        public string ResourceID_DeviceIcon
        {
            get { return mResourceID_DeviceIcon; }
        }
        public string ResourceID_HelpFileDispName
        {
            get { return mResourceID_HelpFileDispName; }
        }
        public List<string> SupportDeviceName
        {
            get { return mSupportDeviceName; }
        }
        public Dictionary<string, Icon> MapDeviceNameIcon
        {
            get { return mMapDeviceNameIcon; }
        }
        public Dictionary<string, string> PluginSpecificData
        {
            get { return mPluginSpecificData; }
        }

        /// <summary>
        /// リソース文字列を取得します。
        /// </summary>
        /// <param name="ID">リソースID</param>
        /// <returns>リソース文字列</returns>
        public string GetResourceString(string ID)
        {
            // ResourceManager.GetString uses the current UI culture and returns null when no
            // resource has that name. A null ID throws.
            return Resources.ResourceManager.GetString(ID);
        }

        /// <summary>
        /// リソースオブジェクトを取得します。
        /// </summary>
        /// <param name="ID">リソースID</param>
        /// <returns>リソースオブジェクトを取得</returns>
        public object GetResourceObject(string ID)
        {
            // Same lookup as GetResourceString but returns the raw resource object, for example an
            // icon, or null when the name is absent.
            return Resources.ResourceManager.GetObject(ID);
        }
    }

    /// <summary>
    /// PImage.dll のプラグイン定義です。
    /// </summary>
    [InheritedExport(typeof(IPDefine))]
    [ExportMetadata("Name", "memo_img")]
    public class PDefineImageMemo : IPDefine
    {
        /// <summary>
        /// Same defaults as the picture definition. Only the name and data-type resource keys below
        /// differ.
        /// </summary>
        private bool mValid = true;
        private string mAssembly = "PImage.dll";
        /// <summary>
        /// Memo resource keys. They resolve through the same Resources class as the picture keys.
        /// </summary>
        private string mResourceID_Name = "Txt_Plugin_Name_Memo";
        private string mResourceID_DataType = "Txt_Plugin_DataType_Memo";
        private string mResourceID_Instrument = "";
        private string mResourceID_PluginIcon = "";
        private string mResourceID_DeviceIcon = "";
        private string mResourceID_HelpFileDispName = "";

        /// <summary>
        /// Empty and returned by reference, as in the picture definition.
        /// </summary>
        private List<string> mSupportDeviceName = new List<string>()
        {
        };
        private Dictionary<string, Icon> mMapDeviceNameIcon = new Dictionary<string, Icon>
        {
        };
        
        private Dictionary<string, string> mPluginSpecificData = new Dictionary<string, string>()
        {
        };

        public bool Valid
        {
            get { return mValid; }
            set { mValid = value; }
        }
        public string Assembly
        {
            get { return mAssembly; }
        }
        public string ResourceID_Name
        {
            get { return mResourceID_Name; }
        }
        public string ResourceID_DataType
        {
            get { return mResourceID_DataType; }
        }
        public string ResourceID_Instrument
        {
            get { return mResourceID_Instrument; }
        }
        public string ResourceID_PluginIcon
        {
            get { return mResourceID_PluginIcon; }
        }
        public string ResourceID_DeviceIcon
        {
            get { return mResourceID_DeviceIcon; }
        }
        public string ResourceID_HelpFileDispName
        {
            get { return mResourceID_HelpFileDispName; }
        }
        public List<string> SupportDeviceName
        {
            get { return mSupportDeviceName; }
        }
        public Dictionary<string, Icon> MapDeviceNameIcon
        {
            get { return mMapDeviceNameIcon; }
        }
        public Dictionary<string, string> PluginSpecificData
        {
            get { return mPluginSpecificData; }
        }

        /// <summary>
        /// リソース文字列を取得します。
        /// </summary>
        /// <param name="ID">リソースID</param>
        /// <returns>リソース文字列</returns>
        public string GetResourceString(string ID)
        {
            // Same lookup as in PDefineImagePicture: current UI culture, and null for an unknown
            // name.
            return Resources.ResourceManager.GetString(ID);
        }

        /// <summary>
        /// リソースオブジェクトを取得します。
        /// </summary>
        /// <param name="ID">リソースID</param>
        /// <returns>リソースオブジェクトを取得</returns>
        public object GetResourceObject(string ID)
        {
            // Returns the raw resource object, or null when no resource has that name.
            return Resources.ResourceManager.GetObject(ID);
        }
    }
}
