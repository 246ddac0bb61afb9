/*
 * Describes the logger plugin to a MEF host. The class is exported as IPDefine under the name
 * "Logger". It exposes resource keys, the supported device names with an icon for each, and a
 * pass-through to this assembly's resource table. A host reads a key such as ResourceID_Name and
 * resolves it with GetResourceString, or resolves an icon key such as ResourceID_PluginIcon with
 * GetResourceObject. All values are fixed in field initializers, and only Valid can change after
 * construction.
 */
using System.Collections.Generic;
using System.ComponentModel.Composition;
using System.Drawing;
using PluginContract;

namespace PLogger
{
	/// <summary>
	/// InheritedExport means any subclass is also exported as IPDefine.
	/// </summary>
	[InheritedExport(typeof(IPDefine))]
	[ExportMetadata("Name", "Logger")]
	public class PDefineLogger : IPDefine
	{
		public bool Valid
		{
			get { return this.mValid; }
			set { this.mValid = value; }
		}

		public string Assembly
		{
			get { return this.mAssembly; }
		}

		public string ResourceID_Name
		{
			get { return this.mResourceID_Name; }
		}

		public string ResourceID_DataType
		{
			get { return this.mResourceID_DataType; }
		}

		public string ResourceID_Instrument
		{
			get { return this.mResourceID_Instrument; }
		}

		public string ResourceID_PluginIcon
		{
			get { return this.mResourceID_PluginIcon; }
		}

		public string ResourceID_DeviceIcon
		{
			get { return this.mResourceID_DeviceIcon; }
		}

		public string ResourceID_HelpFileDispName
		{
			get { return this.mResourceID_HelpFileDispName; }
		}

		public List<string> SupportDeviceName
		{
			get { return this.mSupportDeviceName; }
		}

		public Dictionary<string, Icon> MapDeviceNameIcon
		{
			get { return this.mMapDeviceNameIcon; }
		}

		public Dictionary<string, string> PluginSpecificData
		{
			get { return this.mPluginSpecificData; }
		}


		/// <summary>
		/// Looks the key up for the current UI culture; a key missing from the resource table
		/// yields null rather than an exception.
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
		private string mAssembly = @"PLogger.dll";
		private string mResourceID_Name = @"Txt_Plugin_Name";
		private string mResourceID_DataType = @"Txt_Plugin_DataType";
		private string mResourceID_Instrument = @"Txt_Plugin_Instrument";
		private string mResourceID_PluginIcon = @"LoggerApp";
		private string mResourceID_DeviceIcon = @"LR8416";
		private string mResourceID_HelpFileDispName = @"";
		/// <summary>
		/// Every name here is also a key in mMapDeviceNameIcon, and the two must be kept in step so
		/// that a device picked from this list always finds its icon.
		/// </summary>
		private List<string> mSupportDeviceName = new List<string>
			{
				@"LR8400",
				@"LR8401",
				@"LR8402",
				@"LR8410",
				@"LR8416",
				@"LR8450"
			};
		/// <summary>
		/// Several models share one icon: LR8401 and LR8402 reuse the LR8400 icon, and LR8410
		/// reuses LR8416. The icons are read from resources each time an instance is constructed.
		/// </summary>
		private Dictionary<string, Icon> mMapDeviceNameIcon = new Dictionary<string, Icon>
		{
			{@"LR8400", Properties.Resources.LR8400},
			{@"LR8401", Properties.Resources.LR8400},
			{@"LR8402", Properties.Resources.LR8400},
			{@"LR8410", Properties.Resources.LR8416},
			{@"LR8416", Properties.Resources.LR8416},
			{@"LR8450", Properties.Resources.LR8450}
		};
		private Dictionary<string, string> mPluginSpecificData = new Dictionary<string, string>
		{
		};
	}
}
