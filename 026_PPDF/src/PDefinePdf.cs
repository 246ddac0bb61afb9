/*
 * Describes the pdf plugin to its host as a MEF export of IPDefine named "pdf". It reports the
 * assembly file name and the resource IDs for the plugin's display name and data type, and
 * resolves those IDs through the assembly's generated Properties.Resources. The instrument, icon
 * and help-file IDs are empty strings, and the device list and both maps start empty.
 */
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using PluginContract;
using System.ComponentModel.Composition;
using System.Text;
using System.Reflection;
using PluginContract.Helper;

namespace PPDF
{
	[InheritedExport(typeof(IPDefine))]
	[ExportMetadata("Name", "pdf")]
	public class PDefinePdf : IPDefine
	{
		/// <summary>
		/// Valid starts true and is the only member with a setter; nothing in this class changes
		/// it.
		/// </summary>
		private bool mValid = true;
		public bool Valid
		{
			get { return mValid; }
			set { mValid = value; }
		}
		private string mAssembly = "PPDF.dll";
		public string Assembly
		{
			get { return mAssembly; }
		}
		private string mResourceID_Name = "Txt_Plugin_Name";
		public string ResourceID_Name
		{
			get { return mResourceID_Name; }
		}
		private string mResourceID_DataType = "Txt_Plugin_DataType";
		public string ResourceID_DataType
		{
			get { return mResourceID_DataType; }
		}
		private string mResourceID_Instrument = "";
		public string ResourceID_Instrument
		{
			get { return mResourceID_Instrument; }
		}
		private string mResourceID_PluginIcon = "";
		public string ResourceID_PluginIcon
		{
			get { return mResourceID_PluginIcon; }
		}
		private string mResourceID_DeviceIcon = "";
		public string ResourceID_DeviceIcon
		{
			get { return mResourceID_DeviceIcon; }
		}
		private string mResourceID_HelpFileDispName = "";
		public string ResourceID_HelpFileDispName
		{
			get { return mResourceID_HelpFileDispName; }
		}
		/// <summary>
		/// These getters hand out the live collections, so anything a caller adds is seen by every
		/// later caller.
		/// </summary>
		private List<string> mSupportDeviceName = new List<string>();
		public List<string> SupportDeviceName
		{
			get { return mSupportDeviceName; }
		}
		private Dictionary<string, Icon> mMapDeviceNameIcon = new Dictionary<string, Icon>();
		public Dictionary<string, Icon> MapDeviceNameIcon
		{
			get { return mMapDeviceNameIcon; }
		}
		private Dictionary<string, string> mPluginSpecificData = new Dictionary<string, string>();
		public Dictionary<string, string> PluginSpecificData
		{
			get { return mPluginSpecificData; }
		}
		/// <summary>
		/// ResourceManager.GetString returns null when no resource has this ID.
		/// </summary>
		public string GetResourceString(string ID)
		{
			return Properties.Resources.ResourceManager.GetString(ID);
		}
		public object GetResourceObject(string ID)
		{
			return Properties.Resources.ResourceManager.GetObject(ID);
		}
	}
}
