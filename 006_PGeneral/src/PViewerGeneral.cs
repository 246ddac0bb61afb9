/*
 * Exports a MEF viewer plugin whose only work is to launch a separate viewer executable. The
 * attributes declare the executable name, its ID, minimum versions and the content types it
 * supports. RunViewer builds a quoted argument string, resolves the executable path through
 * PGeneralHelper and starts the process.
 */
using PGeneral.Helper;
using PluginContract;
using System;
using System.ComponentModel.Composition;
using System.Diagnostics;
using System.Windows.Forms;

namespace PGeneral
{
    [InheritedExport(typeof(IPViewer))]
    [ExportMetadata("Type", "viewer")]
    [ExportMetadata("Name", "general")]
    [ExportMetadata("ExecutableType", EExecutableType.Exe)]
    [ExportMetadata("Executable", "PGeneralViewer.exe")]
    [ExportMetadata("InstallName", "")]
    [ExportMetadata("MinExecutableVersion", "1.0.1.0", IsMultiple = true)]
    [ExportMetadata("MinExecutableVersionGENNECT", "1.0.1.0", IsMultiple = true)]
    [ExportMetadata("ExecutableID", "6553AD28-BBB0-4290-9055-3CDDAD01F0AE")]
    [ExportMetadata("Support", "general", IsMultiple = true)]
    [ExportMetadata("Support", "picture_img", IsMultiple = true)]
    [ExportMetadata("Support", "memo_img", IsMultiple = true)]
    [ExportMetadata("Support", "waveform_img", IsMultiple = true)]
    [ExportMetadata("Support", "general_img", IsMultiple = true)]
    [ExportMetadata("Support", "logging_img", IsMultiple = true)]
    [ExportMetadata("Support", "battery_img", IsMultiple = true)]
    public class PViewerGeneral : IPViewer
    {
        private bool mValid = true;
        /// <summary>
        /// 有効性
        /// </summary>
        public bool Valid
        {
            get { return mValid; }
            set { mValid = value; }
        }


        public void RunViewer(string _file_common_header, string _data_store, string _exe_path, PCommonOpt _common_opt)
        {

            try
            {
                // 第1引数：サブコマンド名，第2引数以降はプラグイン用引数
                string subCmdLine = string.Format("\"{0}\" \"{1}\"  \"{2}\"", "ipcsrv_dataviewer", _file_common_header, _common_opt.Lang);
                string viewerExePath = PGeneralHelper.GetViewerExePath(_exe_path);
                // Process.Start returns without waiting for the viewer to exit. Any failure is
                // shown in a message box instead of reaching the caller.
                Process.Start(viewerExePath, subCmdLine);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message);
            }
        }
    }
}
