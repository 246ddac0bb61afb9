/*
 * Runs real-time logging for a form view: QMeasStart starts a background thread and a reader task.
 * The thread builds a Logging object from the configuration dictionary and starts it on the
 * product list. Each QmeasCompleted event is moved onto the view's UI thread and queued in a
 * WorkQueue. The reader task passes queued items to MeasurementDataNotify, which raises
 * MeasurementNotify. SetProducts must supply the configuration before QMeasStart, because QMeasure
 * reads it. The class also saves and loads the instrument list and selected channels as XML,
 * keeping backup copies.
 */
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.ComponentModel.Composition;
using System.Data;
using System.Diagnostics;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Text;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text;
using System.Xml;
using System.Runtime.Serialization;
using System.Threading;
using System.Threading.Tasks;
using System.Windows.Forms;

using GENNECTXHelper;
using MonitoringLibrary;
using MonitoringLibrary.Extensions;
using MonitoringLibrary.XAccess;
using MonitoringLibrary.XHelper;
using MonitoringLibrary.FexXML;
using MonitoringLibrary.XController;

using BRILAVEL.GENNECT.Communication;
using BRILAVEL.GENNECT.CommunicationLib;
using BRILAVEL.GENNECT.One.Common;
using BRILAVEL.GENNECT.One.Common.Model;
using BRILAVEL.GENNECT.One.Common.Utilities;
using BRILAVEL.GENNECT.One.Common.View;

using Brilavel.SmartSite.MainObject;

using MonitoringLibrary.Properties;
using static MonitoringLibrary.XAccess.Logging;
using Logging = BRILAVEL.GENNECT.Communication.Logging;

using PluginContract.Helper;

namespace MonitoringLibrary.XController
{
    /// <summary>
    /// Holds the view, the model, the logging engine and the queue that links the logging thread to
    /// MeasurementNotify subscribers.
    /// </summary>
    public class RealTimeLoggingMainController : IController
    {
        /// <summary>
        /// Set only by the constructor.
        /// </summary>
        public MainViewController Controller { get; private set; }

        /// <summary>
        /// Set by Initiate. It is the target of BeginInvoke in M_logging_QmeasCompleted and the
        /// owner of the stop dialog in ClosingProc.
        /// </summary>
        private System.Windows.Forms.Form mView;
        private XAccess.RealTimeLoggingModel mModel;

        /// <summary>
        /// Stays 0 until QMeasure parses "intervalMs". GetInterval and GetTimeResolution read it
        /// through IntervalMs.
        /// </summary>
        private int m_intervalMs;
        private TimeSpan m_duration = TimeSpan.Zero;
        /// <summary>
        /// Parsed in QMeasure from the key spelled "devideCount".
        /// </summary>
        private int m_divisionCount;
        /// <summary>
        /// Supplied by SetProducts. QMeasure reads the keys intervalMonitorMs, intervalMs,
        /// duration, devideCount, timeoutConnect and timeoutReceive from it.
        /// </summary>
        private Dictionary<string, object> m_loggingConfiguration;
        public bool TrackBar_invalidateflag = false;
        /// <summary>
        /// 表示データポイント数　2014/10/21
        /// </summary>
        public const int DisplaydataPoint= 1024; 
        /// <summary>
        /// グラフの表示モード　2014/09/16
        /// </summary>
        private int m_IsGraph_DisplayMode = (int)Graph_DisplayMode.DisplayMode_All;
        /// <summary>
        /// グラフの表示モード
        /// </summary>
        private int m_IsLoggingDataListView_DisplayMode = (int)LoggingDataList_DataGridView_DisplayMode.DataGrid_DataAdd_DisplayFollow;
        /// <summary>
        /// グラフの表示ステータス
        /// </summary>
        public GraphDispStatus graphDispStatus = GraphDispStatus.Measurement;

        /// <summary>
        /// DivisionMakingで追記モード時に過去データにまでさかのぼるかのフラグ　2014/09
        /// </summary>
        private bool m_IsDivision_MakeLoggingFile;
        /// <summary>
        /// リアルタイムでの記録、表示切替　2014/09/03
        /// </summary>
        private bool m_IsUpdateDisplay;

        /// <summary>
        /// 測定データ読み込みタスク
        /// </summary>
        private Task mReadTask;
        private const int INTVL = 1000;

        /// <summary>
        /// LOGGING オブジェクト
        /// </summary>
        private Logging m_logging;
        /// <summary>
        /// Runs QMeasure. It is created anew on each QMeasStart.
        /// </summary>
        private Thread m_thread;

        private SSUSetting m_SSUSetting;
        /// <summary>
        /// Updated on the UI thread for each QmeasCompleted event that is posted. The previous
        /// value moves into m_QmeasCompleted_old_datetime first, so the two hold the last two
        /// arrival times.
        /// </summary>
        private DateTime m_QmeasCompleted_datetime;
        private DateTime m_QmeasCompleted_old_datetime;
        private bool IsClosingProc = false;

        /// <summary>
        /// Defaults of 1000 ms, replaced by "timeoutConnect" and "timeoutReceive" when QMeasure
        /// runs.
        /// </summary>
        private int m_connectTimeout = 1000;
        private int m_receiveTimeout = 1000;

        #region プロパティ

        public int IsGraph_DisplayMode
        {
            get { return m_IsGraph_DisplayMode; }
            set { m_IsGraph_DisplayMode = value; }
        }

        public int IsLoggingDataListView_DisplayMode
        {
            get { return m_IsLoggingDataListView_DisplayMode; }
            set { m_IsLoggingDataListView_DisplayMode = value; }
        }

        public bool IsDivision_MakeLoggingFile
        {
            get { return m_IsDivision_MakeLoggingFile; }
            set { m_IsDivision_MakeLoggingFile = value; }
        }

        public bool IsUpdateDisplay
        {
            get { return m_IsUpdateDisplay; }
            set { m_IsUpdateDisplay = value; }
        }

        public System.Windows.Forms.Form View
        {
            get { return mView; }
        }
        public RealTimeLoggingModel Model
        {
            get { return mModel; }
        }

        public int IntervalMs
        {
            get
            {
                return m_intervalMs;
            }
        }
        public TimeSpan Duration
        {
            get
            {
                return m_duration;
            }
        }
        public int DivisionCount
        {
            get
            {
                return m_divisionCount;
            }
        }
        public StopWatch_SP Stopwatch
        {
            get
            {
                return m_stopwatch;
            }
        }

        /// <summary>
        /// 表示範囲変更コントロールが変化中か？
        /// </summary>
        public bool IsCursorChanging { get; set; } = false;

        /// <summary>
        /// WorkQueue　計測データを受信したら，このキューに放り込む
        /// </summary>
        public WorkQueue WorkQueue_Ctrl
        {
            get
            {
                return mWorkQueue;
            }
        }
        /// <summary>
        /// 計測データ読み込みタスク
        /// </summary>
        public Task ReadTask_Ctrl
        {
            get
            {
                return mReadTask;
            }
        }
        public List<LanInterface> Instruments
        {
            get
            {
                return m_Instruments;
            }
            set
            {
                m_Instruments = value;
            }
        }

        public List<Dictionary<string, object>> productInfo
        {
            get
            {
                return m_productInfo;
            }
        }

        public Dictionary<string, List<ChannelInfo>> selectedChannels
        {
            get
            {
                return m_selectedChannels;
            }
            set
            {
                m_selectedChannels = value;
            }
        }
        /// <summary>
        /// Returns the channels for one model/serial. ClassHelper.ContainsModelSerial fills
        /// resSelectedChannels with the match, and the first value of that dictionary is returned.
        /// A null m_selectedChannels or no match gives a new empty list instead.
        /// </summary>
        public List<ChannelInfo> selectedChannels_model(string _model_serial)
        {
            Dictionary<string, List<ChannelInfo>> resSelectedChannels = new Dictionary<string, List<ChannelInfo>>();
            if (m_selectedChannels != null && ClassHelper.ContainsModelSerial(m_selectedChannels, _model_serial, out resSelectedChannels))
            {
                return resSelectedChannels.Values.First();
            }
            else return new List<ChannelInfo>();
        }

        public SSUSetting SSU_Setting
        {
            get
            {
                return m_SSUSetting;
            }
            set
            {
                m_SSUSetting = value;
            }
        }
        #endregion

        #region Setting

        public bool IsLatestTimeDataInclude = true;

        #endregion

        /// <summary>
        /// ConcurrentQueue-backed queue. M_logging_QmeasCompleted adds to it on the UI thread, and
        /// the task in mReadTask reads from it with MeasurementDataNotify as the handler.
        /// </summary>
        private WorkQueue mWorkQueue = new WorkQueue(new ConcurrentQueue<object>());

        private List<LanInterface> m_Instruments = new List<LanInterface>();

        private List<Dictionary<string, object>> m_productInfo = new List<Dictionary<string, object>>();

        private Dictionary<string, List<ChannelInfo>> m_selectedChannels = new Dictionary<string, List<ChannelInfo>>();

        /// <summary>
        /// Replaced by SetProducts and handed to QMeasure by the logging thread. QMeasStop closes
        /// it.
        /// </summary>
        private ProductList m_products = new ProductList();

        /// <summary>
        /// Started by QMeasStart and stopped by QMeasStop. Lap_time calls in between mark each
        /// stage of the event path.
        /// </summary>
        private StopWatch_SP m_stopwatch = new StopWatch_SP();

        /// <summary>
        /// グラフ作成用の元データを保存するクラス
        /// </summary>
        public SSUCombine GENNECTXSSU_Combine = new SSUCombine();

        public enum GraphDispStatus
        {
            Measurement,            //リアルタイム測定時
            AllDisplay,             //全体表示をされたとき
            MouseWheel,             //マウスホイールを回した時
            TrackBarMove,           //スクロールバーをクリックさせたとき 
            ZoomRect,               //ズームの四角を作るとき
            PanMove,                //パンで左右に移動するとき
        }

        public enum Graph_DisplayMode
        {
            DisplayMode_All,        //全体を表示  //2014/09/16
            DisplayMode_Follow,     //追従表示    //2014/09/16
            DisplayMode_Fixed,      //固定表示    //2014/09/16
        }

        public enum LoggingDataList_DataGridView_DisplayMode
        {
            DataGrid_DataAdd_DisplayFollow,     //データ更新時に追従　データが増える　//2014/09/16
            DataGrid_DataAdd_DisplayFixed,      //データ更新時に固定　データが増える　//2014/09/16
            DataGrid_DataFixed_DisplayFollow,   //データ更新時に追従　データが固定　　//2014/09/16
            DataGrid_DataFixed_DisplayFixed,    //データ更新時に固定　データが固定　　//2014/09/16
        }

        #region コントローラ メソッド


        // delegate
        /// <summary>
        /// デリゲート宣言
        /// </summary>
        /// <param name="sender">呼び出し元</param>
        /// <param name="minDt">最小日時</param>
        /// <param name="maxDt">最大日時</param>
        public delegate void TrackBar_ValueChangedEventhandler(object sender, DateTime minDt, DateTime maxDt);

        /// <summary>
        /// Subscribers receive the dictionary queued by M_logging_QmeasCompleted, with the event
        /// args under the key "QmeasCompletedEventArgs".
        /// </summary>
        public delegate void MeasurementNotify_EventHandler(Dictionary<string, object> _parameter);

        // event
        public event MeasurementNotify_EventHandler MeasurementNotify;

        /// <summary>
        /// Stores only the main controller. The view and model arrive later through Initiate.
        /// </summary>
        public RealTimeLoggingMainController(MainViewController controller)
        {
            this.Controller = controller;
        }

        /// <summary>
        /// 初期化
        /// </summary>
        /// <param name="view">ビュー</param>
        /// <param name="model">モデル</param>
        public void Initiate(System.Windows.Forms.Form view, IModel model)
        {
            // The type check comes before any field is set, so a wrong model type throws and
            // leaves the previous view and model in place.
            if (!(model is XAccess.RealTimeLoggingModel))
                throw new InvalidCastException("Only RealTimeLoggingModel is required as IModel initiation.");
            this.mView = view;
            this.mModel = (RealTimeLoggingModel)model;
        }
        /// <summary>
        /// 初期化
        /// </summary>
        /// <param name="view">ビュー</param>
        /// <param name="model">モデル</param>
        public void Initiate(IView view, IModel model)
        {
            // Casts to Form, so an IView that is not a Form throws InvalidCastException.
            this.Initiate((System.Windows.Forms.Form)view, model);
        }
        /// <summary>
        /// マウス操作のコマンド実行
        /// </summary>
        /// <param name="command">コマンド(マウス操作)</param>
        /// <param name="parameter">パラメータ</param>
        /// <param name="completion">完了時のコールバック処理実行</param>
        public void Execute(ICommand command, Dictionary<string, object> parameter, Action<object> completion)
        {
            command.Execute(parameter, completion);
        }

        /// <summary>
        /// Starts the logging thread first, then the queue reader task. The lambda reads m_products
        /// when the thread runs, not when it is created.
        /// </summary>
        public void QMeasStart()
        {
            //  ストップウォッチを開始
            m_stopwatch.Start_timer();

            m_thread = new Thread(
                () =>
                {
                    QMeasure(m_products);
                }
                );

            // Highest priority favours timely logging. IsBackground lets the process exit without
            // waiting for this thread.
            m_thread.Priority = ThreadPriority.Highest;
            m_thread.IsBackground = true;
            m_thread.Name = "GennectCrossLoggingThread";

            m_thread.Start();

            //-----------------------------------
            // 測定データを読み込むスレッド
            this.mReadTask = new Task(() =>
            {
                // The same start code appears in M_logging_QmeasCompleted, which replaces this
                // task if it has faulted.
                this.mWorkQueue.StartReading(MeasurementDataNotify);
            });
            this.mReadTask.Start();
            //-----------------------------------
        }
        /// <summary>
        /// Stops logging only if it has started, then detaches the three handlers. The product list
        /// is closed and the stopwatch stopped in every case, even when logging never started.
        /// isStopInstruments is passed to Logging.Stop.
        /// </summary>
        public void QMeasStop(bool isStopInstruments)
        {
            if (m_logging != null && m_logging.IsStarted)
            {
                m_logging.Stop(m_products, isStopInstruments);

                // 現在、ハンドラが設定したりや解除したりしているので、過剰な解除をしても問題は発生しない
                m_logging.QmeasCompleted -= this.M_logging_QmeasCompleted;
                m_logging.StartupLoggingCompleted -= this.M_logging_StartupLoggingComeleted;
                m_logging.StopLoggingComeleted -= this.M_logging_StopLoggingComeleted;
            }

            // ProductListにシリアルポートかHIDが含まれていたら、ここで解放される
            m_products.Close();

            //  ストップウォッチを停止
            m_stopwatch.Stop_timer();
        }
        /// <summary>
        /// Runs on m_thread. Every setting is parsed through ToString, so values may be stored as
        /// strings or as numbers. A missing key or a bad format throws on this thread. For example,
        /// a "duration" of "01:30:00" gives a TimeSpan of 1.5 hours.
        /// </summary>
        private void QMeasure(object arg)
        {
            m_stopwatch.Lap_time("QMeasureスタート");//10s
            m_products = (ProductList)arg;
            // LAN instruments or not, the logging tick also feeds the PC's own modules (FormMDI QmeasCompleted)
            {

                // Kept local and used only to build the Logging object.
                int intervalMonitorMs = int.Parse(this.m_loggingConfiguration["intervalMonitorMs"].ToString());

                // ロギングのインターバルをローカル変数に保存しておく（投げたオブジェクトがそのまま帰ってくるとは限らないため）
                this.m_intervalMs = int.Parse(this.m_loggingConfiguration["intervalMs"].ToString());
                this.m_duration = TimeSpan.Parse(this.m_loggingConfiguration["duration"].ToString());
                this.m_divisionCount = int.Parse(this.m_loggingConfiguration["devideCount"].ToString());
                this.m_connectTimeout = int.Parse(this.m_loggingConfiguration["timeoutConnect"].ToString());
                this.m_receiveTimeout = int.Parse(this.m_loggingConfiguration["timeoutReceive"].ToString());

                // A new Logging object is made on every start. The handlers are attached before
                // Start, so events raised from Start onward reach them.
                this.m_logging = new Logging(this.m_intervalMs, intervalMonitorMs, this.m_duration, this.m_divisionCount);
                this.m_logging.QmeasCompleted += this.M_logging_QmeasCompleted;
                this.m_logging.StartupLoggingCompleted += this.M_logging_StartupLoggingComeleted;
                this.m_logging.StopLoggingComeleted += this.M_logging_StopLoggingComeleted;

                this.m_logging.Start(this.m_products, LoggingConst.MeasurementValueType.Format, this.m_connectTimeout, this.m_receiveTimeout);
            }
        }

        /// <summary>
        /// Stays DateTime.MinValue until the first QmeasCompleted event that reaches the UI thread.
        /// </summary>
        private DateTime m_QmeasAddLogingExDateTime = DateTime.MinValue;
        /// <summary>
        /// Logging.QmeasCompletedイベントで最後に取得できた追記モード判定用デートタイム
        /// </summary>
        public DateTime QmeasAddLogingExDateTime
        {
            get
            {
                return m_QmeasAddLogingExDateTime;
            }
        }

        /// <summary>
        /// StartLoggingComeletedイベントハンドラ
        /// </summary>
        /// <param name="sender">通知元</param>
        /// <param name="result">計測開始の結果</param>
        private void M_logging_StartupLoggingComeleted(object sender, Dictionary<string, bool> result)
        {
        }

        /// <summary>
        /// QmeasCompletedイベントハンドラ
        /// </summary>
        /// <param name="sender">通知元</param>
        /// <param name="e">イベント引き数</param>
        private void M_logging_QmeasCompleted(object sender, QmeasCompletedEventArgs e)
        {
            try
            {

                if (this.View == null || !this.View.Visible)
                {
                    return;
                }

                // The lambda updates fields and restarts the reader. Both then happen on the UI
                // thread, not on the logging thread.
                this.View.BeginInvoke(new MethodInvoker(() =>
                {
                    string stackInfo = "";

                    m_stopwatch.Lap_time("QmeasCompletedイベント開始(タスクの呼び出し開始)");

                    DateTime measstarttimeLog = e.MeasurementTime;

                    m_QmeasCompleted_old_datetime = m_QmeasCompleted_datetime;

                    m_QmeasCompleted_datetime = System.DateTime.Now;

                    m_stopwatch.Lap_time("QmeasCompletedイベント開始(通知)");

                    // MeasurementNotify subscribers look up the event args by this key.
                    Dictionary<string, object> parameter = new Dictionary<string, object>()
                            {
                            { "QmeasCompletedEventArgs", e }
                            };

                    mWorkQueue.AddTask(parameter);

                    // A faulted reader no longer takes items from the queue. A new task is started
                    // on the same queue, so items already queued, including this one, are still
                    // delivered. The check runs only when an event arrives.
                    if (mReadTask.IsFaulted == true)
                    {
                        if (mReadTask.Exception != null)
                        {
                            // Collects the fault's source, message and stack trace for the
                            // stopwatch log.
                            stackInfo = string.Format("ID={0},IsFaulted={1},Exception={2},{3},{4}"
                                , mReadTask.Id
                                , mReadTask.IsFaulted
                                , mReadTask.Exception.Source
                                , mReadTask.Exception.Message
                                , mReadTask.Exception.StackTrace
                                );
                        }
                        m_stopwatch.Lap_time(string.Format("QmeasCompletedイベント処理(mReadTask.IsFaulted)mReadTaskの再起動。原因＝{0}", stackInfo));

                        // 測定データを読み込むスレッド
                        this.mReadTask = new Task(() =>
                        {
                            this.mWorkQueue.StartReading(MeasurementDataNotify);
                        });
                        this.mReadTask.Start();
                    }

                    // 2014/09/15
                    this.m_QmeasAddLogingExDateTime = measstarttimeLog;

                }));
            }
            catch (Exception ex)
            {

            }
            // The early return leaves the method, so this lap is recorded only when the work was
            // posted or an exception was caught.
            m_stopwatch.Lap_time("QmeasCompletedイベント開始(タスクの呼び出し終了)");
        }

        /// <summary>
        /// リアルタイムで収集した結果を
        /// リアルタイムグラフを保持しているクラスで受信
        /// </summary>
        /// <param name="data"></param>
        public void MeasurementDataNotify(object data)
        {
            Dictionary<string, object> parameter = (Dictionary<string, object>)data;

            //-----------------------------------
            // コントローラ⇒ビュー
            if (this.MeasurementNotify != null)
            {
                this.MeasurementNotify(parameter);
            }
            //-----------------------------------
        }

        /// <summary>
        /// StopLoggingCompletedイベントハンドラ
        /// </summary>
        /// <param name="sender">通知元</param>
        /// <param name="args">イベント引き数</param>
        private void M_logging_StopLoggingComeleted(object sender, LoggingCompletedEventArgs args)
        {
        }

        /// <summary>
        /// False until the logging thread has created the Logging object, and afterwards whatever
        /// that object reports.
        /// </summary>
        public bool IsLoggingStarted
        {
            get
            {
                if (this.m_logging == null)
                {
                    return false;
                }
                else
                {
                    return this.m_logging.IsStarted;
                }
            }
        }

        public bool ShowStopOKCanelMessage
        {
            get
            {
                return m_ShowStopOKCanelMessage;
            }
            set
            {
                m_ShowStopOKCanelMessage = value;
            }
        }
        public bool ShowStopedMessage
        {
            get
            {
                return m_ShowStopedMessage;
            }
            set
            {
                m_ShowStopedMessage = value;
            }
        }
        private bool m_ShowStopOKCanelMessage = true;
        private bool m_ShowStopedMessage = true;

        /// <summary>
        /// Asks the user to confirm stopping. The dialog's checkbox starts from the saved
        /// IsStopInstruments setting. Cancel returns false and logging keeps running. OK saves the
        /// checkbox state, stops logging with it, and returns true.
        /// </summary>
        public bool ClosingProc()
        {
            LoggingSettings settings = LoggingSettings.Load();
            MessageBoxWithCheckbox.MessageCheckBoxState state = settings.IsStopInstruments ? MessageBoxWithCheckbox.MessageCheckBoxState.Checked : MessageBoxWithCheckbox.MessageCheckBoxState.Unchecked;
            var StopOkCancelform = new MessageBoxWithCheckbox(Properties.Resources.Txt_MonitorStoppedOKCANCEL, MonitoringLibrary.Properties.Resources.Txt_Information, Properties.Resources.Txt_Logging_StopInstruments, state, MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
            {
                StartPosition = FormStartPosition.CenterParent,
            };

            if (StopOkCancelform.ShowDialog(View) == DialogResult.Cancel)
            {
                IsClosingProc = false;
                return false;
            }

            // Saved before QMeasStop, so the choice persists and becomes the checkbox default next
            // time.
            settings.IsStopInstruments = StopOkCancelform.IsChecked;
            LoggingSettings.Save(settings);
            QMeasStop(settings.IsStopInstruments);

            IsClosingProc = false;

            return true;
        }

        /// <summary>
        /// リアルタイムレコーダーのSetting画面が閉じられたときに呼ばれる
        /// </summary>
        /// <param name="_products"></param>
        /// <param name="_loggingConfiguration"></param>
        /// <param name="_mainViewController"></param>
        public void SetProducts(ProductList _products, Dictionary<string, object> _loggingConfiguration, MainViewController _mainViewController)
        {
            m_products.Products.Clear();
            m_products = _products;
            m_loggingConfiguration = _loggingConfiguration;
            var selectedChannels = new Dictionary<string, Dictionary<string, string>>();
            foreach (var product in m_products.Products)
            {
                var channels = ((Dictionary<string, object>)product.CommonConfiguration)["channels"] as Dictionary<string, string>;
                selectedChannels.Add(String.Format("{0}#{1}", product.Model, product.Serial), channels);
            }
        }

        /// <summary>
        /// Splits IntervalMs into hour, minute and second strings. Milliseconds and whole days are
        /// dropped. For example, 90500 ms gives "0", "1", "30", and 90000000 ms (25 h) gives Hh
        /// "1".
        /// </summary>
        public LInterval GetInterval()
        {
            TimeSpan intervaltime = new TimeSpan(0, 0, 0, 0, IntervalMs);
            LInterval interval = new LInterval();
            interval.Hh = intervaltime.Hours.ToString();
            interval.Mm = intervaltime.Minutes.ToString();
            interval.Ss = intervaltime.Seconds.ToString();
            return interval;
        }
        /// <summary>
        /// Any interval under one second uses millisecond resolution, and anything longer uses 0.1
        /// s. Before QMeasure runs, IntervalMs is 0, so the result is Time0_001Sec.
        /// </summary>
        public CommonUtility.TimeResolutionAbs GetTimeResolution()
        {
            if (IntervalMs < 1000)
            {
                return CommonUtility.TimeResolutionAbs.Time0_001Sec;
            }
            else
            {
                return CommonUtility.TimeResolutionAbs.Time0_1Sec;
            }
        }

        /// <summary>
        /// Loads instruments.xml. If the file is missing, unreadable or empty, it returns at once
        /// and leaves productInfo and the selected channels unchanged. Otherwise each instrument
        /// gets an icon and is added to the main LAN repository, or updated there if already
        /// present. Then productInfo is rebuilt from the loaded list and the selected channels are
        /// reloaded from their own XML.
        /// </summary>
        public void LoadInstrumentsChannels(ClassSystemManager SystemManager, MainViewController mainViewController)
        {
            List<LanInterface> manualLan = LoadInstrumentsXML(SystemManager);
            if (manualLan == null) return;
            if (manualLan.Count == 0) return;
            Dictionary<string, Icon> mapModelDeviceIcon = mainViewController.GetMapModelDeviceIcon();

            foreach (var _manualLan in manualLan)
            {
                LanInterface lan = _manualLan;
                // The icon is taken from the first map entry whose key is a prefix of the
                // instrument name. If keys "AB" and "ABC" both match "ABC-1", the one that
                // enumerates first wins.
                lan.IconCandidateList = mapModelDeviceIcon.Where(mi => lan.Instrument.StartsWith(mi.Key)).Count() > 0 ?
                    new List<Icon> { mapModelDeviceIcon.Where(mi => lan.Instrument.StartsWith(mi.Key)).First().Value }
                    : new List<Icon>();
                // With no matching prefix, the generic Unknown icon is used.
                lan.IconObj = lan.IconCandidateList.Count > 0 ? lan.IconCandidateList[0] : Properties.Resources.Unknown;

                // Only non-empty repository entries with the same instrument and serial count as
                // existing.
                List<LanInterface> instrumentlist = mainViewController.Model.RepositoryInterface.LanRepository.
                    Where(item => item.IsEmpty == false && item.Instrument == lan.Instrument && item.Serial == lan.Serial).ToList();
                if (instrumentlist != null)
                {
                    if (instrumentlist.Count <= 0)
                    {
                        mainViewController.Model.RepositoryInterface.AddToBottom(_manualLan);
                    }
                    else
                    {
                        MonitoringHelper.UpdateMonitoring(mainViewController.Model.RepositoryInterface, EInstInterface.LanRepo, _manualLan);
                    }
                }
            }

            // Every loaded instrument becomes a product entry with a LAN connection and an empty
            // common configuration.
            m_productInfo = manualLan.Select(l => new Dictionary<string, object>()
            {
                {"company", l.Vendor},
                {"model", l.Instrument},
                {"serial", l.Serial},
                {"version", l.Version},
                {"connection", new ConnectionLan(l.Ip, l.Port, l.Uuid, l.Mac, l.Instrument, false) },
                {"commonConfiguration", new Dictionary<string, object>()},
            }).ToList();

            var ch_repository = new MonitoringChannelRepository();
            m_selectedChannels = ch_repository.LoadSelectedChannelsXML(SystemManager);
        }

        /// <summary>
        /// Writes the instrument list first, then the selected channels.
        /// </summary>
        public void SaveInstrumentsChannels(ClassSystemManager SystemManager)
        {
            SaveInstrumentsXML(SystemManager);
            var ch_repository = new MonitoringChannelRepository();
            ch_repository.SaveSelectedChannelsXML(SystemManager, m_selectedChannels);
        }

        /// <summary>
        /// Serializes m_Instruments to instruments.xml as UTF-8 without a BOM. With fBackup, the
        /// old file is copied to backup\prev before writing, and the new file to backup\same
        /// afterwards. Exceptions are written to the console and not rethrown, and the backup
        /// results are ignored.
        /// </summary>
        public void SaveInstrumentsXML(ClassSystemManager _SystemManager, bool fBackup = true)
        {
            try
            {
                String fileName = Path.Combine(_SystemManager.GetModelChSettingsPath(false), "instruments.xml");
                if (fBackup) FileBackUp(_SystemManager, fileName, typeof(System.Collections.Generic.List<LanInterface>), true);

                DataContractSerializer sirializer = new DataContractSerializer(typeof(List<LanInterface>));
                XmlWriterSettings settings = new XmlWriterSettings();
                settings.Encoding = new UTF8Encoding(false); // BOMなし

                XmlWriter xmlWriter = XmlWriter.Create(fileName, settings);

                sirializer.WriteObject(xmlWriter, m_Instruments);

                xmlWriter.Close();

                if (fBackup) FileBackUp(_SystemManager, fileName, typeof(System.Collections.Generic.List<LanInterface>));
            }
            catch (Exception ex)
            {
                Console.WriteLine(ex.Message);
            }
        }
        /// <summary>
        /// ファイルがあったら　念のためBackUp
        /// </summary>
        /// <param name="_FileName"></param>
        public bool FileBackUp(ClassSystemManager _SystemManager, string _FileName, Type _type, bool fPrev = false)
        {
            if (!File.Exists(_FileName)) return false;

            try
            {
                FileInfo fi = new FileInfo(_FileName);
                if (fi.Length <= 0)
                {
                    if (fPrev) return false;
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("Error:" + ex.Message);
            }

            XmlReader reader = null;
            try
            {
                reader = XmlReader.Create(_FileName);
            }
            catch (Exception ex)
            {
                Console.WriteLine("Error:" + ex.Message);
                return false;
            }
            finally
            {
                if (reader != null) reader.Close();
            }

            bool fResult = true;
            try
            {
                var bakFNameFull = BackupFileName(_SystemManager, _FileName, fPrev);

                Directory.CreateDirectory(Path.GetDirectoryName(bakFNameFull));

                File.Copy(_FileName, bakFNameFull, true);
            }
            catch (Exception ex)
            {
                Console.WriteLine(_FileName + "backupに失敗" + ex.Message);
                fResult = false;
            }

            return fResult;
        }

        /// <summary>
        /// アプリケーションInstallフォルダ下で、同じフォルダ構成にファイルをBackUpします。
        /// </summary>
        /// <param name="_Filename">元のファイル名（フルパス）</param>
        /// <returns>backup先ファイル名（フルパス）</returns>
        private string BackupFileName(ClassSystemManager _SystemManager, string _Filename, bool _fPrev = false)
        {

            string modelInstalPathTmp = _SystemManager.GetModelChSettingsPath(false);

            string sOmitted = Path.GetDirectoryName(Assembly.GetEntryAssembly().Location);
            // Removes the exe folder text by plain, case-sensitive string replacement.
            sOmitted = modelInstalPathTmp.Replace(sOmitted, "");

            // Trimming the backslashes keeps the relative part from being treated as rooted by
            // Path.Combine.
            sOmitted = sOmitted.Trim('\\');
            string extra = "";
            string sfname = Path.GetFileName(_Filename);
            if (_fPrev)
            {
                extra = @"backup\prev";
                return Path.Combine(Path.GetDirectoryName(Assembly.GetEntryAssembly().Location), extra, sOmitted, sfname);
            }
            else
            {
                extra = @"backup\same";
                return Path.Combine(Path.GetDirectoryName(Assembly.GetEntryAssembly().Location), extra, sOmitted, sfname);
            }
        }

        /// <summary>
        /// Returns null both when instruments.xml is missing and when reading or deserializing
        /// throws. LoadInstrumentsChannels treats null as "nothing to load".
        /// </summary>
        public List<LanInterface> LoadInstrumentsXML(ClassSystemManager _SystemManager)
        {
            try
            {
                String fileName = Path.Combine(_SystemManager.GetModelChSettingsPath(false), "instruments.xml");
                if (!File.Exists(fileName))
                {
                    return null;
                }
                DataContractSerializer deserializer = new DataContractSerializer(typeof(List<LanInterface>));

                XmlReader reader = XmlReader.Create(fileName);
                var _main = (List<LanInterface>)deserializer.ReadObject(reader);


                reader.Close();

                return _main;
            }
            catch
            {
                return null;
            }

        }

        /// <summary>
        /// Stores the caller's list itself, not a copy.
        /// </summary>
        public void UpdateProduct(List<Dictionary<string, object>> _productInfo)
        {
            m_productInfo = _productInfo;
        }

        public void UpdateSelectedChannels(Dictionary<string, List<ChannelInfo>> _selectedChannels)
        {
            m_selectedChannels = _selectedChannels;
        }

        public event RemakeModuleSettingNotify_EventHandler RemakeModuleSettingNotify;

        public delegate void RemakeModuleSettingNotify_EventHandler();

        /// <summary>
        /// 機器、chの選択情報を更新する
        /// </summary>
        public void UpdateInstrumentsChannels()
        {
            RemakeModuleSettingNotify();
        }

        #region ヘルパーメソッド

        public void ChangeChChannelsInfo(ClassSystemManager _SystemManager)
        {
        }
        #endregion
    }
    #endregion コントローラ メソッド
}
