/*
 * Imports battery measurements into the data store from CSV files or from a USB-connected device
 * through an import dialog. For a file, ImportCSV parses it into per-memory-unit Battery objects
 * with matching CommonHeaders. Each unit that has a header is written as JSON under a new GUID
 * folder, and its header is returned. The folder variant runs the file import on each .csv file
 * and merges the results. Return codes are 1 when something was imported, 0 when nothing was, and
 * -1 when an exception stopped a file import.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel.Composition;
using System.IO;
using System.Windows.Forms;
using BRILAVEL.GENNECT.One.Common.Model;
using BRILAVEL.GENNECT.One.Common.Utilities;
using PluginContract;

namespace PBattery
{
    /// <summary>
    /// バッテリデータのインポート: 機器のCSV / PCのCSV (ファイル、フォルダ)、USB接続の機器メモリ
    /// </summary>
    [InheritedExport(typeof(IPImport))]
    [ExportMetadata("Type", "import")]
    [ExportMetadata("Name", "battery")]
    [ExportMetadata("Extensions", ".csv", IsMultiple = true)]
    [ExportMetadata("DvInterfaces", EPluginInterface.File | EPluginInterface.Folder, IsMultiple = true)]
    [ExportMetadata("DvInterfaces", EPluginInterface.USB, IsMultiple = true)]
    public class PImportBattery : IPImport
    {
        private bool mValid = true;

        public bool Valid
        {
            get { return mValid; }
            set { mValid = value; }
        }

        /// <summary>
        /// Advertises the three device names accepted on the USB interface; the setter lets the
        /// host replace the whole map.
        /// </summary>
        private Dictionary<EPluginInterface, List<InterfaceInfoBase>> mInterfaceDevice = new Dictionary<EPluginInterface, List<InterfaceInfoBase>>
        {
            { EPluginInterface.USB, new List<InterfaceInfoBase> { new InterfaceInfoBase { SupportDevicve = new List<string> { "BT3554", "BT3554-01", "3554" } } } },
        };

        public Dictionary<EPluginInterface, List<InterfaceInfoBase>> InterfaceDevice
        {
            get { return mInterfaceDevice; }
            set { mInterfaceDevice = value; }
        }

        /// <summary>
        /// CSVファイルを解析し、メモリユニットごとに &lt;データストア&gt;/&lt;UUID&gt;/&lt;日時&gt;_battery_&lt;ユニット&gt;.json を作る
        /// </summary>
        public int RunImport(string _file_path, string _data_store, PCommonOpt _common_opt, out List<CommonHeader> _common_header_list, out List<PMessagePlugin> _message_list)
        {
            _common_header_list = new List<CommonHeader>();
            _message_list = new List<PMessagePlugin>();
            try
            {
                ImportCSV importer = new ImportCSV();
                // On a parse failure, the importer's own messages come first, followed by a
                // general header-format error that names only the file, not its full path.
                if (!importer.Analyze(_file_path))
                {
                    _message_list.AddRange(importer.Message);
                    _message_list.Add(new PMessagePlugin(EPMessageType.Error, Properties.Resources.Txt_Plugin_Name,
                        Properties.Resources.Msg_Error_Import_InvalidHeaderFormat + " (" + Path.GetFileName(_file_path) + ")"));
                    return 0;
                }
                foreach (KeyValuePair<EMemUnit, Battery> unit in importer.BatteryDictionary)
                {
                    CommonHeader header;
                    // A unit parsed without a matching header is skipped silently and produces
                    // neither a file nor a message.
                    if (!importer.CommonHeaderDictionary.TryGetValue(unit.Key, out header)) { continue; }
                    // A new GUID per unit keeps every unit in its own folder, even though units
                    // from one file may share the same timestamp in their file names.
                    header.Folder = Guid.NewGuid().ToString();
                    string name = string.Format("{0}_battery_{1}.json", CommonUtility.GetSimpleDateTimeString(DateTime.Now), unit.Value.Memory);
                    ImportMemory.WriteBatteryContent(Path.Combine(_data_store, header.Folder, name), unit.Value);
                    _common_header_list.Add(header);
                }
            }
            catch (Exception ex)
            {
                _message_list.Add(new PMessagePlugin(EPMessageType.Error, Properties.Resources.Txt_Plugin_Name, ex.Message));
                return -1;
            }
            // A file that parses but yields no unit with a header counts as nothing imported and
            // returns 0 without adding a message.
            return _common_header_list.Count > 0 ? 1 : 0;
        }

        /// <summary>
        /// フォルダ内のCSVファイルをすべてインポートする
        /// </summary>
        public int RunImportFolder(string _folder_path, string _data_store, PCommonOpt _common_opt, out List<CommonHeader> _common_header_list, out List<PMessagePlugin> _message_list)
        {
            _common_header_list = new List<CommonHeader>();
            _message_list = new List<PMessagePlugin>();
            int result = 0;
            foreach (string file in CommonUtility.GetFiles(_folder_path, ".csv", false))
            {
                List<CommonHeader> headers;
                List<PMessagePlugin> messages;
                int r = RunImport(file, _data_store, _common_opt, out headers, out messages);
                _common_header_list.AddRange(headers);
                _message_list.AddRange(messages);
                // An exception in any file stops the loop and returns -1 at once, but headers from
                // earlier files and that file's messages are still passed back.
                if (r < 0) { return r; }
                // Files returning 0 do not stop the loop, and one success anywhere makes the
                // overall result 1.
                if (r > 0) { result = 1; }
            }
            return result;
        }

        /// <summary>
        /// USB接続の機器からメモリデータを取り込む (取込フォーム)
        /// </summary>
        public int RunImport(EPluginInterface _comm_interface, object _comm_obj, string _data_store, PCommonOpt _common_opt, out List<CommonHeader> _common_header_list)
        {
            _common_header_list = new List<CommonHeader>();
            CommInfoUsb usb = _comm_obj as CommInfoUsb;
            if (_comm_interface != EPluginInterface.USB || usb == null) { return 0; }

            using (FrmBatteryImport frm = new FrmBatteryImport(usb, _data_store, _common_opt))
            {
                frm.ShowDialog();
                // A null Result, or any result other than Success, returns 0 with an empty header
                // list.
                if (frm.Result == null || frm.Result.Result != EImportResult.Success) { return 0; }
                _common_header_list = frm.Result.CommonHeaderList;
            }
            return 1;
        }
    }
}
