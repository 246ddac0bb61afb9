/*
 * Holds the viewer's state in string-keyed dictionaries, one for each kind of data, along with the
 * currently selected key and the stored controller. The constructor creates every dictionary
 * empty. GetTypeString turns a type key into display text through a static table of resource
 * strings, and returns unknown keys unchanged.
 */
using System;
using System.Collections.Generic;
using GENNECTXHelper;
using System.Drawing;
using PBatteryViewer.Properties;
using BRILAVEL.GENNECT.One.Common.Model;
using PBattery;

namespace PBatteryViewer
{
    /// <summary>
    /// Modelクラス
    /// </summary>
    public class BatteryViewerModel : IModel
    {
        /// <summary>
        /// コントローラの格納変数
        /// </summary>
        private IController mController = null;
        /// <summary>
        /// Each dictionary maps a string key to one kind of per-data state. Nothing in the model
        /// checks that the keys in one dictionary match the keys in another, so callers must keep
        /// them aligned.
        /// </summary>
        private Dictionary<string, CommonHeader> mDicCommonHeader;
        private Dictionary<string, Battery> mDicBatteries;
        private Dictionary<string, string> mDicContentPath;
        private Dictionary<string, bool> mDicIsContentEdit;
        private Dictionary<string, BatteryThresh> mDicBatteryThresh;
        private Dictionary<string, BatteryPlot> mDicBatteryPlot;
        private Dictionary<string, Image> mDicImages;

        /// <summary>
        /// Each setter replaces the whole dictionary, so code still holding the previous instance
        /// keeps working on the old object.
        /// </summary>
        public Dictionary<string, CommonHeader> DicCommonHeader
        {
            get { return mDicCommonHeader; }
            set { mDicCommonHeader = value; }
        }

        public Dictionary<string, Battery> DicBatteries
        {
            get { return mDicBatteries; }
            set { mDicBatteries = value; }
        }

        public Dictionary<string, string> DicContentPath
        {
            get { return mDicContentPath; }
            set { mDicContentPath = value; }
        }

        public Dictionary<string, bool> DicIsContentEdit
        {
            get { return mDicIsContentEdit; }
            set { mDicIsContentEdit = value; }
        }

        public Dictionary<string, BatteryThresh> DicBatteryThresh
        {
            get { return mDicBatteryThresh; }
            set { mDicBatteryThresh = value; }
        }

        public Dictionary<string, BatteryPlot> DicBatteryPlot
        {
            get { return mDicBatteryPlot; }
            set { mDicBatteryPlot = value; }
        }

        public Dictionary<string, Image> DicImages
        {
            get { return mDicImages; }
            set { mDicImages = value; }
        }

        /// <summary>
        /// Starts as an empty string rather than null, so code that reads an unset selection gets
        /// "".
        /// </summary>
        string mSelectedKey = "";
        public string SelectedKey
        {
            get { return mSelectedKey; }
            set { mSelectedKey = value; }
        }

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public BatteryViewerModel()
        {
            // All seven dictionaries are created here, so a new model never returns null from its
            // properties unless a setter later assigns null.
            mDicCommonHeader = new Dictionary<string, CommonHeader>();
            mDicBatteries = new Dictionary<string, Battery>();
            mDicContentPath = new Dictionary<string, string>();
            mDicIsContentEdit = new Dictionary<string, bool>();
            mDicBatteryThresh = new Dictionary<string, BatteryThresh>();
            mDicBatteryPlot = new Dictionary<string, BatteryPlot>();
            mDicImages = new Dictionary<string, Image>();
        }

        #region コントローラ受け渡し処理
        /// <summary>
        /// コントローラオブジェクトの設定
        /// </summary>
        /// <param name="controller">コントローラオブジェクト</param>
        public void AddController(IController controller)
        {
            // Overwrites any earlier controller, because the model keeps only one reference.
            mController = controller;
        }


        /// <summary>
        /// This table is static and shared by every instance. Each resource string is read once
        /// when the type is initialized, so later changes to what Resources returns do not reach
        /// this table.
        /// </summary>
        private static Dictionary<string, string> mDicTypeString = new Dictionary<string, string> {
            { "battery"     , Resources.Txt_Type_Battery },
            { "general"     , Resources.Txt_Type_General },
            { "logging"     , Resources.Txt_Type_Logging },
            { "memo_img"    , Resources.Txt_Type_Image_Memo },
            { "picture_img" , Resources.Txt_Type_Image_Picture },
            { "battery_img" , Resources.Txt_Type_Image_Battery },
            { "general_img" , Resources.Txt_Type_Image_General },
            { "logging_img" , Resources.Txt_Type_Image_Logging },
            { "waveform_img", Resources.Txt_Type_Image_Waveform }
        };
        /// <summary>
        /// Type の文字列を取得する
        /// </summary>
        public string GetTypeString(string _str_type_key)
        {
            string ret_string = "";
            // Null or empty input returns "" rather than null.
            if (string.IsNullOrEmpty(_str_type_key))
            {
                return ret_string;
            }

            // type が想定の物であれば、Viewのリソースを使用する
            if (mDicTypeString.ContainsKey(_str_type_key))
            {
                // A known key such as "battery" returns the text of Resources.Txt_Type_Battery.
                ret_string = (string)mDicTypeString[_str_type_key];
            }
            else
            {
                // An unknown key such as "custom" comes back as "custom", so an unexpected type
                // still shows its raw key.
                ret_string = _str_type_key;
            }

            return ret_string;
        }
        #endregion
    }
}
