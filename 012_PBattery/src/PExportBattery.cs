/*
 * Adapts the host's export contract to BatteryExporter and is registered for .csv output under the
 * name "battery". Both overloads create a fresh exporter per call and map its boolean result to 1
 * for success or 0 for failure.
 */
using System.Collections.Generic;
using System.ComponentModel.Composition;
using BRILAVEL.GENNECT.One.Common.Model;
using PluginContract;

namespace PBattery
{
    /// <summary>
    /// バッテリデータのCSVエクスポート
    /// </summary>
    [InheritedExport(typeof(IPExport))]
    [ExportMetadata("Type", "export")]
    [ExportMetadata("Name", "battery")]
    [ExportMetadata("Extensions", ".csv", IsMultiple = true)]
    [ExportMetadata("ExtensionsEx", "", IsMultiple = true)]
    public class PExportBattery : IPExport
    {
        private bool mValid = true;

        public bool Valid
        {
            get { return mValid; }
            set { mValid = value; }
        }

        /// <summary>単体エクスポート</summary>
        public int RunExport(CommonHeader _common_header, string _target_file, PCommonOpt _common_opt, out PMessagePlugin _message)
        {
            BatteryExporter exporter = new BatteryExporter();
            return exporter.Export(_target_file, _common_header, _common_opt, out _message) ? 1 : 0;
        }

        /// <summary>複数エクスポート (フォルダへ)</summary>
        public int RunExport(List<CommonHeader> _list_common_header, string _target_folder, PCommonOpt _common_opt, out List<PMessagePlugin> _list_message)
        {
            // The list is created before the call so that the exporter can append to it by ref,
            // and the caller gets a non-null list even when the exporter reports failure.
            _list_message = new List<PMessagePlugin>();
            BatteryExporter exporter = new BatteryExporter();
            return exporter.Export(_target_folder, _list_common_header, _common_opt, ref _list_message) ? 1 : 0;
        }
    }
}
