/*
 * Opens the logger data listed in a common header file. The class is exported to MEF as IPViewer.
 * RunViewer first locates the logger executable, then reads the header entries and collects MEM
 * and CSV/TXT files from each entry's folder under the data store. It launches the executable once
 * per MEM file and hands each CSV or TXT file to the system to open. Any exception is shown in a
 * message box instead of reaching the host.
 */
using System.Collections.Generic;
using System.ComponentModel.Composition;
using System.Diagnostics;
using System.IO;
using System.Windows.Forms;
using BRILAVEL.GENNECT.One.Common.Model;
using BRILAVEL.GENNECT.One.Common.Utilities;
using PluginContract;
using PLogger;

namespace PLogger
{
    [InheritedExport(typeof(IPViewer)),
    ExportMetadata("Type", "viewer"), 
    ExportMetadata("Name", "Logger"), 
    ExportMetadata("ExecutableType", EExecutableType.GENNECT_ONE),
    ExportMetadata("Executable", @"LoggerApp.exe"),
    ExportMetadata("InstallName", @"BRILAVEL_LoggerUtility_V2_2_0_0"),
    ExportMetadata("MinExecutableVersion", "1.0.0.0", IsMultiple = true),
    ExportMetadata("MinExecutableVersionGENNECT", "1.0.0.0", IsMultiple = true),
    ExportMetadata("ExecutableID", "6999B511-3868－483D－B002－BBE38C27ED4B"),
    ExportMetadata("Support", "Logger", IsMultiple=true)]
    public class PViewerLogger : IPViewer
    {
        public void RunViewer(string _file_common_header, string _data_store, string _exe_path, PCommonOpt _common_opt)
        {
            try
            {
                string app_path = "";
                string file_version = "";
                // If no executable is found, nothing is opened, not even the CSV/TXT files; the
                // user gets a message and the method returns.
                if (!GennectOneUtility.GetLatestExecutable(@"LoggerApp.exe", @"BRILAVEL Logger Utility", @"BRILAVEL", out app_path, out file_version))
                {
                    MessageBox.Show(Properties.Resources.Message_Viewer_Not_Found);
                    return;
                }

                List<CommonHeader> list_common_header = new List<CommonHeader>();
                CommonHeaderUtility.GetHeader(_file_common_header, out list_common_header);
                
                //MEM、CSV、TXTのファイルは、1対1 対応とは限らず、
                //結局list<string>にするしかないですが、一応分けます。
                List<string> list_mem = new List<string>();
                List<string> list_csv = new List<string>();
                foreach (CommonHeader ch in list_common_header)
                {
                    // Each header entry's folder is combined with _data_store. The two lists are
                    // kept apart because MEM files go to the logger executable while CSV/TXT files
                    // go to the system.
                    string file_path = Path.Combine(_data_store, ch.Folder);
                    list_mem.AddRange(CommonUtility.GetFiles(file_path, @".MEM", true));
                    list_csv.AddRange(CommonUtility.GetFiles(file_path, new List<string> { @".CSV", @".TXT" }, true));
                }

                foreach (string mem in list_mem)
                {
                    // The quotes keep a path with spaces as one argument. One process starts per
                    // file, so three MEM files open three instances.
                    string path_all = @"""" + mem + @"""";
                    Process.Start(app_path, path_all);
                }
                foreach (string csv in list_csv)
                {
                    string path_all = @"""" + csv + @"""";
                    Process.Start(path_all);
                }
            }
            catch (System.Exception ex)
            {
                MessageBox.Show(ex.Message);
            }
        }

        /// <summary>
        /// Starts true; the setter lets the host change it.
        /// </summary>
        public bool Valid
        {
            get { return mValid; }
            set { mValid = value; }
        }
        private bool mValid = true;
    }
}
