/*
 * Imports battery-tester threshold tables, either from HOK archive files or directly from a
 * connected instrument over USB, and also sets the instrument clock. An ImportThresh is built with
 * its source, progress argument and BackgroundWorker, and Run is then called from the worker's
 * DoWork handler. Run hands off to the file path or the device path. Each path reports progress
 * through the worker, checks CancellationPending between steps and leaves a ThreshImportResult in
 * DoWorkEventArgs.Result. Both paths store a Failure result before doing any work, so every early
 * exit still gives the caller a result with empty lists. The device path decodes raw binary
 * replies with a bit layout specific to each instrument model, and SetClock opens its own USB
 * session separately from the import.
 */
using System;
using System.IO;
using System.Text;
using System.Linq;
using System.ComponentModel;
using System.Collections;
using System.Drawing.Text;
using System.Collections.Generic;

using PluginContract;
using PluginContract.Enums;
using GENNECTXHelper;
using PluginContract.Helper;

using BRILAVEL.GENNECT.One.Common.Model;
using BRILAVEL.GENNECT.One.Common.Utilities;
using BRILAVEL.GENNECT.One.Common.Utilities.Serializer;
using BRILAVEL.GENNECT.Communication;

namespace PBattery {
    /// <summary>
    /// しきい値のインポートクラス
    /// </summary>
    public class ImportThresh {
        /// <summary>
        /// インポートのタイプを取得、設定するプロパティ
        /// </summary>
        public EThreshImportType Type {
            // Selects which path Run takes. Only DEV_DB and FILES_DB are handled; any other value
            // makes Run return false without touching e.Result.
            get;
            set;
        }

        /// <summary>
        /// 進捗情報引数を取得、設定するプロパティ
        /// </summary>
        public BkArgumentA Arg {
            // Both import paths write its counters (dTotal, dNow, Now, Total) and pass
            // GetPercent() to ReportProgress. If it is null, both paths stop with a general error
            // before doing any work.
            get;
            set;
        }

        /// <summary>
        /// USB情報を取得、設定するプロパティ
        /// </summary>
        public CommInfoUsb CommUsb {
            // Com and BaudRate open the connection, Model selects the command set at every step of
            // the device path, and Version feeds the BT3554 voltage decoding. Only the DEV_DB path
            // reads this property.
            get;
            set;
        }

        /// <summary>
        /// Backgroundworkerを取得、設定するプロパティ
        /// </summary>
        public BackgroundWorker Worker {
            // The import methods read CancellationPending from this property but mostly report
            // progress through their worker parameter. The two are the same object only when the
            // methods are reached through Run.
            get;
            set;
        }

        /// <summary>
        /// しきい値ファイルパスのリストを取得、設定するプロパティ
        /// </summary>
        public List<string> Filepaths {
            // Read only by the FILES_DB path. Each entry should be a HOK archive, and paths that
            // do not exist are skipped silently.
            get;
            set;
        }

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="_type"></param>
        /// <param name="_filepaths"></param>
        /// <param name="_arg"></param>
        /// <param name="_usb"></param>
        /// <param name="_worker"></param>
        public ImportThresh(EThreshImportType _type, List<string> _filepaths, BkArgumentA _arg, CommInfoUsb _usb, BackgroundWorker _worker) {
            // Only stores the arguments. Null checks happen later, inside the import method that
            // Run chooses.
            Type = _type;
            Filepaths = _filepaths;
            Arg = _arg;
            CommUsb = _usb;
            Worker = _worker;
        }

        /// <summary>
        /// しきい値のインポートを実行するメソッド
        /// </summary>
        /// <param name="e"></param>
        /// <returns></returns>
        public bool Run(DoWorkEventArgs e) {
            // Stays false for any unhandled Type, so a caller sees false with e.Result left as it
            // was.
            bool result = false;

            switch (Type) {
                case EThreshImportType.DEV_DB:
                    result = ImportDevice(CommUsb, Arg, Worker, e);
                    break;
                case EThreshImportType.FILES_DB:
                    result = ImportFile(Filepaths, Arg, Worker, e);
                    break;
                default:
                    break;
            }

            return result;
        }

        /// <summary>
        /// HOKファイルからしきい値をインポートするメソッド
        /// </summary>
        /// <param name="_filepaths"></param>
        /// <param name="_arg"></param>
        /// <param name="_worker"></param>
        /// <param name="e"></param>
        /// <returns></returns>
        private bool ImportFile(List<string> _filepaths, BkArgumentA _arg, BackgroundWorker _worker, DoWorkEventArgs e) {
            bool result = false;

            // Presetting a Failure result with empty lists means every return before the success
            // line below leaves a well-formed result, including validation errors, cancellation
            // and a null header list.
            e.Result = new ThreshImportResult(EThreshImportType.FILES_DB, EImportResult.Failure, new List<CommonHeader>(), new List<BatteryThreshTable>());

            // A null or empty path list, or a missing progress or worker object, each shows the
            // same general error and aborts before any file is opened.
            if (_filepaths == null) {
                MessageHelper.ShowMsgError(Properties.Resources.Msg_Error_General);
                return result;
            }
            if (_filepaths.Count < 1) {
                MessageHelper.ShowMsgError(Properties.Resources.Msg_Error_General);
                return result;
            }
            if (_arg == null) {
                MessageHelper.ShowMsgError(Properties.Resources.Msg_Error_General);
                return result;
            }
            if (_worker == null) {
                MessageHelper.ShowMsgError(Properties.Resources.Msg_Error_General);
                return result;
            }

            string msg = "";
            // dTotal counts whole files, while dNow is set below as the fraction of the current
            // file done, so progress moves one unit per file.
            _arg.dTotal = _filepaths.Count;

            int num = 0;
            List<CommonHeader> threshold_header_list = new List<CommonHeader>();
            List<BatteryThreshTable> threshold_table_list = new List<BatteryThreshTable>();

            try {
                int num_success = 0;

                // A failure in one file (missing, not extractable, unreadable JSON) jumps to the
                // next file with continue. The finally block still runs for that file, deleting
                // its extracted files and advancing the file counter.
                foreach (string f in _filepaths) {
                    List<string> unpacked_filepaths = new List<string>();           //hokファイルを展開するにあたり、一時展開先のファイルパスを格納する一時保存リスト
                    List<string> temp_header_list = new List<string>();             //hokファイルを展開するにあたり、複数一時展開する場合がある(JSONファイル)その一時保存リスト
                    List<string> unpacked_foldersname_list = new List<string>();    //hokファイルを展開するにあたり、一時的に作ったフォルダを削除するための一時保存リスト

                    try {
                        // A missing file is skipped without a message, but the finally block still
                        // counts it toward the progress total.
                        if (!File.Exists(f)) continue;

                        //キャンセル処理
                        if (Worker.CancellationPending) {
                            // Returning here still runs the finally block, so the extracted files
                            // are removed on cancel as well. e.Result stays the Failure preset.
                            e.Cancel = true;
                            return result;
                        }
                        // Within one file, dNow is set to 0.05 when extraction starts and 0.10
                        // after the archive is unpacked. The remaining 0.90 is shared across the
                        // headers.
                        _arg.dNow = 0.05;
                        msg = Properties.Resources.Txt_Import_Progress_Extracting;
                        _worker.ReportProgress(_arg.GetPercent(), msg);

                        //ヘッダファイル取得とデータフォルダを取得
                        ErrorArchive err_archive;

                        // Extraction target is the common work directory combined with the
                        // configured ThresholdWorkPath. The same work_path is later passed to
                        // CheckDataExist to find each data file, so both uses must point at the
                        // same place.
                        string work_path = Path.Combine(
                                                        CommonHeaderUtility.GetProgramFilesCommonDir(ProgramFilesCommonDirType.ADD_WORKDIR, false),
                                                        Properties.Settings.Default.ThresholdWorkPath
                                                        );

                        // ExtractHok fills unpacked_filepaths. If it fails, the file is skipped
                        // with no message.
                        if (!CommonHeaderUtility.ExtractHok(f, work_path, ref unpacked_filepaths, out err_archive)) continue;

                        //キャンセル処理
                        if (Worker.CancellationPending) {
                            e.Cancel = true;
                            return result;
                        }
                        _arg.dNow = 0.10;
                        msg = Properties.Resources.Txt_Import_Progress_Collect_Related_Info;
                        _worker.ReportProgress(_arg.GetPercent(), msg);

                        //ヘッダ、データが入っているファイルのパスを取得
                        err_archive = default(ErrorArchive);

                        // Collects the header JSON paths and the folders it created into the two
                        // lists that the finally block deletes. If it fails, the file is skipped.
                        if (!CommonHeaderUtility.ExtractHeaderContents(unpacked_filepaths, ref temp_header_list, ref unpacked_foldersname_list, out err_archive)) continue;

                        //キャンセル処理
                        if (Worker.CancellationPending) {
                            e.Cancel = true;
                            return result;
                        }

                        List<CommonHeader> test_header_list = new List<CommonHeader>();
                        List<BatteryThreshTable> test_result_list = new List<BatteryThreshTable>();

                        try {
                            string str_json_header = "";
                            // Only the first header JSON file is read. If none was found, the
                            // index throws, and the catch at the end of this try skips the file.
                            using (var sr = new StreamReader(temp_header_list[0], Encoding.UTF8)) {
                                str_json_header = sr.ReadToEnd();
                            }
                            // The header file holds a list, so one archive can carry several
                            // entries of different types.
                            var headers = JsonSerializer.Deserialize<List<CommonHeader>>(str_json_header);        //ヘッダーリストが出てくる

                            // Unlike the other per-file failures, a null header list ends the
                            // whole import with a message. Pairs already collected from earlier
                            // files are discarded because e.Result is still the Failure preset.
                            if (headers == null) {
                                MessageHelper.ShowMsgError(Properties.Resources.Msg_Error_Import_InvalidHeaderFormat);
                                return result;
                            }

                            //キャンセル処理
                            if (Worker.CancellationPending) {
                                e.Cancel = true;
                                return result;
                            }
                            int headers_count = headers.Count();
                            double each = 0;
                            // Splits the remaining 0.90 evenly across the headers. With 4 headers,
                            // each is 0.225 and dNow goes 0.10, 0.325, 0.55, 0.775, 1.0. With 0
                            // headers, each stays 0, the division is never done and the loop does
                            // not run.
                            if (headers_count > 0) each = (0.90 / (double)headers_count);

                            msg = string.Format(Properties.Resources.Txt_ImportThresh_ProgressMessage, 0, headers_count);
                            _worker.ReportProgress(_arg.GetPercent(), msg);

                            for (int i = 0; i < headers_count; i++) {
                                // Progress is advanced before the type check, so headers of other
                                // types still move the bar and the file always finishes near 1.0.
                                _arg.dNow += each;
                                msg = string.Format(Properties.Resources.Txt_ImportThresh_ProgressMessage, i + 1, headers_count);
                                _worker.ReportProgress(_arg.GetPercent(), msg);
                                // Only entries whose Type is exactly "battery_thresh" are
                                // imported. All other types are skipped.
                                if ("battery_thresh" != (headers[i]).Type) continue;

                                //目的の値データの取得
                                string json_value_datafilepath = "";
                                // The data file is located from the header's Folder under
                                // work_path. If it is missing, only this header is skipped.
                                if (!CommonHeaderUtility.CheckDataExist(work_path, (headers[i]).Folder, out json_value_datafilepath)) continue;
                                try {
                                    string str_json_value = "";
                                    using (var sr2 = new StreamReader(json_value_datafilepath, Encoding.UTF8)) {
                                        str_json_value = sr2.ReadToEnd();
                                    }

                                    // A null deserialization result skips this header only, and no
                                    // header is added without its table.
                                    var value = JsonSerializer.Deserialize<BatteryThreshTable>(str_json_value);

                                    if (value == null) continue;

                                    // Folder pointed into the temporary extraction area used
                                    // above. It and Uuid are blanked before the header is stored.
                                    headers[i].Folder = "";         //格納するヘッダ情報がある
                                    headers[i].Uuid = "";

                                    // The header and its table are appended together, so
                                    // Headers[i] always describes Tables[i]. num_success counts
                                    // these pairs across all files.
                                    threshold_header_list.Add(headers[i]);

                                    threshold_table_list.Add(value);
                                    num_success++;

                                    //キャンセル処理
                                    if (Worker.CancellationPending) {
                                        e.Cancel = true;
                                        return result;
                                    }
                                } catch {
                                    // A read or parse error on one data file skips just that
                                    // header. The remaining headers of the same archive are still
                                    // tried.
                                    continue;
                                }
                            }
                        } catch {
                            continue;
                        }
                    } finally {
                        // Runs on success, skip, cancel or abort alike: it deletes the extracted
                        // files, adds one to Now and reports "num+1 of total". Cleanup errors are
                        // swallowed so that one bad file cannot stop the loop or hide the result.
                        try {
                            //展開したものをすぐに削除
                            CommonUtility.DeleteFiles(temp_header_list);
                            CommonUtility.DeleteDirs(unpacked_foldersname_list);
                            _arg.Now++;
                            msg = string.Format(Properties.Resources.Txt_ImportThresh_ProgressMessage, num + 1, _filepaths.Count);
                            _worker.ReportProgress(_arg.GetPercent(), msg);
                            num++;
                        } catch {

                        }
                    }
                }

                // When no pair was collected from any file, the result is Failure, even if every
                // file was read without error.
                if (0 == num_success) {
                    e.Result = new ThreshImportResult(Type, EImportResult.Failure, new List<CommonHeader>(), new List<BatteryThreshTable>());
                    result = false;
                    return result;
                }
            } catch (Exception ex) {
                // An unexpected error outside the per-file handling is shown to the user, and the
                // method returns false.
                MessageHelper.ShowMsgError(ex.Message);
                return result;
            }

            //正常終了
            e.Result = new ThreshImportResult(Type, EImportResult.Success, threshold_header_list, threshold_table_list);
            result = true;
            return result;
        }

        /// <summary>
        /// 測定器からしきい値をインポートするメソッド
        /// </summary>
        /// <param name="_usb"></param>
        /// <param name="_arg"></param>
        /// <param name="_worker"></param>
        /// <param name="e"></param>
        /// <returns></returns>
        private bool ImportDevice(CommInfoUsb _usb, BkArgumentA _arg, BackgroundWorker _worker, DoWorkEventArgs e) {
            bool result = false;

            // Presetting Failure here means any return before the success assignment further down
            // leaves an empty failed result.
            e.Result = new ThreshImportResult(EThreshImportType.DEV_DB, EImportResult.Failure, new List<CommonHeader>(), new List<BatteryThreshTable>());

            HUsbClient obj = new HUsbClient(_usb.Com, _usb.BaudRate);

            // _usb, _arg and _worker are each required. A null one shows a general error and
            // returns false.
            if (_usb == null) {
                MessageHelper.ShowMsgError(Properties.Resources.Msg_Error_General);
                return result;
            }
            if (_arg == null) {
                MessageHelper.ShowMsgError(Properties.Resources.Msg_Error_General);
                return result;
            }
            if (_worker == null) {
                MessageHelper.ShowMsgError(Properties.Resources.Msg_Error_General);
                return result;
            }

            bool rslt = false;
            bool upd_ret = false;
            string out_str = "";

            List<Byte> read_bytes;
            List<Byte> read_data;
            IDN idn = null;
            string oStrID = "";
            string oStrSerial = "";
            string msg = string.Format(Properties.Resources.Txt_ImportThresh_ProgressMessage, 0, BatteryConst.Thresh_Data_Count);

            // Everything after connecting sits in this try, so the finally block sends the model's
            // END command and closes the port on every return, including failed queries, decode
            // errors and cancellation.
            try {
                //USB通信開始
                if (!obj.Connect()) return result;

                //キャンセル処理
                if (Worker.CancellationPending) {
                    e.Cancel = true;
                    return result;
                }

                // Identification step: both models answer *IDN?. The 3554 is also asked for its
                // serial and unit, and each query runs only if the previous one succeeded. A model
                // that maps to neither type fails here.
                switch (BatteryConst.GetBatteryInstrumentType(CommUsb.Model)) {
                    case EBInstrumentType._BT3554:
                        rslt = obj.SendReceive("*IDN?\r\n", out out_str, "\r\n", 1, null, 1000, true);
                        break;
                    case EBInstrumentType._3554:
                        rslt = obj.SendReceive("*IDN?\r\n", out out_str, "\r\n", 1, null, 1000, true);
                        rslt = rslt ? obj.SendReceive(":SERIAL?\r\n", out oStrSerial, "\r\n", 1, null, 1000, true) : rslt;
                        rslt = rslt ? obj.SendReceive(":FACT:SYS:UNIT?\r\n", out oStrID, "\r\n", 1, null, 1000, true) : rslt;
                        break;
                    default:
                        rslt = false;
                        break;
                }

                if (!rslt) return result;

                // The IDN reply is parsed into model and serial. A non-empty answer to :SERIAL?
                // replaces the parsed serial, so the header built later uses it.
                idn = new IDN(IDN.Type.Battery, out_str, "\r\n");
                if (CommonUtil.ComparePropertiesTo(idn, null)) return result;
                idn.Serial = !string.IsNullOrEmpty(oStrSerial) ? oStrSerial : idn.Serial;

                // The BT3554 sends a bitmap of which slots hold data, read as
                // Thresh_Management_Size bytes. The 3554 path skips this query and reads no bytes.
                switch (BatteryConst.GetBatteryInstrumentType(CommUsb.Model)) {
                    case EBInstrumentType._BT3554:
                        rslt = obj.SendReceive(":COMP:TABLE:CHECK?\r\n", out read_bytes, BatteryConst.Thresh_Management_Size, "\r\n", 1, null, 1000);
                        break;
                    case EBInstrumentType._3554:
                        read_bytes = null;
                        rslt = true;
                        break;
                    default:
                        read_bytes = null;
                        rslt = false;
                        break;
                }

                if (!rslt) return result;

                Dictionary<int, bool> dic_use_th;
                switch (BatteryConst.GetBatteryInstrumentType(CommUsb.Model)) {
                    case EBInstrumentType._BT3554:
                        // The bitmap is turned into a slot-number-to-used map. For the 3554, every
                        // slot is treated as used, so every slot is read.
                        upd_ret = GetManageDictionary(read_bytes, out dic_use_th);
                        break;
                    case EBInstrumentType._3554:
                        upd_ret = GetManageDictionary_3554(out dic_use_th);
                        break;
                    default:
                        dic_use_th = null;
                        upd_ret = false;
                        break;
                }

                if (!upd_ret) {
                    MessageHelper.ShowMsgError(Properties.Resources.Msg_Error_General);
                    return result;
                }

                //キャンセル処理
                if (Worker.CancellationPending) {
                    e.Cancel = true;
                    return result;
                }
                // Puts the instrument into its transfer mode before the per-slot reads. The
                // matching END command is sent in the finally block.
                switch (BatteryConst.GetBatteryInstrumentType(CommUsb.Model)) {
                    case EBInstrumentType._BT3554:
                        rslt = obj.SendReceive(":COMP:DATA:START\r\n", out out_str, "\r\n", 1, null, 1000, true);
                        break;
                    case EBInstrumentType._3554:
                        rslt = obj.SendReceive(":COMP:TABLE:START\r\n", out out_str, "\r\n", 1, null, 1000, true);
                        rslt = true;
                        break;
                    default:
                        rslt = false;
                        break;
                }

                if (!rslt) return result;
                // From here on, progress counts slots out of Thresh_Data_Count instead of
                // fractions.
                Arg.Total = BatteryConst.Thresh_Data_Count;
                Arg.Now = 0;

                // One table collects every slot in the dictionary's order, used or not.
                BatteryThreshTable threshold = new BatteryThreshTable(false);
                foreach (KeyValuePair<int, bool> entry in dic_use_th) {
                    bool rtn_bin = false;
                    BatteryThreshTable.BThreshold thh;
                    // Used slots are read and decoded. An unused slot gets an empty BThreshold
                    // carrying only its slot number, so the table still gets one entry per slot.
                    if (entry.Value) {
                        switch (BatteryConst.GetBatteryInstrumentType(CommUsb.Model)) {
                            case EBInstrumentType._BT3554:
                                // The slot number from the dictionary key is sent in the query.
                                // The BT3554 reads Thresh_Data_Size bytes per slot and the 3554
                                // reads Thresh_Data_Size_3554 bytes.
                                rtn_bin = obj.SendReceive(string.Format(":COMP:DATA:BIN? {0}\r\n", entry.Key), out read_data, BatteryConst.Thresh_Data_Size, "\r\n", 1, null, 1000);
                                break;
                            case EBInstrumentType._3554:
                                rtn_bin = obj.SendReceive(string.Format(":COMP:TABLE? {0}\r\n", entry.Key), out read_data, BatteryConst.Thresh_Data_Size_3554, "\r\n", 1, null, 1000);
                                break;
                            default:
                                read_data = null;
                                rtn_bin = false;
                                break;
                        }


                        // A single failed read ends the whole import, and the partly filled table
                        // is discarded.
                        if (!rtn_bin) return result;

                        switch (BatteryConst.GetBatteryInstrumentType(CommUsb.Model)) {
                            case EBInstrumentType._BT3554:
                                upd_ret = GetThreshData(entry.Key, read_data, CommUsb, out thh);
                                break;
                            case EBInstrumentType._3554:
                                upd_ret = GetThreshData_3554(entry.Key, read_data, out thh);
                                break;
                            default:
                                thh = null;
                                upd_ret = false;
                                break;
                        }

                        // A decode failure also ends the import. The decoders show their own
                        // message, except when they reject the buffer on its first byte.
                        if (!upd_ret) {
                            return result;
                        }
                    } else {
                        thh = new BatteryThreshTable.BThreshold(entry.Key);
                    }

                    //テーブルに追加
                    threshold.Thresholds.Add(thh);
                    // Each slot, used or empty, adds one to Now before progress is reported.
                    Arg.Now += 1;
                    msg = string.Format(Properties.Resources.Txt_ImportThresh_ProgressMessage, Arg.Now, BatteryConst.Thresh_Data_Count);       //進捗報告
                    Worker.ReportProgress(Arg.GetPercent(), msg);

                    //キャンセル処理
                    if (Worker.CancellationPending) {
                        e.Cancel = true;
                        return result;
                    }
                }

                // The table must have exactly one entry per slot. For the BT3554 the count comes
                // from the bitmap, so a bitmap of a different size is rejected here.
                if (BatteryConst.Thresh_Data_Count != threshold.Thresholds.Count) {
                    MessageHelper.ShowMsgError(Properties.Resources.Msg_Error_General);
                    return result;
                }

                // The device path builds a single header for its single table. Datetime is the
                // time of import, and Instrument joins model and serial with '#'.
                List<CommonHeader> threshold_header_list = new List<CommonHeader>();
                CommonHeader headers = new CommonHeader();
                headers.Additional = new List<string>();
                headers.Check = false;
                headers.CoFolders = new List<string>();
                headers.Comment = "";
                headers.Datetime = CommonUtility.GetDateTimeString(DateTime.Now);
                headers.Title = "";
                headers.Type = "battery_thresh";
                headers.Uuid = "";
                headers.Folder = "";
                headers.Gps = new List<string>();                   //使用しないのでなし
                headers.GroupPath = "";                             //使用しない
                headers.Instrument = new List<string>() { string.Format("{0}#{1}", idn.Model, idn.Serial) };               //機種名#シリアル
                headers.Model = new List<string>() { idn.Model };           //機種名
                headers.Serial = new List<string>() { idn.Serial };            //シリアル
                headers.Tag = new List<string>();                       //使用しない

                threshold_header_list.Add(headers);
                List<BatteryThreshTable> threshold_table_list = new List<BatteryThreshTable>();
                threshold_table_list.Add(threshold);

                // This is the only place Success is set. Nothing after it in the try can fail, so
                // the method then returns true.
                e.Result = new ThreshImportResult(Type, EImportResult.Success, threshold_header_list, threshold_table_list);
            } catch {
                // Any exception returns false with the Failure preset in e.Result. The finally
                // block still runs.
                return result;
            } finally {
                //USB通信終了
                try {
                    // Leaving transfer mode is attempted on every path. Errors are swallowed so
                    // that Close below always runs.
                    switch (BatteryConst.GetBatteryInstrumentType(CommUsb.Model)) {
                        case EBInstrumentType._BT3554:
                            rslt = obj.SendReceive(":COMP:DATA:END\r\n", out out_str, "\r\n", 1, null, 1000, true);
                            break;
                        case EBInstrumentType._3554:
                            rslt = obj.SendReceive(":COMP:TABLE:END\r\n", out out_str, "\r\n", 1, null, 1000, true);
                            rslt = true;
                            break;
                        default:
                            rslt = false;
                            break;
                    }
                } catch {
                }

                obj.Close();
            }

            // Reached only when the try block completed without returning.
            result = true;
            return result;
        }

        /// <summary>
        /// 読み込んだバイナリからスレッショルドの管理情報を取得するメソッド
        /// </summary>
        /// <param name="_bin_source"></param>
        /// <param name="thresh_dictionary"></param>
        /// <returns></returns>
        private static bool GetManageDictionary(List<Byte> _bin_source, out Dictionary<int, bool> thresh_dictionary) {
            bool rtn_flg = false;
            BitArray bitflag = null;
            thresh_dictionary = null;

            // If the bytes cannot be turned into a BitArray, the method returns false and the
            // dictionary stays null.
            if (!CommonUtility.GetBitArray(_bin_source, out bitflag)) return rtn_flg;


            // Keys are 1-based in the BitArray's enumeration order. Bits true, false, true give
            // {1: true, 2: false, 3: true}, and the entry count equals the bit count.
            thresh_dictionary = new Dictionary<int, bool>();
            int key = 0;
            foreach (var temp in bitflag) {
                thresh_dictionary.Add(key + 1, (bool)temp);
                key++;
            }

            rtn_flg = true;
            return rtn_flg;
        }

        /// <summary>
        /// 読み込んだバイナリからスレッショルドの管理情報を取得するメソッド
        /// </summary>
        /// <param name="thresh_dictionary"></param>
        /// <returns></returns>
        private static bool GetManageDictionary_3554(out Dictionary<int, bool> thresh_dictionary) {
            // Marks slots 1 through Thresh_Data_Count as used, so ImportDevice queries every slot
            // of a 3554.
            thresh_dictionary = new Dictionary<int, bool>();
            for (int i = 0; i < BatteryConst.Thresh_Data_Count; i++) {
                thresh_dictionary.Add(i + 1, true);
            }

            return true;
        }

        /// <summary>
        /// 読み込んだバイナリからスレッショルドを取得するメソッド
        /// </summary>
        /// <param name="data_num"></param>
        /// <param name="_bin_source"></param>
        /// <param name="_usb"></param>
        /// <param name="threshold"></param>
        /// <returns></returns>
        private static bool GetThreshData(int data_num, List<Byte> _bin_source, CommInfoUsb _usb, out BatteryThreshTable.BThreshold threshold) {
            bool rtn_flg = false;
            // threshold is always assigned, even on failure. ImportDevice uses it only when this
            // method returns true.
            threshold = new BatteryThreshTable.BThreshold();

            try {
                // A first byte of 0xFF makes the method return false without a message, and
                // ImportDevice then aborts the import.
                if (_bin_source[0] == 0xFF) return rtn_flg;

                int th_r_w_num_ret;
                int th_r_f_num_ret;

                // Bits 7-6 of byte 0 are the resistance range. The w value is built from byte 0
                // bits 5-0 as bits 14-9, byte 1 as bits 8-1, and byte 2 bit 7 as bit 0. Example:
                // bytes 0x41, 0x02, 0x80 give range 1 and w value 0x0200 | 0x04 | 1 = 517.
                int range_r_num1 = _bin_source[0] >> 6 & 0x03;
                th_r_w_num_ret = (_bin_source[0] << 9 & 0x7E00) | (_bin_source[1] << 1 & 0x01FE) | (_bin_source[2] >> 7 & 0x0001);

                // The f value takes the low 7 bits of byte 2 as its high byte and byte 3 as its
                // low byte, giving 15 bits.
                th_r_f_num_ret = (_bin_source[2] << 8 & 0x7F00) | (_bin_source[3] & 0xFF);

                // Bits 7-6 of byte 4 are the voltage range. Byte 4 bits 5-0 and byte 5 form a
                // 14-bit voltage value, so the buffer must hold at least six bytes.
                int range_v_num1 = _bin_source[4] >> 6 & 0x03;
                int th_v_num = (_bin_source[4] << 8 & 0x3F00) | (_bin_source[5] & 0xFF);

                string range_r_ret = BatteryConst.GetRangeR((EBRangeR)range_r_num1);


                double r_value_ret;
                // Each raw value is converted twice: to a number for the existence check and to a
                // string for storage. Any failed conversion shows an invalid-format message and
                // returns false.
                if (!BatteryConst.GetValueR(th_r_w_num_ret, (EBRangeR)range_r_num1, out r_value_ret)) {
                    MessageHelper.ShowMsgError(Properties.Resources.Msg_Error_InvalidDataFormat);
                    return rtn_flg;
                }

                double r_value_f_ret;
                if (!BatteryConst.GetValueR(th_r_f_num_ret, (EBRangeR)range_r_num1, out r_value_f_ret)) {
                    MessageHelper.ShowMsgError(Properties.Resources.Msg_Error_InvalidDataFormat);
                    return rtn_flg;
                }

                string r_value_ret_str;
                if (!BatteryConst.GetValueR(th_r_w_num_ret, (EBRangeR)range_r_num1, out r_value_ret_str)) {
                    MessageHelper.ShowMsgError(Properties.Resources.Msg_Error_InvalidDataFormat);
                    return rtn_flg;
                }

                string r_value_f_ret_str;
                if (!BatteryConst.GetValueR(th_r_f_num_ret, (EBRangeR)range_r_num1, out r_value_f_ret_str)) {
                    MessageHelper.ShowMsgError(Properties.Resources.Msg_Error_InvalidDataFormat);
                    return rtn_flg;
                }
                string range_v_ret = BatteryConst.GetRangeV((EBRangeV)range_v_num1);

                double v_value_ret;

                // Unlike the resistance values, the voltage conversion also depends on the
                // instrument Version from the USB info.
                if (!BatteryConst.GetValueThV(th_v_num, (EBRangeV)range_v_num1, _usb.Version, out v_value_ret)) {
                    MessageHelper.ShowMsgError(Properties.Resources.Msg_Error_InvalidDataFormat);
                    return rtn_flg;
                }

                string v_value_ret_str;
                if (!BatteryConst.GetValueThV(th_v_num, (EBRangeV)range_v_num1, _usb.Version, out v_value_ret_str)) {
                    MessageHelper.ShowMsgError(Properties.Resources.Msg_Error_InvalidDataFormat);
                    return rtn_flg;
                }

                // Exist is derived from both ranges and the three numeric values. The stored
                // fields are the string forms, and Name is left empty.
                threshold.Exist = BatteryConst.CheckExistThreshold((EBRangeR)range_r_num1, (EBRangeV)range_v_num1, r_value_ret, r_value_f_ret, v_value_ret);
                threshold.D_Num = data_num;
                threshold.Name = "";
                threshold.Rrange = range_r_ret;
                threshold.Vrange = range_v_ret;
                threshold.C_resistance_w = r_value_ret_str;
                threshold.C_resistance_f = r_value_f_ret_str;
                threshold.C_voltage_w = v_value_ret_str;

            } catch (Exception e) {
                MessageHelper.ShowMsgError(e.Message);
                return rtn_flg;
            }

            rtn_flg = true;
            return rtn_flg;
        }

        /// <summary>
        /// 読み込んだバイナリからスレッショルドを取得するメソッド
        /// </summary>
        /// <param name="data_num"></param>
        /// <param name="_bin_source"></param>
        /// <param name="threshold"></param>
        /// <returns></returns>
        private static bool GetThreshData_3554(int data_num, List<Byte> _bin_source, out BatteryThreshTable.BThreshold threshold) {
            bool rtn_flg = false;
            threshold = new BatteryThreshTable.BThreshold();

            try {
                if (_bin_source[0] == 0xFF) return rtn_flg;

                int use_flg;
                int range_r_num_ret;
                int th_r_num_ret;
                int neg_vth_sign_ret;
                int range_v_num_ret;
                int th_v_num;

                // Bit 7 of byte 0 gives use_flg, and bits 7-6 of byte 0 give the resistance range
                // number.
                use_flg = _bin_source[0] >> 7 & 0x01;
                range_r_num_ret = _bin_source[0] >> 6 & 0x03;
                // Byte 0 bits 5-0 become bits 11-6 and byte 1 bits 7-2 become bits 5-0, giving 12
                // bits. Example: bytes 0x05, 0x0C give 0x140 | 3 = 323.
                th_r_num_ret = (_bin_source[0] << 6 & 0xFC0) | (_bin_source[1] >> 2 & 0x3F);

                // Byte 1 bits 1-0 become bits 11-10, byte 2 becomes bits 9-2, and byte 3 bits 7-6
                // become bits 1-0, giving another 12-bit value.
                th_v_num = (_bin_source[1] << 10 & 0xC00) | (_bin_source[2] << 2 & 0x3fc) | (_bin_source[3] >> 6 & 0x03);

                // Bit 5 of byte 3 selects the voltage range. Byte 3 bits 4-0 and byte 4 form a
                // 13-bit value that is passed to GetValueThV below.
                neg_vth_sign_ret = _bin_source[3] >> 5 & 0x01;
                range_v_num_ret = (_bin_source[3] << 8 & 0x1F00) | (_bin_source[4] & 0xFF);



                bool use_th_ret = (use_flg == 0xFF ? false : true);

                // The 3554 uses its own range enums and conversion overloads, separate from the
                // BT3554 ones.
                string range_r_ret = BatteryConst.GetRangeR_3554((EBRangeR_3554)range_r_num_ret);
                double r_value_ret;
                // Each raw value is converted to a number and then to a string. Any failed
                // conversion shows an invalid-format message and returns false.
                if (!BatteryConst.GetValueR(th_r_num_ret, (EBRangeR_3554)range_r_num_ret, out r_value_ret)) {
                    MessageHelper.ShowMsgError(Properties.Resources.Msg_Error_InvalidDataFormat);
                    return rtn_flg;
                }

                string r_value_ret_str;
                if (!BatteryConst.GetValueR(th_r_num_ret, (EBRangeR_3554)range_r_num_ret, out r_value_ret_str)) {
                    MessageHelper.ShowMsgError(Properties.Resources.Msg_Error_InvalidDataFormat);
                    return rtn_flg;
                }

                double v_value_ret;
                if (!BatteryConst.GetValueR(th_v_num, (EBRangeR_3554)range_r_num_ret, out v_value_ret)) {
                    MessageHelper.ShowMsgError(Properties.Resources.Msg_Error_InvalidDataFormat);
                    return rtn_flg;
                }

                string v_value_ret_str;
                if (!BatteryConst.GetValueR(th_v_num, (EBRangeR_3554)range_r_num_ret, out v_value_ret_str)) {
                    MessageHelper.ShowMsgError(Properties.Resources.Msg_Error_InvalidDataFormat);
                    return rtn_flg;
                }

                // The voltage range label and the voltage conversion are both keyed by the sign
                // bit read from byte 3.
                string range_v_ret = BatteryConst.GetRangeV_3554((EBRangeV_3554)neg_vth_sign_ret);
                double th_v_ret;
                if (!BatteryConst.GetValueThV(range_v_num_ret, (EBRangeV_3554)neg_vth_sign_ret, out th_v_ret)) {
                    MessageHelper.ShowMsgError(Properties.Resources.Msg_Error_InvalidDataFormat);
                    return rtn_flg;
                }

                string th_v_ret_str;
                if (!BatteryConst.GetValueThV(range_v_num_ret, (EBRangeV_3554)neg_vth_sign_ret, out th_v_ret_str)) {
                    MessageHelper.ShowMsgError(Properties.Resources.Msg_Error_InvalidDataFormat);
                    return rtn_flg;
                }

                threshold.Exist = use_th_ret;
                threshold.D_Num = data_num;
                threshold.Name = "";
                // Only this path appends "Ω" to the resistance range label. The BT3554 path stores
                // GetRangeR's output as it is.
                threshold.Rrange = range_r_ret + "Ω";
                threshold.Vrange = range_v_ret;
                threshold.C_resistance_w = r_value_ret_str;
                threshold.C_resistance_f = v_value_ret_str;
                threshold.C_voltage_w = th_v_ret_str;

            } catch (Exception e) {
                // A buffer shorter than five bytes throws on indexing and is reported here, and
                // the method returns false.
                MessageHelper.ShowMsgError(e.Message);
                return rtn_flg;
            }

            rtn_flg = true;
            return rtn_flg;
        }
    }

    /// <summary>
    /// 通常データのインポートクラス
    /// </summary>
    public class ImportResult {
        /// <summary>
        /// インポートのタイプを取得・設定するプロパティ
        /// </summary>
        public EImportType Type {
            get;
            set;
        }

        /// <summary>
        /// インポートの結果を取得・設定するプロパティ
        /// </summary>
        public EImportResult Result {
            get;
            set;
        }

        /// <summary>
        /// 共通ヘッダのList
        /// </summary>
        public List<CommonHeader> CommonHeaderList {
            get;
            set;
        }

        /// <summary>
        /// メッセージのList
        /// </summary>
        public List<PMessagePlugin> MessageList {
            get;
            set;
        }

        /// <summary>
        /// Keeps references to the given lists rather than building new ones.
        /// </summary>
        public ImportResult(EImportType type, EImportResult result, List<CommonHeader> _common_header_list, List<PMessagePlugin> _list_message) {
            Type = type;
            Result = result;
            CommonHeaderList = _common_header_list;
            MessageList = _list_message;
        }
    }

    /// <summary>
    /// しきい値のインポート結果クラス
    /// </summary>
    public class ThreshImportResult {
        /// <summary>
        /// 実行されたインポートのタイプ
        /// </summary>
        public EThreshImportType Type {
            get;
            set;
        }

        /// <summary>
        /// インポートが成功したか失敗したかの結果
        /// </summary>
        public EImportResult Result {
            get;
            set;
        }

        /// <summary>
        /// 共通ヘッダのリスト
        /// </summary>
        public List<CommonHeader> Headers {
            get;
            set;
        }

        /// <summary>
        /// しきい値テーブルのリスト
        /// </summary>
        public List<BatteryThreshTable> Tables {
            get;
            set;
        }

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="type"></param>
        /// <param name="_result"></param>
        /// <param name="_headers"></param>
        /// <param name="_tables"></param>
        public ThreshImportResult(EThreshImportType type, EImportResult _result, List<CommonHeader> _headers, List<BatteryThreshTable> _tables) {
            // Both import paths fill Headers and Tables index by index, so Headers[i] is the
            // header for Tables[i]. The device path returns exactly one of each.
            this.Type = type;
            this.Result = _result;
            this.Headers = _headers;
            this.Tables = _tables;
        }
    }

    /// <summary>
    /// インポートプログレス文言に使用するプロパティ
    /// </summary>
    public class ProgressMessageImport {
        /// <summary>
        /// インポート単位を取得、設定するプロパティ
        /// </summary>
        public string Unit {
            get;
            set;
        }

        /// <summary>
        /// 今のカウント番号を取得、設定するプロパティ
        /// </summary>
        public string NumberNow {
            get;
            set;
        }

        /// <summary>
        /// 合計のカウント番号を取得、設定するプロパティ
        /// </summary>
        public string NumberTotal {
            get;
            set;
        }

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="_unit">インポートの単位</param>
        /// <param name="_numnow">今のカウント番号</param>
        /// <param name="_numtotal">合計のカウント番号</param>
        public ProgressMessageImport(string _unit, string _numnow, string _numtotal) {
            // Counts are kept as strings exactly as passed.
            this.Unit = _unit;
            this.NumberNow = _numnow;
            this.NumberTotal = _numtotal;
        }
    }

    /// <summary>
    /// 時刻設定クラス
    /// </summary>
    public class SetClock {
        /// <summary>
        /// 現在の時刻
        /// </summary>
        private DateTime Now {
            get;
            set;
        }

        /// <summary>
        /// USB情報
        /// </summary>
        private CommInfoUsb CommUsb {
            get;
            set;
        }

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="_usb"></param>
        /// <param name="_now"></param>
        public SetClock(CommInfoUsb _usb, DateTime _now) {
            // The time is captured here, not when Set runs, so any delay between construction and
            // Set sends the earlier time.
            CommUsb = _usb;
            Now = _now;
        }

        /// <summary>
        /// 時刻設定を実行するメソッド
        /// </summary>
        /// <param name="str_datetime_full"></param>
        /// <returns></returns>
        public bool Set(out string str_datetime_full) {
            bool rtn_flg = false;
            str_datetime_full = "";

            // Opens a fresh connection for each call. The finally block closes it even when
            // Connect fails.
            HUsbClient obj = new HUsbClient(CommUsb.Com, CommUsb.BaudRate);
            try {
                if (!obj.Connect()) {
                    return rtn_flg;
                }

                string read_str = "";
                bool rslt = false;
                string cmd_send = string.Empty;

                switch (BatteryConst.GetBatteryInstrumentType(CommUsb.Model)) {
                    case EBInstrumentType._BT3554:
                        // BT3554 takes "Time" with six fields including seconds, while the 3554
                        // takes ":Time" with five fields and no seconds. The year is four digits
                        // and the other fields are zero-padded, so month 3 is sent as "03".
                        cmd_send = string.Format("Time {0},{1},{2},{3},{4},{5}\r\n", Now.Year.ToString("0000"),
                                                            Now.Month.ToString("00"),
                                                            Now.Day.ToString("00"),
                                                            Now.Hour.ToString("00"),
                                                            Now.Minute.ToString("00"),
                                                            Now.Second.ToString("00"));

                        rslt = obj.SendReceive(cmd_send, out read_str, "\r\n", 1, null, 1000, true);
                        break;
                    case EBInstrumentType._3554:
                        cmd_send = string.Format(":Time {0},{1},{2},{3},{4}\r\n", Now.Year.ToString("0000"),
                                                            Now.Month.ToString("00"),
                                                            Now.Day.ToString("00"),
                                                            Now.Hour.ToString("00"),
                                                            Now.Minute.ToString("00"));

                        rslt = obj.SendReceive(cmd_send, out read_str, "\r\n", 1, null, 1000, true);
                        break;
                    default:
                        // An unrecognized model sends nothing and fails.
                        read_str = null;
                        rslt = false;
                        break;
                }

                if (!rslt) return rtn_flg;
                // The reply must be exactly "OK". Anything else counts as failure, and the output
                // string stays empty.
                if ("OK" != read_str) return rtn_flg;       //返答が違う場合
                // "F" is the full date and long time pattern of the current culture. The output is
                // set only after the instrument accepted the time.
                str_datetime_full = Now.ToString("F");

            } finally {
                obj.Close();
            }

            rtn_flg = true;
            return rtn_flg;
        }
    }
}
