/*
 * Exports picture_img data as image files. MEF discovers the class as an IPExport with Type
 * export, Name picture_img and five image extensions. Both RunExport overloads delegate to a fresh
 * ImageExporter and pass it the same picture_img name. Each overload maps the exporter's boolean
 * to 1 for success or 0 for failure and passes back whatever messages the exporter produced.
 */
using System.Collections.Generic;
using System.ComponentModel.Composition;

using System.Drawing.Imaging;

using BRILAVEL.GENNECT.One.Common.Model;

using PluginContract;

namespace PImage
{
    /// <summary>
    /// エクスポート機能：画像（写真）
    /// • 画像エクスポート
    ///   • bmp, jpg(jpeg), png
    ///   • スケールバー付き画像のエクスポートができていること（原寸大のエクスポートもできていること）
    /// </summary>
    [InheritedExport(typeof(IPExport))]
    [ExportMetadata("Type", "export")]
    [ExportMetadata("Name", "picture_img")]
    [ExportMetadata("Extensions", ".jpg", IsMultiple = true)]
    [ExportMetadata("Extensions", ".jpeg", IsMultiple = true)]
    [ExportMetadata("Extensions", ".png", IsMultiple = true)]
    [ExportMetadata("Extensions", ".gif", IsMultiple = true)]
    [ExportMetadata("Extensions", ".bmp", IsMultiple = true)]
    [ExportMetadata("ExtensionsEx", "", IsMultiple = true)]
    public class PExportImagePicture : IPExport
    {
        /// <summary>使用可能フラグ</summary>
        private bool mValid = true;

        /// <summary>
        /// 使用可否
        /// </summary>
        public bool Valid
        {
            // Starts true; the host may clear it to disable this exporter.
            get { return mValid; }
            set { mValid = value; }
        }

        /// <summary>
        /// エクスポート
        /// </summary>
        /// <param name="_common_header">出力するヘッダ情報</param>
        /// <param name="_target_file">エクスポートファイル</param>
        /// <param name="_common_opt">外部共通オプションパラメータ</param>
        /// <param name="_message">エラーコードに対応して表示させるメッセージ</param>
        /// <returns>成功：1, 失敗：0</returns>
        public int RunExport(CommonHeader _common_header, string _target_file, PCommonOpt _common_opt, out PMessagePlugin _message)
        {
            // Stays 0 unless Export reports success.
            int iRet = 0;
            // An out parameter must be set on every path; Export assigns it again through its own
            // out argument.
            _message = null;

            // A new exporter is made per call, and this class carries no state between exports.
            ImageExporter imgExport = new ImageExporter();
            // This is the single-file path into _target_file. On false, 0 is returned with the
            // message Export set.
            if (!imgExport.Export(_target_file, _common_header
                , out _message, "picture_img"))
            {
                return iRet;
            }
            iRet = 1;
            return iRet;
        }

        /// <summary>
        /// エクスポート：複数エクスポート可能で、対応している場合オーバーライド、複数エクスポート不可の場合は、RunExport(,,,)を呼び出すこと
        /// </summary>
        /// <param name="_list_common_header">出力する複数ヘッダ情報</param>
        /// <param name="_target_folder">エクスポート先フォルダ</param>
        /// <param name="_common_opt">外部共通オプションパラメータ</param>
        /// <param name="_list_message">エラーコードに対応して表示させる複数メッセージ</param>
        /// <returns>成功：1, 失敗：0</returns>
        public int RunExport(List<CommonHeader> _list_common_header, string _target_folder, PCommonOpt _common_opt, out List<PMessagePlugin> _list_message)
        {
            int iRet = 0;
            // Created before the call so it is never null. Export receives it by ref and may
            // append to it, so on failure it holds whatever Export added.
            _list_message = new List<PMessagePlugin>();

            ImageExporter imgExport = new ImageExporter();
            // The whole header list goes through one call, so a single false from Export makes the
            // batch return 0.
            if (!imgExport.Export(_target_folder, _list_common_header, ref _list_message
                , "picture_img"))
            {
                return iRet;
            }
            // Reached only when Export returned true.
            iRet = 1;
            return iRet;
        }
    }
}
