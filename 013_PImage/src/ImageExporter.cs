/*
 * Exports image snapshots described by CommonHeader entries. The single-header Export writes one
 * file to a given path, and the list Export writes one file per usable header into a folder. Both
 * run the same three stages. First they resolve the header's data folder and a formatted date
 * string. Next they load an ImageContent from the first file in that folder. Last they hand it to
 * ImageContentExporter. The list stages pass index-aligned parallel lists (headers, folder paths,
 * date strings, then contents with null placeholders) and report problems as PMessagePlugin
 * entries. The list path keeps going after per-item failures, while the single path stops at the
 * first one. Only the list path filters headers by an "_img" type suffix.
 */
using System.Collections.Generic;
using System.Linq;
using BRILAVEL.GENNECT.One.Common.Model;
using BRILAVEL.GENNECT.One.Common.Utilities;
using PImage.Helper;
using PImage.Properties;
using PluginContract;

namespace PImage
{
    /// <summary>
    /// スナップショットを保存するクラスです。
    /// </summary>
    public class ImageExporter
    {
        /// <summary>
        /// スナップショットを保存します。
        /// </summary>
        /// <param name="target_file_path">保存先ファイルパス</param>
        /// <param name="common_header">共通ヘッダフォーマットに基づいたリストユニットの情報</param>
        /// <param name="plugin_type">プラグインタイプ</param>
        /// <returns>処理結果</returns>
        public bool Export(string target_file_path, CommonHeader common_header, out PMessagePlugin _message, string plugin_type)
        {
            bool ret = false;
            // A blank path or a null header returns false here with _message still null. Callers
            // cannot rely on a message being present for every failure.
            _message = null;

            if (string.IsNullOrEmpty(target_file_path)) return ret;
            if (common_header == null) return ret;

            // データファイルパス取得処理（メッセージ含む）
            CommonHeader common_header_sorted;
            string contents_folder_path;
            object info_object;
            // On success, common_header_sorted is the same header object and info_object holds the
            // formatted date string.
            if (!GetContentsPath(common_header, out _message, out common_header_sorted, out contents_folder_path, out info_object)) return ret;
            // オブジェクト取得処理
            StandardContent contents;
            // Loads the first file found in the resolved folder as an ImageContent.
            if (!GetContentsObject(contents_folder_path, common_header_sorted, info_object, out _message, out contents)) return ret;
            // スナップショットを保存する
            if (!SaveContents(contents, common_header_sorted, info_object, plugin_type, target_file_path, out _message)) return ret;

            ret = true;
            return ret;
        }

        /// <summary>
        /// スナップショットを保存します。
        /// </summary>
        /// <param name="target_folder_path">保存先フォルダパス</param>
        /// <param name="list_common_header">共通ヘッダフォーマットに基づいたリストユニットの情報</param>
        /// <param name="plugin_type">プラグインタイプ</param>
        /// <returns>処理結果</returns>
        public bool Export(string target_folder_path, List<CommonHeader> list_common_header, ref List<PMessagePlugin> _list_message, string plugin_type)
        {
            // Unlike the single Export, this overload needs _list_message to be non-null, because
            // every helper stage calls Add on it.
            bool ret = false;

            List<CommonHeader> list_common_header_sorted = new List<CommonHeader>();
            if (!System.IO.Directory.Exists(target_folder_path)) return ret;
            if (list_common_header == null) return ret;
            // An empty or null header list, or a missing target folder, returns false without
            // adding any message.
            if (list_common_header.Count == 0) return ret;

            // データファイルパス取得処理（メッセージ含む）
            List<string> list_contents_folder_path;
            List<object> list_info_object;
            // On success the three out lists have equal length, and index i in each refers to the
            // same usable header.
            if (!GetListContentsPath(list_common_header, ref _list_message, out list_common_header_sorted, out list_contents_folder_path, out list_info_object)) return ret;
            // オブジェクト取得処理
            List<StandardContent> list_contents;
            // list_contents gets one slot per folder path, with null where loading failed, so it
            // stays aligned with the header and date lists.
            if (!GetListContentsObject(list_contents_folder_path, list_common_header_sorted, list_info_object, ref _list_message, out list_contents)) return ret;
            // スナップショットを保存する
            if (!SaveListContents(list_contents, list_common_header_sorted, list_info_object, plugin_type, target_folder_path, ref _list_message)) return ret;

            ret = true;
            return ret;
        }

        /// <summary>
        /// データファイルのパスを取得します。
        /// </summary>
        /// <param name="list_common_header_in">共通ヘッダフォーマットに基づいたリストユニットの情報</param>
        /// <param name="list_contents_path_out">データフォルダのうち、共通ヘッダに対応したデータフォルダのパス</param>
        /// <param name="list_common_header_out">データフォルダのうち、共通ヘッダのデータ構造に対応した共通ヘッダ</param>
        /// <param name="list_info_object_out">データフォルダのうち、共通ヘッダのデータ構造に対応したオブジェクト</param>
        /// <returns>データフォルダのパスの取得結果</returns>
        private bool GetListContentsPath(List<CommonHeader> list_common_header_in, ref List<PMessagePlugin> _list_message,
                                            out List<CommonHeader> list_common_header_out, out List<string> list_contents_path_out, out List<object> list_info_object_out)
        {
            bool ret = false;
            // All three outputs are filled only together further down, which keeps their indexes
            // aligned.
            list_common_header_out = new List<CommonHeader>();
            list_contents_path_out = new List<string>();
            list_info_object_out = new List<object>();

            // データ種をチェックする
            foreach (CommonHeader hc in list_common_header_in)
            {
                // Only headers whose Type ends in "_img" are processed. For example "picture_img"
                // passes, while "picture" or an empty type fails.
                if (!CheckContentType(hc))
                {
                    // A rejected header adds one error and contributes no entry, so the output
                    // lists can be shorter than the input list.
                    _list_message.Add(new PMessagePlugin(EPMessageType.Error, Resources.Txt_Plugin_Name_Image, Resources.Msg_Error_DataFileNotCreated, null));
                    continue;
                }

                string folder_number = hc.Folder;
                string data_type = hc.Type;

                // folderが空か、または null なら
                if (string.IsNullOrEmpty(folder_number))
                {
                    _list_message.Add(new PMessagePlugin(EPMessageType.Error, Resources.Txt_Plugin_Name_Image, Resources.Msg_Error_DataFileNotCreated, null));
                    continue;
                }
                if (string.IsNullOrEmpty(data_type))
                {
                    _list_message.Add(new PMessagePlugin(EPMessageType.Error, Resources.Txt_Plugin_Name_Image, Resources.Msg_Error_DataFileNotCreated, null));
                    continue;
                }

                // データファイルのフォルダパスを取得する。
                string contents_folder_path;
                List<string> list_contents_folder = new List<string>();

                // データ種をGennectDBのデータ種へ変換する
                EDataGroupDB data_group = CommonHeaderUtility.GetDataGroup(data_type);
                // データフォルダパスを取得する
                if (!CommonHeaderUtility.GetDataFileList(data_group, folder_number, out contents_folder_path, out list_contents_folder))
                {
                    _list_message.Add(new PMessagePlugin(EPMessageType.Error, Resources.Txt_Plugin_Name_Image, Resources.Msg_Error_DataFileNotCreated, null));
                    continue;
                }
                // The folder must actually exist on disk, not just resolve to a path.
                if (!System.IO.Directory.Exists(contents_folder_path))
                {
                    _list_message.Add(new PMessagePlugin(EPMessageType.Error, Resources.Txt_Plugin_Name_Image, Resources.Msg_Error_DataFileNotCreated, null));
                    continue;
                }

                // データ日時を取得する
                System.DateTime dt_nw = System.DateTime.Now;
                System.DateTime dt_out;
                string datetime = hc.Datetime;
                if (!System.DateTime.TryParse(datetime, out dt_out))
                {
                    datetime = CommonUtility.GetSimpleDateTimeString(dt_nw);
                }
                else
                {
                    // Both branches normalise through GetSimpleDateTimeString. This string later
                    // becomes the prefix of the saved file name.
                    datetime = CommonUtility.GetSimpleDateTimeString(dt_out);
                }

                list_contents_path_out.Add(contents_folder_path);
                list_common_header_out.Add(hc);
                // The date string is stored as an object, matching the shared info_object slot
                // that the save stage casts back to string.
                list_info_object_out.Add(datetime);
            }

            // When every header was rejected, a summary error is added on top of the per-header
            // ones.
            if (list_contents_path_out.Count == 0)
            {
                _list_message.Add(new PMessagePlugin(EPMessageType.Error, Resources.Txt_Plugin_Name_Image, Resources.Msg_Error_DataFileNotCreated, null));
                return ret;
            }

            ret = true;
            return ret;
        }

        /// <summary>
        /// データファイルのパスを取得します。
        /// </summary>
        /// <param name="common_header_in">共通ヘッダフォーマットに基づいたリストユニットの情報</param>
        /// <param name="_message">エラーメッセージを格納するクラス</param>
        /// <param name="common_header_out">データフォルダのうち、共通ヘッダのデータ構造に対応した共通ヘッダ</param>
        /// <param name="contents_path_out">データフォルダのうち、共通ヘッダに対応したデータフォルダのパス</param>
        /// <param name="info_object_out">データフォルダのうち、共通ヘッダのデータ構造に対応したオブジェクト</param>
        /// <returns>データフォルダのパスの取得結果</returns>
        private bool GetContentsPath(CommonHeader common_header_in, out PMessagePlugin _message, out CommonHeader common_header_out, out string contents_path_out, out object info_object_out)
        {
            bool ret = false;
            // The out values start as placeholders and are only replaced once every check has
            // passed.
            common_header_out = new CommonHeader();
            contents_path_out = "";
            info_object_out = null;
            // Each failure below creates a fresh message and returns at once, so at most one error
            // is reported per call.
            _message = null;

            if (common_header_in == null)
            {
                _message = new PMessagePlugin();
                _message.Set(EPMessageType.Error, Resources.Txt_Plugin_Name_Image, Resources.Msg_Error_DataFileNotCreated, null);
                return ret;
            }

            string folder_number = common_header_in.Folder;
            string data_type = common_header_in.Type;

            // folderが空か、または null なら
            if (string.IsNullOrEmpty(folder_number))
            {
                _message = new PMessagePlugin();
                _message.Set(EPMessageType.Error, Resources.Txt_Plugin_Name_Image, Resources.Msg_Error_DataFileNotCreated, null);
                return ret;
            }
            if (string.IsNullOrEmpty(data_type))
            {
                _message = new PMessagePlugin();
                _message.Set(EPMessageType.Error, Resources.Txt_Plugin_Name_Image, Resources.Msg_Error_DataFileNotCreated, null);
                return ret;
            }

            // データファイルのフォルダパスを取得する。
            string contents_folder_path;
            List<string> list_contents_folder = new List<string>();

            // データ種をGennectDBのデータ種へ変換する
            EDataGroupDB data_group = CommonHeaderUtility.GetDataGroup(data_type);
            // データフォルダパスを取得する
            if (!CommonHeaderUtility.GetDataFileList(data_group, folder_number, out contents_folder_path, out list_contents_folder))
            {
                _message = new PMessagePlugin();
                _message.Set(EPMessageType.Error, Resources.Txt_Plugin_Name_Image, Resources.Msg_Error_DataFileNotCreated, null);
                return ret;
            }
            if (!System.IO.Directory.Exists(contents_folder_path))
            {
                _message = new PMessagePlugin();
                _message.Set(EPMessageType.Error, Resources.Txt_Plugin_Name_Image, Resources.Msg_Error_DataFileNotCreated, null);
                return ret;
            }

            // データ日時を取得する
            System.DateTime dt_nw = System.DateTime.Now;
            System.DateTime dt_out;
            string datetime = common_header_in.Datetime;
            // Same fallback as the list path: a null or unparsable Datetime uses the time captured
            // just above.
            if (!System.DateTime.TryParse(datetime, out dt_out))
            {
                datetime = CommonUtility.GetSimpleDateTimeString(dt_nw);
            }
            else
            {
                datetime = CommonUtility.GetSimpleDateTimeString(dt_out);
            }

            // The incoming header object itself is returned; nothing copies or reorders it.
            common_header_out = common_header_in;
            contents_path_out = contents_folder_path;
            info_object_out = datetime;

            ret = true;
            return ret;
        }

        /// <summary>
        /// データファイルのパスからスナップショットのオブジェクトを取得します。
        /// </summary>
        /// <param name="list_contents_folder_path">データフォルダのうち、共通ヘッダに対応したデータフォルダのパス</param>
        /// <param name="list_common_header">データフォルダのうち、共通ヘッダのデータ構造に対応した共通ヘッダ</param>
        /// <param name="list_info_object">データフォルダのうち、共通ヘッダのデータ構造に対応したオブジェクト</param>
        /// <param name="list_contents">データフォルダから作成したデータ</param>
        private bool GetListContentsObject(List<string> list_contents_folder_path, List<CommonHeader> list_common_header, List<object> list_info_object,
                                            ref List<PMessagePlugin> _list_message, out List<StandardContent> list_contents)
        {
            // A fresh list is always returned, even on failure, so SaveListContents never receives
            // null from this path.
            list_contents = new List<StandardContent>();
            bool ret = false;
            if (list_contents_folder_path == null)
            {
                _list_message.Add(new PMessagePlugin(EPMessageType.Error, Resources.Txt_Plugin_Name_Image, Resources.Msg_Error_DataFileNotCreated, null));
                return ret;
            }

            foreach (string folder_path in list_contents_folder_path)
            {
                // A missing or empty folder yields a null slot with no message of its own. Only
                // the all-null check below reports it.
                if (!System.IO.Directory.Exists(folder_path)) { list_contents.Add(null); continue; }
                // Only the first path that Directory.GetFiles returns is read below. Any other
                // files in the folder are ignored.
                List<string> list_file_path = System.IO.Directory.GetFiles(folder_path).ToList();
                if (list_file_path == null) { list_contents.Add(null); continue; }
                if (list_file_path.Count == 0) { list_contents.Add(null); continue; }

                ImageContent content;
                string err_message = "";
                // Unlike ConvertObject, which parses the target path, this call passes true for
                // the last argument.
                if (!PImageHelper.GetImageContent(list_file_path[0], ref err_message, out content, true))
                {
                    // Per-file errors use the data-type text as the message title and prefer the
                    // helper's own error text when it gave one. Folder-level errors use the plugin
                    // name instead.
                    PMessagePlugin _message = string.IsNullOrEmpty(err_message) ? new PMessagePlugin(EPMessageType.Error, Resources.Txt_Plugin_DataType_Image, Resources.Msg_Error_DataFileNotCreated, null)
                                                                                : new PMessagePlugin(EPMessageType.Error, Resources.Txt_Plugin_DataType_Image, err_message, null);
                    _list_message.Add(_message);
                    list_contents.Add(null);
                    continue;
                }

                list_contents.Add(content);
            }

            // Fails when no slot holds content, which also covers an empty input list because All
            // is true for an empty sequence. For example, with three folders of which two failed,
            // processing continues with the single loaded item.
            if (list_contents.All(c => c == null))
            {
                _list_message.Add(new PMessagePlugin(EPMessageType.Error, Resources.Txt_Plugin_Name_Image, Resources.Msg_Error_DataFileNotCreated, null));
                return ret;
            }

            ret = true;
            return ret;
        }

        /// <summary>
        /// データファイルのパスからスナップショットのオブジェクトを取得します。
        /// </summary>
        /// <param name="contents_folder_path">データフォルダのパス</param>
        /// <param name="common_header">共通ヘッダフォーマットに基づいたリストユニットの情報</param>
        /// <param name="info_object">生成する必要がある場合必要な情報を格納するオブジェクト</param>
        /// <param name="_message">処理結果のメッセージを格納するクラス</param>
        /// <param name="contents">データフォルダから作成したデータ</param>
        private bool GetContentsObject(string contents_folder_path, CommonHeader common_header, object info_object, out PMessagePlugin _message, out StandardContent contents)
        {
            bool ret = false;
            contents = null;
            _message = null;

            // Mirrors GetListContentsObject for one folder, but returns a message for each failure
            // instead of leaving a null slot.
            if (string.IsNullOrEmpty(contents_folder_path))
            {
                _message = new PMessagePlugin();
                _message.Set(EPMessageType.Error, Resources.Txt_Plugin_Name_Image, Resources.Msg_Error_DataFileNotCreated, null);
                return ret;
            }
            if (!System.IO.Directory.Exists(contents_folder_path))
            {
                _message = new PMessagePlugin();
                _message.Set(EPMessageType.Error, Resources.Txt_Plugin_Name_Image, Resources.Msg_Error_DataFileNotCreated, null);
                return ret;
            }

            // As in the list version, only the first file returned by GetFiles is used.
            List<string> list_file_path = System.IO.Directory.GetFiles(contents_folder_path).ToList();
            if (list_file_path == null)
            {
                _message = new PMessagePlugin();
                _message.Set(EPMessageType.Error, Resources.Txt_Plugin_Name_Image, Resources.Msg_Error_DataFileNotCreated, null);
                return ret;
            }

            if (list_file_path.Count == 0)
            {
                _message = new PMessagePlugin();
                _message.Set(EPMessageType.Error, Resources.Txt_Plugin_Name_Image, Resources.Msg_Error_DataFileNotCreated, null);
                return ret;
            }

            ImageContent content;
            string err_message = "";
            if (!PImageHelper.GetImageContent(list_file_path[0], ref err_message, out content, true))
            {
                _message = new PMessagePlugin();
                // An empty helper error is replaced by the generic message, so a failed call
                // always carries text.
                err_message = string.IsNullOrEmpty(err_message) ? Resources.Msg_Error_DataFileNotCreated : err_message;
                _message.Set(EPMessageType.Error, Resources.Txt_Plugin_Name_Image, err_message, null);
                return ret;
            }

            // The ImageContent is returned through its StandardContent base. ImageContentExporter
            // casts it back.
            contents = content;

            ret = true;
            return ret;
        }

        /// <summary>
        /// スナップショットを保存します。
        /// </summary>
        /// <param name="list_contents">データフォルダから作成したデータ</param>
        /// <param name="list_common_header">データフォルダのうち、共通ヘッダのデータ構造に対応した共通ヘッダ</param>
        /// <param name="list_info_object">データフォルダのうち、共通ヘッダのデータ構造に対応したオブジェクト</param>
        /// <param name="plugin_type">プラグインタイプ</param>
        /// <param name="target_folder_path"> 保存先フォルダパス</param>
        /// <returns>処理結果</returns>
        private bool SaveListContents(List<StandardContent> list_contents, List<CommonHeader> list_common_header, List<object> list_info_object, string plugin_type, string target_folder_path, ref List<PMessagePlugin> _list_message)
        {
            bool ret = false;

            // These checks make sure the three parallel lists are present, non-empty and the same
            // length before any index is used.
            if (list_contents == null)
            {
                _list_message.Add(new PMessagePlugin(EPMessageType.Error, Resources.Txt_Plugin_Name_Image, Resources.Msg_Error_DataFileNotCreated, null));
                return ret;
            }
            if (list_common_header == null)
            {
                _list_message.Add(new PMessagePlugin(EPMessageType.Error, Resources.Txt_Plugin_Name_Image, Resources.Msg_Error_DataFileNotCreated, null));
                return ret;
            }
            int cnt = list_contents.Count;
            if (cnt == 0)
            {
                _list_message.Add(new PMessagePlugin(EPMessageType.Error, Resources.Txt_Plugin_Name_Image, Resources.Msg_Error_DataFileNotCreated, null));
                return ret;
            }
            if (list_common_header.Count == 0)
            {
                _list_message.Add(new PMessagePlugin(EPMessageType.Error, Resources.Txt_Plugin_Name_Image, Resources.Msg_Error_DataFileNotCreated, null));
                return ret;
            }
            if (list_info_object.Count == 0)
            {
                _list_message.Add(new PMessagePlugin(EPMessageType.Error, Resources.Txt_Plugin_Name_Image, Resources.Msg_Error_DataFileNotCreated, null));
                return ret;
            }
            if (cnt != list_common_header.Count)
            {
                _list_message.Add(new PMessagePlugin(EPMessageType.Error, Resources.Txt_Plugin_Name_Image, Resources.Msg_Error_DataFileNotCreated, null));
                return ret;
            }
            // Equal counts guarantee that index i below is valid in all three lists.
            if (cnt != list_info_object.Count)
            {
                _list_message.Add(new PMessagePlugin(EPMessageType.Error, Resources.Txt_Plugin_Name_Image, Resources.Msg_Error_DataFileNotCreated, null));
                return ret;
            }
            if (string.IsNullOrEmpty(target_folder_path))
            {
                _list_message.Add(new PMessagePlugin(EPMessageType.Error, Resources.Txt_Plugin_Name_Image, Resources.Msg_Error_DataFileNotCreated, null));
                return ret;
            }
            // The target folder is checked again here because this method does not rely on the
            // caller's check.
            if (!System.IO.Directory.Exists(target_folder_path))
            {
                _list_message.Add(new PMessagePlugin(EPMessageType.Error, Resources.Txt_Plugin_Name_Image, Resources.Msg_Error_DataFileNotCreated, null));
                return ret;
            }

            // save_cnt counts successful saves and also serves as the file name suffix. If entries
            // 0 and 2 fail or are null and entries 1 and 3 save, the files end in _0.jpg and
            // _1.jpg.
            int save_cnt = 0;
            for (int i = 0; i < cnt; i++)
            {
                ImageContent content = list_contents[i] as ImageContent;
                CommonHeader common_header = list_common_header[i];
                // Null slots from the loading stage are skipped silently, since that stage has
                // already reported them or covered them with its all-null check.
                if (content == null) continue;

                // スナップショットのファイル名に使用する日時を取得する
                string filename_base = list_info_object[i] as string;
                // A missing date string falls back to the current time, so every file still gets a
                // prefix.
                if (string.IsNullOrEmpty(filename_base))
                {
                    filename_base = CommonUtility.GetSimpleDateTimeString(System.DateTime.Now);
                }
                // スナップショットのファイル名を作成する
                string filename = string.Format("{0}_{1}_{2}.jpg", filename_base, plugin_type, save_cnt);
                string target_file_path = System.IO.Path.Combine(target_folder_path, filename);

                // スナップショットを保存する
                ImageContentExporter exp = new ImageContentExporter();
                string err_message = "";
                // err_message is filled only when Save caught an exception. Otherwise the generic
                // text is used below.
                if (!exp.Save(target_file_path, content, common_header, ref err_message))
                {
                    PMessagePlugin _message = string.IsNullOrEmpty(err_message) ? new PMessagePlugin(EPMessageType.Error, Resources.Txt_Plugin_DataType_Image, Resources.Msg_Error_DataFileNotCreated, null)
                                                                                : new PMessagePlugin(EPMessageType.Error, Resources.Txt_Plugin_DataType_Image, err_message, null);
                    _list_message.Add(_message);
                    // A failed save does not advance save_cnt, so the next successful item reuses
                    // that number.
                    continue;
                }

                save_cnt++;
            }

            // When nothing was written at all, a summary error is added after any per-item errors.
            if (save_cnt == 0)
            {
                _list_message.Add(new PMessagePlugin(EPMessageType.Error, Resources.Txt_Plugin_Name_Image, Resources.Msg_Error_DataFileNotCreated, null));
                return ret;
            }

            ret = true;
            return ret;
        }

        /// <summary>
        /// スナップショットを保存します。
        /// </summary>
        /// <param name="contents">データフォルダから作成したデータ</param>
        /// <param name="common_header">データフォルダのうち、共通ヘッダのデータ構造に対応した共通ヘッダ</param>
        /// <param name="info_object">データフォルダのうち、共通ヘッダのデータ構造に対応したオブジェクト</param>
        /// <param name="plugin_type">プラグインタイプ</param>
        /// <param name="target_file_path">保存先ファイルパス</param>
        /// <param name="_message"> 処理結果のメッセージを格納するクラス</param>
        /// <returns>処理結果</returns>
        private bool SaveContents(StandardContent contents, CommonHeader common_header, object info_object, string plugin_type, string target_file_path, out PMessagePlugin _message)
        {
            bool ret = false;
            _message = null;

            // The checks give a message for each invalid input, since the single Export reports
            // only through _message.
            if (contents == null)
            {
                _message = new PMessagePlugin();
                _message.Set(EPMessageType.Error, Resources.Txt_Plugin_Name_Image, Resources.Msg_Error_DataFileNotCreated, null);
                return ret;
            }
            if (common_header == null)
            {
                _message = new PMessagePlugin();
                _message.Set(EPMessageType.Error, Resources.Txt_Plugin_Name_Image, Resources.Msg_Error_DataFileNotCreated, null);
                return ret;
            }
            if (string.IsNullOrEmpty(target_file_path))
            {
                _message = new PMessagePlugin();
                _message.Set(EPMessageType.Error, Resources.Txt_Plugin_Name_Image, Resources.Msg_Error_DataFileNotCreated, null);
                return ret;
            }

            // スナップショットを保存する
            ImageContentExporter exp = new ImageContentExporter();
            string err_message = "";
            // Save loads the content's source file and writes it to target_file_path, using the
            // format implied by that path's extension.
            if (!exp.Save(target_file_path, contents, common_header, ref err_message))
            {
                _message = new PMessagePlugin();
                // Empty error text from Save means a non-exception failure, so the generic message
                // stands in for it.
                err_message = string.IsNullOrEmpty(err_message) ? Resources.Msg_Error_DataFileNotCreated : err_message;
                _message.Set(EPMessageType.Error, Resources.Txt_Plugin_Name_Image, err_message, null);
                return ret;
            }

            ret = true;
            return ret;
        }

        /// <summary>
        /// データ種が対応しているか確認します。
        /// </summary>
        /// <param name="common_header">共通ヘッダフォーマットに基づいたリストユニットの情報</param>
        /// <returns>データ種の確認結果</returns>
        private bool CheckContentType(CommonHeader common_header)
        {
            bool ret = false;
            if (common_header == null) return ret;
            string data_type = common_header.Type;
            if (string.IsNullOrEmpty(data_type)) return ret;
            // The check is an ordinary case-sensitive EndsWith, so "picture_IMG" is rejected.
            if (!data_type.EndsWith("_img")) return ret;

            ret = true;
            return ret;
        }
    }
}
