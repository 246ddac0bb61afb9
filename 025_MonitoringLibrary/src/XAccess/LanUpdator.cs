/*
 * Keeps the repository's list of LAN instruments in step with network scans and FTP status
 * reports, and tells listeners through two events when that list has changed or when an FTP
 * setting change is needed. Each scan entry point builds an HLanScanConfig, attaches one of three
 * completion handlers and starts an asynchronous scan. The handlers rewrite repository entries
 * through UpdateLanForFtpScan, UpdateLanForScan or UpdateLanForConnection, then raise an event or
 * call the completion callback. The FTP update methods take lists of parameter dictionaries keyed
 * by UUID, edit matching entries in place and raise LanRepositoryUpdated afterwards.
 * IsFtpServerEstablished is shared state, set through UpdateFtpServerStatus, that decides whether
 * ExecuteFtpCheckUpdate mirrors the reported FTP setting or forces it off.
 */
namespace MonitoringLibrary.XAccess
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using BRILAVEL.GENNECT.Communication;
    using BRILAVEL.GENNECT.One.Common.Model;
    using PluginContract;
    using MonitoringLibrary.Properties;

    /// <summary>
    /// Lanの更新を行うクラス
    /// </summary>
    public class LanUpdator
    {
        /// <summary>
        /// LANの更新でタスクの終了を伝えるデリゲート
        /// </summary>
        /// <param name="sender">送信元</param>
        /// <param name="e">LANの更新結果</param>
        public delegate void LanFtpSettingChangeRequiredEventHandler(object sender, LanFtpSettingChageRequiredEventArgs e);

        /// <summary>
        /// LANの更新結果が得られた時のデリゲート宣言
        /// </summary>
        /// <param name="sender">イベント送信元</param>
        /// <param name="e">イベントの内容</param>
        public delegate void LanRepositoryUpdatedEventHandler(object sender, LanRepositoryUpdatedEventArgs e); 

        /// <summary>
        /// LANのFtp設定が必要であることを通知するイベント
        /// </summary>
        public event LanFtpSettingChangeRequiredEventHandler LanFtpSettingChangeRequired;

        /// <summary>
        /// LANの更新状態が更新された時のイベント
        /// </summary>
        public event LanRepositoryUpdatedEventHandler LanRepositoryUpdated;

        /// <summary>
        /// Gets or sets 親機器全体を管理するリポジトリオブジェクト
        /// </summary>
        public RepositoryInterface Repository { get; set; }

        /// <summary>
        /// Gets or sets FTPサーバの起動状態判定プロパティ
        /// 外部から取得される。
        /// </summary>
        public bool IsFtpServerEstablished { get; set; }

        /// <summary>
        /// Initializes a new instance of the <see cref="LanUpdator"/> class. 
        /// </summary>
        /// <param name="repository">リポジトリ</param>
        public LanUpdator(RepositoryInterface repository)
        {
            this.Repository = repository;
            // Starts false, so until UpdateFtpServerStatus reports an established server,
            // ExecuteFtpCheckUpdate marks every connected entry with FTP off.
            this.IsFtpServerEstablished = false;
        }

        /// <summary>
        /// LANの画面を更新する処理
        /// </summary>
        public void ExecuteUpdate(Action<object> completeion = null)
        {
            // Carries no scan result and NextAction.None, so listeners only refresh their view
            // from the repository as it now stands.
            OnRepositoryUpdated(new LanRepositoryUpdatedEventArgs(null, NextAction.None, null, FunctionalityType.LAN));
        }

        /// <summary>
        /// Ftp状態の更新
        /// 
        /// パネルクリック起動及びLaunch起動から呼ばれる。
        /// </summary>
        /// <param name="isEstablished">FTPの状態(true:Established false:Closed)</param>
        public void UpdateFtpServerStatus(bool isEstablished)
        {
            // Only stored here; its effect appears the next time ExecuteFtpCheckUpdate runs.
            this.IsFtpServerEstablished = isEstablished;
        }

        /// <summary>
        /// FTP関連情報の更新
        /// </summary>
        /// <param name="parameterList">パラメータのリスト</param>
        /// <param name="completion">完了時に呼ばれるコールバックデリゲート</param>
        public void ExecuteFtpCheckUpdate(List<Dictionary<string, object>> parameterList, Action<object> completion)
        {
            // Each dictionary is handled on its own; one lacking any of the three required keys is
            // skipped silently, while idn is optional.
            foreach (var parameter in parameterList)
            {
                if (parameter.ContainsKey("uuid") && parameter.ContainsKey("ftpSetting") && parameter.ContainsKey("ftpConnection"))
                {
                    var uuid = (string)parameter["uuid"];
                    // Direct casts: these values must be boxed bools and uuid a string, otherwise
                    // an InvalidCastException escapes and the event at the end is not raised.
                    var ftpSetting = (bool)parameter["ftpSetting"];
                    var ftpConnection = (bool)parameter["ftpConnection"];
                    // The as cast yields null when idn is not an IDN, and a null idn keeps the
                    // entry's current Version in the updates below.
                    var idn = parameter.ContainsKey("idn") ? parameter["idn"] as IDN : null;
                    // No break after a match, so every non-empty entry carrying this UUID is
                    // updated.
                    for (int i = 0; i < this.Repository.LanRepository.Count; i++)
                    {
                        var lan = this.Repository.LanRepository[i];
                        // Empty placeholder entries are skipped before their Uuid is read.
                        if (lan.IsEmpty)
                        {
                            continue;
                        }

                        if (lan.Uuid.Equals(uuid))
                        {
                            if (ftpConnection == true)
                            {
                                if (lan.Uuid.Equals(uuid))
                                {
                                    // With the server up, the device's own FTP setting is
                                    // mirrored; for example ftpConnection=true and
                                    // ftpSetting=false gives IsFtpFileOn=false, while the row is
                                    // still Ready and Connected.
                                    if (this.IsFtpServerEstablished == true)
                                    {
                                        // 抜き差しがあった場合、ftpがOnならOn、ftpがOffならOffに設定
                                        lan.Version = idn == null ? lan.Version : string.IsNullOrEmpty(idn.Version) ? lan.Version : idn.Version;
                                        lan.IsFtpFileOn = ftpSetting;
                                        lan.Ready = true;
                                        lan.ReadyState = ELanReadyState.Connected;
                                        lan.ReadyObj = Resources.connected;

                                        if (ftpSetting == true) 
                                        {
                                            // The file-transfer operation is recorded only when
                                            // FTP is on; turning it off records nothing.
                                            AppGlobalVariable.UpdateOperation("function_file_transfer");
                                        }
                                    }
                                    else
                                    {
                                        // Without an established server the entry still counts as
                                        // connected, but FTP is forced off whatever the device
                                        // reports.
                                        lan.Version = idn == null ? lan.Version : string.IsNullOrEmpty(idn.Version) ? lan.Version : idn.Version;
                                        lan.IsFtpFileOn = false;
                                        lan.Ready = true;
                                        lan.ReadyState = ELanReadyState.Connected;
                                        lan.ReadyObj = Resources.connected;
                                    }
                                }
                            }
                            else if (lan.Uuid.Equals(uuid))
                            {
                                // ftpConnection false resets the row to unchecked and
                                // disconnected, clearing both ports and the plugin icon, so a
                                // later scan has to fill them in again.
                                lan.IsFtpFileOn = false;
                                lan.IsChecked = false;
                                lan.Ready = false;
                                lan.ReadyState = ELanReadyState.Unchecked;
                                lan.InstrumentPort = string.Empty;
                                lan.Port = string.Empty;
                                lan.Icon = string.Empty;
                                lan.IconObj = Resources.Unknown;
                                lan.ReadyObj = Resources.disconnected;
                            }
                        }
                    }
                }
            }

            // Raised once after all parameters, even when nothing matched; the completion travels
            // inside the scan-completed arguments for the listener to call.
            OnRepositoryUpdated(new LanRepositoryUpdatedEventArgs(new HLanScanCompletedEventArgs(true, completion), NextAction.None, null, FunctionalityType.LAN));
        }


        /// <summary>
        /// FTP状態がOnになったのを更新する
        /// </summary>
        /// <param name="parameterList">パラメータのリスト</param>
        /// <param name="isFtpServer">FTPサーバで処理するかどうか</param>
        /// <param name="completion">完了時に呼ばれるコールバックデリゲート</param>
        public void ExecuteFtpOnUpdate(List<Dictionary<string, object>> parameterList, bool isFtpServer, Action<object> completion = null)
        {
            // Unlike ExecuteFtpCheckUpdate, entries are not filtered by IsEmpty and
            // IsFtpServerEstablished is not consulted; isFtpServer chooses the branch instead.
            foreach (var parameter in parameterList)
            {
                if (parameter.ContainsKey("uuid") && parameter.ContainsKey("ftpConnection") && parameter.ContainsKey("ftpSetting"))
                {
                    var uuid = (string)parameter["uuid"];
                    var ftpConnection = (bool)parameter["ftpConnection"];
                    var ftpSetting = (bool)parameter["ftpSetting"];
                    var idn = parameter.ContainsKey("idn") ? parameter["idn"] as IDN : null;

                    // Every entry is compared for each parameter with no break, so all entries
                    // sharing the UUID are updated.
                    for (int i = 0; i < this.Repository.LanRepository.Count; i++)
                    {
                        if (!isFtpServer)
                        {
                            // 現状の（自作FTPサーバの）処理では到達しない
                            var lan = this.Repository.LanRepository[i];
                            if (lan.Uuid.Equals(uuid))
                            {
                                lan.IsFtpFileOn = false;
                            }
                        }
                        else
                        {
                            // ftp自作サーバ
                            if (ftpConnection == true)
                            {
                                // Net effect when connected: IsFtpFileOn equals ftpSetting, and
                                // only the on case records the file-transfer operation.
                                if (ftpSetting == true)
                                {
                                    var lan = this.Repository.LanRepository[i];
                                    if (lan.Uuid.Equals(uuid))
                                    {
                                        // 抜き差しがあった場合、ftpがOnならOn、ftpがOffならOffに設定
                                        lan.Version = idn == null ? lan.Version : string.IsNullOrEmpty(idn.Version) ? lan.Version : idn.Version;
                                        lan.IsFtpFileOn = true;

                                        AppGlobalVariable.UpdateOperation("function_file_transfer");
                                    }
                                }
                                else
                                {
                                    var lan = this.Repository.LanRepository[i];
                                    if (lan.Uuid.Equals(uuid))
                                    {
                                        // 抜き差しがあった場合、ftpがOnならOn、ftpがOffならOffに設定
                                        lan.Version = idn == null ? lan.Version : string.IsNullOrEmpty(idn.Version) ? lan.Version : idn.Version;
                                        lan.IsFtpFileOn = false;
                                    }
                                }
                            }
                            else
                            {
                                // USB抜き差し
                                var lan = this.Repository.LanRepository[i];
                                // A disconnected device gets the same reset as in
                                // ExecuteFtpCheckUpdate: unchecked, not ready, ports and icon
                                // cleared.
                                if (lan.Uuid.Equals(uuid))
                                {
                                    // 抜き差しがあった場合、ftpがOnならOn、ftpがOffならOffに設定
                                    lan.IsFtpFileOn = false;
                                    lan.IsChecked = false;
                                    lan.Ready = false;
                                    lan.ReadyState = ELanReadyState.Unchecked;
                                    lan.InstrumentPort = string.Empty;
                                    lan.Port = string.Empty;
                                    lan.Icon = string.Empty;
                                    lan.IconObj = Resources.Unknown;
                                    lan.ReadyObj = Resources.disconnected;
                                }
                            }
                        }
                    }
                }
            }

            // Always raised with NextAction.None, even for an empty parameter list.
            OnRepositoryUpdated(new LanRepositoryUpdatedEventArgs(new HLanScanCompletedEventArgs(true, completion), NextAction.None, null, FunctionalityType.LAN));
        }

        /// <summary>
        /// FTP状態がOffになったのを更新する
        /// </summary>
        /// <param name="parameterList">パラメータのリスト</param>
        /// <param name="completion">完了時に呼ばれるコールバックデリゲート</param>
        public void ExecuteFtpOffUpdate(List<Dictionary<string, object>> parameterList, Action<object> completion = null)
        {
            foreach (var parameter in parameterList)
            {
                if (parameter.ContainsKey("uuid") && parameter.ContainsKey("ftpConnection") && parameter.ContainsKey("ftpSetting"))
                {
                    var uuid = (string)parameter["uuid"];
                    var ftpConnection = (bool)parameter["ftpConnection"];
                    var ftpSetting = (bool)parameter["ftpSetting"];
                    var idn = parameter.ContainsKey("idn") ? parameter["idn"] as IDN : null;

                    // As in ExecuteFtpOnUpdate, entries are neither filtered by IsEmpty nor left
                    // early, so all matches for a UUID are updated.
                    for (int i = 0; i < this.Repository.LanRepository.Count; i++)
                    {
                        // ftp自作サーバ
                        if (ftpConnection == true)
                        {
                            // The mapping is the inverse of ExecuteFtpOnUpdate: ftpSetting true
                            // turns IsFtpFileOn off and false turns it on; for example
                            // ftpConnection=true and ftpSetting=false leaves the row with FTP on.
                            if (ftpSetting == true)
                            {
                                var lan = this.Repository.LanRepository[i];
                                if (lan.Uuid.Equals(uuid))
                                {
                                    lan.Version = idn == null ? lan.Version : string.IsNullOrEmpty(idn.Version) ? lan.Version : idn.Version;
                                    lan.IsFtpFileOn = false;
                                }
                            }
                            else
                            {
                                var lan = this.Repository.LanRepository[i];
                                if (lan.Uuid.Equals(uuid))
                                {
                                    lan.Version = idn == null ? lan.Version : string.IsNullOrEmpty(idn.Version) ? lan.Version : idn.Version;
                                    lan.IsFtpFileOn = true;
                                }
                            }
                        }
                        else
                        {
                            // USB抜き差し
                            var lan = this.Repository.LanRepository[i];
                            // A disconnected device is reset to an unchecked, disconnected row
                            // with empty ports and the Unknown icon.
                            if (lan.Uuid.Equals(uuid))
                            {
                                // 抜き差しがあった場合、ftpがOnならOn、ftpがOffならOffに設定
                                lan.IsFtpFileOn = false;
                                lan.IsChecked = false;
                                lan.Ready = false;
                                lan.ReadyState = ELanReadyState.Unchecked;
                                lan.InstrumentPort = string.Empty;
                                lan.Port = string.Empty;
                                lan.Icon = string.Empty;
                                lan.IconObj = Resources.Unknown;
                                lan.ReadyObj = Resources.disconnected;
                            }
                        }
                    }
                }
            }

            // formClosing is read from every dictionary without a key check, so each one must
            // carry it as a bool; if any is true, listeners are told to close the main form,
            // otherwise NextAction.None.
            if (parameterList.Where(p => (bool)p["formClosing"] == true).Count() > 0)
            {
                OnRepositoryUpdated(new LanRepositoryUpdatedEventArgs(new HLanScanCompletedEventArgs(true, completion), NextAction.CloseMainForm, null, FunctionalityType.LAN));
            }
            else
            {
                OnRepositoryUpdated(new LanRepositoryUpdatedEventArgs(new HLanScanCompletedEventArgs(true, completion), NextAction.None, null, FunctionalityType.LAN));
            }
        }

        /// <summary>
        ///  LAN(ARP)検索処理
        /// </summary>
        /// <param name="isConsoleCall">コンソールから呼ばれたのかを判定するboolean変数</param>
        /// <param name="completion">完了時に呼ばれるコールバックデリゲート</param>
        public void ExecuteInitialArpScan(bool isConsoleCall = true, Action<object> completion = null)
        {
            // Set just before ScanAsync, so the catch calls completion only for failures while
            // building the config, such as a port-definition parse error; an exception thrown by
            // ScanAsync itself does not trigger completion here.
            bool isAsynchronusMethodInvocation = false;
            try
            {
                // Lan検索実施の為のスキャンオブジェクト生成
                HLanScan scanner = new HLanScan();
                HLanScanConfig config = new HLanScanConfig();
                config.LanScanType = LanScanType.Arp;
                // The port definitions are deserialized from the JSON string in settings on every
                // call; the as cast gives null if the result is not an HPortDefine.
                config.PortDefine = CommonUtil.GetJsonObject(typeof(HPortDefine), Settings_BrilavelCommunicationLib.Default.jsonPortDefine) as HPortDefine;
                config.IsUdpLoggerFull = false;
                config.Completion = completion;
                config.IsConsoleCall = true;
                // These fixed receive timeouts are set only for the initial scan; the other ARP
                // entry points leave the config defaults.
                config.ArpReceiveTimeout = 500;
                config.UdpReceiveTimeout = 500;

                // 完了時のイベントハンドラのアタッチ
                scanner.Completed += new HLanScan.LanScanCompletedEventHandler(scanner_InitialScanCompleted);
                isAsynchronusMethodInvocation = true;
                scanner.ScanAsync(config);
            }
            catch
            {
                // All exceptions are swallowed; the caller never sees an error, only at most one
                // completion call with null.
                if (isAsynchronusMethodInvocation == false)
                {
                    if (completion != null)
                    {
                        completion.Invoke(null);
                    }
                }
            }
        }

        /// <summary>
        ///  LAN(ARP)検索処理
        /// </summary>
        /// <param name="isConsoleCall">コンソールから呼ばれたのかを判定するboolean変数</param>
        /// <param name="completion">完了時に呼ばれるコールバックデリゲート</param>
        public void ExecuteArpScan(bool isConsoleCall, Action<object> completion = null)
        {
            // スキャンオブジェクト生成
            HLanScan scanner = new HLanScan();
            // Same setup as the initial scan without the fixed timeouts, and the caller's
            // isConsoleCall is passed through so scanner_ScanCompleted can ask listeners for an
            // FTP setting check.
            HLanScanConfig config = new HLanScanConfig();
            config.LanScanType = LanScanType.Arp;
            config.PortDefine = CommonUtil.GetJsonObject(typeof(HPortDefine), Settings_BrilavelCommunicationLib.Default.jsonPortDefine) as HPortDefine;
            config.IsUdpLoggerFull = false;
            config.Completion = completion;
            config.IsConsoleCall = isConsoleCall;

            // scanner_ScanCompleted never invokes the completion itself; it passes the scan
            // arguments on through LanRepositoryUpdated.
            scanner.Completed += new HLanScan.LanScanCompletedEventHandler(scanner_ScanCompleted);
            scanner.ScanAsync(config);
        }

        /// <summary>
        /// LANポートスキャンは、Unknownテーブルに対してだけ行う。
        /// </summary>
        /// <param name="completion">完了時に呼ばれるコールバックデリゲート</param>
        public void ExecuteArpPortSan(bool isConsoleCall, Action<object> completion = null)
        {
            // スキャンオブジェクト生成
            HLanScan scanner = new HLanScan();
            HLanScanConfig config = new HLanScanConfig();
            // Differs from ExecuteArpScan only in scan type; both use the same completion handler
            // and the same repository update path.
            config.LanScanType = LanScanType.ArpPort;
            config.PortDefine = CommonUtil.GetJsonObject(typeof(HPortDefine), Settings_BrilavelCommunicationLib.Default.jsonPortDefine) as HPortDefine;
            config.IsUdpLoggerFull = false;
            config.Completion = completion;
            config.IsConsoleCall = isConsoleCall;

            scanner.Completed += new HLanScan.LanScanCompletedEventHandler(scanner_ScanCompleted);
            scanner.ScanAsync(config);
        }

        /// <summary>
        /// 手動TCP接続を実施。
        /// 現在のリポジトリから渡されたUUIDの計測器を取得して実施する。
        /// </summary>
        /// <param name="uuids">UUIDのリスト</param>
        public void ExecuteTcpConnection(List<string> uuids, bool isConsoleCall, Action<object> completion = null)
        {
            // スキャンオブジェクト生成
            HLanScan scanner = new HLanScan();
            HLanScanConfig config = new HLanScanConfig();
            // A null list is treated as empty, so the scan then has no connection targets.
            if (uuids == null)
            {
                uuids = new List<string>();
            }
            // Only UUIDs present in the repository become targets; unknown ones are dropped, and
            // each target is built from the stored IP, port, UUID, MAC and instrument.
            List<ConnectionLan> connectionLanList = this.Repository.LanRepository.Where(lan => uuids.Contains(lan.Uuid)).Select(lan => new ConnectionLan(lan.Ip, lan.Port, lan.Uuid, lan.Mac, lan.Instrument, true)).ToList();

            config.LanScanType = LanScanType.TcpParallel;
            config.PortDefine = CommonUtil.GetJsonObject(typeof(HPortDefine), Settings_BrilavelCommunicationLib.Default.jsonPortDefine) as HPortDefine;
            config.TcpConnections = connectionLanList;
            // Both timeouts here are far longer than the 500 used for the initial ARP scan.
            config.TcpConnectTimeout = 5000;
            config.TcpReceiveTimeout = 15000;
            config.Completion = completion;
            config.IsConsoleCall = isConsoleCall;

            scanner.Completed += new HLanScan.LanScanCompletedEventHandler(scanner_TcpConnectionCompleted);
            scanner.ScanAsync(config);
        }

        /// <summary>
        /// FTP設定処理
        /// </summary>
        /// <param name="uuids">UUIDリスト</param>
        /// <param name="isOn">処理判定</param>
        /// <param name="completion">コールバック</param>
        public void ExecuteFtpSetting(List<string> uuids, bool isOn, Action<object> completion = null)
        {
            // 呼ぶタイミングはここではない
            // パネルクリックの時に一回呼ぶだけでOKであるので、パネルが無い状態では実行しない
            // USB抜き挿しの場合も不要(ファイルアクセスがなくファイルが生成され写されるため、処理上意味がない
        }

        /// <summary>
        /// Lan更新処理中にチェックボックスを、ロードアニメーションに変更
        /// </summary>
        public void ExecuteStartCheckConnectionAnimation(List<string> uuids)
        {
            // The connecting image is set first so that the event raised next makes listeners
            // redraw those rows in that state.
            Repository.SetConnectingImageLan(uuids);
            OnRepositoryUpdated(new LanRepositoryUpdatedEventArgs(null, NextAction.None, null, FunctionalityType.LAN));
        }

        /// <summary>
        /// Lanリポジトリ内の削除処理
        /// </summary>
        public void ExecuteDeleteLan(List<string> uuids)
        {
            // uuids must not be null when the repository has entries; UUIDs not present are
            // ignored, and every entry sharing a listed UUID is removed.
            this.Repository.LanRepository.RemoveAll(l => uuids.Contains(l.Uuid));

            OnRepositoryUpdated(new LanRepositoryUpdatedEventArgs(null, NextAction.None, null, FunctionalityType.LAN));
        }

        /// <summary>
        /// LANの更新ルーチン
        /// </summary>
        public void UpdateLanRoutine()
        {
            // Order matters: empty entries are added and the list is sorted before the three
            // saves, so the saves see its final shape.
            this.Repository.AddListLanEmpty();
            this.Repository.SortListLan();
            this.Repository.SaveLanMacIdn();
            this.Repository.SaveLanInstruments();
            this.Repository.SaveManualLanInstruments();
        }

        /// <summary>
        /// FTP設定更新を実施する
        /// 自動スキャン中の場合、TCP接続が必要とされるLAN接続先があればそのアドレスを返却する。
        /// </summary>
        /// <param name="result">tcp接続の結果</param>
        /// <param name="uuids">取得したUUIDのリスト</param>
        /// <returns>自動スキャン中の場合、TCP接続が否定されているLAN接続先は存在するか</returns>
        private bool UpdateLanForFtpScan(HLanScanResult result, out List<string> uuids)
        {
            // Returns true if at least one ready device passed IsLanFtpAvailable; uuids then holds
            // the UUID that call returned for each such device.
            var isFtpAvailable = false;
            uuids = new List<string>();
            // The lookups are fetched before ClearScannedLan runs; moving them after the clear
            // could change what the MAC match below finds.
            Dictionary<string, List<string>> mapModelPlugins = this.Repository.GetMapModelImportPlugins(EPluginInterface.LAN);
            Dictionary<string, System.Drawing.Icon> dictModelIcon = this.Repository.GetMapModelDeviceIcon();
            Dictionary<string, LanInterface> dictMacLan = this.Repository.GetMacLanDict();
            // A null or empty result still calls ClearScannedLan, just as a full result does, and
            // returns false with an empty uuids list.
            if (result == null || result.List == null || result.List.Count == 0)
            {
                this.Repository.ClearScannedLan();
                return isFtpAvailable;
            }

            this.Repository.ClearScannedLan();

            // Lanリポジトリを更新する
            foreach (HLanScanResultEntity entity in result.List)
            {
                // Entities without an IDN or a MAC cannot be matched or described, so they are
                // dropped.
                if (entity.IDN == null || entity.Mac == null)
                {
                    continue;
                }

                LanInterface tmp = new LanInterface();
                // A device seen before, matched by MAC, keeps its UUID, check state and FTP flag;
                // a new one takes the scan's Id, is checked only if the probe succeeded, and
                // starts with FTP off.
                if (dictMacLan.ContainsKey(entity.Mac))
                {
                    tmp.Uuid = dictMacLan[entity.Mac].Uuid;
                    tmp.IsChecked = dictMacLan[entity.Mac].IsChecked;
                    tmp.IsFtpFileOn = dictMacLan[entity.Mac].IsFtpFileOn;
                }
                else
                {
                    tmp.Uuid = entity.Id;
                    tmp.IsChecked = entity.IsSuccess;
                    tmp.IsFtpFileOn = false;
                }

                tmp.Instrument = entity.IDN.Model;
                tmp.InstrumentPort = entity.IDN.Model;
                // Takes the plugins of the first dictionary key that prefixes the model; for
                // example model XY100 with key XY matches. If several keys match, dictionary order
                // decides which one wins.
                tmp.PluginCandidateList = mapModelPlugins.Count(mi => entity.IDN.Model.StartsWith(mi.Key)) > 0
                                              ? mapModelPlugins.First(mi => entity.IDN.Model.StartsWith(mi.Key)).Value.ToList()
                                              : new List<string>();
                // At most one icon, chosen by the same prefix rule; no match gives an empty list,
                // and the Unknown resource is used further down.
                tmp.IconCandidateList = dictModelIcon.Count(mi => entity.IDN.Model.StartsWith(mi.Key)) <= 0
                                            ? new List<System.Drawing.Icon>()
                                            : new List<System.Drawing.Icon> { dictModelIcon.First(mi => entity.IDN.Model.StartsWith(mi.Key)).Value };

                tmp.Ip = entity.IDN.IP;
                tmp.Vendor = entity.IDN.Vendor;
                tmp.Serial = entity.IDN.Serial;
                tmp.Version = entity.IDN.Version;
                tmp.Ready = entity.IsSuccess;
                // A successful ARP result is Discovered; the TCP connection helper uses Connected
                // instead.
                tmp.ReadyState = (entity.IsSuccess == true) ? ELanReadyState.Discovered : ELanReadyState.Unchecked;
                tmp.Port = entity.Port;
                tmp.Mac = entity.Mac;
                tmp.IsManualTcp = false;
                if (tmp.Ready == true)
                {
                    tmp.Icon = (tmp.PluginCandidateList.Count > 0) ? tmp.PluginCandidateList[0] : "";
                    tmp.IconObj = (tmp.IconCandidateList.Count > 0) ? tmp.IconCandidateList[0] : Resources.Unknown;
                    tmp.ReadyObj = Resources.discovered;
                    string uuid;
                    // FTP availability is checked only for ready devices, using the rebuilt entry
                    // before it is written back.
                    if (this.Repository.IsLanFtpAvailable(tmp, out uuid) == true)
                    {
                        isFtpAvailable = true;
                        uuids.Add(uuid);
                    }
                }
                else
                {
                    tmp.Icon = "";
                    tmp.IconObj = Resources.Unknown;
                    tmp.ReadyObj = Resources.disconnected;
                }

                // One write per surviving entity; dropped entities leave no trace after the clear
                // above.
                this.Repository.UpdateOrAddToTop(tmp);
            }

            return isFtpAvailable;
        }

        /// <summary>
        /// Scanを実施する
        /// </summary>
        /// <param name="result">Scanの実施結果</param>
        private void UpdateLanForScan(HLanScanResult result)
        {
            // Same MAC-based rebuild as UpdateLanForFtpScan, without the FTP check, plus a direct
            // query of one model to refine its name.
            Dictionary<string, List<string>> mapModelPlugins = this.Repository.GetMapModelImportPlugins(EPluginInterface.LAN);
            Dictionary<string, System.Drawing.Icon> dictModelIcon = this.Repository.GetMapModelDeviceIcon();
            Dictionary<string, LanInterface> dictMacLan = this.Repository.GetMacLanDict();
            if (result == null || result.List == null || result.List.Count == 0)
            {
                this.Repository.ClearScannedLan();
                return;
            }

            this.Repository.ClearScannedLan();

            // Lanリポジトリを更新する
            foreach (HLanScanResultEntity entity in result.List)
            {
                if (entity.IDN == null || entity.Mac == null)
                {
                    continue;
                }

                LanInterface tmp = new LanInterface();
                if (dictMacLan.ContainsKey(entity.Mac))
                {
                    tmp.Uuid = dictMacLan[entity.Mac].Uuid;
                    tmp.IsChecked = dictMacLan[entity.Mac].IsChecked;
                    tmp.IsFtpFileOn = dictMacLan[entity.Mac].IsFtpFileOn;
                }
                else
                {
                    tmp.Uuid = entity.Id;
                    tmp.IsChecked = entity.IsSuccess;
                    tmp.IsFtpFileOn = false;
                }

                tmp.Instrument = entity.IDN.Model;
                tmp.InstrumentPort = entity.IDN.Model;
                tmp.PluginCandidateList = mapModelPlugins.Count(mi => entity.IDN.Model.StartsWith(mi.Key)) > 0
                                              ? mapModelPlugins.First(mi => entity.IDN.Model.StartsWith(mi.Key)).Value.ToList()
                                              : new List<string>();
                tmp.IconCandidateList = dictModelIcon.Count(mi => entity.IDN.Model.StartsWith(mi.Key)) <= 0
                                            ? new List<System.Drawing.Icon>()
                                            : new List<System.Drawing.Icon> { dictModelIcon.First(mi => entity.IDN.Model.StartsWith(mi.Key)).Value };

                tmp.Ip = entity.IDN.IP;
                tmp.Vendor = entity.IDN.Vendor;
                tmp.Serial = entity.IDN.Serial;
                tmp.Version = entity.IDN.Version;
                tmp.Ready = entity.IsSuccess;
                tmp.ReadyState = (entity.IsSuccess == true) ? ELanReadyState.Discovered : ELanReadyState.Unchecked;
                tmp.Port = entity.Port;
                tmp.Mac = entity.Mac;
                tmp.IsManualTcp = false;
                if (tmp.Ready == true)
                {
                    tmp.Icon = (tmp.PluginCandidateList.Count > 0) ? tmp.PluginCandidateList[0] : "";
                    tmp.IconObj = (tmp.IconCandidateList.Count > 0) ? tmp.IconCandidateList[0] : Resources.Unknown;
                    tmp.ReadyObj = Resources.discovered;
                }
                else
                {
                    tmp.Icon = "";
                    tmp.IconObj = Resources.Unknown;
                    tmp.ReadyObj = Resources.disconnected;
                }

                // For the one hard-coded model, and only when it is ready, the device is queried
                // directly, and a non-empty model from its reply replaces Instrument while
                // InstrumentPort keeps the scanned model.
                if (tmp.Instrument == "MR6000" && tmp.Ready == true)
                {
                    // Create sits outside the try, so a failure there propagates to
                    // scanner_ScanCompleted, whose catch clears the scanned entries.
                    ProductBase testProduct = ProductFactory.Create(tmp.Vendor, tmp.Instrument, tmp.Serial, tmp.Version, new ConnectionLan(tmp.Ip, tmp.Port, tmp.Uuid, tmp.Mac, tmp.Instrument, false), new Dictionary<string, object>());

                    // 通信開始やIDNの解析に失敗する可能性があるため、ここで例外を回避させている
                    try
                    {
                        // Any failure while starting communication, reading or parsing is ignored,
                        // and the scanned model stays.
                        testProduct.StartupCommnication(1000, 3000, LoggingConst.MeasurementValueType.DISPLAY);
                        string sameAsIDN = testProduct.GetIdn();
                        var idn = new IDN(IDN.Type.LAN_LOCAL, sameAsIDN, "\r\n");
                        if (!string.IsNullOrEmpty(idn.Model))
                        {
                            tmp.Instrument = idn.Model;
                        }
                    }
                    catch
                    {
                        // nop
                    }
                    finally
                    {
                        // Close runs whether or not the query worked, so the query connection is
                        // always closed before the entry is written.
                        testProduct.Close();
                    }
                }

                this.Repository.UpdateOrAddToTop(tmp);
            }
        }

        /// <summary>
        /// TCP接続を実施する
        /// </summary>
        /// <param name="result">tcp接続の結果</param>
        private void UpdateLanForConnection(HLanScanResult result)
        {
            // Unlike the ARP helpers, entries are matched by UUID, ClearScannedLan is never
            // called, and an empty result leaves the repository untouched.
            Dictionary<string, List<string>> mapModelPlugins = this.Repository.GetMapModelImportPlugins(EPluginInterface.LAN);
            Dictionary<string, System.Drawing.Icon> dictModelIcon = this.Repository.GetMapModelDeviceIcon();
            Dictionary<string, LanInterface> dictUuidLan = this.Repository.GetUuidLanDict();
            if (result == null || result.List == null || result.List.Count == 0)
            {
                return;
            }

            // Lanリポジトリを更新する
            foreach (HLanScanResultEntity entity in result.List)
            {
                // Id is the lookup key, so entities without it are skipped, along with those
                // lacking an IDN.
                if (entity.IDN == null || entity.Id == null)
                {
                    continue;
                }

                LanInterface tmp = new LanInterface();
                // For a known UUID the manual-TCP and FTP flags are kept, the check survives only
                // a successful connection, and InstrumentPort becomes the reported model when the
                // entry uses its default port, otherwise the stored port.
                if (dictUuidLan.ContainsKey(entity.Id))
                {
                    tmp.IsManualTcp = dictUuidLan[entity.Id].IsManualTcp;
                    tmp.IsChecked = entity.IsSuccess ? dictUuidLan[entity.Id].IsChecked : false; 
                    tmp.InstrumentPort = dictUuidLan[entity.Id].IsDefaultPort ? entity.IDN.Model : dictUuidLan[entity.Id].InstrumentPort;                    
                    tmp.IsFtpFileOn = dictUuidLan[entity.Id].IsFtpFileOn;
                }
                else
                {
                    // Unknown UUIDs start as non-manual with an empty InstrumentPort and FTP off.
                    tmp.IsManualTcp = false;
                    tmp.IsChecked = entity.IsSuccess;
                    tmp.InstrumentPort = string.Empty;
                    tmp.IsFtpFileOn = false;              
                }

                tmp.PluginCandidateList = mapModelPlugins.Count(mi => entity.IDN.Model.StartsWith(mi.Key)) > 0
                                              ? mapModelPlugins.First(mi => entity.IDN.Model.StartsWith(mi.Key)).Value.ToList()
                                              : new List<string>();
                tmp.IconCandidateList = dictModelIcon.Count(mi => entity.IDN.Model.StartsWith(mi.Key)) <= 0
                                            ? new List<System.Drawing.Icon>()
                                            : new List<System.Drawing.Icon> { dictModelIcon.First(mi => entity.IDN.Model.StartsWith(mi.Key)).Value };

                tmp.Ip = entity.IDN.IP;
                tmp.Vendor = entity.IDN.Vendor;
                tmp.Instrument = entity.IDN.Model;
                tmp.Serial = entity.IDN.Serial;
                tmp.Version = entity.IDN.Version;
                tmp.Ready = entity.IsSuccess;
                // A successful TCP result is marked Connected rather than Discovered.
                tmp.ReadyState = (entity.IsSuccess == true) ? ELanReadyState.Connected : ELanReadyState.Unchecked;
                tmp.Port = entity.Port;
                tmp.Mac = entity.Mac;
                tmp.Uuid = entity.Id;

                if (tmp.Ready == true)
                {
                    tmp.Icon = (tmp.PluginCandidateList.Count > 0) ? tmp.PluginCandidateList[0] : "";
                    tmp.IconObj = (tmp.IconCandidateList.Count > 0) ? tmp.IconCandidateList[0] : Resources.Unknown;
                    tmp.ReadyObj = Resources.connected;
                }
                else
                {
                    tmp.Icon = "";
                    tmp.IconObj = Resources.Unknown;
                    tmp.ReadyObj = Resources.disconnected;
                }

                // Written back by UUID, not through UpdateOrAddToTop as in the ARP helpers.
                this.Repository.UpdateLanByUuid(tmp.Uuid, tmp);
            }
        }

        /// <summary>
        /// 初回スキャン完了時の処理
        /// FTP設定変更が必要なLANがあれば外部に通知する。
        /// </summary>
        /// <param name="sender">送信オブジェクト</param>
        /// <param name="e">スキャン結果</param>
        private void scanner_InitialScanCompleted(object sender, HLanScanCompletedEventArgs e)
        {
            // result records whether LanFtpSettingChangeRequired was raised; when it was, the
            // completion is not called in this handler.
            bool result = false;
            List<string> uuids = new List<string>();
            try
            {
                // Returning here still runs finally, so a cancelled scan calls the completion with
                // null.
                if (e.Cancelled)
                {
                    return;
                }

                // Any non-normal completion state clears the scanned entries without raising
                // either event.
                if (e.State == LanScanCompleteState.Normal)
                {
                    if (this.UpdateLanForFtpScan(e.Result, out uuids))
                    {
                        result = true;
                        this.OnFtpSettingChangeRequired(new LanFtpSettingChageRequiredEventArgs(uuids, true));
                    }
                }
                else
                {
                    this.Repository.ClearScannedLan();
                }
            }
            catch (Exception ex)
            {
                // The exception text goes to the console and the scanned entries are cleared; the
                // completion still runs in finally.
                System.Console.WriteLine(ex.Message);
                this.Repository.ClearScannedLan();
            }
            finally
            {
                // FTP設定変更が通知されない場合、ここで完了を通知する。
                if (!result && e != null && e.Completion != null)
                {
                    e.Completion(null);
                }
            }
        }

        /// <summary>
        /// scan処理完了時の処理
        /// </summary>
        /// <param name="sender">送信元</param>
        /// <param name="e">Lanの状態</param>
        private void scanner_ScanCompleted(object sender, HLanScanCompletedEventArgs e)
        {
            // isConsole becomes true only after UpdateLanForScan succeeds, so a cancel, failure or
            // abnormal state always reports NextAction.None.
            bool isConsole = false;
            try
            {
                // Returning here still runs finally, so listeners get the event even for a
                // cancelled scan.
                if (e.Cancelled)
                {
                    return;
                }

                if (e.State == LanScanCompleteState.Normal)
                {
                    this.UpdateLanForScan(e.Result);
                    isConsole = e.IsConsoleCall;
                }
                else
                {
                    this.Repository.ClearScannedLan();
                }
            }
            catch
            {
                this.Repository.ClearScannedLan();
            }
            finally
            {
                if (isConsole == true)
                {
                    // The scan arguments go to listeners, who are asked to run an FTP setting
                    // check next.
                    this.OnRepositoryUpdated(new LanRepositoryUpdatedEventArgs(e, NextAction.FtpSettingCheck, null, FunctionalityType.LAN));
                }
                else
                {
                    this.OnRepositoryUpdated(new LanRepositoryUpdatedEventArgs(e, NextAction.None, null, FunctionalityType.LAN));
                }
            }
        }

        /// <summary>
        /// 手動TCP接続を完了時に呼ばれる処理
        /// again用にFTP設定の確認実施確認を行うように修正
        /// </summary>
        /// <param name="sender">送信元</param>
        /// <param name="e">スキャン結果</param>
        private void scanner_TcpConnectionCompleted(object sender, HLanScanCompletedEventArgs e)
        {
            bool isConsole = false;

            // The cancel check sits outside try, so a cancelled TCP scan triggers neither the
            // completion nor the event.
            if (e.Cancelled)
            {
                return;
            }

            try
            {
                // An abnormal state changes nothing in the repository but still reaches finally.
                if (e.State == LanScanCompleteState.Normal)
                {
                    this.UpdateLanForConnection(e.Result);
                    isConsole = e.IsConsoleCall;
                }
            }
            catch
            {
                // no thing to do 
            }
            finally
            {
                if (e.Completion != null)
                {
                    // Completion runs before the event and is then cleared, so listeners receiving
                    // e find no completion to call a second time.
                    e.Completion(null);
                    e.Completion = null;
                }

                if (isConsole == true)
                {
                    this.OnRepositoryUpdated(new LanRepositoryUpdatedEventArgs(e, NextAction.FtpSettingCheck, null, FunctionalityType.LAN));
                }
                else
                {
                    this.OnRepositoryUpdated(new LanRepositoryUpdatedEventArgs(e, NextAction.None, null, FunctionalityType.LAN));
                }
            }
        }

        #region イベントハンドラ

        /// <summary>
        /// FTP設定変更の必要性を外部通知するイベント
        /// </summary>
        /// <param name="e">Lanの状態</param>
        private void OnFtpSettingChangeRequired(LanFtpSettingChageRequiredEventArgs e)
        {
            // With no subscribers the notification is dropped; handlers run synchronously on the
            // thread that raised it.
            if (this.LanFtpSettingChangeRequired != null)
            {
                this.LanFtpSettingChangeRequired(this, e);
            }
        }

        /// <summary>
        /// LAN情報更新完了を外部に通知するイベントハンドラ
        /// </summary>
        /// <param name="e">Lanの状態</param>
        private void OnRepositoryUpdated(LanRepositoryUpdatedEventArgs e)
        {
            // With no subscribers nothing happens; handlers run synchronously, so they complete
            // before the calling update method returns.
            if (this.LanRepositoryUpdated != null)
            {
                this.LanRepositoryUpdated(this, e);
            }
        }
        #endregion イベントハンドラ
    }
}
