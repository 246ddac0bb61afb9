/*
 * Exports battery measurement data to CSV files through BatteryCsvExporter, starting from one
 * header, many headers, or content that is already loaded. The header-based Export overloads run a
 * three-stage pipeline. First, each header is resolved to a data folder and a normalized date
 * string. Next, a Battery model is loaded from the first file in that folder. Last, the CSV is
 * written either per item into a target folder or for all items into one existing file. Headers,
 * loaded contents and date strings travel as parallel lists that must stay aligned by index, which
 * KeepLoadedItems restores after some items fail to load. Failures are reported as PMessagePlugin
 * error messages with a false return, and no exceptions are caught here.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using PluginContract;
using BRILAVEL.GENNECT.One.Common.Model;
using System.IO;
using BRILAVEL.GENNECT.One.Common.Utilities;
using System.ComponentModel;
using PBattery.Properties;

namespace PBattery
{
    /// <summary>
    /// 波形データのエクスポートを行うクラスです。
    /// </summary>
    public class BatteryExporter
    {
        /// <summary>
        /// バッテリーデータ(PBatteryContents)をファイルにエクスポートします。
        /// </summary>
        /// <param name="target_file_path">エクスポートするファイルのパス</param>
        /// <param name="_common_header">配線情報（本体、センシングポートとの対応情報が含まれています）</param>
        /// <param name="_common_opt">設定情報（ユーザー設定されているエクスポート先等が含まれています）</param>
        /// <param name="_message"></param>
        /// <returns>エクスポートに成功した場合はtrueを返します</returns>
        public bool Export(string target_file_path, CommonHeader _common_header, PCommonOpt _common_opt, out PMessagePlugin _message)
        {
            // Single-header path: GetContentsPath resolves the folder and date string,
            // GetContentsObject reads the Battery model from that folder, and SaveContents writes
            // the CSV. The first stage that fails leaves its error in _message, and the method
            // returns false.
            bool ret = false;
            _message = null;

            // A null or empty target path or a null header returns false with _message still null,
            // so callers cannot rely on a message being present on every failure.
            if (string.IsNullOrEmpty(target_file_path)) return ret;
            if (_common_header == null) return ret;

            CommonHeader common_header;
            string contents_path;
            object info_object;
            if (!GetContentsPath(_common_header
                , ref _message
                , out common_header
                , out contents_path
                , out info_object
                ))
            {
                return ret;
            }

            StandardContent contents;
            // contents_path is the data folder resolved above, not a file; GetContentsObject lists
            // that folder and reads its first file.
            if (!GetContentsObject(contents_path
                , common_header
                , info_object
                , ref _message
                , out contents
                ))
            {
                return ret;
            }

            // SaveContents writes to target_file_path without first checking that the file exists,
            // unlike the list overloads that write into a single file.
            if (!SaveContents(contents
                , common_header
                , info_object
                , target_file_path
                , _common_opt
                , ref _message
            ))
            {
                return ret;
            }

            ret = true;
            return ret;
        }

        /// <summary>
        /// バッテリーデータ(PBatteryContents)をファイルにエクスポートします。
        /// </summary>
        /// <param name="target_file_path">エクスポートするファイルのパス</param>
        /// <param name="list_common_header">配線情報（本体、センシングポートとの対応情報が含まれています）</param>
        /// <param name="_common_opt">設定情報（ユーザー設定されているエクスポート先等が含まれています）</param>
        /// <param name="_message"></param>
        /// <returns>エクスポートに成功した場合はtrueを返します</returns>
        public bool Export(string target_file_path, List<CommonHeader> list_common_header, PCommonOpt _common_opt, out PMessagePlugin _message)
        {
            // Multi-header path that writes every readable item into one CSV file. It reports only
            // a single message, so the per-item messages gathered along the way are reduced to the
            // first one or not returned at all.
            bool ret = false;
            _message = null;

            // This initial list is replaced by GetListContentsPath through its out parameter.
            List<CommonHeader> list_common_header_new = new List<CommonHeader>();

            List<string> list_contents_path;
            List<StandardContent> list_contents;
            List<object> list_info_object;

            List<PMessagePlugin> list_message = new List<PMessagePlugin>();

            // The target file must already exist; a missing file fails here, before any data
            // folder is read, and as with the other early returns _message stays null.
            if (!File.Exists(target_file_path)) return ret;
            if (list_common_header == null) return ret;
            if (list_common_header.Count == 0) return ret;

            #region ユーザーが指定した生波形データのファイルパスを取得する
            // GetListContentsPath replaces list_message with a fresh list. It fills
            // list_common_header_new and list_info_object with only the headers that passed its
            // checks, aligned by index with list_contents_path.
            if (!GetListContentsPath(list_common_header
                , ref list_message
                , out list_common_header_new
                , out list_contents_path
                , out list_info_object
                ))
            {
                // Only the first collected message is surfaced; for example, when all three
                // headers are rejected, the caller sees the error for the first rejected header.
                if (list_message.Count > 0)
                {
                    // 複数あるので
                    _message = list_message[0];
                }

                return ret;
            }
            #endregion

            #region 生波形データ（PBatteryContents）を取得する
            // Loads one Battery per folder. On partial success it trims list_common_header_new and
            // list_info_object in place to the loaded items, so the three lists handed to the save
            // step stay aligned by index.
            if (!GetListContentsObject(list_contents_path
                , list_common_header_new
                , list_info_object
                , ref list_message
                , out list_contents
                ))
            {
                if (list_message.Count > 0)
                {
                    // 複数あるので
                    _message = list_message[0];
                }

                return ret;
            }
            #endregion

            #region 生波形データ（list_contents）をファイルに保存する
            // When this succeeds, any messages recorded for headers or folders that were skipped
            // earlier are not returned to the caller, since only _message leaves this method.
            if (!SaveListContents2SingleFile(
                list_contents
                , list_common_header_new
                , list_info_object
                , target_file_path
                , _common_opt
                , out _message
                ))
            {
                return ret;
            }
            #endregion

            ret = true;
            return ret;
        }

        /// <summary>
        /// バッテリーデータ(PBatteryContents)をファイルにエクスポートします。
        /// </summary>
        /// <param name="target_folder_path">エクスポートするフォルダのパス</param>
        /// <param name="list_common_header">配線情報（本体、センシングポートとの対応情報が含まれています）</param>
        /// <param name="_common_opt">設定情報（ユーザー設定されているエクスポート先等が含まれています）</param>
        /// <param name="list_message"></param>
        /// <returns>エクスポートに成功した場合はtrueを返します</returns>
        public bool Export(string target_folder_path, List<CommonHeader> list_common_header, PCommonOpt _common_opt, ref List<PMessagePlugin> list_message)
        {
            // Folder variant of the multi-header path: each loaded item is written to its own CSV
            // file inside target_folder_path. Every per-item error is appended to list_message, so
            // a true result can still come with messages for items that were skipped.
            bool ret = false;

            List<CommonHeader> list_common_header_new = new List<CommonHeader>();

            List<string> list_contents_path;
            List<StandardContent> list_contents;
            List<object> list_info_object;

            // The folder must exist before anything is read, and these early returns add no
            // message.
            if (!Directory.Exists(target_folder_path)) return ret;
            if (list_common_header == null) return ret;
            if (list_common_header.Count == 0) return ret;

            #region ユーザーが指定した生波形データのファイルパスを取得する
            // GetListContentsPath assigns a new list to list_message, so the caller's variable
            // ends up pointing at that list, and anything the caller had placed in the old list is
            // no longer in it.
            if (!GetListContentsPath(list_common_header
                , ref list_message
                , out list_common_header_new
                , out list_contents_path
                , out list_info_object
                ))
            {
                return ret;
            }
            #endregion

            #region 生波形データ（PBatteryContents）を取得する
            if (!GetListContentsObject(list_contents_path
                , list_common_header_new
                , list_info_object
                , ref list_message
                , out list_contents
                ))
            {
                return ret;
            }
            #endregion

            #region 生波形データ（list_contents）をファイルに保存する
            // SaveListContents pairs list_contents[i] with list_common_header_new[i] and
            // list_info_object[i]. That is why the loading step must keep all three lists trimmed
            // to the same items.
            if (!SaveListContents(
                list_contents
                , list_common_header_new
                , list_info_object
                , target_folder_path
                , _common_opt
                , ref list_message
                ))
            {
                return ret;
            }
            #endregion

            ret = true;
            return ret;
        }

        /// <summary>
        /// バッテリーデータ(PBatteryContents)をファイルにエクスポートします。
        /// </summary>
        /// <param name="target_file_path">エクスポートするファイルのパス</param>
        /// <param name="common_header">配線情報（本体、センシングポートとの対応情報が含まれています）</param>
        /// <param name="contents">生波形データ</param>
        /// <param name="_common_opt">設定情報（ユーザー設定されているエクスポート先等が含まれています）</param>
        /// <param name="_message"></param>
        /// <param name="e"></param>
        /// <param name="worker"></param>
        /// <returns>エクスポートに成功した場合はtrueを返します</returns>
        public bool Export(string target_file_path, CommonHeader common_header, StandardContent contents, PCommonOpt _common_opt, ref PMessagePlugin _message,
            DoWorkEventArgs e, BackgroundWorker worker)
        {
            // Saves content the caller has already loaded, on a BackgroundWorker. Progress is
            // reported at 70 before writing and at 100 after. Cancellation is checked once, before
            // the write starts, so a cancel requested during SaveContents does not stop it.
            bool ret = false;

            // These checks return false before any progress is reported and without setting
            // _message. worker and e are dereferenced afterwards without a null check, so callers
            // must pass both.
            if (string.IsNullOrEmpty(target_file_path)) return ret;
            if (common_header == null) return ret;
            if (contents == null) return ret;

            worker.ReportProgress(70, Resources.Msg_Progress_CreatingFile);
            // Setting e.Cancel lets the BackgroundWorker report the run as cancelled, so the
            // caller can tell a cancellation apart from an ordinary false return.
            if (worker.CancellationPending)
            {
                //処理がキャンセルされた場合
                e.Cancel = true;
                return ret;
            }

            // No date string is passed, since the content is already loaded and no folder was
            // resolved for it.
            if (!SaveContents(contents
                , common_header
                , null
                , target_file_path
                , _common_opt
                , ref _message
            ))
            {
                return ret;
            }

            worker.ReportProgress(100, Resources.Msg_Progress_CreatingFile);
            ret = true;
            return ret;
        }

        /// <summary>
        /// 波形データ(StandardContent)をファイルにエクスポートします。
        /// </summary>
        /// <param name="target_file_path">エクスポートするファイルのパス</param>
        /// <param name="list_common_header">配線情報（本体、センシングポートとの対応情報が含まれています）</param>
        /// <param name="list_contents">波形データ</param>
        /// <param name="_common_opt">設定情報（ユーザー設定されているエクスポート先等が含まれています）</param>
        /// <param name="_message"></param>
        /// <param name="e"></param>
        /// <param name="worker"></param>
        /// <returns>エクスポートに成功した場合はtrueを返します</returns>
        public bool Export(string target_file_path, List<CommonHeader> list_common_header, List<StandardContent> list_contents, PCommonOpt _common_opt, out PMessagePlugin _message,
            DoWorkEventArgs e, BackgroundWorker worker)
        {
            // Writes a list of already-loaded contents into one existing CSV file on a
            // BackgroundWorker. It uses the same progress points and the same single cancellation
            // check as the single-content overload.
            bool ret = false;
            _message = null;

            List<PMessagePlugin> list_message = new List<PMessagePlugin>();

            // The target file must exist and both lists must be non-empty. Failing any of these
            // returns false with _message null and no progress reported.
            if (!File.Exists(target_file_path)) return ret;
            if (list_common_header == null) return ret;
            if (list_contents == null) return ret;
            if (list_common_header.Count == 0) return ret;
            if (list_contents.Count == 0) return ret;

            worker.ReportProgress(70, Resources.Msg_Progress_CreatingFile);
            if (worker.CancellationPending)
            {
                //処理がキャンセルされた場合
                e.Cancel = true;
                return ret;
            }

            // list_common_header is passed as given, so the caller must supply headers in the same
            // order as list_contents.
            if (!SaveListContents2SingleFile(
                list_contents
                , list_common_header
                , null
                , target_file_path
                , _common_opt
                , out _message
                ))
            {
                return ret;
            }

            worker.ReportProgress(100, Resources.Msg_Progress_CreatingFile);
            ret = true;
            return ret;
        }

        /// <summary>
        /// 波形データ(StandardContent)をファイルにエクスポートします。
        /// </summary>
        /// <param name="target_folder_path">エクスポートするフォルダのパス</param>
        /// <param name="list_common_header">配線情報（本体、センシングポートとの対応情報が含まれています）</param>
        /// <param name="list_contents">波形データ</param>
        /// <param name="_common_opt">設定情報（ユーザー設定されているエクスポート先等が含まれています）</param>
        /// <param name="_list_message"></param>
        /// <returns>エクスポートに成功した場合はtrueを返します</returns>
        public bool Export(string target_folder_path
            , List<CommonHeader> list_common_header
            , List<StandardContent> list_contents
            , PCommonOpt _common_opt
            , ref List<PMessagePlugin> _list_message
            )
        {
            // Writes already-loaded contents to one CSV file per item in an existing folder, with
            // no worker and no progress reporting.
            bool ret = false;

            if (!Directory.Exists(target_folder_path)) return ret;
            if (list_common_header == null) return ret;
            if (list_contents == null) return ret;
            if (list_common_header.Count == 0) return ret;
            if (list_contents.Count == 0) return ret;

            #region 生波形データ（list_contents）をファイルに保存する
            // SaveListContents adds to _list_message directly, so it must be non-null here. No
            // date strings are passed, so each file name uses the current time instead.
            if (!SaveListContents(
                list_contents
                , list_common_header
                , null
                , target_folder_path
                , _common_opt
                , ref _list_message
                ))
            {
                return ret;
            }
            #endregion

            ret = true;
            return ret;
        }

        /// <summary>
        /// 生波形データが保存されているファイルのパスリストを返却します
        /// </summary>
        /// <param name="list_common_header_in">配線情報（本体、センシングポートとの対応情報が含まれています）</param>
        /// <param name="_list_message"></param>
        /// <param name="list_common_header_out">配線情報（本体、センシングポートとの対応情報が含まれています）</param>
        /// <param name="list_contents_path_out">生波形データを指すパスリスト</param>
        /// <param name="list_info_object_out">日時文字列のリスト</param>
        /// <returns>成功すればtrue、異常があれば、falseが返されます</returns>
        private bool GetListContentsPath(List<CommonHeader> list_common_header_in
            , ref List<PMessagePlugin> _list_message
            , out List<CommonHeader> list_common_header_out
            , out List<string> list_contents_path_out
            , out List<object> list_info_object_out
            )
        {
            // Walks the input headers in order and rejects any whose type is not battery or whose
            // folder cannot be resolved. For each accepted header it appends the resolved data
            // folder, the header itself and a normalized date string at the same index of the
            // three output lists. A rejected header adds an error and is skipped without stopping
            // the loop, so headers [A, B, C] with B rejected yield two-element lists for A and C.
            bool ret = false;

            list_common_header_out = new List<CommonHeader>();
            list_contents_path_out = new List<string>();
            list_info_object_out = new List<object>();
            // The message list passed in is replaced, not cleared, so its earlier contents are
            // dropped from the caller's reference.
            _list_message = new List<PMessagePlugin>();
            foreach (CommonHeader cheader in list_common_header_in)
            {
                #region 取得したエクスポートタイプと、本ファイルのエクスポートタイプを比べる
                // Checked first so that headers for other data types never reach the folder
                // lookup.
                if (!CheckContentType(cheader))
                {
                    // 不正なヘッダーデータ              
                    _list_message.Add(new PluginContract.PMessagePlugin(
                        EPMessageType.Error
                        , Resources.Txt_Plugin_Name
                        , Resources.Msg_Error_DataFileNotCreated
                        , null
                    ));

                    continue;
                }
                #endregion


                #region ユーザーが指定した生波形データのフォルダパス/ファイルタイプを取得する
                // 生波形データ（フォルダ）をCommonHeader.Folderから取得しています。
                string contents_folder_path = cheader.Folder;
                // type is read here only to pick the data group for the file lookup; the type
                // check above has already required it to equal battery.
                string type = cheader.Type;

                if (string.IsNullOrEmpty(contents_folder_path))
                {
                    // 不正なヘッダーデータ
                    _list_message.Add(new PluginContract.PMessagePlugin(
                        EPMessageType.Error
                        , Resources.Txt_Plugin_Name
                        , Resources.Msg_Error_DataFileNotCreated
                        , null
                    ));

                    continue;
                }

                if (string.IsNullOrEmpty(contents_folder_path))
                {
                    // 不正なヘッダーデータ
                    _list_message.Add(new PluginContract.PMessagePlugin(
                        EPMessageType.Error
                        , Resources.Txt_Plugin_Name
                        , Resources.Msg_Error_DataFileNotCreated
                        , null
                    ));

                    continue;
                }

                // ファイル名が入る
                string filePath;
                List<string> FilePathList = new List<string>();
                // 拡張子のリストを渡して、合致するファイル名のリストを取得するメソッドを利用する
                // 第一引数にはEDataGroupDBが入ります 
                EDataGroupDB dbGroup = CommonHeaderUtility.GetDataGroup(type);
                // ファイル名とそのパスを返却される
                if (!CommonHeaderUtility.GetDataFileList(dbGroup, contents_folder_path, out filePath, out FilePathList))
                {
                    // 取得できませんでした
                    _list_message.Add(new PluginContract.PMessagePlugin(
                        EPMessageType.Error
                        , Resources.Txt_Plugin_Name
                        , Resources.Msg_Error_DataFileNotCreated
                        , null
                    ));

                    continue;
                }

                // フォルダが見つからなかったりした場合
                if (!Directory.Exists(filePath))
                {
                    _list_message.Add(new PluginContract.PMessagePlugin(
                        EPMessageType.Error
                        , Resources.Txt_Plugin_Name
                        , Resources.Msg_Error_DataFileNotCreated
                        , null
                    ));

                    continue;
                }
                #endregion


                #region 日時文字列が存在しない場合は、現在の日時文字列と入れ替える
                // DateTime.TryParse fails on null, empty or unparseable text, and the current time
                // is used in that case. Either way the value is rewritten through
                // GetSimpleDateTimeString, so every date string has the same form for the export
                // file names.
                DateTime dt = DateTime.Now;
                DateTime datetime;
                string infoObj = cheader.Datetime;
                if (!DateTime.TryParse(infoObj, out datetime))
                {
                    infoObj = CommonUtility.GetSimpleDateTimeString(dt);
                }
                else
                {
                    infoObj = CommonUtility.GetSimpleDateTimeString(datetime);
                }
                #endregion

                // The three adds happen together, and only after every check passes, which keeps
                // the output lists aligned by index.
                list_contents_path_out.Add(filePath);
                list_common_header_out.Add(cheader);
                list_info_object_out.Add(infoObj);
            }

            // When every header was rejected, one summary error is added on top of the per-header
            // ones and the method returns false.
            if (list_contents_path_out.Count == 0)
            {
                _list_message.Add(new PluginContract.PMessagePlugin(
                    EPMessageType.Error
                    , Resources.Txt_Plugin_Name
                    , Resources.Msg_Error_DataFileNotCreated
                    , null
                ));

                return ret;
            }

            ret = true;
            return ret;
        }

        /// <summary>
        /// 生波形データが保存されているファイルのパスを返却します
        /// </summary>
        /// <param name="common_header_in"></param>
        /// <param name="_message"></param>
        /// <param name="common_header_out"></param>
        /// <param name="contents_path_out"></param>
        /// <param name="info_object_out"></param>
        /// <returns>成功すればtrue、異常があれば、falseが返されます</returns>
        private bool GetContentsPath(CommonHeader common_header_in
            , ref PMessagePlugin _message
            , out CommonHeader common_header_out
            , out string contents_path_out
            , out object info_object_out
            )
        {
            // Single-header counterpart of GetListContentsPath with the same folder and date
            // steps, but with no battery type check. It stops at the first failure with a single
            // message instead of skipping. The outputs are given defaults first, so every early
            // return leaves them assigned.
            bool ret = false;

            common_header_out = new CommonHeader();
            contents_path_out = "";
            info_object_out = null;

            #region ユーザーが指定した生波形データのフォルダパス/ファイルタイプを取得する
            // 生波形データ（フォルダ）をCommonHeader.Folderから取得しています。
            if (common_header_in == null)
            {
                _message = new PluginContract.PMessagePlugin();
                _message.Set(EPMessageType.Error
                    , Resources.Txt_Plugin_Name
                    , Resources.Msg_Error_Import_InvalidHeaderFormat
                    , null
                );
                return ret;
            }

            string contents_folder_path = common_header_in.Folder;
            string type = common_header_in.Type;

            if (string.IsNullOrEmpty(contents_folder_path))
            {
                _message = new PluginContract.PMessagePlugin();
                _message.Set(EPMessageType.Error
                    , Resources.Txt_Plugin_Name
                    , Resources.Msg_Error_Import_InvalidHeaderFormat
                    , null
                );
                return ret;
            }

            if (string.IsNullOrEmpty(contents_folder_path))
            {
                _message = new PluginContract.PMessagePlugin();
                _message.Set(EPMessageType.Error
                    , Resources.Txt_Plugin_Name
                    , Resources.Msg_Error_Import_InvalidHeaderFormat
                    , null
                );
                return ret;
            }

            // ファイル名が入る
            string filePath;
            List<string> FilePathList = new List<string>();
            // 拡張子のリストを渡して、合致するファイル名のリストを取得するメソッドを利用する
            // 第一引数にはEDataGroupDBが入ります 
            EDataGroupDB dbGroup = CommonHeaderUtility.GetDataGroup(type);
            // ファイル名とそのパスを返却される
            if (!CommonHeaderUtility.GetDataFileList(dbGroup, contents_folder_path, out filePath, out FilePathList))
            {
                // 取得できませんでした
                _message = new PluginContract.PMessagePlugin();
                _message.Set(EPMessageType.Error
                    , Resources.Txt_Plugin_Name
                    , Resources.Msg_Error_FileNotFound
                    , null
                );
                return ret;
            }

            // フォルダが見つからなかったりした場合
            if (!Directory.Exists(filePath))
            {
                _message = new PluginContract.PMessagePlugin();
                _message.Set(EPMessageType.Error
                    , Resources.Txt_Plugin_Name
                    , Resources.Msg_Error_DataFileNotCreated
                    , null
                );
                return ret;
            }

            #endregion

            #region 日時文字列が存在しない場合は、現在の日時文字列と入れ替える
            // Same date normalization as the list version: a missing or unparseable header date
            // falls back to the current time.
            DateTime dt = DateTime.Now;
            DateTime datetime;
            string infoObj = common_header_in.Datetime;
            if (!DateTime.TryParse(infoObj, out datetime))
            {
                infoObj = CommonUtility.GetSimpleDateTimeString(dt);
            }
            else
            {
                infoObj = CommonUtility.GetSimpleDateTimeString(datetime);
            }
            #endregion

            common_header_out = common_header_in;
            contents_path_out = filePath;
            info_object_out = infoObj;

            ret = true;
            return ret;
        }


        /// <summary>
        /// 生波形データ（PBatteryContents）を呼び出すことができないか判定後、データモデルを返却する
        /// </summary>
        /// <param name="list_contents_folder_path"></param>
        /// <param name="list_common_header"></param>
        /// <param name="list_info_object"></param>
        /// <param name="_list_message"></param>
        /// <param name="list_contents"></param>
        /// <returns></returns>
        private bool GetListContentsObject(List<string> list_contents_folder_path,
            List<CommonHeader> list_common_header,
            List<object> list_info_object,
            ref List<PMessagePlugin> _list_message,
            out List<StandardContent> list_contents)
        {
            // For each folder, reads the first file returned by Directory.GetFiles into a Battery
            // model and records the folder's position in list_loaded_index. A folder that is
            // missing, empty or unreadable adds an error and is skipped. Afterwards the header and
            // date lists are trimmed to the recorded positions, so they line up with
            // list_contents.
            List<String> list_contents_file_path;
            list_contents = new List<StandardContent>();
            bool ret = false;
            // A null folder list returns false without a message. _list_message is used without a
            // null check from here on, so it must already exist.
            if (list_contents_folder_path == null)
            {
                return ret;
            }

            // folder_index starts at -1 and is incremented at the top of the loop. It therefore
            // still advances for folders skipped by continue and always equals the position in
            // list_contents_folder_path.
            int folder_index = -1;
            List<int> list_loaded_index = new List<int>();
            foreach (string contents_folder_path in list_contents_folder_path)
            {
                folder_index++;
                if (!Directory.Exists(contents_folder_path))
                {
                    _list_message.Add(new PluginContract.PMessagePlugin(
                        EPMessageType.Error
                        , Resources.Txt_Plugin_Name
                        , Resources.Msg_Error_DataFileNotCreated
                        , null
                    ));
                    continue;
                }

                list_contents_file_path = Directory.GetFiles(contents_folder_path).ToList<String>();
                if (list_contents_file_path == null)
                {
                    _list_message.Add(new PluginContract.PMessagePlugin(
                        EPMessageType.Error
                        , Resources.Txt_Plugin_Name
                        , Resources.Msg_Error_DataFileNotCreated
                        , null
                    ));
                    continue;
                }

                // An existing but empty folder has no file to read, so it is skipped like a
                // missing one.
                if (list_contents_file_path.Count == 0)
                {
                    _list_message.Add(new PluginContract.PMessagePlugin(
                        EPMessageType.Error
                        , Resources.Txt_Plugin_Name
                        , Resources.Msg_Error_DataFileNotCreated
                        , null
                    ));
                    continue;
                }

                Battery contents;
                string msg = "";
                // Only the first entry returned by Directory.GetFiles is read, so any other files
                // in the folder are ignored.
                if (!BatteryIOHelper.GetBatteryContent(list_contents_file_path[0], ref msg, out contents))
                {
                    // The helper's own message is preferred; an empty msg falls back to the
                    // generic data-file-not-created text.
                    PMessagePlugin message
                        = string.IsNullOrEmpty(msg) ? new PluginContract.PMessagePlugin(
                        EPMessageType.Error
                        , Resources.Txt_Plugin_Name
                        , Resources.Msg_Error_DataFileNotCreated
                        , null
                    ) : new PluginContract.PMessagePlugin(
                        EPMessageType.Error
                        , Resources.Txt_Plugin_Name
                        , msg
                        , null
                    );
                    _list_message.Add(message);
                    continue;
                };
                // The Battery is stored as StandardContent here, and the save step casts it back
                // to Battery.
                list_contents.Add(contents);
                list_loaded_index.Add(folder_index);
            }
            // 読み込めたデータに合わせてヘッダーと日時文字列を揃える
            KeepLoadedItems(list_common_header, list_loaded_index);
            // Example: with three folders where the second fails, list_loaded_index is [0, 2], so
            // headers [A, B, C] become [A, C] and the date list is trimmed the same way, matching
            // the two loaded contents.
            KeepLoadedItems(list_info_object, list_loaded_index);
            // Trimming happens before this check, so even on a false return the header and date
            // lists have already been reduced, possibly to empty.
            if (list_contents.Count == 0)
            {
                return ret;
            }
            ret = true;
            return ret;
        }

        /// <summary>
        /// 生波形データ（PBatteryContents）を呼び出すことができないか判定後、データモデルを返却する
        /// </summary>
        /// <param name="contents_folder_path">生波形データが入っているフォルダパス</param>
        /// <param name="common_header">ヘッダー情報</param>
        /// <param name="info_object">日時文字列</param>
        /// <param name="_message">Picoの異常通知プラグインにおける通知モデル</param>
        /// <param name="contents">生波形データ</param> 
        /// <returns>成功すればtrue、異常があれば、falseが返されます</returns>
        private bool GetContentsObject(string contents_folder_path
            , CommonHeader common_header
            , object info_object
            , ref PMessagePlugin _message
            , out StandardContent contents
            )
        {
            // Single-folder version of the loading step. It validates the folder, reads the first
            // file in it through BatteryIOHelper and returns the result as StandardContent,
            // stopping with one message at the first failure.
            bool ret = false;
            contents = null;

            if (string.IsNullOrEmpty(contents_folder_path))
            {
                _message = new PluginContract.PMessagePlugin();
                _message.Set(EPMessageType.Error
                    , Resources.Txt_Plugin_Name
                    , Resources.Msg_Error_DataFileNotCreated
                    , null
                );
                return ret;
            }

            if (!Directory.Exists(contents_folder_path))
            {
                _message = new PluginContract.PMessagePlugin();
                _message.Set(EPMessageType.Error
                    , Resources.Txt_Plugin_Name
                    , Resources.Msg_Error_DataFileNotCreated
                    , null
                );
                return ret;
            }


            // Only the first file is used, so when the folder holds several files, which one is
            // read depends on the order Directory.GetFiles returns.
            List<string> list_contents_file_path = Directory.GetFiles(contents_folder_path).ToList<String>();
            if (list_contents_file_path == null)
            {
                _message = new PluginContract.PMessagePlugin();
                _message.Set(EPMessageType.Error
                    , Resources.Txt_Plugin_Name
                    , Resources.Msg_Error_DataFileNotCreated
                    , null
                );
                return ret;
            }

            if (list_contents_file_path.Count == 0)
            {
                _message = new PluginContract.PMessagePlugin();
                _message.Set(EPMessageType.Error
                    , Resources.Txt_Plugin_Name
                    , Resources.Msg_Error_DataFileNotCreated
                    , null
                );
                return ret;
            }

            Battery got_contents;
            string msg = "";
            if (!BatteryIOHelper.GetBatteryContent(list_contents_file_path[0], ref msg, out got_contents))
            {
                _message = new PluginContract.PMessagePlugin();
                // An empty helper message falls back to the generic not-created text.
                msg = string.IsNullOrEmpty(msg) ? Resources.Msg_Error_DataFileNotCreated : msg;
                _message.Set(EPMessageType.Error
                    , Resources.Txt_Plugin_Name
                    , msg
                    , null
                );
                return ret;
            };
            contents = got_contents;

            ret = true;
            return ret;
        }

        /// <summary>
        /// 生波形データが格納された先頭ファイルから、csvファイルにエクスポートする
        /// </summary>
        /// <param name="list_contents"></param>
        /// <param name="list_common_header"></param>
        /// <param name="list_info_object"></param>
        /// <param name="target_folder_path"></param>
        /// <param name="_common_opt"></param>
        /// <param name="_list_message"></param>
        /// <returns></returns>
        private bool SaveListContents(List<StandardContent> list_contents
            , List<CommonHeader> list_common_header
            , List<object> list_info_object
            , string target_folder_path
            , PCommonOpt _common_opt
            , ref List<PMessagePlugin> _list_message
            )
        {
            // Writes each item to its own CSV file in target_folder_path, pairing list_contents[i]
            // with list_common_header[i] and list_info_object[i]. Items that are not Battery or
            // that fail to save add an error and are skipped. The result is true when at least one
            // file was written, so callers must check _list_message for partial failures.
            bool ret = false;
            if (list_contents == null)
            {
                _list_message.Add(new PluginContract.PMessagePlugin(
                        EPMessageType.Error
                        , Resources.Txt_Plugin_Name
                        , Resources.Msg_Error_DataFileNotCreated
                        , null
                    ));
                return ret;
            }

            if (list_common_header == null)
            {
                _list_message.Add(new PluginContract.PMessagePlugin(
                        EPMessageType.Error
                        , Resources.Txt_Plugin_Name
                        , Resources.Msg_Error_DataFileNotCreated
                        , null
                    ));
                return ret;
            }

            int cnt_contents = list_contents.Count;
            if (cnt_contents == 0)
            {
                _list_message.Add(new PluginContract.PMessagePlugin(
                        EPMessageType.Error
                        , Resources.Txt_Plugin_Name
                        , Resources.Msg_Error_DataFileNotCreated
                        , null
                    ));
                return ret;
            }

            if (list_common_header.Count == 0)
            {
                _list_message.Add(new PluginContract.PMessagePlugin(
                        EPMessageType.Error
                        , Resources.Txt_Plugin_Name
                        , Resources.Msg_Error_DataFileNotCreated
                        , null
                    ));
                return ret;
            }

            if (cnt_contents != list_common_header.Count)
            {
                _list_message.Add(new PluginContract.PMessagePlugin(
                        EPMessageType.Error
                        , Resources.Txt_Plugin_Name
                        , Resources.Msg_Error_DataFileNotCreated
                        , null
                    ));
            }

            // The target folder is checked after the list checks, so a call with both bad lists
            // and a bad folder reports only the list error.
            if (string.IsNullOrEmpty(target_folder_path))
            {
                _list_message.Add(new PluginContract.PMessagePlugin(
                        EPMessageType.Error
                        , Resources.Txt_Plugin_Name
                        , Resources.Msg_Error_DataFileNotCreated
                        , null
                    ));
                return ret;
            }

            if (!Directory.Exists(target_folder_path))
            {
                _list_message.Add(new PluginContract.PMessagePlugin(
                        EPMessageType.Error
                        , Resources.Txt_Plugin_Name
                        , Resources.Msg_Error_DataFileNotCreated
                        , null
                    ));
                return ret;
            }

            // export_index counts files actually written and drives the numbering, so skipped
            // items leave no gap. With three items where the second fails to save, the files end
            // in _battery_1.csv and _battery_2.csv.
            int export_index = 0;
            for (int i = 0; i < cnt_contents; i++)
            {
                // モデルのキャスト
                Battery contents = list_contents[i] as Battery;
                CommonHeader common_header = list_common_header[i];

                if (contents == null)
                {
                    _list_message.Add(new PluginContract.PMessagePlugin(
                        EPMessageType.Error
                        , Resources.Txt_Plugin_Name
                        , Resources.Msg_Error_DataFileNotCreated
                        , null
                    ));
                    continue;
                }

                // 日時文字列（呼び出し元でエクスポートの処理時の日時を取得しているので、null扱いでも取得されるはず）
                string index_str = list_info_object != null ? list_info_object[i] as string : null;
                if (string.IsNullOrEmpty(index_str))
                {
                    index_str = CommonUtility.GetSimpleDateTimeString(DateTime.Now);
                }

                // ファイル名の連番生成
                string wave_export_file = string.Format("{0}_{1}_{2}.csv",
                    index_str, "battery", (export_index + 1));
                // エクスポートファイル名をパスリストに合成
                string target_file_path = Path.Combine(target_folder_path, wave_export_file);

                #region 生波形データ（PBatteryContents）をcsvファイルに保存する
                BatteryCsvExporter exporter = new BatteryCsvExporter();
                string msg = "";

                // Each item gets a new exporter and an empty msg, so a message from a failed item
                // cannot carry over into the next one.
                if (!exporter.Save(
                    target_file_path
                    , contents
                    , common_header
                    , _common_opt
                    , ref msg
                    ))
                {
                    PluginContract.PMessagePlugin message
                        = string.IsNullOrEmpty(msg) ? new PluginContract.PMessagePlugin(
                        EPMessageType.Error
                        , Resources.Txt_Plugin_Name
                        , Resources.Msg_Error_DataFileNotCreated
                        , null
                    ) : new PluginContract.PMessagePlugin(
                        EPMessageType.Error
                        , Resources.Txt_Plugin_Name
                        , msg
                        , null
                    );

                    _list_message.Add(message); continue;
                }
                #endregion

                export_index++;
            }// for

            // If no file was written, a summary error is added after the per-item ones and the
            // method returns false.
            if (export_index == 0)
            {
                _list_message.Add(new PluginContract.PMessagePlugin(
                        EPMessageType.Error
                        , Resources.Txt_Plugin_Name
                        , Resources.Msg_Error_DataFileNotCreated
                        , null
                    ));
                return ret;
            }

            ret = true;
            return ret;
        }

        /// <summary>
        /// 複数の生波形データが格納された先頭ファイルから、csvファイルにエクスポートする
        /// 1つのCSVファイルにエクスポートします
        /// </summary>
        /// <param name="list_contents"></param>
        /// <param name="list_common_header"></param>
        /// <param name="list_info_object"></param>
        /// <param name="target_file_path"></param>
        /// <param name="_common_opt"></param>
        /// <param name="_message"></param>
        /// <returns></returns>
        private bool SaveListContents2SingleFile(List<StandardContent> list_contents
            , List<CommonHeader> list_common_header
            , List<object> list_info_object
            , string target_file_path
            , PCommonOpt _common_opt
            , out PMessagePlugin _message
            )
        {
            // Validates the parallel lists and the target file, then hands both lists to the list
            // overload of BatteryCsvExporter.Save in a single call. Unlike SaveListContents, it
            // produces at most one message and does not skip items itself.
            bool ret = false;
            _message = null;
            if (list_contents == null)
            {
                _message = new PluginContract.PMessagePlugin(
                        EPMessageType.Error
                        , Resources.Txt_Plugin_Name
                        , Resources.Msg_Error_DataFileNotCreated
                        , null
                    ); ;
                return ret;
            }

            if (list_common_header == null)
            {
                _message = new PluginContract.PMessagePlugin(
                        EPMessageType.Error
                        , Resources.Txt_Plugin_Name
                        , Resources.Msg_Error_DataFileNotCreated
                        , null
                    ); ;
                return ret;
            }

            int cnt_contents = list_contents.Count;
            if (cnt_contents == 0)
            {
                _message = new PluginContract.PMessagePlugin(
                        EPMessageType.Error
                        , Resources.Txt_Plugin_Name
                        , Resources.Msg_Error_DataFileNotCreated
                        , null
                    ); ;
                return ret;
            }

            if (list_common_header.Count == 0)
            {
                _message = new PluginContract.PMessagePlugin(
                        EPMessageType.Error
                        , Resources.Txt_Plugin_Name
                        , Resources.Msg_Error_DataFileNotCreated
                        , null
                    ); ;
                return ret;
            }

            if (cnt_contents != list_common_header.Count)
            {
                _message = new PluginContract.PMessagePlugin(
                        EPMessageType.Error
                        , Resources.Txt_Plugin_Name
                        , Resources.Msg_Error_DataFileNotCreated
                        , null
                    ); ;
            }

            if (string.IsNullOrEmpty(target_file_path))
            {
                _message = new PluginContract.PMessagePlugin(
                        EPMessageType.Error
                        , Resources.Txt_Plugin_Name
                        , Resources.Msg_Error_DataFileNotCreated
                        , null
                    );
                return ret;
            }

            // The target file must already exist; a missing file is reported as an error and is
            // not created here.
            if (!File.Exists(target_file_path))
            {
                _message = new PluginContract.PMessagePlugin(
                        EPMessageType.Error
                        , Resources.Txt_Plugin_Name
                        , Resources.Msg_Error_DataFileNotCreated
                        , null
                    );
                return ret;
            }

            // Here the whole content list and header list go to a single Save call, so all items
            // are written to target_file_path through one exporter.
            BatteryCsvExporter exporter = new BatteryCsvExporter();
            string msg = "";
            if (!exporter.Save(
                target_file_path
                , list_contents
                , list_common_header
                , _common_opt
                , ref msg
                ))
            {
                // The exporter's own text is used when it gives one; otherwise the generic
                // not-created message is returned.
                _message = string.IsNullOrEmpty(msg) ? new PluginContract.PMessagePlugin(
                    EPMessageType.Error
                    , Resources.Txt_Plugin_Name
                    , Resources.Msg_Error_DataFileNotCreated
                    , null
                ) : new PluginContract.PMessagePlugin(
                    EPMessageType.Error
                    , Resources.Txt_Plugin_Name
                    , msg
                    , null
                );
                return ret;
            }


            ret = true;
            return ret;
        }

        /// <summary>
        /// 生波形データをファイルにエクスポートする
        /// </summary>
        /// <param name="contents">生波形データ</param>
        /// <param name="common_header">ヘッダー情報</param>
        /// <param name="info_object">日時文字列</param>
        /// <param name="target_file_path">エクスポートファイルパス</param>
        /// <param name="_common_opt">各プラグイン共通ツールでの設定情報</param>
        /// <param name="_message">Picoの異常通知プラグインにおける通知モデル</param>
        /// <returns>成功すればtrue、異常があれば、falseが返されます</returns>
        private bool SaveContents(StandardContent contents
            , CommonHeader common_header
            , object info_object
            , string target_file_path
            , PCommonOpt _common_opt
            , ref PMessagePlugin _message
            )
        {
            // Checks the content, header and path, then writes one CSV through a new
            // BatteryCsvExporter. Unlike the list variant, it does not check that the target file
            // already exists.
            bool ret = false;
            if (contents == null)
            {
                _message = new PluginContract.PMessagePlugin();
                _message.Set(EPMessageType.Error
                    , Resources.Txt_Plugin_Name
                    , Resources.Msg_Error_DataFileNotCreated
                    , null
                );
                return ret;
            }

            if (common_header == null)
            {
                _message = new PluginContract.PMessagePlugin();
                _message.Set(EPMessageType.Error
                    , Resources.Txt_Plugin_Name
                    , Resources.Msg_Error_DataFileNotCreated
                    , null
                );
                return ret;
            }

            if (string.IsNullOrEmpty(target_file_path))
            {
                _message = new PluginContract.PMessagePlugin();
                _message.Set(EPMessageType.Error
                    , Resources.Txt_Plugin_Name
                    , Resources.Msg_Error_DataFileNotCreated
                    , null
                );
                return ret;
            }

            BatteryCsvExporter exporter = new BatteryCsvExporter();
            string msg = "";
            if (!exporter.Save(
                target_file_path
                , contents
                , common_header
                , _common_opt
                , ref msg
                ))
            {
                _message = new PluginContract.PMessagePlugin();
                // An empty exporter message falls back to the generic not-created text before
                // being placed in _message.
                msg = string.IsNullOrEmpty(msg) ? Resources.Msg_Error_DataFileNotCreated : msg;
                _message.Set(EPMessageType.Error
                , Resources.Txt_Plugin_Name
                , msg
                , null
                );
                return ret;
            }


            ret = true;
            return ret;
        }

        /// <summary>
        /// ヘッダー情報の、エクスポートタイプと、本ファイルのエクスポートタイプを比べる
        /// </summary>
        /// <param name="common_header"></param>
        /// <returns></returns>
        private bool CheckContentType(CommonHeader common_header)
        {
            // Accepts a header only when its Type is exactly the string battery. The comparison is
            // ordinal and case-sensitive, so Battery, or battery with surrounding spaces, is
            // rejected, as are a null header and an empty type.
            bool ret = false;

            if (common_header == null)
            {
                return ret;
            }

            string type = common_header.Type;
            if (string.IsNullOrEmpty(type))
            {
                return ret;
            }
            if ("battery" != type)
            {
                return ret;
            }

            ret = true;
            return ret;
        }

        /// <summary>
        /// 指定したインデックスの要素のみをリストに残す
        /// </summary>
        private static void KeepLoadedItems<T>(List<T> list, List<int> list_loaded_index)
        {
            // A null list is left unchanged, so either parallel list may be missing without
            // breaking the trim.
            if (list == null) return;
            // Picks elements in the order given by list_loaded_index and drops positions at or
            // beyond the list length. For example, list [A, B, C] with indexes [0, 2, 5] keeps [A,
            // C].
            List<T> kept = list_loaded_index.Where(i => i < list.Count).Select(i => list[i]).ToList();
            // The kept items are copied out before Clear, because clearing first would lose them.
            // Refilling the same list object makes the change visible to the caller's reference.
            list.Clear();
            list.AddRange(kept);
        }
    }
}
