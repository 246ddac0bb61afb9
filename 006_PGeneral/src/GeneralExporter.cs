/*
 * Exports "general" data held in per-header content folders to CSV files, either one header to a
 * given file path or a list of headers to numbered files in a target folder. Each path runs three
 * steps in order: resolve the content folder and a timestamp string from the header, parse the
 * first file found in that folder into a General object via PGeneralHelper, then hand it to
 * GeneralCsvExporter.Save. The single path stops at the first failure and reports one message
 * through an out parameter. The list path keeps three index-aligned lists (headers, content
 * objects, timestamp strings), logs a message per failed item, skips it and continues.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.IO;
using System.Windows.Forms;

using BRILAVEL.GENNECT.One.Common.Utilities;
using BRILAVEL.GENNECT.One.Common.Model;
using PluginContract;
using PGeneral;
using PGeneral.Helper;

namespace PGeneral
{
    /// <summary>
    /// Holds no fields, so each Export call works only on its arguments and the file system.
    /// </summary>
    public class GeneralExporter
    {

        /// <summary>
        /// ファイルへ出力
        /// </summary>
        /// <param name="_target_file_path">出力フィアルパス</param>
        /// <param name="_common_header">共通ヘッダー情報</param>
        /// <param name="_message">メッセージ</param>
        /// <returns></returns>
        public bool Export(string _target_file_path, CommonHeader _common_header, PCommonOpt _common_opt, out PMessagePlugin _message)
        {
            bool ret = false;
            // _message stays null when either precondition below fails, so a false return does not
            // always come with a message.
            _message = null;

            //前提をチェック
            if (string.IsNullOrEmpty(_target_file_path))
                return ret;
            if (_common_header == null)
                return ret;

            //取得元データを取得
            CommonHeader common_header;
            string contents_path;
            object info_object;
            // On success common_header is the header passed in, contents_path is a folder that
            // existed when checked, and info_object holds the formatted timestamp string.
            if (!GetContentsPath(_common_header, out _message, out common_header, out contents_path, out info_object))
            {
                return ret;
            }

            //取得データを取得
            StandardContent contents;
            // Unlike the list overload, this path never checks that the header Type equals
            // "general"; any Type that CommonHeaderUtility maps to a data group with an existing
            // folder is accepted.
            if (!GetContentsObject(contents_path, common_header, info_object, out _message, out contents))
            {
                return ret;
            }

            //保存データに変換
            if (!SaveContents(contents, common_header, info_object, _target_file_path, _common_opt, out _message))
            {
                return ret;
            }

            // Reached only after all three steps succeeded, with _message still null from the last
            // step.
            ret = true;
            return ret;

        }

        /// <summary>
        /// Exports every usable header in list_common_header to its own CSV file in
        /// target_folder_path. list_message must be a non-null list, since the helpers call Add on
        /// it; messages are appended and never cleared. Returns false without adding a message when
        /// the folder does not exist or the list is null or empty. Otherwise returns true when at
        /// least one file was written, even if other items failed and left messages.
        /// </summary>
        public bool Export(string target_folder_path, List<CommonHeader> list_common_header, PCommonOpt _common_opt, ref List<PMessagePlugin> list_message)
        {
            bool ret = false;

            // Replaced by the out argument of GetListContentsPath; from there on it holds only the
            // headers that passed validation, in the same order as list_contents_path and
            // list_info_object.
            List<CommonHeader> list_common_header_tmp = new List<CommonHeader>();

            //前提をチェック
            if (!Directory.Exists(target_folder_path))
                return ret;
            if (list_common_header == null)
                return ret;
            if (list_common_header.Count == 0)
                return ret;

            //取得元データを取得
            List<string> list_contents_path;
            List<object> list_info_object;
            // Each stage returns false only when no item survives it, so a partly failed batch
            // moves on to the next stage with per-item messages already added.
            if (!GetListContentsPath(list_common_header, ref list_message, out list_common_header_tmp, out list_contents_path, out list_info_object))
            {
                return ret;
            }

            //取得データを取得
            List<StandardContent> list_contents;
            // list_contents comes back with one entry per folder, null where reading failed, so
            // index i still matches list_common_header_tmp[i] and list_info_object[i] for
            // SaveListContents.
            if (!GetListContentsObject(list_contents_path, list_common_header_tmp, list_info_object, ref list_message, out list_contents))
            {
                return ret;
            }

            //保存データに変換
            if (!SaveListContents(list_contents, list_common_header_tmp, list_info_object, target_folder_path, _common_opt, ref list_message))
            {
                return ret;
            }

            ret = true;
            return ret;

        }

        #region private

        #region 複数個

        /// <summary>
        /// 取得元パスを取得
        /// </summary>
        /// <param name="list_common_header_in">共通ヘッダー情報</param>
        /// <param name="list_message">メッセージ</param>
        /// <param name="list_common_header_out">取得データの共通ヘッダー情報</param>
        /// <param name="list_contents_path_out">取得データのパス</param>
        /// <param name="list_info_object_out">取得データ</param>
        /// <returns></returns>
        private bool GetListContentsPath(List<CommonHeader> list_common_header_in, ref List<PMessagePlugin> list_message, out List<CommonHeader> list_common_header_out, out List<string> list_contents_path_out, out List<object> list_info_object_out)
        {
            // Validates each header and, for those that pass, appends the header, its existing
            // content folder and a formatted timestamp string to three output lists together, so
            // they stay index-aligned. A header failing any check gets an error message and is
            // left out of all three lists; for example, headers with Types "general", "other",
            // "general" yield lists of at most two entries. Returns false only if no header
            // passed.
            bool ret = false;
            list_common_header_out = new List<CommonHeader>();
            list_contents_path_out = new List<string>();
            list_info_object_out = new List<object>();

            foreach (CommonHeader common_header_in in list_common_header_in)
            {
                // Rejects null headers and any header whose Type is not exactly "general" before
                // the folder lookup.
                if (!CheckContentType(common_header_in))
                {
                    // Each rejection adds the same DataFileNotCreated message, so the messages do
                    // not say which header or which check failed.
                    list_message.Add(new PMessagePlugin(EPMessageType.Error,
                            PGeneral.Properties.Resources.Txt_Plugin_Name,
                            PGeneral.Properties.Resources.Msg_Error_DataFileNotCreated));
                    continue;
                }

                string folder_info = common_header_in.Folder;
                string data_type = common_header_in.Type;
                if (string.IsNullOrEmpty(folder_info))
                {
                    list_message.Add(new PMessagePlugin(EPMessageType.Error,
                            PGeneral.Properties.Resources.Txt_Plugin_Name,
                            PGeneral.Properties.Resources.Msg_Error_DataFileNotCreated));
                    continue;
                }
                if (string.IsNullOrEmpty(data_type))
                {
                    list_message.Add(new PMessagePlugin(EPMessageType.Error,
                            PGeneral.Properties.Resources.Txt_Plugin_Name,
                            PGeneral.Properties.Resources.Msg_Error_DataFileNotCreated));
                    continue;
                }


                string contents_folder_path;
                List<string> file_path_list = new List<string>();
                // The Type string selects the data group, which together with the Folder value
                // lets CommonHeaderUtility resolve the content folder path.
                EDataGroupDB data_group = CommonHeaderUtility.GetDataGroup(data_type);
                if (!CommonHeaderUtility.GetDataFileList(data_group,
                                                                folder_info,
                                                                out contents_folder_path,
                                                                out file_path_list)
                    )
                {
                    list_message.Add(new PMessagePlugin(EPMessageType.Error,
                                                    PGeneral.Properties.Resources.Txt_Plugin_Name,
                                                    PGeneral.Properties.Resources.Msg_Error_DataFileNotCreated));
                    continue;
                }
                // A folder path that resolves but does not exist on disk is treated the same as a
                // failed lookup.
                if (!Directory.Exists(contents_folder_path))
                {
                    list_message.Add(new PMessagePlugin(EPMessageType.Error,
                                                    PGeneral.Properties.Resources.Txt_Plugin_Name,
                                                    PGeneral.Properties.Resources.Msg_Error_DataFileNotCreated));
                    continue;
                }

                DateTime now = DateTime.Now;
                DateTime datetime;
                // The header's Datetime text is parsed with DateTime.TryParse under the current
                // culture; if it is null or unparseable the current local time is used instead,
                // and either value is formatted by CommonUtility.GetSimpleDateTimeString.
                string info_object = common_header_in.Datetime;
                if (!DateTime.TryParse(info_object, out datetime))
                {
                    info_object = CommonUtility.GetSimpleDateTimeString(now);
                }
                else
                {
                    info_object = CommonUtility.GetSimpleDateTimeString(datetime);
                }

                // All three lists grow here together; SaveListContents pairs their entries by
                // index.
                list_contents_path_out.Add(contents_folder_path);
                list_common_header_out.Add(common_header_in);
                list_info_object_out.Add(info_object);

            }

            // An empty result, including when every header was rejected, ends the batch; the
            // per-header messages have already been added.
            if (list_contents_path_out.Count == 0)
            {
                return ret;
            }

            ret = true;
            return ret;
        }


        /// <summary>
        /// 取得データの取得
        /// </summary>
        /// <param name="list_contents_folder_path">取得データを格納したフォルダのパス</param>
        /// <param name="list_common_header">共通ヘッダー情報</param>
        /// <param name="list_message">メッセージ</param>
        /// <param name="list_contents">取得データ</param>
        /// <returns></returns>
        private bool GetListContentsObject(List<string> list_contents_folder_path, List<CommonHeader> list_common_header, List<object> list_info_object, ref List<PMessagePlugin> list_message, out List<StandardContent> list_contents)
        {
            // Parses one General object per content folder, in the order of
            // list_contents_folder_path. Each failure adds a message and a null placeholder rather
            // than skipping, so list_contents keeps the same length and order as the header and
            // timestamp lists built earlier. Returns false only when the input list is null or
            // every entry ended up null.
            list_contents = new List<StandardContent>();
            bool ret = false;


            if (list_contents_folder_path == null)
            {
                list_message.Add(new PMessagePlugin(EPMessageType.Error,
                                                    PGeneral.Properties.Resources.Txt_Plugin_Name,
                                                    PGeneral.Properties.Resources.Msg_Error_DataFileNotCreated));
                return ret;
            }

            foreach (string contents_folder_path in list_contents_folder_path)
            {
                // The folder is checked again at read time; one that no longer exists gets a null
                // placeholder.
                if (!Directory.Exists(contents_folder_path))
                {
                    list_message.Add(new PMessagePlugin(EPMessageType.Error,
                                                        PGeneral.Properties.Resources.Txt_Plugin_Name,
                                                        PGeneral.Properties.Resources.Msg_Error_DataFileNotCreated));
                    list_contents.Add(null);
                    continue;
                }

                // Directory.GetFiles lists only files directly in the folder, not in its
                // subfolders.
                List<string> file_path_list_tmp = Directory.GetFiles(contents_folder_path).ToList();
                if (file_path_list_tmp == null)
                {
                    list_message.Add(new PMessagePlugin(EPMessageType.Error,
                                                        PGeneral.Properties.Resources.Txt_Plugin_Name,
                                                        PGeneral.Properties.Resources.Msg_Error_DataFileNotCreated));
                    list_contents.Add(null);
                    continue;
                }
                // An existing but empty folder has nothing to parse and is recorded as null.
                if (file_path_list_tmp.Count == 0)
                {
                    list_message.Add(new PMessagePlugin(EPMessageType.Error,
                                                        PGeneral.Properties.Resources.Txt_Plugin_Name,
                                                        PGeneral.Properties.Resources.Msg_Error_DataFileNotCreated));
                    list_contents.Add(null);
                    continue;
                }

                General contents;
                string error_message = "";
                // Only the first path returned by Directory.GetFiles is parsed; other files in the
                // folder are ignored. The helper's own error text is preferred for the message,
                // falling back to DataFileNotCreated when it leaves error_message empty.
                if (!PGeneralHelper.GetGeneralContent(file_path_list_tmp[0], out contents, ref error_message))
                {
                    PMessagePlugin mes = (string.IsNullOrEmpty(error_message)) ?
                                            new PMessagePlugin(EPMessageType.Error,
                                                PGeneral.Properties.Resources.Txt_Plugin_Name,
                                                PGeneral.Properties.Resources.Msg_Error_DataFileNotCreated) :
                                            new PMessagePlugin(EPMessageType.Error,
                                                PGeneral.Properties.Resources.Txt_Plugin_Name, error_message);
                    list_message.Add(mes);
                    list_contents.Add(null);
                    continue;
                }
                else
                    list_contents.Add(contents);
            }


            // With [A, null, B] this passes and the null is skipped when saving; only an all-null
            // list, such as [null, null], stops the batch here.
            if (list_contents.All(c => c == null))
            {
                list_message.Add(new PMessagePlugin(EPMessageType.Error,
                                                    PGeneral.Properties.Resources.Txt_Plugin_Name,
                                                    PGeneral.Properties.Resources.Msg_Error_DataFileNotCreated));
                return ret;
            }
            ret = true;
            return ret;
        }

        /// <summary>
        /// 保存データの取得
        /// </summary>
        /// <param name="list_contents">取得データ</param>
        /// <param name="list_common_header">共通ヘッダー情報</param>
        /// <param name="target_folder_path">出力ファイルパス</param>
        /// <param name="_common_opt">共通オプション</param>
        /// <param name="list_message">メッセージ</param>
        /// <returns></returns>
        private bool SaveListContents(List<StandardContent> list_contents, List<CommonHeader> list_common_header, List<object> list_info_object, string target_folder_path, PCommonOpt _common_opt, ref List<PMessagePlugin> list_message)
        {
            // Writes one CSV per non-null General in list_contents into target_folder_path,
            // pairing each with the header and timestamp at the same index. Failed input checks
            // add a message and return false; per-item failures add a message and move on. Returns
            // true when at least one file was written.
            bool is_saved = false;
            if (list_contents == null)
            {
                list_message.Add(new PMessagePlugin(EPMessageType.Error,
                                                    PGeneral.Properties.Resources.Txt_Plugin_Name,
                                                    PGeneral.Properties.Resources.Msg_Error_DataFileNotCreated));
                return is_saved;
            }
            if (list_common_header == null)
            {
                list_message.Add(new PMessagePlugin(EPMessageType.Error,
                                                    PGeneral.Properties.Resources.Txt_Plugin_Name,
                                                    PGeneral.Properties.Resources.Msg_Error_DataFileNotCreated));
                return is_saved;
            }

            int contents_num = list_contents.Count;
            if (contents_num == 0)
            {
                list_message.Add(new PMessagePlugin(EPMessageType.Error,
                                                    PGeneral.Properties.Resources.Txt_Plugin_Name,
                                                    PGeneral.Properties.Resources.Msg_Error_DataFileNotCreated));
                return is_saved;
            }
            if (list_common_header.Count == 0)
            {
                list_message.Add(new PMessagePlugin(EPMessageType.Error,
                                                    PGeneral.Properties.Resources.Txt_Plugin_Name,
                                                    PGeneral.Properties.Resources.Msg_Error_DataFileNotCreated));
                return is_saved;
            }
            if (list_info_object.Count == 0)
            {
                list_message.Add(new PMessagePlugin(EPMessageType.Error,
                                                    PGeneral.Properties.Resources.Txt_Plugin_Name,
                                                    PGeneral.Properties.Resources.Msg_Error_DataFileNotCreated));
                return is_saved;
            }
            if (contents_num != list_common_header.Count || contents_num != list_info_object.Count)
            {
                list_message.Add(new PMessagePlugin(EPMessageType.Error,
                                                    PGeneral.Properties.Resources.Txt_Plugin_Name,
                                                    PGeneral.Properties.Resources.Msg_Error_DataFileNotCreated));
            }
            if (string.IsNullOrEmpty(target_folder_path))
            {
                list_message.Add(new PMessagePlugin(EPMessageType.Error,
                                                    PGeneral.Properties.Resources.Txt_Plugin_Name,
                                                    PGeneral.Properties.Resources.Msg_Error_DataFileNotCreated));
                return is_saved;
            }
            // The target folder must already exist; it is not created here.
            if (!Directory.Exists(target_folder_path))
            {
                list_message.Add(new PMessagePlugin(EPMessageType.Error,
                                                    PGeneral.Properties.Resources.Txt_Plugin_Name,
                                                    PGeneral.Properties.Resources.Msg_Error_DataFileNotCreated));
                return is_saved;
            }
            // comp_num counts files actually written and also supplies the sequence number in the
            // next file name, so numbers stay consecutive across skipped or failed items.
            int comp_num = 0;
            for (int i = 0; i < contents_num; i++)
            {
                // The as cast turns both null placeholders from GetListContentsObject and any
                // content that is not a General into null, and both are skipped with a message.
                General contents = list_contents[i] as General;
                CommonHeader common_header = list_common_header[i];
                if (contents == null)
                {
                    list_message.Add(new PMessagePlugin(EPMessageType.Error,
                                                        PGeneral.Properties.Resources.Txt_Plugin_Name,
                                                        PGeneral.Properties.Resources.Msg_Error_DataFileNotCreated));
                    continue;
                }


                // Falls back to the current time if the timestamp slot holds no string or an empty
                // one.
                string datetime = list_info_object[i] as string;
                if (string.IsNullOrEmpty(datetime))
                {
                    datetime = CommonUtility.GetSimpleDateTimeString(DateTime.Now);
                }
                // The name is timestamp_general_N.csv with N = comp_num + 1. For example, with
                // contents [A, null, B] and timestamp string T for both, A becomes
                // T_general_1.csv, the null is skipped, and B becomes T_general_2.csv; had A's
                // save failed, B would take T_general_1.csv. The counter spans all items, so items
                // with different timestamps still get increasing numbers.
                string target_file_name = string.Format("{0}_{1}_{2}.csv", datetime, "general", comp_num + 1);
                string target_file_path = System.IO.Path.Combine(target_folder_path, target_file_name);
                GeneralCsvExporter exporter = new GeneralCsvExporter();
                string error_message = "";
                // On failure the exporter's error text becomes the message, or DataFileNotCreated
                // when it is empty, and the item is not counted.
                if (!exporter.Save(target_file_path, contents, common_header, _common_opt, ref error_message))
                {
                    PMessagePlugin mes = (string.IsNullOrEmpty(error_message)) ?
                                                            new PMessagePlugin(EPMessageType.Error,
                                                                PGeneral.Properties.Resources.Txt_Plugin_Name,
                                                                PGeneral.Properties.Resources.Msg_Error_DataFileNotCreated) :
                                                            new PMessagePlugin(EPMessageType.Error,
                                                                PGeneral.Properties.Resources.Txt_Plugin_Name, error_message);
                    list_message.Add(mes);
                    continue;
                }

                // Incremented only after a successful Save, which keeps the file numbers free of
                // gaps.
                comp_num++;
            }


            // Every item was null or failed to save; per-item messages are already in
            // list_message, and this adds one more for the batch.
            if (comp_num == 0)
            {
                list_message.Add(new PMessagePlugin(EPMessageType.Error,
                                                    PGeneral.Properties.Resources.Txt_Plugin_Name,
                                                    PGeneral.Properties.Resources.Msg_Error_DataFileNotCreated));
                return is_saved;
            }

            is_saved = true;
            return is_saved;
        }

        #endregion 複数個

        #region 単個

        /// <summary>
        /// 取得元データの情報を取得
        /// </summary>
        /// <param name="common_header_in">共通ヘッダー情報</param>
        /// <param name="_message">メッセージ</param>
        /// <param name="common_header_out">取得データの共通ヘッダー情報</param>
        /// <param name="contents_path_out">取得データのパス</param>
        /// <param name="info_object_out">取得データ</param>
        /// <returns></returns>
        private bool GetContentsPath(CommonHeader common_header_in, out PMessagePlugin _message, out CommonHeader common_header_out, out string contents_path_out, out object info_object_out)
        {
            // Resolves the content folder and timestamp string for a single header, like
            // GetListContentsPath but stopping at the first failed check. Every failure sets
            // _message to an InvalidHeaderFormat error and leaves the outputs at their defaults:
            // an empty CommonHeader, an empty path and a null info object.
            bool ret = false;
            common_header_out = new CommonHeader();
            contents_path_out = "";
            info_object_out = null;
            _message = null;

            if (common_header_in == null)
            {
                _message = new PMessagePlugin();
                _message.Set(EPMessageType.Error,
                            PGeneral.Properties.Resources.Txt_Plugin_Name,
                            PGeneral.Properties.Resources.Msg_Error_Import_InvalidHeaderFormat);
                return ret;

            }

            string folder_info = common_header_in.Folder;
            string data_type = common_header_in.Type;
            if (string.IsNullOrEmpty(folder_info))
            {
                _message = new PMessagePlugin();
                _message.Set(EPMessageType.Error,
                            PGeneral.Properties.Resources.Txt_Plugin_Name,
                            PGeneral.Properties.Resources.Msg_Error_Import_InvalidHeaderFormat);
                return ret;
            }
            if (string.IsNullOrEmpty(data_type))
            {
                _message = new PMessagePlugin();
                _message.Set(EPMessageType.Error,
                            PGeneral.Properties.Resources.Txt_Plugin_Name,
                            PGeneral.Properties.Resources.Msg_Error_Import_InvalidHeaderFormat);
                return ret;
            }

            string contents_folder_path;
            List<string> file_path_list = new List<string>();
            EDataGroupDB data_group = CommonHeaderUtility.GetDataGroup(data_type);
            if (!CommonHeaderUtility.GetDataFileList(data_group,
                                                            folder_info,
                                                            out contents_folder_path,
                                                            out file_path_list)
                )
            {
                _message = new PMessagePlugin();
                _message.Set(EPMessageType.Error,
                            PGeneral.Properties.Resources.Txt_Plugin_Name,
                            PGeneral.Properties.Resources.Msg_Error_Import_InvalidHeaderFormat);
                return ret;
            }
            if (!Directory.Exists(contents_folder_path))
            {
                _message = new PMessagePlugin();
                _message.Set(EPMessageType.Error,
                            PGeneral.Properties.Resources.Txt_Plugin_Name,
                            PGeneral.Properties.Resources.Msg_Error_Import_InvalidHeaderFormat);
                return ret;
            }

            // Same timestamp rule as the list path: a null or unparseable Datetime falls back to
            // the current local time, and either value is formatted by
            // CommonUtility.GetSimpleDateTimeString.
            DateTime now = DateTime.Now;
            DateTime datetime;
            string info_object = common_header_in.Datetime;
            if (!DateTime.TryParse(info_object, out datetime))
            {
                info_object = CommonUtility.GetSimpleDateTimeString(now);
            }
            else
            {
                info_object = CommonUtility.GetSimpleDateTimeString(datetime);
            }

            // The caller receives the header passed in, not the empty CommonHeader created at the
            // start.
            common_header_out = common_header_in;
            contents_path_out = contents_folder_path;
            info_object_out = info_object;

            ret = true;
            return ret;
        }

        /// <summary>
        /// 取得データの取得
        /// </summary>
        /// <param name="contents_folder_path">取得データを格納したフォルダのパス</param>
        /// <param name="common_header">共通ヘッダー情報</param>
        /// <param name="_message">メッセージ</param>
        /// <param name="contents">取得データ</param>
        /// <returns></returns>
        private bool GetContentsObject(string contents_folder_path, CommonHeader common_header, object info_object, out PMessagePlugin _message, out StandardContent contents)
        {
            // Reads the General content for a single header from the first file in its content
            // folder. An empty path, a missing folder or a folder with no files reports
            // InvalidHeaderFormat; a parse failure reports the helper's error text, or
            // DataFileNotCreated if it gave none. contents stays null on every failure.
            bool ret = false;
            contents = null;
            _message = null;


            if (string.IsNullOrEmpty(contents_folder_path))
            {
                _message = new PMessagePlugin();
                _message.Set(EPMessageType.Error,
                             PGeneral.Properties.Resources.Txt_Plugin_Name,
                             PGeneral.Properties.Resources.Msg_Error_Import_InvalidHeaderFormat);
                return ret;
            }
            if (!Directory.Exists(contents_folder_path))
            {
                _message = new PMessagePlugin();
                _message.Set(EPMessageType.Error,
                             PGeneral.Properties.Resources.Txt_Plugin_Name,
                             PGeneral.Properties.Resources.Msg_Error_Import_InvalidHeaderFormat);
                return ret;
            }

            List<string> file_path_list_tmp = Directory.GetFiles(contents_folder_path).ToList();
            if (file_path_list_tmp == null)
            {
                _message = new PMessagePlugin();
                _message.Set(EPMessageType.Error,
                             PGeneral.Properties.Resources.Txt_Plugin_Name,
                             PGeneral.Properties.Resources.Msg_Error_Import_InvalidHeaderFormat);
                return ret;
            }
            if (file_path_list_tmp.Count == 0)
            {
                _message = new PMessagePlugin();
                _message.Set(EPMessageType.Error,
                             PGeneral.Properties.Resources.Txt_Plugin_Name,
                             PGeneral.Properties.Resources.Msg_Error_Import_InvalidHeaderFormat);
                return ret;
            }

            General contents_tmp;
            string error_message = "";
            // As in the list path, only the first entry of Directory.GetFiles is parsed and the
            // rest of the folder is ignored.
            if (!PGeneralHelper.GetGeneralContent(file_path_list_tmp[0], out contents_tmp, ref error_message))
            {
                _message = new PMessagePlugin();
                error_message = (string.IsNullOrEmpty(error_message)) ? PGeneral.Properties.Resources.Msg_Error_DataFileNotCreated : error_message;
                _message.Set(EPMessageType.Error,
                            PGeneral.Properties.Resources.Txt_Plugin_Name, error_message);
                return ret;
            }

            contents = contents_tmp;
            ret = true;
            return ret;

        }

        /// <summary>
        /// 保存データの取得
        /// </summary>
        /// <param name="contents">取得データ</param>
        /// <param name="common_header">共通ヘッダー情報</param>
        /// <param name="target_file_path">出力ファイルパス</param>
        /// <param name="_common_opt">共通オプション</param>
        /// <param name="_message">メッセージ</param>
        /// <returns></returns>
        private bool SaveContents(StandardContent contents, CommonHeader common_header, object info_object, string target_file_path, PCommonOpt _common_opt, out PMessagePlugin _message)
        {
            // Writes the parsed content to target_file_path via GeneralCsvExporter. Unlike the
            // list path, the caller supplies the full file path, so no timestamped name is built
            // here. Null content, a null header or an empty path yields an InvalidHeaderFormat
            // message without calling the exporter.
            bool ret = false;
            _message = null;


            if (contents == null)
            {
                _message = new PMessagePlugin();
                _message.Set(EPMessageType.Error,
                             PGeneral.Properties.Resources.Txt_Plugin_Name,
                             PGeneral.Properties.Resources.Msg_Error_Import_InvalidHeaderFormat);
                return ret;
            }
            if (common_header == null)
            {
                _message = new PMessagePlugin();
                _message.Set(EPMessageType.Error,
                             PGeneral.Properties.Resources.Txt_Plugin_Name,
                             PGeneral.Properties.Resources.Msg_Error_Import_InvalidHeaderFormat);
                return ret;
            }
            if (string.IsNullOrEmpty(target_file_path))
            {
                _message = new PMessagePlugin();
                _message.Set(EPMessageType.Error,
                             PGeneral.Properties.Resources.Txt_Plugin_Name,
                             PGeneral.Properties.Resources.Msg_Error_Import_InvalidHeaderFormat);
                return ret;
            }


            
            GeneralCsvExporter exoporter = new GeneralCsvExporter();
            string error_message = "";
            if (!exoporter.Save(target_file_path, contents, common_header, _common_opt, ref error_message))
            {
                _message = new PMessagePlugin();
                // Prefers the exporter's own error text, falling back to DataFileNotCreated when
                // it is empty.
                error_message = (string.IsNullOrEmpty(error_message)) ?
                                                        PGeneral.Properties.Resources.Msg_Error_DataFileNotCreated : error_message;
                _message.Set(EPMessageType.Error,
                             PGeneral.Properties.Resources.Txt_Plugin_Name, error_message);
                return ret;
            }

            ret = true;
            return ret;
        }


        #endregion 単個

        /// <summary>
        /// ヘッダーのデータ種別判定
        /// </summary>
        /// <param name="common_header">共通ヘッダー情報</param>
        /// <returns></returns>
        private bool CheckContentType(CommonHeader common_header)
        {
            // Accepts a header only when its Type equals "general" exactly; C# string comparison
            // with != is ordinal and case-sensitive, so "General" or " general" are rejected, as
            // are null headers and null or empty Types. Called only from the list path.
            bool ret = false;

            if (common_header == null)
                return ret;
            string data_type = common_header.Type;
            if (string.IsNullOrEmpty(data_type))
                return ret;
            if ("general" != data_type)
                return ret;

            ret = true;
            return ret;
        }

        #endregion private
    }
}
