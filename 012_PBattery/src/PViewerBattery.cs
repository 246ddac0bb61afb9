/*
 * Launches the external battery viewer executable for a chosen common-header file and is
 * registered under the name "battery" with the support tags "battery" and "battery_img". The
 * executable path is derived from the host's exe path by BatteryIOHelper. Any failure to start the
 * process is shown in a message box instead of being thrown back to the host.
 */
using System;
using System.ComponentModel.Composition;
using System.Diagnostics;
using System.Windows.Forms;
using PluginContract;

namespace PBattery
{
    /// <summary>
    /// バッテリビューワ (PBatteryViewer.exe) の起動
    /// </summary>
    [InheritedExport(typeof(IPViewer))]
    [ExportMetadata("Type", "viewer")]
    [ExportMetadata("Name", "battery")]
    [ExportMetadata("ExecutableType", EExecutableType.Exe)]
    [ExportMetadata("Executable", "PBatteryViewer.exe")]
    [ExportMetadata("InstallName", "")]
    [ExportMetadata("MinExecutableVersion", "1.0.1.0", IsMultiple = true)]
    [ExportMetadata("MinExecutableVersionGENNECT", "1.0.1.0", IsMultiple = true)]
    [ExportMetadata("ExecutableID", "")]
    [ExportMetadata("Support", "battery", IsMultiple = true)]
    [ExportMetadata("Support", "battery_img", IsMultiple = true)]
    public class PViewerBattery : IPViewer
    {
        private bool mValid = true;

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
                string subCmdLine = string.Format("\"{0}\" \"{1}\" \"{2}\"", "ipcsrv_dataviewer", _file_common_header, _common_opt.Lang);
                string viewerExePath = BatteryIOHelper.GetViewerExePath(_exe_path);
                Process.Start(viewerExePath, subCmdLine);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message);
            }
        }
    }
}
