/*
 * MEF-exported viewer entry point for logging data and several image content types. RunViewer
 * starts a separate viewer executable next to the plugin assembly and passes it the common header
 * file path and language on the command line.
 */
using PluginContract;
using PLogging.Helper;
using System;
using System.ComponentModel.Composition;
using System.Diagnostics;
using System.Windows.Forms;

namespace PLogging
{
    /// <summary>
    /// The Support entries list the content types this viewer accepts. They match the "logging"
    /// type and "_img" suffix that PLoggingHelper.IsAcceptableFormat accepts.
    /// </summary>
    [InheritedExport(typeof(IPViewer))]
    [ExportMetadata("Type", "viewer")]
    [ExportMetadata("Name", "logging")]
    [ExportMetadata("ExecutableType", EExecutableType.EXE_WINAPP)]
    [ExportMetadata("Executable", "PLoggingViewer.exe")]
    [ExportMetadata("InstallName", "")]
    [ExportMetadata("MinExecutableVersion", "1.0.1.0", IsMultiple = true)]
    [ExportMetadata("MinExecutableVersionGENNECT", "1.0.1.0", IsMultiple = true)]
    [ExportMetadata("ExecutableID", "644B9358-36C2-4737-979A-08026AC47F9A")]
    [ExportMetadata("Support", "logging", IsMultiple = true)]
    [ExportMetadata("Support", "picture_img", IsMultiple = true)]
    [ExportMetadata("Support", "memo_img", IsMultiple = true)]
    [ExportMetadata("Support", "waveform_img", IsMultiple = true)]
    [ExportMetadata("Support", "general_img", IsMultiple = true)]
    [ExportMetadata("Support", "logging_img", IsMultiple = true)]
    [ExportMetadata("Support", "battery_img", IsMultiple = true)]
    public class PViewerLogging : IPViewer
    {
        /// <summary>
        /// Backs the Valid property, starts true, and is not read elsewhere in this class.
        /// </summary>
        private bool mValid = true;
        #region IPViewer Members

        /// <summary>
        /// Runs the viewer.
        /// </summary>
        /// <param name="_file_common_header">The _file_common_header.</param>
        /// <param name="_data_store">The _data_store.</param>
        /// <param name="_exe_path">The _exe_path.</param>
        /// <param name="_common_opt">The _common_opt.</param>
        public void RunViewer(string _file_common_header, string _data_store, string _exe_path, PCommonOpt _common_opt)
        {
            try
            {
                // Arguments are the fixed mode token "ipcsrv_dataviewer", the header file path and
                // the language code. Each is wrapped in double quotes so paths with spaces stay
                // single arguments.
                string args = string.Format("\"{0}\" \"{1}\" \"{2}\"", "ipcsrv_dataviewer", _file_common_header, _common_opt.Lang);

                // _exe_path is treated as a file name and combined with the plugin assembly's
                // directory, so the viewer must sit beside this DLL.
                string exe_file = PLoggingHelper.GetViewerExePath(_exe_path);
                Process.Start(exe_file, args);
            }
            catch (Exception e)
            {
                // Failures such as a missing executable are shown in a message box instead of
                // propagating to the host.
                MessageBox.Show(e.Message);
            }
        }

        /// <summary>
        /// Gets or sets a value indicating whether <see cref="IPViewer"/> is valid.
        /// </summary>
        /// <value>
        ///   <c>true</c> if valid; otherwise, <c>false</c>.
        /// </value>
        public bool Valid
        {
            set
            {
                mValid = value;
            }

            get
            {
                return mValid;
            }
        }

        #endregion
    }
}
