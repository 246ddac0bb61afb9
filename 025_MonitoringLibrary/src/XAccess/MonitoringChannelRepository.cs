/*
 * Keeps a list of ChannelInfo for each instrument key and lets callers query, check, uncheck and
 * filter those channels. Startup turns product dictionaries into a ProductList and hands it to
 * ChannelSelection. When ChannelSelection raises GetAllChannelCompleted, OnStartupCompleted
 * rebuilds the repository from the result and marks a channel checked when it appears in
 * SSUSetting.RTLoggingMainController.selectedChannels. It then raises StartupCompleted, so
 * handlers need to be attached before Startup. A selection can be written to and read back from
 * channel_selection.xml. PluginItemCollection and PluginItem are plain holders for plugin
 * definitions.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Data;


using BRILAVEL;
using BRILAVEL.GENNECT.Communication;

namespace MonitoringLibrary.XAccess
{
    /// <summary>
    /// 監視するチャンネルの制御クラス
    /// </summary>
    public class MonitoringChannelRepository
    {
        // スタートアップ完了イベントデリゲート
        public delegate void StartupCompletedEventHandler(object sender);   

        // スタートアップ完了イベント
        public event StartupCompletedEventHandler StartupCompleted;         

        // チャンネル情報
        private Dictionary<string, List<ChannelInfo>> mRepository;          

        /// <summary>
        /// The getter exposes the live dictionary, and the setter replaces it outright; every
        /// method works on mRepository, so a replacement takes effect for all later calls.
        /// </summary>
        public Dictionary<string, List<ChannelInfo>> Repository
        {
            get { return mRepository; }
            set { mRepository = value; }
        }

        // GENNECT.Communicationクラスのチャンネルクラス
        private ChannelSelection mChannel;

        /// <summary>
        /// 監視チャンネルのレポジトリの構築を行う。
        /// </summary>
        public MonitoringChannelRepository()
        {
            // The completion event is wired once here, so an analysis started by Startup is
            // delivered to OnStartupCompleted, which refills this repository.
            mChannel = new ChannelSelection();   // Channelの解析クラスのインスタンスを生成
            mRepository = new Dictionary<string, List<ChannelInfo>>();       // チャンネル情報格納

            // 解析が完了した場合に実行するイベントメソッドを登録
            mChannel.GetAllChannelCompleted += new ChannelSelection.GetAllChannelCompletedEventHandler(OnStartupCompleted);
        }
        /// <summary>
        /// GENNECT.Communicationのチャンネルクラスストラップアップ完了イベントメソッド
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="arg"></param>
        private void OnStartupCompleted(object sender, ChannelCompletedEventArgs arg)
        {
            // Starts empty so that, when the main controller or its selection is absent, IsMatch
            // finds nothing and every channel is added unchecked.
            Dictionary<string, List<ChannelInfo>> selectedChannels = new Dictionary<string, List<ChannelInfo>>();
            if (SSUSetting.RTLoggingMainController != null && SSUSetting.RTLoggingMainController.selectedChannels != null)
            {
                selectedChannels = SSUSetting.RTLoggingMainController.selectedChannels;
            }

            // The saved selection is turned into a set of channel ids per instrument, so each
            // channel below is looked up without scanning lists.
            Dictionary<string, HashSet<string>> hashSelectedChannels = GetHashInstrumentChannels(selectedChannels);
            // Cleared before refilling, so the repository holds only the latest analysis result;
            // any earlier Add or Filter changes are dropped.
            mRepository.Clear();
            foreach (KeyValuePair<string, Dictionary<string, string>> pairInstrument in arg.InstrumentChannels)
            {
                string instrument = pairInstrument.Key;
                foreach (KeyValuePair<string, string> pairChannels in pairInstrument.Value)
                {
                    // The dictionary key is the channel id and the value its name; a channel whose
                    // name contains "Pulse" (case-sensitive) is left out.
                    if (!pairChannels.Value.Contains("Pulse"))
                    {
                        // Goes through the four-argument Add that splits on '#', so each
                        // instrument key from the analysis must contain '#'.
                        Add(instrument, pairChannels.Key, pairChannels.Value, IsMatch(instrument, pairChannels.Key, hashSelectedChannels));
                    }
                }
            }

            // Raised only after the repository is complete, so handlers can read it immediately;
            // with no subscriber, nothing is notified.
            if (StartupCompleted != null)
            {
                StartupCompleted.Invoke(this);      // スタートアップ完了を通知する
            }
        }
        /// <summary>
        /// レポジトリを作成する
        /// </summary>
        /// <param name="productInfo">装置の情報</param>
        /// <param name="connectTimeout">接続しにいく秒数</param>
        /// <param name="receiveTimeout">応答させにいく秒数</param>
        public void Startup(List<Dictionary<string, object>> productInfo, int connectTimeout = 1000, int receiveTimeout = 3000)
        {
            // 装置リストを生成する
            ProductList products = new ProductList();   // 装置リストを生成

            // The repository is not filled here but later, in OnStartupCompleted, when
            // ChannelSelection raises its completion event.
            foreach (Dictionary<string, object> item in productInfo)        // 接続装置分の情報分回す
            {
                // Each entry must contain the keys company, model, serial, version, connection and
                // commonConfiguration, or the indexer throws KeyNotFoundException. A value of the
                // wrong type becomes null through the as cast rather than throwing.
                string company = item["company"]    as string;                  // 会社名を取得
                string model = item["model"]        as string;                  // モデル名を取得
                string serial = item["serial"]      as string;                  // シリアルを取得
                string version = item["version"]    as string;                  // バージョンを取得
                ConnectionLan connection = item["connection"]   as ConnectionLan;   // 接続情報を取得
                Dictionary<string, object> commonConfquration = item["commonConfiguration"] as Dictionary<string, object>;
                // 装置リストに追加（Lan装置の場合）
                products.AddProduct(company, model, serial, version, connection, commonConfquration);
            }

            // 解析を開始する
            mChannel.Start(products, connectTimeout, receiveTimeout);
        }
        /// <summary>
        /// リポジトリにチャンネルを追加する
        /// </summary>
        /// <param name="instrument">機器名</param>
        /// <param name="id">チャンネルID</param>
        /// <param name="name">チャンネル名</param>
        public void Add(string instrument, string id, string name)
        {
            // The key must contain '#'. split[0] and split[1] become the first two ChannelInfo
            // arguments; a key without '#' makes split[1] throw IndexOutOfRangeException, and any
            // parts after a second '#' are ignored. For example, "A#123" gives "A" and "123".
            string[] split = instrument.Split('#');
            ChannelInfo channel = new ChannelInfo(split[0], split[1], id, name);

            // The list for a new key is created on first use. The channel is always appended, so
            // adding the same id twice keeps two entries.
            if (!Repository.ContainsKey(instrument))
            {
                mRepository[instrument] = new List<ChannelInfo>();
            }

            mRepository[instrument].Add(channel);
        }

        /// <summary>
        /// リポジトリにチャンネルを追加する
        /// </summary>
        /// <param name="instrument">機器名</param>
        /// <param name="id">チャンネルID</param>
        /// <param name="name">チャンネル名</param>
        /// <param name="isChecked">チェックの有無</param>
        public void Add(string instrument, string id, string name, bool isChecked)
        {
            string[] split = instrument.Split('#');
            // Works like the three-argument overload, except that the caller sets the initial
            // check state.
            ChannelInfo channel = new ChannelInfo(split[0], split[1], id, name, isChecked);

            if (!Repository.ContainsKey(instrument))
            {
                mRepository[instrument] = new List<ChannelInfo>();
            }

            mRepository[instrument].Add(channel);
        }

        /// <summary>
        /// リポジトリにチャンネルを追加する
        /// </summary>
        /// <param name="model">モデル名</param>
        /// <param name="serial">シリアル</param>
        /// <param name="id">チャンネルID</param>
        /// <param name="name">チャンネル名</param>
        public void Add(string model, string serial, string id, string name)
        {
            ChannelInfo channel = new ChannelInfo(model, serial, id, name);

            // Here the key comes from ChannelInfo.Instrument rather than from the caller's string,
            // so entries are grouped under whatever key ChannelInfo builds from model and serial.
            string instrument = channel.Instrument;

            if (!Repository.ContainsKey(instrument))
            {
                mRepository[instrument] = new List<ChannelInfo>();
            }

            mRepository[instrument].Add(channel);
        }

        /// <summary>
        /// リポジトリからチャンネルを取得する
        /// </summary>
        /// <param name="instrument">機器名</param>
        /// <param name="type">チャンネルの種類</param>
        /// <returns>チャンネル情報の一覧</returns>
        public List<ChannelInfo> Get(string instrument, ChannelInfo.ChannelType type = ChannelInfo.ChannelType.Normal)
        {
            // 引数の条件でLINQによりフィルタリングして返す
            return mRepository[instrument].Where(info =>
            {
                // Returns only channels of the given type, Normal by default. The indexer throws
                // KeyNotFoundException for an instrument not in the repository.
                if (info.Type != type) { return false; }
                return true;
            }).ToList();
        }

        /// <summary>
        /// リポジトリからチャンネルを取得する
        /// </summary>
        /// <param name="mapInstrumentType">機器のキーをタイプに置き換えたリスト</param>
        /// <returns>機器のキーとチャンネル情報リストの辞書</returns>
        public Dictionary<string, List<ChannelInfo>> Get(Dictionary<string, ChannelInfo.ChannelType> mapInstrumentType)
        {
            Dictionary<string, List<ChannelInfo>> mapResult = new Dictionary<string, List<ChannelInfo>>();

            // Instruments missing from the repository are skipped, so the result can have fewer
            // keys than the map. An instrument that is present but has no channel of the mapped
            // type gets an empty list.
            foreach (string instrument in mapInstrumentType.Keys.ToList())
            {
                if (mRepository.ContainsKey(instrument))    // レポジトリに存在するかの判定
                {
                    // 引数の条件でLINQによりフィルタリングして返す
                    mapResult[instrument] = mRepository[instrument].Where(info =>
                    {
                        return info.Type == mapInstrumentType[instrument];
                    }).ToList();
                }
            }

            return mapResult;
        }
        /// <summary>
        /// リポジトリから指定した機器のチェックされているチャンネルを取得
        /// </summary>
        /// <param name="instrument"></param>
        /// <returns></returns>
        public List<ChannelInfo> GetChecked(string instrument)
        {
            // 引数の条件でLINQによりフィルタリングして返す
            return mRepository[instrument].Where(info =>
            {
                // Unlike GetAllChecked, this throws KeyNotFoundException for an unknown
                // instrument.
                return info.IsChecked ? true : false;
            }).ToList();
        }

        /// <summary>
        /// リポジトリから取得できるチェックされている機器一覧を取得
        /// </summary>
        /// <returns>チェックされている機器一覧</returns>
        public Dictionary<string, List<ChannelInfo>> GetAllChecked()
        {
            Dictionary<string, List<ChannelInfo>> result = new Dictionary<string, List<ChannelInfo>>();

            // An instrument with no checked channel is left out of the result rather than mapped
            // to an empty list.
            foreach (string instrument in mRepository.Keys.ToList())
            {
                // 引数の条件でLINQによりフィルタリングして返す
                List<ChannelInfo> infoList = GetChecked(instrument);
                if (infoList.Count > 0)
                {
                    result[instrument] = infoList;
                }
            }

            return result;
        }
        /// <summary>
        /// チェックされたチャンネルの総計
        /// </summary>
        /// <returns></returns>
        public int GetAllCheckedCount()
        {
            // Sums checked channels across all instruments. For example, 2 checked on one
            // instrument and 3 on another gives 5; an empty repository gives 0.
            int ret_val = 0;

            foreach (string instrument in mRepository.Keys.ToList())
            {
                // 引数の条件でLINQによりフィルタリングして返す
                List<ChannelInfo> infoList = GetChecked(instrument);
                if (infoList.Count > 0)
                {
                    ret_val += infoList.Count;
                }
            }

            return ret_val;
        }

        /// <summary>
        /// リポジトリ内の指定したチャンネルのチェックの有無を設定する
        /// </summary>
        /// <param name="id">チャンネルのID</param>
        public void SetCheckState(string instrument, string id, bool isChecked)
        {
            // An unknown instrument is ignored. Within a known one, only the first channel with a
            // matching id is changed.
            if (!mRepository.ContainsKey(instrument)) { return; }

            for (int count = 0; count < mRepository[instrument].Count; count++)
            {
                ChannelInfo info = mRepository[instrument][count];
                if (info.Id == id)
                {
                    info.IsChecked = isChecked;
                    break;
                }
            }
        }
        /// <summary>
        /// 機器名とそれに紐づく値をチェックOnOffにする
        /// </summary>
        /// <param name="mapInstrumentChannels"></param>
        /// <param name="isChecked"></param>
        public void SetCheckState(Dictionary<string, List<ChannelInfo>> mapInstrumentChannels, bool isChecked)
        {
            // Only the keys of the argument are used: every repository channel of each named
            // instrument is set, whatever the lists in the map hold. Each step looks the channel
            // up by id and stops at the first match, so if two channels of one instrument share an
            // id, only the first is changed.
            foreach (string instrument in mapInstrumentChannels.Keys.ToList())
            {
                if (mRepository.ContainsKey(instrument))
                {
                    for (int count = 0; count < mRepository[instrument].Count; count++)
                    {
                        SetCheckState(instrument, mRepository[instrument][count].Id, isChecked);
                    }
                }
            }
        }

        /// <summary>
        /// リポジトリ内に存在する情報を一度に更新する
        /// </summary>
        /// <param name="mapInstrumentType">機器のキーをタイプに置き換えたリスト</param>
        /// <param name="isChecked">チェックの有無</param>
        public void SetAllCheckState(Dictionary<string, ChannelInfo.ChannelType> mapInstrumentType, bool isChecked)
        {
            // For each named instrument found in the repository, only channels whose Type equals
            // the mapped type are set; the others keep their state.
            foreach (string instrument in mapInstrumentType.Keys.ToList())
            {
                if (mRepository.ContainsKey(instrument))    // レポジトリに存在するかの判定
                {
                    SetCheckState(isChecked, instrument, mapInstrumentType[instrument]);
                }
            }
        }

        /// <summary>
        /// レポジトリ内に存在する全ての情報を一度に更新する
        /// </summary>
        /// <param name="isChecked"></param>
        public void SetAllCheckState(bool isChecked)
        {
            // Sets every channel of every instrument, regardless of type.
            foreach (string instrument in mRepository.Keys.ToList())
            {
                for (int count = 0; count < mRepository[instrument].Count; count++)
                {
                    mRepository[instrument][count].IsChecked = isChecked;
                }
            }
        }

        /// <summary>
        /// フィルタリング処理(チェックあり)
        /// </summary>
        /// <param name="isCheckedOnly">チェック有のみかどうか</param>
        public void Filter(bool isCheckedOnly)
        {
            // false leaves the repository as it is. true replaces each instrument's list with a
            // new list of its checked channels, so unchecked channels are gone until the
            // repository is rebuilt; an instrument left with no channels keeps its key with an
            // empty list.
            if (!isCheckedOnly) { return; }

            foreach (string instrument in Repository.Keys.ToList())
            {
                if (!Repository.ContainsKey(instrument)) { return; }

                Repository[instrument] = Repository[instrument].Where(info =>
                {
                    return info.IsChecked;
                }).ToList();
            }
        }

        /// <summary>
        /// フィルタリング処理(チャンネル名)
        /// </summary>
        /// <param name="filterText">フィルタリング文字列</param>
        public void Filter(string filterText)
        {
            // filterText must not be null, since Trim runs first. Blank or whitespace-only text
            // leaves the repository unchanged.
            filterText = filterText.Trim();

            if (String.IsNullOrEmpty(filterText)) { return; }

            foreach (string instrument in Repository.Keys.ToList())
            {
                if (!Repository.ContainsKey(instrument)) { return; }

                // Keeps channels whose Name contains the text, using ordinal comparison that
                // ignores case. For example, "temp" keeps "Temperature1" and drops "Voltage1".
                // Removed channels stay gone until the repository is rebuilt.
                Repository[instrument] = Repository[instrument].Where(info =>
                {
                    return info.Name.IndexOf(filterText, StringComparison.OrdinalIgnoreCase) > -1;
                }).ToList();
            }
        }

        /// <summary>
        /// 指定した機器のチャンネルタイプの件数一覧を取得する
        /// </summary>
        public Dictionary<ChannelInfo.ChannelType, int> GetChannelTypeCount(string instrument)
        {
            Dictionary<ChannelInfo.ChannelType, int> count = new Dictionary<ChannelInfo.ChannelType, int>();

            // Throws KeyNotFoundException for an unknown instrument. A type with no channels is
            // absent from the result rather than mapped to 0; for example, three Normal channels
            // give the single entry Normal → 3.
            foreach (ChannelInfo info in mRepository[instrument])
            {
                if (!count.ContainsKey(info.Type))
                {
                    count[info.Type] = 0;
                }

                ++count[info.Type];
            }

            return count;
        }

        /// <summary>
        /// リポジトリの情報をクリアする
        /// </summary>
        public void Clear()
        {
            // Only empties the dictionary. The ChannelSelection subscription stays in place, so a
            // later analysis still refills it.
            mRepository.Clear();
        }

        /// <summary>
        /// 選択チャンネルをXML保存
        /// ModelChSettingsに保存する
        /// </summary>
        /// <param name="_SystemManager"></param>
        /// <param name="_selectedChannels"></param>
        public void SaveSelectedChannelsXML(Brilavel.SmartSite.MainObject.ClassSystemManager _SystemManager, Dictionary<string, List<ChannelInfo>> _selectedChannels)
        {
            // Uses the folder from GetModelChSettingsPath(false) and the default fBackup of true.
            SaveSelectedChannelsXML(_SystemManager, _SystemManager.GetModelChSettingsPath(false), _selectedChannels);
        }

        /// <summary>
        /// ModelChSettingsから選択チャンネル情報を取得
        /// </summary>
        /// <param name="_SystemManager"></param>
        /// <returns></returns>
        public Dictionary<string, List<ChannelInfo>> LoadSelectedChannelsXML(Brilavel.SmartSite.MainObject.ClassSystemManager _SystemManager)
        {
            // Reads from the same folder that the two-argument Save overload writes to.
            return LoadSelectedChannelsXML(_SystemManager.GetModelChSettingsPath(false));
        }

        /// <summary>
        /// Writes the given selection, not this repository's contents, to channel_selection.xml in
        /// the given folder.
        /// </summary>
        public void SaveSelectedChannelsXML(Brilavel.SmartSite.MainObject.ClassSystemManager _SystemManager, string _ModelChSettingsPath, Dictionary<string, List<ChannelInfo>> _selectedChannels, bool fBackup = true)
        {
            // Any exception, including one from the backup calls, is caught and only its message
            // is written to the console, so callers are not told that the save failed.
            try
            {
                if (_selectedChannels == null)
                {
                    return;
                }
                // ファイル名
                string filePath = System.IO.Path.Combine(_ModelChSettingsPath, "channel_selection.xml");

                // バックアップファイル作成
                if (fBackup)
                {
                    // FileBackUp is called with true before the write and with false only after
                    // the write succeeds, so a failed write skips the second call; the existing
                    // comment below says the false call deletes the backup. This path depends on
                    // SSUSetting.RTLoggingMainController being set.
                    SSUSetting.RTLoggingMainController.FileBackUp(_SystemManager, filePath, typeof(Dictionary<string, List<ChannelInfo>>), true);
                }

                System.Runtime.Serialization.DataContractSerializer serializer = new System.Runtime.Serialization.DataContractSerializer(typeof(Dictionary<string, List<ChannelInfo>>));
                System.Xml.XmlWriterSettings settings = new System.Xml.XmlWriterSettings();
                // UTF8Encoding(false) writes UTF-8 without a byte-order mark.
                settings.Encoding = new UTF8Encoding(false);
                System.Xml.XmlWriter write = System.Xml.XmlWriter.Create(filePath, settings);
                serializer.WriteObject(write, _selectedChannels);
                write.Close();

                if (fBackup)
                {
                    // ファイル更新が成功したら、バックアップファイルを削除する
                    SSUSetting.RTLoggingMainController.FileBackUp(_SystemManager, filePath, typeof(Dictionary<string, List<ChannelInfo>>), false);
                }
            }
            catch (Exception e)
            { // 管理画面から起動した場合にAdmin,AdminFreeユーザで作成したフォルダが削除できない場合がある
              // 管理画面のImportProcで[実行]を押したときにSettings.xmlを作るので、結局登録処理は実行できるの
              // でエラーにはならない
                Console.WriteLine(e.Message);
            }
        }

        public Dictionary<string, List<ChannelInfo>> LoadSelectedChannelsXML(string _ModelChSettingsPath)
        {
            try
            {
                // ファイル名
                string filePath = System.IO.Path.Combine(_ModelChSettingsPath, "channel_selection.xml");

                // There are three outcomes: null when the file does not exist, an empty dictionary
                // when reading or deserializing fails, and the stored selection otherwise. Callers
                // can therefore tell a missing file from an unreadable one.
                if (!System.IO.File.Exists(filePath))
                {
                    return null;
                }

                // The serializer type matches the one used for writing, so a file written by
                // SaveSelectedChannelsXML reads back as the same dictionary shape.
                System.Runtime.Serialization.DataContractSerializer serializer = new System.Runtime.Serialization.DataContractSerializer(typeof(Dictionary<string, List<ChannelInfo>>));
                System.Xml.XmlReader read = System.Xml.XmlReader.Create(filePath);
                Dictionary<string, List<ChannelInfo>> _selectedChannels = (Dictionary<string, List<ChannelInfo>>)serializer.ReadObject(read);
                read.Close();
                
                return _selectedChannels;
            }
            catch
            {
                return new Dictionary<string, List<ChannelInfo>>();
            }
        }

        /// <summary>
        /// 指定したチャンネル情報のチェックの有無を切り替える
        /// </summary>
        /// <param name="isChecked"></param>
        /// <param name="type"></param>
        /// <param name="instrument"></param>
        private void SetCheckState(bool isChecked, string instrument, ChannelInfo.ChannelType type = ChannelInfo.ChannelType.Normal)
        {
            // Takes isChecked first so that its signature differs from the public (string, string,
            // bool) overload. The indexer throws for an unknown instrument, which is why
            // SetAllCheckState checks ContainsKey before calling.
            for (int count = 0; count < mRepository[instrument].Count; count++)
            {
                ChannelInfo info = mRepository[instrument][count];
                if (info.Type == type)
                {
                    info.IsChecked = isChecked;
                }
            }
        }
        /// <summary>
        /// Builds a set of channel ids for each instrument. Duplicate ids collapse into one entry,
        /// and an instrument with no channels gets an empty set.
        /// </summary>
        private Dictionary<string, HashSet<string>> GetHashInstrumentChannels(Dictionary<string, List<ChannelInfo>> instrumentChannels)
        {
            Dictionary<string, HashSet<string>> hashInstrumentChannels = new Dictionary<string, HashSet<string>>();
            foreach (string instrument in instrumentChannels.Keys.ToList())
            {
                hashInstrumentChannels[instrument] = new HashSet<string>();
                foreach (ChannelInfo info in instrumentChannels[instrument])
                {
                    hashInstrumentChannels[instrument].Add(info.Id);
                }
            }
            return hashInstrumentChannels;
        }
        private Boolean IsMatch(string instrument, string channelId, Dictionary<string, HashSet<string>> hashSelectedChannels)
        {
            // A null or empty selection matches nothing. Otherwise the instrument key must be
            // present and its set must contain the channel id.
            if (hashSelectedChannels == null)
            {
                return false;
            }
            if (hashSelectedChannels.Count == 0)
            {
                return false;
            }
            return hashSelectedChannels.ContainsKey(instrument) && hashSelectedChannels[instrument].Contains(channelId);
        }
    }
    /// <summary>
    /// プラグイン情報コレクション
    /// </summary>
    public class PluginItemCollection
    {
        /// <summary>
        /// 使用できるフォーマット
        /// </summary>
        /// <remarks>
        ///     0.プラグイン名
        ///     1.アイコン（WPF非対応のため非対応）
        ///     2.プラグインで取り扱える拡張子
        ///     3.プラグインで取り扱う機器の正規表現
        ///     4.このプラグインで選択できるチャンネルの種別　normal pulse temperature
        /// </remarks>
        private Dictionary<string, PluginItem> mDicDefine = new Dictionary<string, PluginItem>();
        /// <summary>
        /// 取込機能
        /// </summary>
        /// <remarks>
        ///     0.プラグイン名
        ///     1.アイコン（WPF非対応のため非対応）
        /// </remarks>
        private Dictionary<string, PluginItem> mDicImport = new Dictionary<string, PluginItem>();
        /// <summary>
        /// ビューア機能
        /// </summary>
        /// <remarks>
        ///     0.プラグイン名
        ///     1.アイコン（WPF非対応のため非対応）
        /// </remarks>
        private Dictionary<string, PluginItem> mDicViewer = new Dictionary<string, PluginItem>();
        /// <summary>
        /// 機器設定機能
        /// </summary>
        /// <remarks>
        ///     0.プラグイン名
        ///     1.アイコン（WPF非対応のため非対応）
        /// </remarks>
        private Dictionary<string, PluginItem> mDicDeviceSetting = new Dictionary<string, PluginItem>();
        /// <summary>
        /// 設定機能
        /// </summary>
        /// <remarks>
        ///     0.プラグイン名
        ///     1.アイコン（WPF非対応のため非対応）
        /// </remarks>
        private Dictionary<string, PluginItem> mDicSetting = new Dictionary<string, PluginItem>();
        /// <summary>
        /// 出力機能
        /// </summary>
        /// <remarks>
        ///     0.プラグイン名
        ///     1.アイコン（WPF非対応のため非対応）
        /// </remarks>
        private Dictionary<string, PluginItem> mDicExport = new Dictionary<string, PluginItem>();

        /// <summary>
        /// 機能定義のプロパティ
        /// </summary>
        /// <remarks>
        ///     keyにはDLLの名前
        ///     valueにはプラグインでサポートしているデータフォーマット
        ///     （拡張子：プラグイン名：サポートを対応しているモデルを正規表現で記載）で記載してください。
        ///     拡張子が複数の場合はコンマと半角スペースと|で区切り
        ///     　その後の半角スペースは必ず区切ってください。
        ///     定義が複数の場合は|で区切となっているので区切ってください。
        /// </remarks>
        public Dictionary<string, PluginItem> DicDefine
        {
            // Each of these dictionaries starts empty, and the setters replace the whole
            // dictionary rather than merging into it.
            get { return mDicDefine; }
            set { mDicDefine = value; }
        }
        /// <summary>
        /// 取込機能のプロパティ
        /// </summary>
        /// <remarks>
        ///     keyにはDLLの名前
        ///     valueにインストール先からのパスと、DLLの名前を記載してください。
        ///     複数の場合は|で区切ります。
        ///     どのファイルを使用してインポートするかは、SVTを使用して機番あるいはシリアル番号から定義を探し出し、
        ///     その定義内にあるプラグインの情報を元に探し出しています。
        ///     差し換えなどもSVTで対応できます。
        /// </remarks>
        public Dictionary<string, PluginItem> DicImport
        {
            get { return mDicImport; }
            set { mDicImport = value; }
        }
        /// <summary>
        /// ビューアのプロパティ
        /// </summary>
        public Dictionary<string, PluginItem> DicViewer
        {
            get { return mDicViewer; }
            set { mDicViewer = value; }
        }
        /// <summary>
        /// 機器設定機能のプロパティ
        /// </summary>
        /// <remarks>
        /// keyにはDLLの名前
        /// valueにには機器設定で使用可能なタブの名前を指定してください。
        /// </remarks>
        public Dictionary<string, PluginItem> DicDeviceSetting
        {
            get { return mDicDeviceSetting; }
            set { mDicDeviceSetting = value; }
        }
        /// <summary>
        /// 設定機能のプロパティ
        /// </summary>
        /// <remarks>
        ///     keyにはDLLの名前
        ///     valueには使用可能な項目を|で区切ってください。
        ///     指定可能な項目は以下の通りです。
        ///     MAGNETIC_FIELD
        ///     TIME_SYNC_NTP
        ///     TIME_SYNC_PC
        /// </remarks>
        public Dictionary<string, PluginItem> DicSetting
        {
            get { return mDicSetting; }
            set { mDicSetting = value; }
        }
        /// <summary>
        /// 出力機能のプロパティ
        /// </summary>
        public Dictionary<string, PluginItem> DicExport
        {
            get { return mDicExport; }
            set { mDicExport = value; }
        }
    }
    /// <summary>
    /// Holds a plugin's name, icon and display name. ToString returns Name, so a list or combo box
    /// showing these items shows the display name. Both constructors fall back to the blank_white
    /// resource icon when none is given, and the parameterless one sets both names to empty
    /// strings.
    /// </summary>
    public class PluginItem
    {
        /// <summary>
        /// プラグインの名前プロパティ
        /// </summary>
        public string PluginName { get; set; }

        /// <summary>
        /// アイコンのプロパティ
        /// WPF非対応のため非対応
        /// </summary>
        public System.Drawing.Icon IconObj { get; set; }

        /// <summary>
        /// コンボボックスなどに表示する名前のプロパティ
        /// </summary>
        public string Name { get; set; }

        /// <summary>
        /// ToStringメソッドのオーバーライドメソッド
        /// </summary>
        /// <returns></returns>
        public override string ToString()
        {
            return this.Name;
        }
        public PluginItem()
        {
            this.PluginName = "";
            this.IconObj = MonitoringLibrary.Properties.Resources.blank_white;
            this.Name = "";
        }
        public PluginItem(string _plugin_name, System.Drawing.Icon _icon, string _disp_name)
        {
            this.PluginName = _plugin_name;
            if (_icon != null)
            {
                this.IconObj = _icon;
            }
            else
            {
                // 任意のアイコン無しの場合、ブランクアイコンを設定する 
                this.IconObj = MonitoringLibrary.Properties.Resources.blank_white;
            }
            this.Name = _disp_name;
        }
    }
}
