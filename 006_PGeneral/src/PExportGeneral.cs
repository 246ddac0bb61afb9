/*
 * Exposes general-data export to the plugin host through MEF: the attributes register this class,
 * and any subclass, as an IPExport named "general" for .csv files. Both RunExport overloads create
 * a fresh GeneralExporter per call, delegate the work to it, and translate its bool into 1 for
 * success and 0 for failure.
 */
using BRILAVEL.GENNECT.One.Common.Model;
using PluginContract;
using System.Collections.Generic;
using System.ComponentModel.Composition;

namespace PGeneral
{
    /// <summary>
    /// エクスポート
    /// </summary>
    [InheritedExport(typeof(IPExport))]
    [ExportMetadata("Type", "export")]
    [ExportMetadata("Name", "general")]
    [ExportMetadata("Extensions", ".csv", IsMultiple = true)]
    [ExportMetadata("ExtensionsEx", "", IsMultiple = true)]
    public class PExportGeneral : IPExport
    {

        // 有効なプラグインのみインポートします
        private bool mValid = true;

        /// <summary>
        /// プロパティ:Valid
        /// </summary>
        public bool Valid
        {
            get
            {
                return mValid;
            }
            set
            {
                mValid = value;
            }
        }

        /// <summary>
        /// 単体エクスポート
        /// </summary>
        /// <param name="_common_header"></param>
        /// <param name="_target_file"></param>
        /// <param name="_common_opt"></param>
        /// <param name="_message"></param>
        /// <returns></returns>
        public int RunExport(CommonHeader _common_header, string _target_file, PCommonOpt _common_opt, out PMessagePlugin _message)
        {
            int result = 0;
            // _message is cleared first, then overwritten by the exporter's own out value.
            _message = null;
            
            GeneralExporter exporter = new GeneralExporter();
            if (!exporter.Export(_target_file, _common_header, _common_opt, out _message))
            {               
                return result;
            }
            result = 1;
            return result;

        }

        /// <summary>
        /// 複数エクスポート
        /// </summary>
        /// <param name="list_common_header"></param>
        /// <param name="target_folder"></param>
        /// <param name="_common_opt"></param>
        /// <param name="_list_message"></param>
        /// <returns></returns>
        public int RunExport(List<CommonHeader> list_common_header, string target_folder, PCommonOpt _common_opt, out List<PMessagePlugin> _list_message)
        {
            int result = 0;
            // The list is created before the call, so the exporter receives a list it can fill;
            // because it is passed by ref, the exporter may also replace it.
            _list_message = new List<PMessagePlugin>();

            GeneralExporter exporter = new GeneralExporter();
            if (!exporter.Export(target_folder, list_common_header, _common_opt, ref _list_message))
            {
                return result;
            }
            result = 1;

            return result;
        }

    }
}
