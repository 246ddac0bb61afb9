/*
 * MEF-exported logging exporter, registered under the "export" type and "logging" name with a
 * ".csv" extension. Both RunExport overloads create a fresh LoggingExporter, hand it the target
 * file or folder, and return 1 on success or 0 on failure. Messages come back from the exporter
 * through the out parameter.
 */
using PluginContract;
using System;
using System.Collections.Generic;
using System.ComponentModel.Composition;
using PLogging.Helper;
using PluginContract.Helper;
using PluginContract.Resources;
using BRILAVEL.GENNECT.One.Common.Model;

namespace PLogging
{
    [InheritedExport(typeof(IPExport))]
    [ExportMetadata("Type", "export")]
    [ExportMetadata("Name", "logging")]
    [ExportMetadata("Extensions", ".csv", IsMultiple = true)]
    [ExportMetadata("ExtensionsEx", "", IsMultiple = true)]
    public class PExportLogging : IPExport
    {
        /// <summary>
        /// Backs the Valid property, starts true, and is not read anywhere else in this class.
        /// </summary>
        private bool mValid = true;

        #region IPExport Members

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

        public int RunExport(CommonHeader _common_header, string _target_file, PCommonOpt _common_opt, out PMessagePlugin _message)
        {
            int ret = 0;
            _message = null;

            LoggingExporter exporter = new LoggingExporter();

            bool is_ok = exporter.Export(_target_file, _common_header, _common_opt, out _message);

            if (!is_ok)
            {
                return ret;
            }

            ret = 1;

            return ret;
        }

        public int RunExport(List<CommonHeader> _list_common_header, string _target_folder, PCommonOpt _common_opt, out List<PMessagePlugin> _list_message)
        {
            int ret = 0;

            // The message list is created before the export, so callers get a non-null list even
            // on failure.
            _list_message = new List<PMessagePlugin>();
            
            LoggingExporter exporter = new LoggingExporter();

            bool is_ok = exporter.Export(_target_folder, _list_common_header, _common_opt, ref _list_message);

            if (!is_ok)
            {
                return ret;
            }

            ret = 1;

            return ret;
        }

        #endregion
    }
}
