/*
 * Plugs a PDF export into a host that finds IPExport parts through MEF export metadata. Both
 * RunExport overloads build a fresh PdfExporter and pass it the target and header data with the
 * format name "pdf". They turn its bool result into 1 for success or 0 for failure. The single
 * overload passes one header with a target file, and the list overload passes many headers with a
 * target folder.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel.Composition;
using BRILAVEL.GENNECT.One.Common.Model;
using PluginContract;

namespace PPDF
{
    /// <summary>
    /// Pdf プラグイン
    /// </summary>
    [InheritedExport(typeof(IPExport))]
    [ExportMetadata("Type", "export")]
    [ExportMetadata("Name", "pdf")]
    [ExportMetadata("Extensions", ".pdf", IsMultiple = true)]
    [ExportMetadata("ExtensionsEx", "", IsMultiple = true)]
    public class PExportPdf : IPExport
    {
        /// <summary>
        /// Starts true, and the host can switch it through Valid.
        /// </summary>
        private Boolean mValid = true;
        /// <summary>
        /// Pluginが有効かどうかを返します。
        /// </summary>
        public Boolean Valid
        {
            get { return mValid; }
            set { this.mValid = value; }
        }

        /// <summary>
        /// 指定データから PDF　生成
        /// </summary>
        /// <param name="_common_header"></param>
        /// <param name="_target_file"></param>
        /// <param name="_common_opt"></param>
        /// <param name="_message"></param>
        /// <returns></returns>
        public int RunExport(CommonHeader _common_header, String _target_file, PluginContract.PCommonOpt _common_opt, out PMessagePlugin _message)
        {
            int result = 0;
            // Cleared before the call, then assigned again by Export through its out parameter, so
            // the caller gets whatever Export leaves there.
            _message = null;
            PdfExporter exporter = new PdfExporter();
            // Export's bool alone decides the return code, and the message from Export goes back
            // to the caller in both cases.
            bool bRes = exporter.Export(_target_file, _common_header, out _message, "pdf");
            if (bRes == false)
            {
                return result;
            }

            result = 1;
            return result;
        }

        /// <summary>
        /// 指定データからPDF　生成
        /// </summary>
        /// <param name="_list_common_header"></param>
        /// <param name="_target_folder"></param>
        /// <param name="_common_opt"></param>
        /// <param name="_list_message"></param>
        /// <returns></returns>
        public int RunExport(List<CommonHeader> _list_common_header, String _target_folder, PluginContract.PCommonOpt _common_opt, out List<PMessagePlugin> _list_message)
        {
            int result = 0;
            // The list is created here because Export takes it by ref, which needs an assigned
            // variable. The caller receives the list as Export leaves it, whether the export
            // succeeds or not.
            _list_message = new List<PMessagePlugin>();


            PdfExporter exporter = new PdfExporter();
            bool bRes = exporter.Export(_target_folder, _list_common_header, ref _list_message, "pdf");
            if (bRes == false)
            {
                return result;
            }

            // 1 is returned only when Export reports true, and 0 otherwise.
            result = 1;
            return result;
        }
    }
}
