/*
 * Reads stored measurement memory from a battery-testing instrument over a USB serial link and
 * saves it either as one JSON file per memory unit or as a single export file. Run is the only
 * public entry point and runs on a BackgroundWorker. It connects, identifies the instrument, and
 * opens a memory-transfer session. Then, for each selected unit, it reads an occupancy bitmap,
 * fetches and decodes every occupied entry, and trims trailing empty entries. It closes the
 * session and writes the output. The two instrument types, _BT3554 and _3554, differ in their
 * command strings, record sizes, bitmap polarity and binary record layout, so nearly every step
 * switches on the type taken from CommUsb.Model.
 */
using BRILAVEL.GENNECT.Communication;
using BRILAVEL.GENNECT.One.Common.Model;
using BRILAVEL.GENNECT.One.Common.Utilities;
using BRILAVEL.GENNECT.One.Common.Utilities.Serializer;
using PluginContract;
using PluginContract.Helper;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.IO;
using System.Data;

namespace PBattery
{
    /// <summary>
    /// Holds the settings for one import job; all of them are supplied through the constructor and
    /// then used by Run.
    /// </summary>
    public class ImportMemory
    {
        public EImportType Type { get; set; }

        public PCommonOpt CommonOpt { get; set; }

        /// <summary>
        /// Shared progress state: Run sets Total to the number of entries in Selected, advances Now
        /// once per unit and dNow per entry, and reports GetPercent to Worker.
        /// </summary>
        public GENNECTXHelper.BkArgumentA Arg { get; set; }

        public CommInfoUsb CommUsb { get; set; }

        public BackgroundWorker Worker { get; set; }

        public string Folderpath { get; set; }

        public string Filename { get; set; }

        /// <summary>
        /// Maps each memory unit to whether the user chose it; unchecked units still count toward
        /// progress but are never read.
        /// </summary>
        public Dictionary<EMemUnit, bool> Selected { get; set; }

        /// <summary>
        /// Stores the arguments as they are; no validation happens here, so a null argument only
        /// fails later inside Run.
        /// </summary>
        public ImportMemory(EImportType _type, string _folderpath, string _filename, PCommonOpt _common_opt, Dictionary<EMemUnit, bool> _selected, GENNECTXHelper.BkArgumentA _arg, CommInfoUsb _usb, BackgroundWorker _worker)
        {
            this.Type = _type;
            this.Folderpath = _folderpath;
            this.Filename = _filename;
            this.CommonOpt = _common_opt;
            this.Selected = _selected;
            this.Arg = _arg;
            this.CommUsb = _usb;
            this.Worker = _worker;
        }

        /// <summary>
        /// Returns an ImportResult whose Result starts as Cancel and becomes Failure or Success
        /// along the way. Every exit path, including early returns and exceptions, passes through
        /// the finally block, which ends the memory session and closes the port. Cancellation sets
        /// e.Cancel and leaves Result at Cancel, unless ending the session then fails.
        /// </summary>
        public ImportResult Run(DoWorkEventArgs e)
        {
            // The header and message lists start empty; only the DEV_DB branch fills
            // CommonHeaderList.
            ImportResult result = new ImportResult(this.Type, EImportResult.Cancel, new List<CommonHeader>(), new List<PMessagePlugin>());

            // Keyed by unit name from GetUnitNameSys; later filled with the trimmed copy of each
            // unit.
            Dictionary<string, Battery> units_dictionary = new Dictionary<string, Battery>();

            // The client is created before the try block, so the finally block can always reach
            // it, even if Connect fails.
            HUsbClient client = new HUsbClient(CommUsb.Com, CommUsb.BaudRate);
            bool res = false;
            string str_progress_message = "";
            string str_read_string = "";
            List<byte> bytes = new List<byte>();
            List<byte> read_bytes = new List<byte>();

            IDN idn = null;
            string idn_str = "";
            string facts_unit = "";
            // The total is the count of all units, selected or not, because skipped units also
            // advance Arg.Now.
            Arg.Total = Selected.Count;

            try
            {
                // A failed connect returns Failure, but the finally block still runs and sends the
                // end command on the unopened client; any exception from that is swallowed there.
                if (!client.Connect())
                {
                    result.Result = EImportResult.Failure;
                    return result;
                }

                #region 処理中断

                // Checked once before any traffic so a cancel that arrived before the work started
                // sends nothing to the instrument.
                if (Worker.CancellationPending)
                {
                    e.Cancel = true;
                    return result;
                }

                #endregion //処理中断

                // デバイス情報読み込み
                switch (BatteryConst.GetBatteryInstrumentType(CommUsb.Model))
                {
                    // The _BT3554 type only needs the identity reply, while _3554 also queries the
                    // serial number and the temperature unit setting; each later query is skipped
                    // once one fails.
                    case EBInstrumentType._BT3554:
                        res = client.SendReceive("*IDN?\r\n", out str_read_string, "\r\n", 1, null, 1000, true);
                        break;
                    case EBInstrumentType._3554:
                        res = client.SendReceive("*IDN?\r\n", out str_read_string, "\r\n", 1, null, 1000, true);
                        // The :SERIAL? reply goes into idn_str and replaces the serial parsed from
                        // *IDN? further down.
                        res = res ? client.SendReceive(":SERIAL?\r\n", out idn_str, "\r\n", 1, null, 1000, true) : res;
                        // facts_unit is passed to GetMemoryData_3554, where a reply of exactly "C"
                        // selects unit code 0 and anything else selects 1.
                        res = res ? client.SendReceive(":FACT:SYS:UNIT?\r\n", out facts_unit, "\r\n", 1, null, 1000, true) : res;
                        break;
                    default:
                        res = false;
                        break;
                }



                // Any model other than the two known types also ends here, because the default
                // case leaves res false.
                if (!res)
                {
                    result.Result = EImportResult.Failure;
                    return result;
                }
                // Splits the *IDN? reply into model and serial fields, using CR LF as the
                // terminator.
                idn = new IDN(IDN.Type.MODEL_SERIAL, str_read_string, "\r\n");
                // The import is refused when the parsed identity compares equal to null by
                // ComparePropertiesTo.
                if (idn.ComparePropertiesTo(null))
                {
                    result.Result = EImportResult.Failure;
                    return result;
                }

                // Only a non-empty :SERIAL? reply replaces the serial, so for _BT3554, where
                // idn_str stays empty, the *IDN? serial is kept.
                idn.Serial = !string.IsNullOrEmpty(idn_str) ? idn_str : idn.Serial;

                switch (BatteryConst.GetBatteryInstrumentType(CommUsb.Model))
                {
                    case EBInstrumentType._BT3554:
                        // Opens the memory-transfer session; for _BT3554 a failed start aborts the
                        // import.
                        res = client.SendReceive(":MEM:DATA:START\r\n", out str_read_string, "\r\n", 1, null, 1000, true);
                        break;
                    case EBInstrumentType._3554:
                        res = client.SendReceive(":MEM:DATA:START\r\n", out str_read_string, "\r\n", 1, null, 1000, true);
                        // For _3554 the start command's outcome is ignored and the import goes on
                        // regardless.
                        res = true;
                        break;
                    default:
                        res = false;
                        break;
                }


                if (!res)
                {
                    result.Result = EImportResult.Failure;
                    return result;
                }

                // Units are processed in the enumeration order of Selected, and each unit is read
                // completely before the next begins.
                foreach (KeyValuePair<EMemUnit, bool> item in Selected)
                {
                    #region 処理中断

                    if (Worker.CancellationPending)
                    {
                        e.Cancel = true;
                        return result;
                    }

                    #endregion //処理中断

                    // 選択を除外
                    if (item.Value == false)
                    {
                        // A skipped unit still moves progress forward by one unit, so the
                        // percentage can reach the total.
                        Arg.Now += 1;
                        Worker.ReportProgress(Arg.GetPercent());
                        continue;
                    }

                    // 測定ユニットを格納する
                    Battery battery_data_sys = new Battery();
                    // The unit name from GetUnitNameSys is used in the device commands and later
                    // as the dictionary key, file name part and header entry.
                    battery_data_sys.Memory = BatteryConst.GetUnitNameSys(item.Key);
                    battery_data_sys.Color = new Battery.BColor();
                    battery_data_sys.DataList = new List<Battery.BData>();

                    // メモリーデータ情報
                    Dictionary<int, bool> memory_dictionary = new Dictionary<int,bool>();
                    int data_max = 0;

                    switch (BatteryConst.GetBatteryInstrumentType(CommUsb.Model))
                    {
                        case EBInstrumentType._BT3554:
                            // Requests the unit's occupancy bitmap; the expected byte count comes
                            // from the size constant for this instrument type.
                            res = client.SendReceive(string.Format(":MEM:UNIT:CHECK? {0}\r\n", BatteryConst.GetUnitNameSys(item.Key)), out bytes, BatteryConst.Unit_Management_Size, "\r\n", 1, null, 1000);

                            break;
                        case EBInstrumentType._3554:
                            // The _3554 type uses a different query and a larger size constant for
                            // the same bitmap.
                            res = client.SendReceive(string.Format(":MEM:UNIT? {0}\r\n", BatteryConst.GetUnitNameSys(item.Key)), out bytes, BatteryConst.Unit_Management_Size_3554, "\r\n", 1, null, 1000);
                            break;
                        default:
                            res = false;
                            break;
                    }

                    if (!res)
                    {
                        result.Result = EImportResult.Failure;
                        return result;
                    }

                    int num_data_array = 0;
                    switch (BatteryConst.GetBatteryInstrumentType(CommUsb.Model))
                    {
                        case EBInstrumentType._BT3554:
                            // For _BT3554 a set bit means the entry holds data; num_data_array
                            // caps the entry numbers accepted below.
                            if (!GetManageDictionary(bytes, out memory_dictionary, out data_max))
                            {
                                MessageHelper.ShowMsgError(Properties.Resources.Msg_Error_General);
                                result.Result = EImportResult.Failure;
                                return result;
                            }
                            num_data_array = BatteryConst.Unit_Data_Count;
                            break;
                        case EBInstrumentType._3554:
                            // For _3554 the bit meaning is inverted, so a clear bit marks an
                            // occupied entry; both parsers yield the same dictionary shape.
                            if (!GetManageDictionary_3554(bytes, out memory_dictionary, out data_max))
                            {
                                MessageHelper.ShowMsgError(Properties.Resources.Msg_Error_General);
                                result.Result = EImportResult.Failure;
                                return result;
                            }
                            num_data_array = BatteryConst.Unit_Data_Count_3554;
                            break;
                    }

                    // 進捗用の値
                    double step = data_max == 0 ? 1 : (double)1 / (double)data_max;
                    // step makes each entry add 1/data_max of a unit to dNow; when data_max is 0
                    // the step becomes 1 to avoid dividing by zero. max_count records the highest
                    // occupied entry fetched so far, for the progress text.
                    int max_count = 0;

                    // Entries arrive in ascending entry number because the bitmap parsers add keys
                    // from 1 upward.
                    foreach (KeyValuePair<int, bool> kvp_data in memory_dictionary)
                    {

                        #region 処理中断

                        // Cancelling mid-unit discards the entries read so far for this unit, and
                        // all units collected earlier are dropped without being written.
                        if (Worker.CancellationPending)
                        {
                            e.Cancel = true;
                            result.Result = EImportResult.Cancel;
                            return result;
                        }

                        #endregion //処理中断

                        // 測定データ数の超過（不正なデータ）
                        if (kvp_data.Key > num_data_array)
                        {
                            // Stops reading this unit once an entry number passes the per-unit
                            // limit; the entries collected so far are kept.
                            break;
                        }

                        Battery.BData battery_data;
                        // データ無し
                        if (!kvp_data.Value)
                        {
                            // Empty entries get a placeholder that keeps only the entry number, so
                            // the list stays positional for TrimMemoryEnd.
                            battery_data = new Battery.BData(kvp_data.Key);

                        }
                        // データ有り
                        else
                        {
                            // メモリデータの取得
                            max_count = kvp_data.Key;

                            // Only occupied entries cost a device round trip; each reply is a
                            // fixed-size binary record.
                            switch (BatteryConst.GetBatteryInstrumentType(CommUsb.Model))
                            {
                                case EBInstrumentType._BT3554:
                                    // _BT3554 addresses an entry by unit name and entry number
                                    // within that unit.
                                    res = client.SendReceive(string.Format(":MEM:DATA:BIN? {0},{1}\r\n", BatteryConst.GetUnitNameSys(item.Key), kvp_data.Key), out read_bytes, BatteryConst.Memory_Data_Size, "\r\n", 1, null, 1000);
                                    break;
                                case EBInstrumentType._3554:
                                    // _3554 uses a flat address: the unit's enum value times the
                                    // per-unit count plus the entry number. For example, unit
                                    // value 1 with 100 entries per unit and entry 5 gives 105.
                                    res = client.SendReceive(string.Format(":MEM:DATA? {0}\r\n", (int)item.Key * num_data_array + kvp_data.Key), out read_bytes, BatteryConst.Memory_Data_Size_3554, "\r\n", 1, null, 1000);
                                    break;
                                default:
                                    res = false;
                                    break;
                            }


                            if (!res)
                            {
                                result.Result = EImportResult.Failure;
                                return result;
                            }

                            switch (BatteryConst.GetBatteryInstrumentType(CommUsb.Model))
                            {
                                case EBInstrumentType._BT3554:
                                    // The _BT3554 decoder needs CommUsb because its voltage
                                    // scaling depends on the reported version.
                                    res = GetMemoryData(kvp_data.Key, read_bytes, this.CommUsb, out battery_data);
                                    break;
                                case EBInstrumentType._3554:
                                    // The _3554 decoder takes the temperature unit from the
                                    // earlier facts query rather than from the record.
                                    res = GetMemoryData_3554(kvp_data.Key, read_bytes, facts_unit, out battery_data);
                                    break;
                                default:
                                    battery_data = null;
                                    break;
                            }

                            if (!res)
                            {
                                result.Result = EImportResult.Failure;
                                return result;
                            }
                        }
                        // Every entry up to the limit is appended, occupied or not, so position i
                        // in DataList holds entry i+1.
                        battery_data_sys.DataList.Add(battery_data);

                        // 進捗更新
                        Arg.dNow += step;
                        // The progress text shows the unit, the last occupied entry fetched and
                        // the highest occupied entry in the bitmap.
                        str_progress_message = string.Format(Properties.Resources.Txt_Import_ProgressMessage, item.Key, max_count, data_max);
                        Worker.ReportProgress(Arg.GetPercent(), str_progress_message);
                    }

                    // カンマ区切り形式データ格納処理用
                    Battery battery_data_sys_trim;

                    // 最後の有効データ以降の測定データを取り除く
                    int num_data = 0;
                    // Produces a copy of the unit with its list cut after the last entry that has
                    // Exist set. The returned flag and count are not checked here, so the copy is
                    // added whatever the trim outcome.
                    TrimMemoryEnd(battery_data_sys, num_data_array, out battery_data_sys_trim, out num_data);

                    // Add throws if two selected units produce the same name; the exception leaves
                    // Run through the finally block.
                    units_dictionary.Add(battery_data_sys_trim.Memory, battery_data_sys_trim);

                    // 進捗更新
                    Arg.Now += 1;
                    Worker.ReportProgress(Arg.GetPercent());
                } // foreach
                // Closes the transfer session after the last unit. The finally block sends the
                // same command again on every path.
                switch (BatteryConst.GetBatteryInstrumentType(CommUsb.Model))
                {
                    case EBInstrumentType._BT3554:
                        res = client.SendReceive(":MEM:DATA:END\r\n", out str_read_string, "\r\n", 1, null, 1000, true);
                        break;
                    case EBInstrumentType._3554:
                        res = client.SendReceive(":MEM:DATA:END\r\n", out str_read_string, "\r\n", 1, null, 1000, true);
                        // For _3554, an empty reply to the end command counts as success.
                        res = string.IsNullOrEmpty(str_read_string) ? true:res;
                        break;
                    default:
                        res = false;
                        break;
                }
                if (!res)
                {
                    result.Result = EImportResult.Failure;
                    return result;
                }
                // Output runs only after every unit has been read and the session has closed, so a
                // cancel during output leaves the instrument idle.
                if (EImportType.DEV_DB == this.Type)
                {
                    str_progress_message = Properties.Resources.Txt_Import_AnalyzingData;
                    Worker.ReportProgress(Arg.GetPercent(), str_progress_message);

                    // ユニットによりファイルを作成する
                    Dictionary<string, Battery> _unit_dictionary = new Dictionary<string, Battery>();

                    foreach (KeyValuePair<string, Battery> kvp_unit in units_dictionary)
                    {
                        #region 処理中断

                        if (Worker.CancellationPending)
                        {
                            e.Cancel = true;
                            result.Result = EImportResult.Cancel;
                            return result;
                        }

                        #endregion //処理中断

                        // Each unit's file and header carry the first recorded date and time in
                        // that unit, or the current time if none can be parsed.
                        DateTime datetime = this.GetDateTime(kvp_unit.Value);

                        //フォルダ名はUUIDにする
                        string folder_name = Guid.NewGuid().ToString();
                        //ファイル名は「日時_battery_メモリ名.json」とする
                        string file_name = string.Format("{0}_battery_{1}.json", CommonUtility.GetSimpleDateTimeString(datetime), kvp_unit.Key);

                        // Each unit gets its own new GUID folder under Folderpath, so repeated
                        // imports of the same unit never overwrite each other.
                        string file_path = Path.Combine(this.Folderpath, folder_name);
                        string file_path1 = Path.Combine(file_path, file_name);

                        //コモンヘッダを作成する
                        string str_title = "";
                        string str_comment = "";
                        // The header stores only the folder name, not the full path; model and
                        // serial come from the identity read at the start.
                        CommonHeader headerBase = this.CreateHeader(datetime, str_title, str_comment, folder_name, kvp_unit.Key, idn.Model, idn.Serial);
                        result.CommonHeaderList.Add(headerBase);
                        // Paths are collected first and files written afterward, so a cancel
                        // during header building writes nothing.
                        _unit_dictionary.Add(file_path1, kvp_unit.Value);
                    }

                    //コンテンツを出力する
                    str_progress_message = Properties.Resources.Txt_Import_ProcessingData;
                    Worker.ReportProgress(Arg.GetPercent(), str_progress_message);

                    // These writes are not checked for cancellation; an IO exception here ends Run
                    // through the finally block without Success being set.
                    foreach (KeyValuePair<string, Battery> kvp_unit in _unit_dictionary)
                    {
                        WriteBatteryContent(kvp_unit.Key, kvp_unit.Value);
                    }

                }
                else if (EImportType.DEV_CSV == this.Type)
                {
                    str_progress_message = Properties.Resources.Txt_Import_AnalyzingData;
                    Worker.ReportProgress(Arg.GetPercent(), str_progress_message);

                    // Every header in CSV mode shares a single timestamp taken now, instead of one
                    // recorded in the data.
                    DateTime now = DateTime.Now;
                    List<CommonHeader> common_header_list = new List<CommonHeader>();
                    List<StandardContent> contents = new List<StandardContent>();

                    foreach (KeyValuePair<string, Battery> kvp_unit in units_dictionary)
                    {
                        #region 処理中断

                        if (Worker.CancellationPending)
                        {
                            e.Cancel = true;
                            result.Result = EImportResult.Cancel;
                            return result;
                        }

                        #endregion //処理中断

                        //コモンヘッダを作成する
                        string str_title = "";
                        string str_comment = "";
                        // CSV headers get an empty folder name, because all units go into one
                        // file.
                        CommonHeader headerBase = this.CreateHeader(now, str_title, str_comment, "", kvp_unit.Key, idn.Model, idn.Serial);
                        common_header_list.Add(headerBase);
                        // Battery is added as a StandardContent so the exporter can take all units
                        // in one call.
                        contents.Add(kvp_unit.Value);
                    }

                    // ファイルを空にする
                    string filepath = Path.Combine(this.Folderpath, Filename);
                    // Truncates or creates the target file before the export writes to it; this
                    // throws if Folderpath does not exist.
                    using (StreamWriter sw = new StreamWriter(filepath, false, System.Text.Encoding.UTF8)) { sw.Write(""); }




                    //コンテンツを出力する
                    str_progress_message = Properties.Resources.Txt_Import_ExportingData;
                    Worker.ReportProgress(Arg.GetPercent(), str_progress_message);

                    // The exporter gets e and Worker so it can honour cancellation and report
                    // progress itself.
                    BatteryExporter exporter = new BatteryExporter();
                    PMessagePlugin plugin_output = new PMessagePlugin();

                    // A failed export shows a generic error dialog and returns Failure; the
                    // message output by the exporter is not added to the result.
                    if (!exporter.Export(filepath, common_header_list, contents, this.CommonOpt, out plugin_output, e, Worker))
                    {
                        MessageHelper.ShowMsgError(Properties.Resources.Msg_Error_General);
                        result.Result = EImportResult.Failure;
                        return result;
                    }
                }
                else
                {
                    // Reached only after the device session ran fully, so an unknown import type
                    // is detected late; the exception still goes through the finally block.
                    throw new InvalidOperationException("Import type should be [DEV_DB] or [DEV_CSV].");
                }
            }
            finally
            {
                // Sends the end command again so the instrument leaves transfer mode even after an
                // early return or exception; a failure in this send is swallowed.
                try
                {
                    switch (BatteryConst.GetBatteryInstrumentType(CommUsb.Model))
                    {
                        case EBInstrumentType._BT3554:
                            res = client.SendReceive(":MEM:DATA:END\r\n", out str_read_string, "\r\n", 1, null, 1000, true);
                            break;
                        case EBInstrumentType._3554:
                            res = client.SendReceive(":MEM:DATA:END\r\n", out str_read_string, "\r\n", 1, null, 1000, true);
                            // For _3554 the outcome of this end command is ignored.
                            res = true;
                            break;
                        default:
                            res = false;
                            break;
                    }
                }
                catch
                {
                }

                // Because the early returns hand back the same result object, a failed end command
                // here turns a Cancel result into Failure.
                if (!res)
                {
                    result.Result = EImportResult.Failure;
                }

                // Closing always happens last, after the end command, whether or not the
                // connection succeeded.
                client.Close();
            }

            // Success is assigned only when the try block runs to completion, so it overrides
            // whatever the finally block set.
            result.Result = EImportResult.Success;
            return result;
        }


        /// <summary>
        /// 収録日時を取得する
        /// </summary>
        /// <param name="battery"></param>
        /// <returns></returns>
        private DateTime GetDateTime(Battery battery)
        {
            // Falls back to the current time when the unit is null, has no list, has an empty
            // list, or its date and time cannot be parsed.
            DateTime now = DateTime.Now;
            DateTime result;
            result = default(DateTime);

            // 引数チェック
            if (battery == null)
            {
                return now;
            }

            if (battery.DataList == null)
            {
                return now;
            }

            if (battery.DataList.Count == 0)
            {
                return now;
            }

            // Date and time are taken separately from the first entry that has each, so they can
            // come from different entries.
            string str_date = battery.DataList.Where(d => !string.IsNullOrEmpty(d.Date)).FirstOrDefault().Date;
            string str_time = battery.DataList.Where(d => !string.IsNullOrEmpty(d.Time)).FirstOrDefault().Time;

            if (string.IsNullOrEmpty(str_date) || string.IsNullOrEmpty(str_time))
            {
                return now;
            }

            // The joined text is parsed with DateTime.TryParse under the current culture, so its
            // accepted format depends on the machine's settings.
            string str_datetime = string.Format("{0} {1}", str_date, str_time);
            if (!DateTime.TryParse(str_datetime, out result))
            {
                return now;
            }

            now = result;

            return now;
        }

        /// <summary>
        /// メモリデータのファイル出力
        /// </summary>
        /// <param name="file_path"></param>
        /// <param name="battery"></param>
        internal static void WriteBatteryContent(string file_path, Battery battery)
        {
            // A null or empty path is ignored silently, and no file is written.
            if (string.IsNullOrEmpty(file_path))
            {
                return;
            }

            // New folders are created on demand, and full-control rights are applied through the
            // shared utility; folders that already exist keep their rights.
            string dir_path = Path.GetDirectoryName(file_path);
            if (!Directory.Exists(dir_path))
            {
                Directory.CreateDirectory(dir_path);
                GennectOneUtility.SetFullControl2Directory(dir_path);
            }

            // Overwrites any existing file with the unit's JSON in UTF-8.
            using (StreamWriter sw = new StreamWriter(file_path, false, System.Text.Encoding.UTF8))
            {
                string str = JsonSerializer.Serialize(battery);
                sw.Write(str);
            }
        }


        /// <summary>
        /// コモンヘッダのファイル出力
        /// </summary>
        /// <param name="file_path"></param>
        /// <param name="list_common_header"></param>
        private void WriteCommonHeader(string file_path, List<CommonHeader> list_common_header)
        {
            // Same create-then-write pattern as WriteBatteryContent, but it serializes a header
            // list.
            if (string.IsNullOrEmpty(file_path))
            {
                return;
            }

            string dir_path = Path.GetDirectoryName(file_path);
            if (!Directory.Exists(dir_path))
            {
                Directory.CreateDirectory(dir_path);
                GennectOneUtility.SetFullControl2Directory(dir_path);
            }

            using (StreamWriter sw = new StreamWriter(file_path, false, System.Text.Encoding.UTF8))
            {
                string str = JsonSerializer.Serialize(list_common_header);
                sw.Write(str);
            }

        }

        /// <summary>
        /// メモリデータのコモンヘッダ作成
        /// </summary>
        /// <param name="datetime"></param>
        /// <param name="str_title"></param>
        /// <param name="str_comment"></param>
        /// <param name="folder_name"></param>
        /// <param name="unit_name"></param>
        /// <param name="model"></param>
        /// <param name="serial"></param>
        /// <returns></returns>
        private CommonHeader CreateHeader(DateTime datetime, string str_title, string str_comment, string folder_name, string unit_name, string model, string serial)
        {
            // Title and Comment are assigned from the arguments and then reset to empty below, so
            // the headers always end up with empty title and comment.
            CommonHeader header = new CommonHeader();
            header.Title = str_title;
            header.Comment = str_comment;
            // The unit name goes into Additional, which is how one unit's header is told apart
            // from another's with the same instrument.
            header.Additional = new List<string>() { unit_name };
            header.Check = false;
            header.CoFolders = new List<string>() { };
            header.Comment = "";
            header.Datetime = CommonUtility.GetDateTimeString(datetime);
            header.Title = "";
            header.Type = "battery";
            header.Uuid = "";
            header.Folder = folder_name;
            header.Gps = new List<string>() { };
            header.GroupPath = "";
            // The instrument entry joins model and serial with '#', for example model M and serial
            // 123 give "M#123".
            header.Instrument = new List<string>() { string.Format("{0}#{1}", model, serial) };
            header.Model = new List<string>() { model };
            header.Serial = new List<string>() { serial };
            header.Tag = new List<string>() { };
            header.Folder = folder_name;

            return header;
        }

        /// <summary>
        /// 1Unitの管理情報(20Byte)から、所持データの辞書情報とメモリーの最大値を返す
        /// </summary>
        /// <param name="_bin_source"></param>
        /// <returns></returns>
        private static bool GetManageDictionary(List<byte> _bin_source, out Dictionary<int, bool> memory_dictionary, out int data_max)
        {
            // Always returns true; the caller's error branch only matters if that ever changes.
            bool result = true;

            memory_dictionary = new Dictionary<int, bool>();
            int data_num = 1;
            data_max = 0;

            // Bits are read LSB first within each byte: byte 0 covers entries 1 to 8 and byte 1
            // covers entries 9 to 16. Once the entry limit is passed, each inner loop breaks at
            // once, and any remaining bytes add nothing.
            foreach (byte item in _bin_source)
            {
                for (int i = 0; i < 8; i++)
                {
                    // データが終了している場合は　抜ける
                    if (data_num > BatteryConst.Unit_Data_Count)
                    {
                        break;
                    }

                    // For example, byte 0x05 marks entries 1 and 3 as occupied and 2 and 4 to 8 as
                    // empty, which leaves data_max at 3.
                    int move = (data_num - 1) % 8;
                    byte temp = item;

                    // Masks out all but the entry's own bit; the result equals the mask only when
                    // that bit is set.
                    temp &= (byte)(1 << move);
                    // データが存在する場合は　「true」を設定する
                    if (temp == (1 << move))
                    {
                        memory_dictionary.Add(data_num, true);
                        // Because entries ascend, data_max ends as the highest occupied entry
                        // number, or 0 if none is occupied.
                        data_max = data_num;
                    }
                    else
                    {
                        memory_dictionary.Add(data_num, false);
                    }

                    data_num++;
                }
            }

            result = true;
            return result;
        }

        /// <summary>
        /// BT3554のメモリデータ
        /// </summary>
        /// <param name="data_num"></param>
        /// <param name="_bin_source"></param>
        /// <param name="_usb"></param>
        /// <param name="mem_data"></param>
        /// <returns></returns>
        private static bool GetMemoryData(int data_num, List<byte> _bin_source, CommInfoUsb _usb, out Battery.BData mem_data)
        {
            // Returns false, after showing a format-error dialog, when any field fails to decode.
            // A record shorter than the fields it needs raises an index exception, which also
            // returns false.
            bool result = false;

            mem_data = new Battery.BData();

            try
            {
                // The record packs its fields MSB first across byte boundaries. For example, byte
                // 0 = 0x95 gives exist = 1 and year offset (0x95 & 0x7C) >> 2 = 5.
                int bExist = (ushort)((_bin_source[0] & 0x80) >> 7);
                int uch_Year = (ushort)((_bin_source[0] & 0x7C) >> 2);
                // The month spans two bytes: the low 2 bits of byte 0 are its high bits. With byte
                // 0 = 0x95 and byte 1 = 0x40, month = (1 << 2) | 1 = 5.
                int uch_MantissaM = (ushort)((_bin_source[0] & 0x03) << 2 | (_bin_source[1] & 0xC0) >> 6);
                int uch_Day = (ushort)((_bin_source[1] & 0x3E) >> 1);
                int uch_HourH = (ushort)((_bin_source[1] & 0x01) << 4 | (_bin_source[2] & 0xF0) >> 4);
                int uch_MantissaS = (ushort)((_bin_source[2] & 0x0F) << 2 | (_bin_source[3] & 0xC0) >> 6);
                int uch_ExponentS = (ushort)(_bin_source[3] & 0x3F);
                int uch_Exponent = (ushort)((_bin_source[4] & 0xC0) >> 6);
                // The main resistance value takes 15 bits: 6 from byte 4, all 8 of byte 5 and the
                // top bit of byte 6.
                int uch_Mantissa = (ushort)((_bin_source[4] & 0x3F) << 9 | (_bin_source[5] & 0xFF) << 1 | (_bin_source[6] & 0x80) >> 7);
                int uch_RangeV = (ushort)((_bin_source[6] & 0x60) >> 5);
                int uch_MantissaV = (ushort)((_bin_source[6] & 0x1F) << 10 | (_bin_source[7] & 0xFF) << 2 | (_bin_source[8] & 0xC0) >> 6);
                int uch_MantissaT = (ushort)((_bin_source[8] & 0x3F) << 5 | (_bin_source[9] & 0xF8) >> 3);
                int uch_UnitT = (ushort)((_bin_source[9] & 0x04) >> 2);
                int uch_JudgExponentC = (ushort)(_bin_source[9] & 0x03);
                int uch_C_MantissaThR_w = (ushort)((_bin_source[10] & 0xFF) << 7 | (_bin_source[11] & 0xFE) >> 1);
                int uch_C_MantissaThR_f = (ushort)((_bin_source[11] & 0x01) << 14 | (int)(_bin_source[12] & 0xFF) << 6 | (_bin_source[13] & 0xFC) >> 2);
                int uch_C_MantissaThV_w = (ushort)((_bin_source[13] & 0x03) << 12 | (_bin_source[14] & 0xFF) << 4 | (_bin_source[15] & 0xF0) >> 4);
                int uch_FreqShift = (ushort)((_bin_source[15] & 0x0C) >> 2);

                // 存在の真偽地
                bool bExist_b;
                // Converts the single exist bit into a bool; the flag is what TrimMemoryEnd later
                // uses to find the last occupied entry.
                bExist_b = ((bExist == 0) ? 0 : 1) != 0;

                string Date;
                if (!BatteryConst.GetDateString(BatteryConst.Base_Year, uch_Year, uch_MantissaM, uch_Day, out Date))
                {
                    MessageHelper.ShowMsgError(Properties.Resources.Msg_Error_InvalidDataFormat);
                    return result;
                }

                string Time;
                if (!BatteryConst.GetTimeString(uch_HourH, uch_MantissaS, uch_ExponentS, out Time))
                {
                    MessageHelper.ShowMsgError(Properties.Resources.Msg_Error_InvalidDataFormat);
                    return result;
                }

                string R_RANGE;
                // The same range code scales the measured resistance and both resistance
                // thresholds below.
                R_RANGE = BatteryConst.GetRangeR((EBRangeR)uch_Exponent);

                string Mantissa;
                if (!BatteryConst.GetValueR(uch_Mantissa, (EBRangeR)uch_Exponent, out Mantissa))
                {
                    MessageHelper.ShowMsgError(Properties.Resources.Msg_Error_InvalidDataFormat);
                    return result;
                }

                string C_RESISTANCE_W;
                if (!BatteryConst.GetValueR(uch_C_MantissaThR_w, (EBRangeR)uch_Exponent, out C_RESISTANCE_W))
                {
                    MessageHelper.ShowMsgError(Properties.Resources.Msg_Error_InvalidDataFormat);
                    return result;
                }

                string C_RESISTANCE_F;
                if (!BatteryConst.GetValueR(uch_C_MantissaThR_f, (EBRangeR)uch_Exponent, out C_RESISTANCE_F))
                {
                    MessageHelper.ShowMsgError(Properties.Resources.Msg_Error_InvalidDataFormat);
                    return result;
                }

                string V_RANGE;
                V_RANGE = BatteryConst.GetRangeV((EBRangeV)uch_RangeV);

                string MantissaV;
                // The voltage decoding also depends on the instrument version, so the same raw
                // value can format differently on different versions.
                if (!BatteryConst.GetValueV(uch_MantissaV, (EBRangeV)uch_RangeV, _usb.Version, out MantissaV))
                {
                    MessageHelper.ShowMsgError(Properties.Resources.Msg_Error_InvalidDataFormat);
                    return result;
                }

                string C_VOLTAGE_W;
                if (!BatteryConst.GetValueThV(uch_C_MantissaThV_w, (EBRangeV)uch_RangeV, _usb.Version, out C_VOLTAGE_W))
                {
                    MessageHelper.ShowMsgError(Properties.Resources.Msg_Error_InvalidDataFormat);
                    return result;
                }

                string Temperature;
                if (!BatteryConst.GetValueT(uch_MantissaT, (EBUnitT)uch_UnitT, out Temperature))
                {
                    MessageHelper.ShowMsgError(Properties.Resources.Msg_Error_InvalidDataFormat);
                    return result;
                }

                string C_JUDGMENT;
                if (!BatteryConst.GetJudgeString(uch_JudgExponentC, out C_JUDGMENT))
                {
                    MessageHelper.ShowMsgError(Properties.Resources.Msg_Error_InvalidDataFormat);
                    return result;
                }

                // Fields are copied into mem_data only after every decode has succeeded; on
                // failure the caller gets a default entry and false.
                mem_data.Exist = bExist_b;

                mem_data.D_Num = data_num;
                mem_data.Date = Date;
                mem_data.Time = Time;
                mem_data.Rrange = R_RANGE;
                mem_data.Resistance = Mantissa;
                mem_data.Vrange = V_RANGE;
                mem_data.Voltage = MantissaV;
                mem_data.Temperature = Temperature;
                mem_data.TempUnit = uch_UnitT;
                mem_data.C_judge = C_JUDGMENT;
                // When the judgment string is "OFF", both resistance thresholds are blanked.
                mem_data.C_resistance_w = (C_JUDGMENT == "OFF") ? "" : C_RESISTANCE_W;
                mem_data.C_resistance_f = (C_JUDGMENT == "OFF") ? "" : C_RESISTANCE_F;
                // The voltage threshold is blanked only when judgment is "OFF" and the resistance
                // is not one of the dash placeholders; otherwise it is kept.
                mem_data.C_voltage_w = (C_JUDGMENT == "OFF" && Mantissa != "-.---" && Mantissa != "--.--" && Mantissa != "---.-") ? "" : C_VOLTAGE_W;
                mem_data.FreqShift = uch_FreqShift;
                mem_data.Comment = "";

            }
            catch (System.Exception)
            {
                // Any exception during decoding, including a short record, returns false without a
                // dialog.
                return result;
            }

            result = true;
            return result;
        }

        /// <summary>
        /// 1Unitの管理情報(40Byte)から、所持データの辞書情報とメモリーの最大値を返す
        /// </summary>
        /// <param name="_bin_source"></param>
        /// <returns></returns>
        private static bool GetManageDictionary_3554(List<byte> _bin_source, out Dictionary<int, bool> memory_dictionary, out int data_max)
        {
            bool result = true;

            // Same scan as GetManageDictionary, but with the _3554 entry limit and the opposite
            // bit meaning.
            memory_dictionary = new Dictionary<int, bool>();
            int data_num = 1;
            data_max = 0;

            foreach (byte item in _bin_source)
            {
                for (int i = 0; i < 8; i++)
                {
                    // データが終了している場合は　抜ける
                    if (data_num > BatteryConst.Unit_Data_Count_3554)
                    {
                        break;
                    }

                    // Entry n maps to bit (n - 1) % 8 of its byte; entry 10, for example, is bit 1
                    // of byte 1.
                    int move = (data_num - 1) % 8;
                    byte temp = item;

                    // A set bit here records false, so a byte of 0xFE marks only the first entry
                    // of its group as occupied.
                    temp &= (byte)(1 << move);
                    // データが無い場合は　「false」を設定する
                    if (temp == (1 << move))
                    {
                        memory_dictionary.Add(data_num, false);
                    }
                    else
                    {
                        // データが存在する場合は　「true」を設定する
                        memory_dictionary.Add(data_num, true);
                        data_max = data_num;
                    }

                    data_num++;
                }
            }

            result = true;
            return result;
        }

        /// <summary>
        /// 3554系のメモリデータ
        /// </summary>
        /// <param name="data_num"></param>
        /// <param name="_bin_source"></param>
        /// <param name="fact_unit"></param>
        /// <param name="mem_data"></param>
        /// <returns></returns>
        private static bool GetMemoryData_3554(int data_num, List<byte> _bin_source, string fact_unit, out Battery.BData mem_data)
        {
            // This decoder differs from the _BT3554 one in bit layout, base year and range enums.
            // It has no exist bit, and the time has no seconds field.
            bool result = false;

            mem_data = new Battery.BData();

            try
            {
                // 1. 測定データ//

                int y = (ushort)((_bin_source[0] & 0x7C) >> 2);
                // The month takes the low 2 bits of byte 0 and the top 2 bits of byte 1; the day
                // and hour follow without gaps.
                int m = (ushort)((_bin_source[0] & 0x03) << 2 | (_bin_source[1] & 0xC0) >> 6);
                int d = (ushort)((_bin_source[1] & 0x3E) >> 1);
                int h = (ushort)((_bin_source[1] & 0x01) << 4 | (_bin_source[2] & 0xF0) >> 4);
                int n = (ushort)((_bin_source[2] & 0x0F) << 2 | (_bin_source[3] & 0xC0) >> 6);
                int rangeR = (ushort)((_bin_source[3] & 0x30) >> 4);
                int r1 = (ushort)((_bin_source[3] & 0x0F) << 8 | (_bin_source[4] & 0xFF));
                int rangeV = (ushort)((_bin_source[5] & 0x80) >> 7);
                int v1 = (ushort)((_bin_source[5] & 0x7F) << 7 | (_bin_source[6] & 0xFE) >> 1);
                int t1 = (ushort)((_bin_source[6] & 0x01) << 9 | (_bin_source[7] & 0xFF) << 1 | (_bin_source[8] & 0x80) >> 7);
                // The temperature unit comes from the facts reply, not from the record: exactly
                // "C" gives 0 and any other reply, including an empty one, gives 1.
                int unit = (ushort)(fact_unit.Equals("C") ? 0 : 1);
                int judge = (ushort)((_bin_source[8] & 0x60) >> 5);
                int r_w = (ushort)((_bin_source[8] & 0x1F) << 7 | (_bin_source[9] & 0xFE) >> 1);
                int r_f = (ushort)((_bin_source[9] & 0x01) << 11 | (_bin_source[10] & 0xFF) << 3 | (_bin_source[11] & 0xE0) >> 5);
                int v_w = (ushort)((_bin_source[11] & 0x1F) << 8 | (_bin_source[12] & 0xFF));

                string Date;
                // Uses the _3554 base year, so the same 5-bit year offset maps to a different
                // calendar year than for _BT3554.
                if (!BatteryConst.GetDateString(BatteryConst.Base_Year_3554, y, m, d, out Date))
                {
                    MessageHelper.ShowMsgError(Properties.Resources.Msg_Error_InvalidDataFormat);
                    return result;
                }

                string Time;
                // The time is built from hour and minute only.
                if (!BatteryConst.GetTimeString(h, n, out Time))
                {
                    MessageHelper.ShowMsgError(Properties.Resources.Msg_Error_InvalidDataFormat);
                    return result;
                }

                string R_RANGE;
                R_RANGE = BatteryConst.GetRangeR_3554((EBRangeR_3554)rangeR);

                string Mantissa;
                // The _3554 range enum selects the overload of GetValueR used here and for both
                // thresholds.
                if (!BatteryConst.GetValueR(r1, (EBRangeR_3554)rangeR, out Mantissa))
                {
                    MessageHelper.ShowMsgError(Properties.Resources.Msg_Error_InvalidDataFormat);
                    return result;
                }

                // 3554系では抵抗判定がないので、値をストック（判定値には使わない）
                string C_RESISTANCE_W;
                // A failure to decode even these stored-only thresholds rejects the whole record.
                if (!BatteryConst.GetValueR(r_w, (EBRangeR_3554)rangeR, out C_RESISTANCE_W))
                {
                    MessageHelper.ShowMsgError(Properties.Resources.Msg_Error_InvalidDataFormat);
                    return result;
                }

                string C_RESISTANCE_F;
                if (!BatteryConst.GetValueR(r_f, (EBRangeR_3554)rangeR, out C_RESISTANCE_F))
                {
                    MessageHelper.ShowMsgError(Properties.Resources.Msg_Error_InvalidDataFormat);
                    return result;
                }


                string V_RANGE;
                V_RANGE = BatteryConst.GetRangeV_3554((EBRangeV_3554)rangeV);

                string MantissaV;
                if (!BatteryConst.GetValueV(v1, (EBRangeV_3554)rangeV, out MantissaV))
                {
                    MessageHelper.ShowMsgError(Properties.Resources.Msg_Error_InvalidDataFormat);
                    return result;
                }

                string C_VOLTAGE_W;
                if (!BatteryConst.GetValueThV(v_w, (EBRangeV_3554)rangeV, out C_VOLTAGE_W))
                {
                    MessageHelper.ShowMsgError(Properties.Resources.Msg_Error_InvalidDataFormat);
                    return result;
                }

                string Temperature;
                // The temperature is formatted using the unit code taken from facts_unit.
                if (!BatteryConst.GetValueT(t1, (EBUnitT_3554)unit, out Temperature))
                {
                    MessageHelper.ShowMsgError(Properties.Resources.Msg_Error_InvalidDataFormat);
                    return result;
                }

                string C_JUDGMENT;
                if (!BatteryConst.GetJudgeString_3554(judge, out C_JUDGMENT))
                {
                    MessageHelper.ShowMsgError(Properties.Resources.Msg_Error_InvalidDataFormat);
                    return result;
                }


                // Exist is set to true because only entries marked occupied in the bitmap are
                // fetched and decoded.
                mem_data.Exist = true;

                mem_data.D_Num = data_num;
                mem_data.Date = Date;
                mem_data.Time = Time;
                // The ohm sign is appended to the range text here, in contrast to the _BT3554
                // path.
                mem_data.Rrange = R_RANGE + "Ω";
                mem_data.Resistance = Mantissa;
                mem_data.Vrange = V_RANGE;
                mem_data.Voltage = MantissaV;
                mem_data.Temperature = Temperature;
                mem_data.TempUnit = unit;
                mem_data.C_judge = C_JUDGMENT;
                mem_data.C_resistance_w = (C_JUDGMENT == "OFF") ? "" : C_RESISTANCE_W;
                mem_data.C_resistance_f = (C_JUDGMENT == "OFF") ? "" : C_RESISTANCE_F;
                // Uses the same blanking rules as the _BT3554 decoder, so downstream code sees
                // both types alike.
                mem_data.C_voltage_w = (C_JUDGMENT == "OFF" && Mantissa != "-.---" && Mantissa != "--.--" && Mantissa != "---.-") ? "" : C_VOLTAGE_W;
                mem_data.Comment = "";
            }
            catch (System.Exception)
            {
                return result;
            }
            result = true;
            return result;
        }

        /// <summary>
        /// 最後の有効データ以降の測定データを取り除く
        /// </summary>
        /// <returns></returns>
        private static bool TrimMemoryEnd(Battery battery, int unit_data_count, out Battery battery_trim, out int count)
        {
            // Returns false after a dialog when the highest occupied entry number lies outside
            // 0..unit_data_count, or when trimming throws. On false, count is 0.
            bool result = false;
            count = 0;
            int num_max = 0;

            // The trimmed copy is always a new Battery; a null input yields an empty one.
            if (battery == null)
            {
                battery_trim = new Battery();
            }
            else
            {
                // Copies the name, colours and a shallow list of the same entry objects, so
                // trimming never alters the caller's list.
                battery_trim = new Battery();

                if (string.IsNullOrEmpty(battery.Memory))
                {
                    battery_trim.Memory = "";
                }
                else
                {
                    battery_trim.Memory = battery.Memory;
                }

                if (battery.Color == null)
                {
                    battery_trim.Color = new Battery.BColor();
                }
                else
                {
                    Battery.BColor color = new Battery.BColor();
                    Battery.BColor orig_color = battery.Color;

                    battery_trim.Color = new Battery.BColor();
                    // Each empty colour is filled from a newly built BColor.
                    battery_trim.Color.Color_R = string.IsNullOrEmpty(orig_color.Color_R) ? color.Color_R : orig_color.Color_R;
                    battery_trim.Color.Color_R_F = string.IsNullOrEmpty(orig_color.Color_R_F) ? color.Color_R_F : orig_color.Color_R_F;
                    battery_trim.Color.Color_R_W = string.IsNullOrEmpty(orig_color.Color_R_W) ? color.Color_R_W : orig_color.Color_R_W;
                    battery_trim.Color.Color_T = string.IsNullOrEmpty(orig_color.Color_T) ? color.Color_T : orig_color.Color_T;
                    battery_trim.Color.Color_V = string.IsNullOrEmpty(orig_color.Color_V) ? color.Color_R : orig_color.Color_V;
                    battery_trim.Color.Color_V_W = string.IsNullOrEmpty(orig_color.Color_V_W) ? color.Color_R : orig_color.Color_V_W;
                }

                if (battery.DataList == null)
                {
                    battery_trim.DataList = new List<Battery.BData>();
                }
                else
                {
                    // ToList creates a separate list of the same entries, so the RemoveRange below
                    // changes only the copy.
                    battery_trim.DataList = battery.DataList.ToList();
                }
            }

            try
            {
                // 有効なデータ最大数を取得する
                foreach (Battery.BData mem_data in battery.DataList)
                {
                    // The last occupied entry wins, because the list is in ascending entry order;
                    // num_max becomes its D_Num.
                    if (mem_data.Exist)
                    {
                        num_max = mem_data.D_Num;
                    }
                }

                // An entry number above the limit means the list cannot match the positional
                // layout this method expects.
                if (num_max > unit_data_count || num_max < 0)
                {
                    MessageHelper.ShowMsgError(Properties.Resources.Msg_Error_General);
                    count = 0;
                    return result;
                }

                // A full unit needs no trimming, so the copied list is returned whole.
                if (num_max == unit_data_count)
                {
                    count = unit_data_count;
                    result = true;
                    return result;
                }

                // A unit with no occupied entries ends with an empty list.
                if (num_max == 0)
                {
                    battery_trim.DataList.Clear();
                    count = 0;
                    result = true;
                    return result;
                }

                // 最後の有効データ以降を取り除く
                battery_trim.DataList.RemoveRange(num_max, unit_data_count - num_max);

                // RemoveRange above relies on the list holding exactly unit_data_count entries in
                // order. For example, with 10 entries and the last occupied being 4, it removes 6
                // entries starting at index 4, leaving entries 1 to 4. A shorter list makes
                // RemoveRange throw.
                count = num_max;
                result = true;
            }
            catch (Exception ec)
            {
                // The exception text is shown to the user and false is returned; the copy keeps
                // its untrimmed list.
                MessageHelper.ShowMsgError(ec.Message);
                count = 0;
                return result;
            }

            return result;
        }

    }
}
