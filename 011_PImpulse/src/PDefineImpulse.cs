using System.Collections.Generic;
using System.ComponentModel.Composition;
using System.Drawing;
using System.Text;
using PluginContract;

namespace PImpulse
{
	[InheritedExport(typeof(IPDefine))]
	[ExportMetadata(@"Name", @"Impulse")]
	public class PDefineImpulse : IPDefine
	{
		//--------------------------------------------------
		// IPDefine メンバ(プロパティ)
		//--------------------------------------------------

		/// <summary>
		/// プラグインファイル有効性ゲッタ・セッタ
		/// </summary>
		public bool Valid
		{
			get { return mValid; }
			set { mValid = value; }
		}

		/// <summary>
		/// アセンブリファイル名
		/// </summary>
		public string Assembly
		{
			get { return mAssembly; }
		}

		/// <summary>
		/// リソースIDファイル名
		/// </summary>
		public string ResourceID_Name
		{
			get { return mResourceID_Name; }
		}

		/// <summary>
		/// データ種類リソースID
		/// </summary>
		public string ResourceID_DataType
		{
			get { return mResourceID_DataType; }
		}

		/// <summary>
		/// 対応機器名リソースID
		/// </summary>
		public string ResourceID_Instrument
		{
			get { return mResourceID_Instrument; }
		}

		/// <summary>
		/// プラグインアイコンリソースID
		/// </summary>
		public string ResourceID_PluginIcon
		{
			get { return mResourceID_PluginIcon; }
		}

		/// <summary>
		/// 対応機器名に対応するデバイスアイコンリソースID
		/// </summary>
		public string ResourceID_DeviceIcon
		{
			get { return mResourceID_DeviceIcon; }
		}

		/// <summary>
		/// ヘルプ表示リソースID
		/// </summary>
		public string ResourceID_HelpFileDispName
		{
			get { return mResourceID_HelpFileDispName; }
		}

		/// <summary>
		/// 対応機器名
		/// </summary>
		public List<string> SupportDeviceName
		{
			get { return mSupportDeviceName; }
		}

		/// <summary>
		/// 対応機器名とそのアイコンのリストを保持する変数
		/// </summary>
		public Dictionary<string, Icon> MapDeviceNameIcon
		{
			get { return mMapDeviceNameIcon; }
		}
		/// <summary>
		/// プラグイン固有情報(キーと値)を保持した辞書 目的・用途・使い方に応じて情報はプラグイン開発者が自由に設定して良い。
		/// </summary>
		public Dictionary<string, string> PluginSpecificData
		{
			get { return mPluginSpecificData; }
		}

		//--------------------------------------------------
		// IPDefine メンバ関数
		//--------------------------------------------------

		/// <summary>
		/// リソースID指定 文字列リソース取得メソッド
		/// </summary>
		/// <param name="ID">リソースID</param>
		/// <returns>文字列</returns>
		public string GetResourceString(string ID)
		{
			return Properties.Resources.ResourceManager.GetString(ID);
		}
		public object GetResourceObject(string ID)
		{
			return Properties.Resources.ResourceManager.GetObject(ID);
		}

		//--------------------------------------------------
		// フィールド
		//--------------------------------------------------

		/// <summary>
		/// プラグインファイル有効性
		/// </summary>
		private bool mValid = true;

		/// <summary>
		/// アセンブリファイル名
		/// </summary>
		private string mAssembly = @"PImpulse.dll";
		/// <summary>
		/// プラグイン名のリソースID
		/// .NET Frameworkリソースファイル(.resx)のデータ名と一致させておくこと。
		/// </summary>
		private string mResourceID_Name = @"Txt_Plugin_Name";
		/// <summary>
		/// データ種類のリソースID
		/// .NET Frameworkリソースファイル(.resx)のデータ名と一致させておくこと。
		/// </summary>
		private string mResourceID_DataType = "";
		/// <summary>
		/// 対応機器名のリソースID
		/// .NET Frameworkリソースファイル(.resx)のデータ名と一致させておくこと。
		/// </summary>
		private string mResourceID_Instrument = "";
		/// <summary>
		/// プラグインアイコンリソースID
		/// </summary>
		private string mResourceID_PluginIcon = @"IWTSampApp";
		/// <summary>
		/// データ名のリソースID
		/// .NET Frameworkリソースファイル(.resx)のイメージデータ名と一致させておくこと。
		/// </summary>
		private string mResourceID_DeviceIcon = "";
		/// <summary>
		/// ヘルプ表示リソースID
		/// </summary>
		private string mResourceID_HelpFileDispName = "";

		/// <summary>
		/// 対応する機器名を保持した配列
		/// </summary>
		private List<string> mSupportDeviceName = new List<string>();

		/// <summary>
		/// プラグインが対応する機器名、アイコンを保持した辞書
		/// </summary>
		private Dictionary<string, Icon> mMapDeviceNameIcon = new Dictionary<string, Icon>();

		/// <summary>
		/// プラグイン固有情報(キーと値)を保持した辞書
		/// </summary>
		private Dictionary<string, string> mPluginSpecificData = new Dictionary<string, string>();
	}
}
