/*
 * Imports one image file into the data store. RunImport checks the source path, the store folder
 * and the extension. It then creates a folder named by a new GUID under the store, copies the file
 * into it under a date-based name, and returns a CommonHeader of type picture_img that describes
 * it. The return value is a file count: 0 when a check fails, 1 on success, and -1 when an
 * exception occurs, in which case the exception text is added to _message_list. The folder and
 * device-port variants return 0 without importing anything.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel.Composition;
using System.IO;

using BRILAVEL.GENNECT.One.Common.Model;
using BRILAVEL.GENNECT.One.Common.Utilities;
using PImage.Helper;
using PluginContract;

namespace PImage
{
    /// <summary>
    /// 取込機能：画像
    /// • 画像取込
    ///   • 画像ファイルを指定して取り込んだ際、エンジンが準拠するJSON形式に変換しイメージが1件追加されたこと
    ///     • 格納フォルダがUUID（フルスペルの文字構成と同様）で作成されていること
    ///     • 格納フォルダ配下に取込んだ画像が存在すること
    ///     • プレビュー表示可能なファイル形式でプレビューウィンドウの表示が成功すること
    ///     • エクスポートが可能（エクスポートによる画像のメール送付でやる必要はありませんが、プログラム的にエクスポートが出来ている状態にしてください）
    ///   • 画像取込にて取込めない画像データをNGデータとし、その画像データが取り込め無いこと
    ///     • bmpファイル以外にjpgファイルやpngファイルを変換して置く
    ///     • テキストデータを置く
    ///   • .jpg, .jpeg, .png ＋ エクスポートプロパティ，エクスポートした個数
    ///     • エクスポートされるファイル拡張子は変わらない
    /// </summary>
    [InheritedExport(typeof(IPImport))]
    [ExportMetadata("Type", "import")]
    [ExportMetadata("Name", "all_image")]
    [ExportMetadata("Extensions", ".jpg", IsMultiple = true)]
    [ExportMetadata("Extensions", ".jpeg", IsMultiple = true)]
    [ExportMetadata("Extensions", ".png", IsMultiple = true)]
    [ExportMetadata("Extensions", ".gif", IsMultiple = true)]
    [ExportMetadata("Extensions", ".bmp", IsMultiple = true)]
    [ExportMetadata("DvInterfaces", EPluginInterface.USB, IsMultiple = true)]
    public class PImportImageAll : IPImport
    {
        /// <summary>使用可能フラグ</summary>
        private bool mValid = true;

        /// <summary>プラグインが他プラグインとI/FするI/F情報</summary>
        private Dictionary<EPluginInterface, List<InterfaceInfoBase>> mInterfaceDevice = new Dictionary<EPluginInterface, List<InterfaceInfoBase>>();

        /// <summary>
        /// プラグインが他プラグインとI/FするIF情報。設計書「プラグイン独自I/F」の部位
        /// </summary>
        public Dictionary<EPluginInterface, List<InterfaceInfoBase>> InterfaceDevice
        {
            // The getter returns the live map, which starts empty; the setter replaces it with the
            // caller's own map instance.
            get { return mInterfaceDevice; }
            set { mInterfaceDevice = value; }
        }

        /// <summary>
        /// 使用可否
        /// </summary>
        public bool Valid
        {
            get { return mValid; }
            set { mValid = value; }
        }

        /// <summary>
        /// 取込実行
        /// </summary>
        /// <param name="_file_path">取込ファイルパス。ディレクトリインポート時は無効になる</param>
        /// <param name="_data_store">取得したデータ格納先。フォルダ名は変更してよい</param>
        /// <param name="_common_opt">共通オプション設定</param>
        /// <param name="_common_header_list">Importから戻される_data_storeに格納されたCommonHeaderリスト</param>
        /// <param name="_message_list">エラーコードに対応して表示させるメッセージ（選択ファイルが全てインポート対象でない時はエラーを返却</param>
        /// <returns>Import出来たファイル件数　(-1:メイン処理で異常発生、0:インポート可能なファイルが存在しない、1以上：インポートしたファイル数）</returns>
        public int RunImport(String _file_path, String _data_store, PCommonOpt _common_opt, out List<CommonHeader> _common_header_list, out List<PMessagePlugin> _message_list)
        {
            // Both out lists are created before any check, so this overload never hands back null
            // lists.
            int iRetAll = 0;
            _common_header_list = new List<CommonHeader>();
            _message_list = new List<PMessagePlugin>();

            //各種チェック
            if (String.IsNullOrEmpty(_file_path))
            {
                // A null or empty path is rejected silently: the result is 0 and no message is
                // added.
                iRetAll = 0;
                return iRetAll;
            }
            if (!File.Exists(_file_path))
            {
                // A missing source file is likewise reported only as 0, with no message.
                iRetAll = 0;
                return iRetAll;
            }
            if (!Directory.Exists(_data_store))
            {
                // The store folder must already exist; this method creates only the GUID subfolder
                // inside it.
                iRetAll = 0;
                return iRetAll;
            }

            //画像ファイル以外のプラグイン対象拡張子を弾く
            string strTempExt = Path.GetExtension(_file_path);

            //拡張子が対象外
            if (!PImageHelper.GetImageType(strTempExt, out _))
            {
                // Only the boolean from GetImageType is used here; the image-type result is
                // discarded. The extension keeps its original case, so ".PNG" stays ".PNG" in the
                // stored name.
                iRetAll = 0;
                return iRetAll;
            }

            // Folder creation, the permission call and the copy can all throw; the catch turns any
            // such failure into -1 plus one error message.
            try
            {
                //格納フォルダAとしてUUIDの文字列をリストに格納
                string strStoreFolder = Guid.NewGuid().ToString();

                //取込ファイル名に関する情報作成
                DateTime dtTemp = DateTime.Now;
                // The stored name is the date string, an underscore, the fixed text picture_img,
                // then the source extension. For example, a source photo.jpg is stored under a
                // name ending in _picture_img.jpg, and the original base name is not kept.
                // Datetime, Date and Time below all come from the same dtTemp, so they match this
                // name.
                String strTempFileName = String.Format("{0}_{1}{2}", CommonUtility.GetSimpleDateTimeString(dtTemp), "picture_img", strTempExt);

                //CommonHeader作成
                CommonHeader chTemp = new CommonHeader
                {
                    Additional = new List<string>(),
                    Check = false,
                    CoFolders = new List<string>(),
                    Comment = "",
                    DataGroupDB = (int)EDataGroupDB.Default,
                    Datetime = CommonUtility.GetDateTimeString(dtTemp),
                    Folder = strStoreFolder,
                    Date = CommonUtility.GetYYYYMMDD(dtTemp),
                    Time = CommonUtility.GetHHMMSS(dtTemp),
                    Title = "",
                    Type = "picture_img",
                    Uuid = Guid.NewGuid().ToString(),
                    Gps = new List<string>(),
                    GroupPath = "",
                    Model = new List<string>(),
                    Serial = new List<string>(),
                    Instrument = new List<string>(),
                    Tag = new List<string>()
                };
                // The header is added before the folder and copy steps, so if either throws, the
                // list still holds it while the return is -1; check the return value first. Folder
                // and Uuid come from two separate GUIDs, so the folder name is not the header's
                // Uuid.
                _common_header_list.Add(chTemp);


                //格納フォルダ取得
                string strFolder = Path.Combine(_data_store, strStoreFolder);

                //フォルダ作成
                Directory.CreateDirectory(strFolder);
                // Runs once the folder exists and before anything is copied into it.
                GennectOneUtility.SetFullControl2Directory(strFolder);

                //ファイルコピー
                String strStoreFile = Path.Combine(strFolder, strTempFileName);
                // The target sits in a folder just created under a new GUID, so no earlier file is
                // there for this no-overwrite copy to collide with.
                File.Copy(_file_path, strStoreFile);

                // Only one file is handled per call, so success is always exactly 1.
                iRetAll = 1;
            }
            catch (Exception ex)
            {
                iRetAll = -1;
                // The exception text becomes the message, and PImage is given as its source.
                PMessagePlugin mesNew = new PMessagePlugin(EPMessageType.MESSAGE_PLUGIN_ERROR, "PImage",
                    ex.Message);
                _message_list.Add(mesNew);
            }

            return iRetAll;
        }

        /// <summary>
        /// 取込実行＋ディレクトリインポート
        /// </summary>
        /// <param name="_folder_path">取り込みたいフォルダパス。省略の場合RunImportと同じになる</param>
        /// <param name="_data_store">取得したデータ格納先。フォルダ名は変更してよい</param>
        /// <param name="_common_opt">共通オプション設定</param>
        /// <param name="_common_header_list">Importから戻される_data_storeに格納されたCommonHeaderリスト</param>
        /// <param name="_message_list">エラーコードに対応して表示させるメッセージ（選択ファイルが全てインポート対象でない時はエラーを返却</param>
        /// <returns>Import出来たファイル件数　(-1:メイン処理で異常発生、0:インポート可能なファイルが存在しない、1以上：インポートしたファイル数）</returns>
        public int RunImportFolder(string _folder_path, string _data_store, PCommonOpt _common_opt, out List<CommonHeader> _common_header_list, out List<PMessagePlugin> _message_list)
        {
            // Does no work: it returns 0 and sets both output lists to null, so unlike RunImport,
            // callers get null lists here.
            int iRetAll = 0;
            _common_header_list = null;
            _message_list = null;

            return iRetAll;
        }

        /// <summary>
        /// 通信デバイスポートからの取込実行＋ディレクトリインポート：MESSAGEINTERFACE.ExportMetadataDvInterfacesがDI_DEVPORTの時に必須実装
        /// </summary>
        /// <param name="_comm_interface">通信種別（シリアル、USBが渡される)</param>
        /// <param name="_comm_obj">通信時に渡したい引数</param>
        /// <param name="_data_store">取得したデータ格納先。フォルダ名は変更してよい</param>
        /// <param name="_common_opt">共通オプション設定</param>
        /// <param name="_common_header_list">Importから戻される_data_storeに格納されたCommonHeaderリスト</param>
        /// <returns>Import出来たファイル件数　(-1:メイン処理で異常発生、0:インポート可能なファイルが存在しない、1以上：インポートしたファイル数）</returns>
        public int RunImport(EPluginInterface _comm_interface, object _comm_obj, string _data_store, PCommonOpt _common_opt, out List<CommonHeader> _common_header_list)
        {
            // Returns 0 with a null header list, whatever interface or object is passed.
            int iRetAll = 0;
            _common_header_list = null;

            return iRetAll;
        }
    }
}
