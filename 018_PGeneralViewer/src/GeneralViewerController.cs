/*
 * Keeps the viewer form and its model in step, where the model holds five dictionaries that all
 * use one key per loaded item. GetHeaderContents reads a header file and gives each header a new
 * GUID key. It loads either a general or a memo image for that key and registers it through the
 * Add methods. UpdateViewAll first settles the selected key and then rebinds the data management
 * grid, the data viewer and the information panel, in that order. Initiate must run before any
 * other member, because almost every member dereferences mView or mModel without a check.
 */
namespace PGeneralViewer
{
    using GENNECTXHelper;
    using BRILAVEL.GENNECT.One.Common.Model;
    using BRILAVEL.GENNECT.One.Common.Utilities;
    using PGeneral;
    using PGeneral.Helper;
    using PGeneralViewer.Properties;
    using PluginContract;
    using PluginContract.Helper;
    using System;
    using System.IO;
    using System.Text;
    using System.Collections.Generic;
    using System.Drawing;
    using System.Linq;
    using System.Windows.Forms;
    using System.Xml.Linq;
    using XComponents;

    /// <summary>
    /// GUIアプリケーションのコントローラクラス
    /// </summary>
    public class GeneralViewerController : IController
    {

        /// <summary>
        /// Set only in Initiate through an `as` cast, so it stays null if the view passed in is not
        /// a FrmViewer; the DataViewer, DataMgr and Information properties all read through it.
        /// </summary>
        private FrmViewer mView;

        /// <summary>
        /// Set only in Initiate through an `as` cast; GetSelectedKey, BindDataMgr,
        /// UpdateContentFiles and the Add methods use it without a null check.
        /// </summary>
        private GeneralViewerModel mModel;

        /* プロパティ情報 */
        private GeneralProperty mGeneralProperty;
        #region 拡張部分＜レイアウト作成先向け＞

        /// <summary>
        /// ビュー
        /// </summary>
        public FrmViewer View
        {
            get
            {
                return mView;
            }
        }

        /// <summary>
        /// モデル
        /// </summary>
        public GeneralViewerModel Model
        {
            get
            {
                return mModel;
            }
        }
       
        #endregion 

        #region 拡張部分＜ソース作成先向け＞
       
        /// <summary>
        /// データビューワパネル
        /// </summary>
        public FrmDataViewer DataViewer
        {
            get
            {
                // Throws a NullReferenceException if Initiate has not set mView.
                return mView.DataViewer;
            }
        }

        /// <summary>
        /// データ管理パネル
        /// </summary>
        public FrmDataMgr DataMgr
        {
            get
            {
                return mView.DataMgr;
            }
        }

        /// <summary>
        /// 情報パネル
        /// </summary>
        public FrmInformation Information
        {
            get
            {
                return mView.Information;
            }
        }
       
        /// <summary>
        /// IPC有効フラグ
        /// </summary>
        private bool mIpcEnable = false;

        /// <summary>
        /// IPC有効フラグを取得・設定する
        /// </summary>
        public bool IpcEnable
        {
            get { return mIpcEnable; }
            set { mIpcEnable = value; }
        }

        /// <summary>
        /// 選択項目キー
        /// </summary>
        public string SelectedKey
        {
            // The selection is stored in the model, not in the grid, so it survives the grid being
            // rebound in BindDataMgr.
            get { return mModel.SelectedKey; }
            set { mModel.SelectedKey = value; }
        }
        #endregion

        #region 公開インターフェイス

        /// <summary>
        /// 初期化
        /// </summary>
        /// <param name="view">ビュー参照</param>
        /// <param name="model">モデル参照</param>
        public void Initiate(IView view, IModel model)
        {
            // A wrong type gives null here instead of throwing, so the failure only shows later,
            // at the first member that uses it.
            mView = view as FrmViewer;
            mModel = model as GeneralViewerModel;
        }

        public void AddGeneral(string key, General general)
        {
            // Dictionary.Add throws an ArgumentException on a duplicate key; GetHeaderContents
            // avoids this by making a fresh GUID for every header.
            mModel.DicGenerals.Add(key, general); 
        }

        public void AddContentPath(string key, string content_path)
        {
            mModel.DicContentPath.Add(key, content_path);
        }

        public void AddIsContentEdit(string key)
        {
            // Each general is registered as not edited (false).
            mModel.DicIsContentEdit.Add(key, false);
        }

        public void AddCommonHeader(string key, CommonHeader header)
        {
            mModel.DicCommonHeader.Add(key, header);
        }

        public void AddImage(string key, Image image)
        {
            mModel.DicImages.Add(key, image);
        }

        /// <summary>
        ///     データコレクションをすべて削除
        /// </summary>
        public void ClearData()
        {
            // All five dictionaries are emptied before the refresh, so the panels are rebound with
            // no data.
            mModel.DicCommonHeader.Clear();
            mModel.DicGenerals.Clear();
            mModel.DicContentPath.Clear();
            mModel.DicIsContentEdit.Clear();
            mModel.DicImages.Clear();
            UpdateViewAll();
        }

        /// <summary>
        ///     指定した鍵に該当するデータを削除
        /// </summary>
        /// <param name="key">鍵</param>
        public void RemoveData(string key)
        {
            // A null or empty key removes nothing and skips the refresh. Remove on a missing key
            // is harmless, so an image key, which has no general or content path, can still be
            // removed.
            if (!string.IsNullOrEmpty(key))
            {
                mModel.DicCommonHeader.Remove(key);
                mModel.DicGenerals.Remove(key);
                mModel.DicContentPath.Remove(key);
                mModel.DicIsContentEdit.Remove(key);
                mModel.DicImages.Remove(key);
                UpdateViewAll();
            }
        }

        /// <summary>
        ///     指定した行コレクションからデータを削除
        /// </summary>
        /// <param name="_key">鍵</param>
        /// <param name="_delete_num">行コレクション</param>
        /// <returns>True:データを削除した / False:データ未削除</returns>
        public bool RemoveDataList(string _key, IEnumerable<long> _delete_num)
        {
            bool ret = false;
            // The model deletes the given rows from that key's general; the panels are refreshed
            // only when it reports that something was removed.
            ret = mModel.RemoveDataList(_key, _delete_num);

            if (ret)
            {
                UpdateViewAll();
            }

            return ret;
        }

        /// <summary>
        /// ビュー＆情報部をすべて更新
        /// </summary>
        public void UpdateViewAll()
        {
            // The key is settled first because all three binders read it; the grid is bound before
            // the viewer and the information panel.
            SelectedKey = GetSelectedKey();
            BindDataMgr(SelectedKey);
            BindDataView(SelectedKey);
            UpdateInformation(SelectedKey);
        }

        /// <summary>
        /// 選択行のキーを取得
        /// </summary>
        /// <returns>選択行のキー</returns>
        public string GetSelectedKey()
        {
            // Returns the stored key when one is set. Otherwise it takes the key of the first row
            // that is not a group row and stores it. It returns "" when the panel, grid or rows
            // are missing or there are no data rows.
            string ret = "";

            // SelectedKeyが未設定/空文字の場合は処理
            if (string.IsNullOrEmpty(SelectedKey))
            {
                if (DataMgr == null)
                {
                    return ret;
                }

                if (DataMgr.DgvDataMgr == null)
                {
                    return ret;
                }

                OutlookGrid grid = DataMgr.DgvDataMgr;

                if (grid == null)
                {
                    return ret;
                }

                if (grid.Rows == null)
                {
                    return ret;
                }

                int row_count = 0;              // general行の出現回数
                int selected_row_count = 0;     // 選択状態のgeneral行の出現回数

                foreach (OutlookGridRow row in grid.Rows)
                {
                    if (!row.IsGroupRow)
                    {
                        row_count++;

                        if (row.Selected)
                        {
                            selected_row_count++;
                        }
                    }
                }

                // Rows flagged IsGroupRow are skipped. For example, with the rows [group, A, B],
                // row_count is 2 and A's key is chosen.
                if (row_count > 0)
                {
                    // 最初のgeneral行を選択する

                    foreach (OutlookGridRow row in grid.Rows)
                    {
                        if (!row.IsGroupRow)
                        {
                            // Writing the key back to the model means later calls return it
                            // without scanning the grid again.
                            SelectedKey = DataMgr.GetUuidKey(row);
                            ret = SelectedKey;
                            break;
                        }
                    }
                }
            }
            else
            {
                ret = SelectedKey;
            }

            return ret;
        }

        /// <summary>
        /// 共通ヘッダ情報を取得する
        /// </summary>
        /// <param name="str_key">キー</param>
        /// <returns>共通ヘッダ情報</returns>
        public CommonHeader GetCommonHeader(string str_key)
        {
            // Returns null for an empty key, a missing model or dictionary, or an unknown key; the
            // ContainsKey check avoids a KeyNotFoundException.
            CommonHeader ret = null;

            if (string.IsNullOrEmpty(str_key))
            {
                return ret;
            }

            if (Model == null)
            {
                return ret;
            }

            if (Model.DicCommonHeader == null)
            {
                return ret;
            }

            str_key = string.IsNullOrEmpty(str_key) ? "" : str_key;

            // modelにキーが存在しない場合はnullを返す            
            if (!Model.DicCommonHeader.ContainsKey(str_key))
            {
                return ret;
            }

            ret = Model.DicCommonHeader[str_key];

            return ret;
        }

        /// <summary>
        /// 共通ヘッダ情報数を取得する
        /// </summary>
        /// <returns>共通ヘッダ情報（辞書）の件数</returns>
        public int GetCommonHeaderCount()
        {
            // Reports 0 instead of failing when the model or the dictionary is null.
            int _count = 0;

            if (mModel == null)
            {
                return _count;
            }

            if (mModel.DicCommonHeader == null)
            {
                return _count;
            }

            _count = mModel.DicCommonHeader.Count;

            return _count;
        }

        /// <summary>
        /// 共通ヘッダ情報辞書の最初のキーを取得する
        /// </summary>
        /// <returns>共通ヘッダ情報辞書の最初のキー</returns>
        public string GetCommonHeaderFirstKey()
        {
            string _key = "";

            if (GetCommonHeaderCount() == 0)
            {
                return _key;
            }

            // The count check guarantees at least one entry, so this Key never comes from a
            // default pair.
            _key = mModel.DicCommonHeader.FirstOrDefault().Key;

            return _key;
        }

        /// <summary>
        /// 《ジェネラル》情報を取得する
        /// </summary>
        /// <param name="str_key">キー</param>
        /// <returns>ジェネラル情報</returns>
        public General GetGeneral(string str_key)
        {
            // Every miss returns a new, empty General instead of null, so BindDataView always has
            // an object to bind; a hit returns the instance stored in the model.
            General general = new General();
            if (string.IsNullOrEmpty(str_key))
            {
                return general;
            }

            if (Model == null)
            {
                return general;
            }

            if (Model.DicGenerals == null)
            {
                return general;
            }

            if (Model.DicGenerals.Count <= 0)
            {
                return general;
            }

            str_key = string.IsNullOrEmpty(str_key) ? "" : str_key;

            // modelにキーが存在しない場合は空のジェネラル情報を返す
            if (!Model.DicGenerals.ContainsKey(str_key))
            {
                return general;
            }

            general = Model.DicGenerals[str_key];

            return general;
        }

        /// <summary>
        /// 画像エントリリストを取得する
        /// </summary>
        /// <returns>画像エントリリスト</returns>
        public List<ImageEntry> GetImageEntries()
        {
            // Joins DicImages with DicCommonHeader by key. An image with no header, or a null on
            // either side, is skipped. For example, images {k1, k2} and headers {k1, k3} give one
            // entry, for k1.
            List<ImageEntry> _entries = new List<ImageEntry>();

            if (Model == null)
            {
                return _entries;
            }

            if (Model.DicImages == null)
            {
                return _entries;
            }

            if (Model.DicCommonHeader == null)
            {
                return _entries;
            }

            if (Model.DicImages.Count == 0)
            {
                return _entries;
            }

            if (Model.DicCommonHeader.Count == 0)
            {
                return _entries;
            }

            foreach (KeyValuePair<string, Image> pair in Model.DicImages)
            {
                string _key = pair.Key;

                _key = string.IsNullOrEmpty(_key) ? "" : _key;

                if (!Model.DicCommonHeader.ContainsKey(_key))
                {
                    continue;
                }

                Image _img = pair.Value;
                CommonHeader _header = Model.DicCommonHeader[_key];

                if ((_img == null) || (_header == null))
                {
                    continue;
                }

                // entryオブジェクトを作成
                ImageEntry _entry = new ImageEntry();

                // The header's null or empty strings become "", so ImageEntry fields are never
                // null.
                _entry.ImageObject = _img;

                // CommonHeaderから割当
                _entry.Title = string.IsNullOrEmpty(_header.Title) ? "" : _header.Title;
                _entry.Date = string.IsNullOrEmpty(_header.Date) ? "" : _header.Date;
                _entry.Time = string.IsNullOrEmpty(_header.Time) ? "" : _header.Time;
                _entry.Type = string.IsNullOrEmpty(_header.Type) ? "" : _header.Type;
                _entry.Comment = string.IsNullOrEmpty(_header.Comment) ? "" : _header.Comment;

                //_entryリストに追加
                _entries.Add(_entry);
            }

            return _entries;
        }

        /// <summary>
        /// 《データ管理表》をバインドする
        /// </summary>
        /// <param name="str_key">選択項目キー</param>
        public void BindDataMgr(string str_key)
        {
            // 連想配列から共通ヘッダをリスト化、なければ空を入れる
            if (Model.DicCommonHeader.Count > 0)
            {
                // The grid is always rebound from every header, or from an empty list when there
                // are none, so rows for removed keys disappear.
                List<CommonHeader> header_list = Model.DicCommonHeader.Values.ToList<CommonHeader>();
                DataMgr.DgvDataMgr.BindData(header_list, "");
            }
            else
            {
                List<CommonHeader> header_list = new List<CommonHeader>();
                DataMgr.DgvDataMgr.BindData(header_list, "");
            }

            // UpdateDgv
            DataMgr.UpdateDgv(SelectedKey);
        }
      
        /// <summary>
        /// 《ジェネラルビューワー》をバインドする
        /// </summary>
        /// <param name="str_key">選択項目キー</param>
        public void BindDataView(string str_key = "")
        {
            if (mGeneralProperty == null)
            {
                mGeneralProperty = new GeneralProperty();
            }

            // An empty or unknown key yields an empty General, so the viewer shows nothing instead
            // of the previous item's data.
            General general = GetGeneral(str_key);

            DataViewer.BsList.DataSource = general;

            // Makes the bound controls reread the items; false tells the BindingSource that the
            // schema itself did not change.
            DataViewer.BsList.ResetBindings(false);

            // 表題にデータ数を表示する
            UpdateDataCount(general);

            // チェックボックスの選択状態を更新(未選択)
            DataViewer.InitCheckboxSelection();
        }

        /// <summary>
        /// データの個数を表示する
        /// </summary>
        /// <param name="general">表示情報</param>
        private void UpdateDataCount(General general)
        {
            // The label keeps its previous text when the general, its DataList or the view is
            // null.
            if (general == null)
            {
                return;
            }

            if (general.DataList == null)
            {
                return;
            }

            if (mView == null)
            {
                return;
            }

            // Shows the number of DataList items in the view's count label.
            mView.LblDataCount.Text = general.DataList.Count.ToString();
        }

        /// <summary>
        /// 《共通ヘッダ》を取得する
        /// </summary>
        /// <param name="common_header_path">共通ヘッダのパス</param>
        /// <returns>true:成功、false:失敗</returns>
        public bool GetHeaderContents(string common_header_path)
        {
            // An empty path returns true without loading anything. A header file that cannot be
            // parsed shows an error and returns false. Otherwise each header is processed on its
            // own, and failures are collected into messages instead of stopping the loop.
            bool ret = false;

            if (string.IsNullOrEmpty(common_header_path))
            {
                ret = true;
                return ret;
            }

            List<CommonHeader> common_header_list;
            if (!CommonHeaderUtility.GetHeader(common_header_path, out common_header_list))
            {
                MessageHelper.ShowMsgError(Resources.Msg_Error_InvalidDataFormat);
                return ret;
            }

            PMessageCollection messages = new PMessageCollection();

            foreach (CommonHeader common_header in common_header_list)
            {
                // 共通ヘッダの更新
                string key = Guid.NewGuid().ToString();
                // The Uuid is assigned before any check, so even a header that is later skipped
                // carries the key it would have used.
                common_header.Uuid = key;

                string dir_path;
                List<string> file_path_list;
                BRILAVEL.GENNECT.One.Common.Utilities.EFileGroup file_group;
                BRILAVEL.GENNECT.One.Common.Utilities.EDataGroupDB data_group;

                // 対応フォーマットであること
                if (!PGeneralHelper.IsAcceptableFormat(common_header.Type, out file_group))
                {
                    // The type has no accepted file group, so the header is reported and skipped.
                    var message = new PMessagePlugin(EPMessageType.EPMT_Error, common_header.Type, Resources.Msg_Error_Unsupported_Data, new List<string>());
                    messages.Add(message);

                    continue;
                }
                else
                {
                    // ファイルグループからデータグループへの変換
                    data_group = CommonHeaderUtility.ConvertFileGroup2DataGroup(file_group);
                }

                // 共通ヘッダよりフォルダ情報を取得、フォルダ情報から対象ファイルのパスを取得
                if (!CommonHeaderUtility.GetDataFileList(data_group, common_header.Folder, out dir_path, out file_path_list))
                {
                    // The header's folder could not be turned into a directory and file list.
                    var message = new PMessagePlugin(EPMessageType.EPMT_FolderError, common_header.Type, Resources.Msg_Error_InvalidDataFormat, new List<string>());
                    messages.Add(message);
                    continue;
                }

                switch (common_header.Type)
                {
                    case "general":
                        General general;
                        // Only the first file of the folder's list is read as the general's
                        // content.
                        if (!PGeneralHelper.GetGeneralContent(file_path_list[0], out general))
                        {
                            var message = new PMessagePlugin(EPMessageType.EPMT_FolderError, common_header.Type, Resources.Msg_Error_InvalidDataFormat, new List<string>());
                            messages.Add(message);

                            continue;
                        }

                        //データを登録
                        AddGeneral(key, general);
                        AddContentPath(key, file_path_list[0]);
                        AddIsContentEdit(key);
                        // The header is registered last, in this branch and in the image branch,
                        // so DicCommonHeader holds a key only when its content loaded.
                        AddCommonHeader(key, common_header);
                        break;

                    default:
                        // 画像の場合
                        if (file_group == BRILAVEL.GENNECT.One.Common.Utilities.EFileGroup.MemoImage)
                        {
                            Image image;

                            if (!PGeneralHelper.GetImageContent(file_path_list[0], out image))
                            {
                                var message = new PMessagePlugin(EPMessageType.EPMT_FolderError, common_header.Type, Resources.Msg_Error_InvalidDataFormat, new List<string>());
                                messages.Add(message);

                                continue;
                            }

                            //データを登録
                            AddImage(key, image);
                            AddCommonHeader(key, common_header);
                        }
                        else
                        {
                            var message = new PMessagePlugin(EPMessageType.EPMT_Error, common_header.Type, Resources.Msg_Error_Unsupported_Data, new List<string>());
                            messages.Add(message);

                            continue;
                        }
                        break;
                }
            }

            // エラーがあったらダイアログ表示
            if (mModel.DicCommonHeader.Count <= 0)
            {
                if (messages.Count() > 0)
                {
                    // None of the headers loaded, so the full-failure title is shown with every
                    // collected message.
                    PluginMessageBox.Show(View, Resources.Msg_Title_All_Not_Loaded, messages);
                }

                return ret;
            }

            // 1件でも成功していれば成功として扱う
            if (messages.Count() > 0)
            {
                PluginMessageBox.Show(View, Resources.Msg_Title_Not_Loaded, messages);
            }

            ret = true;
            return ret;
        }

        /// <summary>
        /// 《情報》にある《テーブルレイアウトパネル》を更新する
        /// </summary>
        /// <param name="str_key">選択項目キー</param>
        public void UpdateInformation(string str_key)
        {
            // An empty or unknown key gives a null header, which the information panel receives
            // and which clears both title controls.
            if (Model == null)
            {
                return;
            }

            if (Model.DicCommonHeader == null)
            {
                return;
            }

            str_key = string.IsNullOrEmpty(str_key) ? "" : str_key;

            CommonHeader common_header = mModel.DicCommonHeader.ContainsKey(str_key) ? Model.DicCommonHeader[str_key] : null;

            // Maps type keys to resource display texts; it is the same table as the model's type
            // names but is built again on every call.
            Dictionary<string, string> dicType = new Dictionary<string, string>()
            {
                {"battery", Resources.Txt_Type_Battery},
                {"general", Resources.Txt_Type_General},
                {"logging", Resources.Txt_Type_Logging},
                {"memo_img", Resources.Txt_Type_Image_Memo},
                {"picture_img", Resources.Txt_Type_Image_Picture},
                {"battery_img", Resources.Txt_Type_Image_Battery},
                {"general_img", Resources.Txt_Type_Image_General},
                {"logging_img", Resources.Txt_Type_Image_Logging},
                {"waveform_img", Resources.Txt_Type_Image_Waveform},
            };

            // 情報を更新
            Information.Update(common_header, dicType);

            // タイトルを更新
            UpdateTitleInformation(common_header);
        }

        /// <summary>
        /// A null header clears both controls. A Datetime that cannot be parsed leaves the time
        /// label empty but still shows the title.
        /// </summary>
        private void UpdateTitleInformation(CommonHeader common_header)
        {
            DateTime dateTimeValue;
            string strTime = "";
            string strTitle = "";

            if (common_header == null)
            {
                mView.DataViewer.LblTitle.Text = strTime;
                mView.DataViewer.TbxTitle.Text = strTitle;
                return;
            }

            // Parsing uses the thread's current culture, which Program sets to en-US.
            if (DateTime.TryParse(common_header.Datetime, out dateTimeValue))
            {
                // For example, a parsed time of 14:05 gives "14:05"; hour 9 and minute 3 give
                // "09:03".
                strTime = string.Format("{0}:{1}", dateTimeValue.Hour.ToString("00"), dateTimeValue.Minute.ToString("00"));
            }

            strTitle = string.IsNullOrEmpty(common_header.Title) ? "" : common_header.Title;

            mView.DataViewer.LblTitle.Text = strTime;
            mView.DataViewer.TbxTitle.Text = strTitle;
        }

        /// <summary>
        /// 《ブラウザ表示・ジェネラル》を更新する
        /// </summary>
        public void UpdateContentFiles()
        {
            // Every general is written back, whether or not DicIsContentEdit marks it as edited. A
            // general whose key has no content path, or whose path has no existing file, is
            // skipped, so files are never created here.
            foreach (var pair in mModel.DicGenerals)
            {
                string key = pair.Key;
                General general = pair.Value;
                string content_path = "";

                if (string.IsNullOrEmpty(key))
                {
                    continue;
                }

                if (general == null)
                {
                    continue;
                }

                if (mModel == null)
                {
                    continue;
                }

                if (mModel.DicContentPath == null)
                {
                    continue;
                }

                if (mModel.DicContentPath.Count == 0)
                {
                    continue;
                }

                key = string.IsNullOrEmpty(key) ? "" : key;

                if (!mModel.DicContentPath.ContainsKey(key))
                {
                    continue;
                }

                content_path = mModel.DicContentPath[key];

                if (string.IsNullOrEmpty(content_path))
                {
                    continue;
                }

                if (!File.Exists(content_path))
                {
                    continue;
                }

                // The false argument truncates the file instead of appending; StreamWriter with
                // Encoding.UTF8 writes a byte-order mark at the start.
                using (StreamWriter sw = new StreamWriter(content_path, false, Encoding.UTF8))
                {
                    string strJson = BRILAVEL.GENNECT.One.Common.Utilities.Serializer.JsonSerializer.Serialize<General>(general);
                    sw.Write(strJson);
                }
            }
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
            // Returns "" when the model is missing; otherwise the model resolves the key.
            string _str_type_string = "";

            if ( mModel == null )
            {
                return _str_type_string;
            }

            _str_type_string = mModel.GetTypeString( _str_type_key );

            return _str_type_string;
        }
        #endregion
    }
}
