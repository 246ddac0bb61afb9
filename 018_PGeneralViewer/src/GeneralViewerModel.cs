/*
 * Holds the viewer's loaded items in five dictionaries that share one key per item: headers,
 * generals, content file paths, edit flags and images. It also holds the selected key and a static
 * table of display names for type keys. The controller fills and reads the dictionaries, and
 * RemoveDataList here edits only the general of a key.
 */
namespace PGeneralViewer
{
    using GENNECTXHelper;
    using BRILAVEL.GENNECT.One.Common.Model;
    using PGeneral;
    using System.Collections.Generic;
    using System.Drawing;

    /// <summary>
    /// GUIアプリケーションのモデルクラス
    /// </summary>
    public class GeneralViewerModel : IModel
    {
        /// <summary>
        /// コントローラ
        /// </summary>
        private IController mController = null;

        /// <summary>
        /// 共通ヘッダ情報・辞書
        /// </summary>
        private Dictionary<string, CommonHeader> mDicCommonHeader;

        /// <summary>
        /// general情報（辞書）
        /// </summary>
        private Dictionary<string, General> mDicGenerals;

        /// <summary>
        /// general情報内容ファイルのパス（辞書）
        /// </summary>
        private Dictionary<string, string> mDicContentPath;

        /// <summary>
        /// general情報内容の編集がされているかを管理する辞書
        /// </summary>
        private Dictionary<string, bool> mDicIsContentEdit;

        /// <summary>
        /// 画像情報（辞書）
        /// </summary>
        private Dictionary<string, Image> mDicImages;
        #region 公開プロパティ

        /// <summary>
        /// 共通ヘッダ情報辞書を取得・設定する
        /// </summary>
        public Dictionary<string, CommonHeader> DicCommonHeader
        {
            get
            {
                return mDicCommonHeader;
            }
            set
            {
                mDicCommonHeader = value;
            }
        }

        /// <summary>
        /// general情報をを取得・設定する
        /// </summary>
        public Dictionary<string, General> DicGenerals
        {
            get
            {
                return mDicGenerals;
            }
            set
            {
                mDicGenerals = value;
            }
        }

        /// <summary>
        /// generalの内容ファイルパスのコレクションを取得・設定する
        /// </summary>
        public Dictionary<string, string> DicContentPath
        {
            get
            {
                return mDicContentPath;
            }

            set
            {
                mDicContentPath = value;
            }
        }

        /// <summary>
        /// generalの内容編集の状態(true:編集された)を取得・設定する
        /// </summary>
        public Dictionary<string, bool> DicIsContentEdit
        {
            get
            {
                return mDicIsContentEdit;
            }

            set
            {
                mDicIsContentEdit = value;
            }
        }

        /// <summary>
        /// 画像情報辞書を取得・設定する
        /// </summary>
        public Dictionary<string, Image> DicImages
        {
            get
            {
                return mDicImages;
            }

            set
            {
                mDicImages = value;
            }
        }

        /// <summary>
        ///     Keyを取得・設定する
        /// </summary>
        private string mSelectedKey="";

        /// <summary>
        ///     Keyを取得・設定する
        /// </summary>
        public string SelectedKey
        {
            // Starts as "", which GetSelectedKey treats as "nothing selected" and then picks the
            // first data row.
            get { return mSelectedKey; }
            set { mSelectedKey = value; }
        }
        #endregion

        #region コンストラクタ

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public GeneralViewerModel()
        {
            // All dictionaries start empty rather than null; they can only become null through
            // their setters.
            mDicCommonHeader = new Dictionary<string, CommonHeader>();
            mDicGenerals = new Dictionary<string, General>();
            mDicContentPath = new Dictionary<string, string>();
            mDicIsContentEdit = new Dictionary<string, bool>();
            mDicImages = new Dictionary<string, Image>();
        }

        #endregion

        #region 公開インターフェイス

        /// <summary>
        /// コントローラを追加する
        /// </summary>
        /// <param name="controller">コントローラ参照</param>
        public void AddController(IController controller)
        {
            mController = controller;
        }

        /// <summary>
        ///     指定した行コレクションからデータを削除
        /// </summary>
        /// <param name="_key">データキー</param>
        /// <param name="_delete_num">行コレクション</param>
        /// <returns>True:データを削除した / False:データ未削除</returns>
        public bool RemoveDataList(string _key, IEnumerable<long> _delete_num)
        {
            // Only DicGenerals is touched; the key's header, path, flag and image stay in place.
            // An unknown key returns false, and a null key makes ContainsKey throw an
            // ArgumentNullException.
            bool ret = false;

            if (mDicGenerals.ContainsKey(_key))
            {
                General g = mDicGenerals[_key];
                if (g.Delete(_delete_num))
                {
                    ret = true;
                    // After rows are deleted, the stored entry is replaced with a clone of the
                    // modified object.
                    mDicGenerals[_key] = (General)g.Clone();
                }
            }

            return ret;
        }

        /// <summary>
        /// データ管理表・種別列のデータ日本語化
        /// 引数の種別データ(データ転送制御XMLに記載された種別名文字列)を日本語化して返却する
        /// 日本語化対応していない場合は引数をそのまま返却する
        /// </summary>
        /// <returns>種別の日本語文字列</returns>
        /// <param name="_str_type_key">種別識別子</param>
        public string GetTypeString( string _str_type_key )
        {
            // Null or empty gives "", a known key gives its resource text, and any other key is
            // returned unchanged. For example, "memo_img" gives the memo image text, and "foo"
            // gives "foo".
            string _str_type_string = "";

            if ( string.IsNullOrEmpty( _str_type_key ) )
            {
                return _str_type_string;
            }

            // The table is static, so its texts are read from the resources once, under the UI
            // culture in effect when the class is first initialized.
            if ( mDicTypeString.ContainsKey( _str_type_key ) )
            {
                _str_type_string = mDicTypeString[_str_type_key];
            }
            else
            {
                _str_type_string = _str_type_key;
            }

            return _str_type_string;
        }

        /// <summary>
        /// データ種別の日本語辞書
        /// </summary>
        private static Dictionary<string, string> mDicTypeString = new Dictionary<string, string>()
        {
            {"battery", Properties.Resources.Txt_Type_Battery},
            {"general", Properties.Resources.Txt_Type_General},
            {"logging", Properties.Resources.Txt_Type_Logging},
            {"memo_img", Properties.Resources.Txt_Type_Image_Memo},
            {"picture_img", Properties.Resources.Txt_Type_Image_Picture},
            {"battery_img", Properties.Resources.Txt_Type_Image_Battery},
            {"general_img", Properties.Resources.Txt_Type_Image_General},
            {"logging_img", Properties.Resources.Txt_Type_Image_Logging},
            {"waveform_img", Properties.Resources.Txt_Type_Image_Waveform},
        };
        #endregion
    }
}
