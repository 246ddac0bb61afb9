/*
 * Describes the general_img image plugin to the host. MEF discovers the class as an IPDefine whose
 * Name metadata is general_img. The host reads its fixed resource IDs and lists, then resolves IDs
 * through the two lookup methods. All string fields are set in their initialisers, and only Valid
 * can be changed later. The name and data-type IDs point into this assembly's resources, while the
 * instrument, icon and help IDs are empty strings.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel.Composition;
using System.Drawing;

using PluginContract;

namespace PImage
{
    /// <summary>
    /// 画像（一般）プラグイン定義情報クラス
    /// </summary>
    [InheritedExport(typeof(IPDefine))]
    [ExportMetadata("Name", "general_img")]
    public class PDefineImageGeneral : IPDefine
    {
        /// <summary>使用可能フラグ</summary>
        private bool mValid = true;
        /// <summary>アセンブリファイルパス</summary>
        private String mAssembly = "PImage.dll";
        /// <summary>プラグイン名リソースID</summary>
        private String mResourceID_Name = "Txt_Plugin_Name_General";
        /// <summary>プラグインデータ種別名リソースID</summary>
        private String mResourceID_DataType = "Txt_Plugin_DataType_General";
        /// <summary>プラグインが対応しているインストゥルメントリソースID</summary>
        private String mResourceID_Instrument = "";
        /// <summary>プラグインを表示するアイコンファイルのリソースID</summary>
        private String mResourceID_PluginIcon = "";
        /// <summary>デバイス表示用のアイコンファイルのリソースID</summary>
        private String mResourceID_DeviceIcon = "";
        /// <summary>ヘルプファイル表示用の文字列</summary>
        private String mResourceID_HelpFileDispName = "";
        /// <summary>デバイス名リスト</summary>
        private List<string> mSupportDeviceName = new List<string>();
        /// <summary>デバイス名-アイコンマップ</summary>
        private Dictionary<string, Icon> mMapDeviceNameIcon = new Dictionary<string, Icon>();
        /// <summary>プラグイン個別のデータ辞書</summary>
        private Dictionary<string, string> mPluginSpecificData = new Dictionary<string, string>();

        #region プロパティ定義

        /// <summary>
        /// プラグインの使用可否プロパティ
        /// </summary>
        public bool Valid
        {
            // Starts true, and nothing in this class clears it, so only the host can disable the
            // plugin.
            set { mValid = value; }
            get { return mValid; }
        }
        /// <summary>プラグインのアセンブリファイル名（フルパス）プロパティ</summary>
        public String Assembly
        {
            // Returns the bare file name stored in the field, with no directory part added.
            get { return mAssembly; }
        }
        /// <summary>プラグイン名リソースIDプロパティ</summary>
        public String ResourceID_Name
        {
            // This is a resource key, not display text; pass it to GetResourceString to get the
            // visible name.
            get { return mResourceID_Name; }
        }
        /// <summary>プラグインデータ種別名リソースIDプロパティ</summary>
        public String ResourceID_DataType
        {
            get { return mResourceID_DataType; }
        }
        /// <summary>プラグインが対応しているインストゥルメントリソースIDプロパティ</summary>
        public String ResourceID_Instrument
        {
            get { return mResourceID_Instrument; }
        }
        /// <summary>プラグイン表示用アイコンファイルのリソースIDプロパティ</summary>
        public String ResourceID_PluginIcon
        {
            get { return mResourceID_PluginIcon; }
        }
        /// <summary>デバイス表示用のアイコンファイルのリソースIDプロパティ</summary>
        public string ResourceID_DeviceIcon
        {
            get { return mResourceID_DeviceIcon; }
        }
        /// <summary>ヘルプファイル表示用の文字列、ヘルプファイル名になるため空の時はヘルプ無し扱い</summary>
        public string ResourceID_HelpFileDispName
        {
            get { return mResourceID_HelpFileDispName; }
        }
        /// <summary>デバイス名リスト</summary>
        public List<string> SupportDeviceName
        {
            // Returns the live list rather than a copy, so additions by any caller remain on this
            // instance; it starts empty.
            get { return mSupportDeviceName; }
        }
        /// <summary>デバイス名-アイコンマップ</summary>
        public Dictionary<string, Icon> MapDeviceNameIcon
        {
            // Uses the same shared-instance rule as the device list: it starts empty, and all
            // callers work on the one dictionary.
            get { return mMapDeviceNameIcon; }
        }
        /// <summary>プラグイン個別のデータ辞書</summary>
        public Dictionary<string, string> PluginSpecificData
        {
            // Starts empty, and keys added through any reference are visible through every other
            // reference.
            get { return mPluginSpecificData; }

        }
        #endregion

        /// <summary>
        /// リソース文字列取得
        /// </summary>
        /// <param name="ID">リソースID</param>
        /// <returns>リソース文字列</returns>
        public string GetResourceString(String ID)
        {
            // Looks up an ID, for example ResourceID_DataType, in this assembly's resource table
            // for the current UI culture. An ID that is not present yields null, and a null ID
            // throws ArgumentNullException.
            return PImage.Properties.Resources.ResourceManager.GetString(ID);
        }

        /// <summary>
        /// リソースオブジェクト取得
        /// </summary>
        /// <param name="ID">リソースID</param>
        /// <returns>読み込んでいるオブジェクト</returns>
        public object GetResourceObject(string ID)
        {
            // Does the same lookup for non-string resources. The caller must cast the returned
            // object, and an unknown ID yields null.
            return PImage.Properties.Resources.ResourceManager.GetObject(ID);
        }
    }
}
