/*
 * A MEF-exported import plug-in that only does real work for LAN-connected instruments. The file
 * and folder overloads return 0 with empty lists. The LAN overload sets the language and builds a
 * new folder path under the data store. It then shows FrmCommandImport modally and returns 1 with
 * the dialog's headers only when the dialog reports Success.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel.Composition;
using BRILAVEL.GENNECT.One.Common.Model;
using PluginContract;

namespace PPQ3100Importer
{
    /// <summary>
    /// PQ3100のインポート: LAN接続の機器のSDカード・内部メモリから計測フォルダをデータストアに取り込む (取込画面)
    /// </summary>
    [InheritedExport(typeof(IPImport))]
    [ExportMetadata("Type", "import")]
    [ExportMetadata("Name", "PQ3100")]
    [ExportMetadata("DvInterfaces", EPluginInterface.LAN, IsMultiple = true)]
    public class PImportPQ3100 : IPImport
    {
        /// <summary>
        /// Valid is a plain stored flag that starts true. Nothing here reads it.
        /// </summary>
        private bool mValid = true;

        public bool Valid
        {
            get { return mValid; }
            set { mValid = value; }
        }

        /// <summary>
        /// The only entry is LAN, which lists "PQ3100" as its supported device. The setter can
        /// replace the whole table.
        /// </summary>
        private Dictionary<EPluginInterface, List<InterfaceInfoBase>> mInterfaceDevice = new Dictionary<EPluginInterface, List<InterfaceInfoBase>>
        {
            { EPluginInterface.LAN, new List<InterfaceInfoBase> { new InterfaceInfoBase { SupportDevicve = new List<string> { "PQ3100" } } } },
        };

        public Dictionary<EPluginInterface, List<InterfaceInfoBase>> InterfaceDevice
        {
            get { return mInterfaceDevice; }
            set { mInterfaceDevice = value; }
        }

        /// <summary>ファイルからのインポートは無い</summary>
        public int RunImport(string _file_path, string _data_store, PCommonOpt _common_opt, out List<CommonHeader> _common_header_list, out List<PMessagePlugin> _message_list)
        {
            // Both out lists are set to empty lists, so callers can enumerate them. The 0 return
            // means nothing was imported.
            _common_header_list = new List<CommonHeader>();
            _message_list = new List<PMessagePlugin>();
            return 0;
        }

        /// <summary>フォルダからのインポートは無い</summary>
        public int RunImportFolder(string _folder_path, string _data_store, PCommonOpt _common_opt, out List<CommonHeader> _common_header_list, out List<PMessagePlugin> _message_list)
        {
            _common_header_list = new List<CommonHeader>();
            _message_list = new List<PMessagePlugin>();
            return 0;
        }

        /// <summary>
        /// LAN接続の機器から取り込む: &lt;データストア&gt;\&lt;GUID&gt; に取込画面がダウンロードし、そのヘッダを返す
        /// </summary>
        public int RunImport(EPluginInterface _comm_interface, object _comm_obj, string _data_store, PCommonOpt _common_opt, out List<CommonHeader> _common_header_list)
        {
            // The out list is assigned first, so it is already set on every early return below.
            _common_header_list = new List<CommonHeader>();
            CommInfoLan lan = _comm_obj as CommInfoLan;
            // The `as` cast gives null for any other object type, so a wrong interface or a
            // non-LAN object both return 0 without showing a dialog.
            if (_comm_interface != EPluginInterface.LAN || lan == null) { return 0; }

            PQ3100Util.SetLang(_common_opt.Lang);
            // Each call gets a new GUID, so each import targets its own subfolder of the data
            // store. The path is only built here and handed to the dialog.
            string folder = _data_store + "\\" + Guid.NewGuid().ToString();
            using (FrmCommandImport frm = new FrmCommandImport(lan.Ip, lan.Port, folder, _common_opt))
            {
                // ShowDialog blocks until the dialog closes, so Result is read after the user
                // finishes. The using block disposes the form afterwards.
                frm.ShowDialog();
                ImportResult result = frm.Result;
                // Any result other than Success returns 0, and the out list stays empty.
                if (result.Result != EResult.Success) { return 0; }
                _common_header_list = result.CommonHeaderList;
            }
            return 1;
        }
    }
}
