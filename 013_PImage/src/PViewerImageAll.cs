/*
 * Opens stored image data for viewing. RunViewer reads a UTF-8 JSON file that holds a list of
 * CommonHeader entries. For each entry it finds the data files from the entry's type and folder,
 * then starts the first file. Afterwards it deletes the folder that contains the JSON file. Any
 * exception ends the run and is shown as an error message instead of being thrown to the caller.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel.Composition;
using System.IO;
using System.Text;

using BRILAVEL.GENNECT.One.Common.Model;
using BRILAVEL.GENNECT.One.Common.Utilities;
using BRILAVEL.GENNECT.One.Common.Utilities.Serializer;
using PluginContract;
using PluginContract.Helper;

namespace PImage
{
    /// <summary>
    /// 画像（全般）
    /// • 画像表示ビューア
    ///   • 撮影された画像をビューアで表示する：画像データが1枚表示されること
    /// </summary>
    [InheritedExport(typeof(IPViewer))]
    [ExportMetadata("Type", "viewer")]
    [ExportMetadata("Name", "all_img")]
    [ExportMetadata("ExecutableType", EExecutableType.LOC)]
    [ExportMetadata("Executable", "")]
    [ExportMetadata("InstallName", "")]
    [ExportMetadata("MinExecutableVersion", "1.0.1.0", IsMultiple = true)]
    [ExportMetadata("MinExecutableVersionGENNECT", "1.0.1.0", IsMultiple = true)]
    [ExportMetadata("ExecutableID", "")]
    [ExportMetadata("Support", "picture_img", IsMultiple = true)]
    [ExportMetadata("Support", "memo_img", IsMultiple = true)]
    [ExportMetadata("Support", "general_img", IsMultiple = true)]
    [ExportMetadata("Support", "logging_img", IsMultiple = true)]
    [ExportMetadata("Support", "battery_img", IsMultiple = true)]
    [ExportMetadata("Support", "waveform_img", IsMultiple = true)]
    public class PViewerImageAll : IPViewer
    {
        /// <summary>使用可能フラグ</summary>
        private bool mValid = true;

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public PViewerImageAll()
        {
        }

        /// <summary>
        /// 使用可否
        /// </summary>
        public bool Valid
        {
            // Starts true; the host may clear it to disable the viewer.
            set { mValid = value; }
            get { return mValid; }
        }

        /// <summary>
        /// ビューア実行
        /// </summary>
        /// <param name="_file_common_header">ヘッダ情報列を格納したJSONファイルのフルパス</param>
        /// <param name="_data_store">取得したデータを格納した、保存先フォルダのフルパス</param>
        /// <param name="_exe_path">View実行時に相手アプリ(EXE)起動が必要な場合のEXEのフルパス</param>
        /// <param name="_common_opt">共通オプションパラメータ</param>
        public void RunViewer(string _file_common_header, string _data_store, string _exe_path, PCommonOpt _common_opt)
        {
            try
            {
                // JSON 文字列
                String text;

                // JSONファイル読み込み
                using (StreamReader sr = new StreamReader(_file_common_header, Encoding.UTF8))
                {
                    // The whole file is read, and the reader closed, before any parsing begins.
                    text = sr.ReadToEnd();
                }

                // CommonHeaderのリストにデシリアライズ
                List<CommonHeader> lcHeader = JsonSerializer.Deserialize<List<CommonHeader>>(text);

                // 画像のみ
                foreach (CommonHeader chTemp in lcHeader)
                {
                    string strImageFilePath = "";
                    // The data group is derived from the header's Type. Entries for which
                    // GetDataFileList returns false are skipped without any message.
                    if(CommonHeaderUtility.GetDataFileList(CommonHeaderUtility.GetDataGroup(chTemp.Type), chTemp.Folder, out _, out List<string> lstDataFile))
                    {
                        // Only the first listed file is opened, even when the folder yields
                        // several.
                        strImageFilePath = lstDataFile[0];

                        // 画像ファイルを既定のソフトウェアで開く
                        System.Diagnostics.Process.Start(strImageFilePath);
                    }
                }

                // 一時ファイル削除：戻り値の確認不要のため未実施
                // _file_common_headerからフォルダ抜き出し、フォルダ削除
                String strFileDel_Folder = CommonUtility.GetFolderPath(_file_common_header);
                // Runs only after every entry has been started. If anything above throws, control
                // jumps to the catch first and the temporary folder is left in place.
                CommonUtility.DeleteFilesDirsNoExcepiton(strFileDel_Folder);
            }
            catch (Exception ex)
            {
                // Errors are shown through MessageHelper rather than thrown, since RunViewer has
                // no return value to report them.
                MessageHelper.ShowMsgError(ex.Message);
            }
        }
    }
}
