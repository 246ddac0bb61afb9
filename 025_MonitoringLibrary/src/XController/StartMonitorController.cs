/*
 * Drives a logging test run for a measurement settings form. The constructor stores the form, the
 * per-device channel lists and the device descriptions, creates a Logging instance and subscribes
 * to its completion event. StartLogggingTest hands channels and device data to a BackgroundWorker,
 * whose Worker_DoWork builds a ProductList from devices that have selected channels and calls
 * Logging.StartTest off the UI thread. When Logging reports completion, the handler forwards
 * LoggingTestCompleted to listeners on the form's thread, or drops it if the form is missing or
 * hidden. The remaining public methods are standalone helpers for counts, time parts and logging
 * intervals.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using MonitoringLibrary.XViews;
using GENNECTXHelper;
using BRILAVEL.GENNECT.Communication;
using MonitoringLibrary.XAccess;
using System.ComponentModel;
using Logging = BRILAVEL.GENNECT.Communication.Logging;

namespace MonitoringLibrary.XController
{
    /// <summary>
    /// 記録設定・測定画面を操作するクラス
    /// </summary>
    public class StartMonitorController
    {
        private StartMonitorFrm mLoggingSettingView;
        private Logging mLogging;
        /// <summary>
        /// Keyed by "model#serial"; Worker_DoWork only sends devices whose key appears here.
        /// </summary>
        private Dictionary<string, List<ChannelInfo>> mChannels;
        private List<Dictionary<string, object>> mProdcutInfo;

        /// <summary>
        /// 記録設定・測定画面を返す
        /// </summary>
        public StartMonitorFrm LoggingSettingView { get { return mLoggingSettingView; } }

        /// <summary>
        /// Loggingを返す
        /// </summary>
        public Logging Logging { get { return mLogging; } }

        /// <summary>
        /// 測定に使用するチャネルの情報を表します
        /// </summary>
        public Dictionary<string, List<ChannelInfo>> Channels { get { return mChannels; } }

        /// <summary>
        /// 測定を開始するLR8450の情報を表します
        /// </summary>
        public List<Dictionary<string, object>> ProductInfo { get { return mProdcutInfo; } }

        /// <summary>
        /// コンストラクター
        /// </summary>
        /// <param name="view"></param>
        public StartMonitorController(StartMonitorFrm view, Dictionary<string, List<ChannelInfo>> channels, List<Dictionary<string, object>> productInfo)
        {
            mLoggingSettingView = view;
            mLogging = new Logging(0, 0, TimeSpan.Zero, 0);
            mChannels = channels;
            mProdcutInfo = productInfo;

            // Every completion raised by this Logging instance passes through
            // Logging_LoggingTestCompleted before reaching this class's own event.
            this.Logging.LoggingTestCompleted += Logging_LoggingTestCompleted;
        }

        /// <summary>
        /// 測定を開始する
        /// </summary>
        public void StartLogggingTest()
        {
            // A new worker is made on each call and the method returns at once; the test outcome
            // arrives only through LoggingTestCompleted.
            BackgroundWorker worker = new BackgroundWorker();

            worker.DoWork += Worker_DoWork;

            // These keys must match the ones read back in Worker_DoWork. Channels and ProductInfo
            // go in as references, so the worker thread reads and changes the same objects the
            // caller holds.
            worker.RunWorkerAsync(
                new Dictionary<string, object>() {
                { "channels", Channels },
                { "productInfo", ProductInfo }
            });
        }

        /// <summary>
        /// 引数で渡されたチャネル数、LOGGINGインターバル（ミリ秒）に対する測定可能時間(秒)を算出する
        /// </summary>
        /// <param name="channelCount"></param>
        /// <param name="intervalMs"></param>
        /// <returns></returns>
        public Int64 CalcDivisionCount(Int32 channelCount, Int32 intervalMs)
        {
            // Every step after the first division is integer arithmetic: the quotient is
            // truncated, multiplied by the whole seconds of the interval, rounded down to a
            // multiple of 60 and divided by those seconds again. For 10 channels at 1000 ms:
            // 64000000/900 → 71111, ×1, /60 → 1185, ×60 → 71100, /1 → 71100. At 2000 ms: 142222 →
            // 2370 → 142200 → 71100. An intervalMs below 1000 makes the last divisor zero and
            // throws DivideByZeroException.
            return (Int64)(0.64 * Math.Pow(10, 8) / (channelCount * 90)) * (intervalMs / 1000) / 60 * 60 / (intervalMs / 1000);
        }

        /// <summary>
        /// 分からTimeSpanを生成して返す
        /// </summary>
        /// <param name="minutes"></param>
        /// <returns></returns>
        public TimeSpan GetTimeSpanFromMinutes(Int64 minutes)
        {
            return TimeSpan.FromMinutes(minutes);
        }

        /// <summary>
        /// LOGGINGインターバル（ミリ秒）から時、分、秒の時間を取得する
        /// </summary>
        /// <param name="intervalMs"></param>
        public void GetHourMinuteSecondFromIntervalMs(Int64 intervalMs, out int hour, out int minute, out int second)
        {
            hour = 0;
            minute = 0;
            second = 0;

            // Non-positive input leaves all three at zero. Only the hour, minute and second
            // components are taken, so whole days and milliseconds are dropped: 3725000 ms gives
            // 1, 2, 5.
            if (intervalMs > 0)
            {
                TimeSpan t = TimeSpan.FromMilliseconds(intervalMs);
                hour = t.Hours;
                minute = t.Minutes;
                second = t.Seconds;
            }
        }

        /// <summary>
        /// 最小のLOGGINGインターバルを返す
        /// </summary>
        /// <param name="delayMs"></param>
        /// <param name="defaultInterval"></param>
        /// <returns></returns>
        public LoggingConst.LoggingInterval GetMinLoggingInterval(Int32 delayMs, out LoggingConst.LoggingInterval defaultInterval)
        {
            LoggingConst.LoggingInterval retValue = LoggingConst.LoggingInterval.Interval1Hour;
            defaultInterval = LoggingConst.LoggingInterval.Interval1Hour;
            // Enum values are compared numerically with delayMs, so the loop keeps the smallest
            // value that is at least delayMs and strictly below Interval1Hour; if none qualifies,
            // Interval1Hour is returned.
            foreach (LoggingConst.LoggingInterval interval in System.Enum.GetValues(typeof(LoggingConst.LoggingInterval)))
            {
                if ((int)interval >= delayMs && (int)interval < (int)retValue)
                {
                    retValue = interval;
                }
            }
            defaultInterval = this.GetDefaultIntervalFromMinInterval(delayMs, retValue);
            return retValue;
        }

        private LoggingConst.LoggingInterval GetDefaultIntervalFromMinInterval(Int32 delayMs, LoggingConst.LoggingInterval minInterval)
        {
            LoggingConst.LoggingInterval retValue = LoggingConst.LoggingInterval.Interval1Hour;

            // The default equals the minimum only while delayMs stays under 80% of it. For a
            // minimum valued 1000, a delay of 700 keeps that minimum, while 900 moves one step up
            // the switch below.
            if (delayMs < (int)minInterval * 0.8)
            {
                retValue = minInterval;
            }
            else
            {
                switch (minInterval)
                {
                    case LoggingConst.LoggingInterval.Interval1Sec:
                        retValue = LoggingConst.LoggingInterval.Interval2Sec;
                        break;
                    case LoggingConst.LoggingInterval.Interval2Sec:
                        retValue = LoggingConst.LoggingInterval.Interval5Sec;
                        break;
                    case LoggingConst.LoggingInterval.Interval5Sec:
                        retValue = LoggingConst.LoggingInterval.Interval10Sec;
                        break;
                    case LoggingConst.LoggingInterval.Interval10Sec:
                        retValue = LoggingConst.LoggingInterval.Interval30Sec;
                        break;
                    case LoggingConst.LoggingInterval.Interval30Sec:
                        retValue = LoggingConst.LoggingInterval.Interval1Min;
                        break;
                    case LoggingConst.LoggingInterval.Interval1Min:
                        retValue = LoggingConst.LoggingInterval.Interval2Min;
                        break;
                    case LoggingConst.LoggingInterval.Interval2Min:
                        retValue = LoggingConst.LoggingInterval.Interval5Min;
                        break;
                    case LoggingConst.LoggingInterval.Interval5Min:
                        retValue = LoggingConst.LoggingInterval.Interval10Min;
                        break;
                    case LoggingConst.LoggingInterval.Interval10Min:
                        retValue = LoggingConst.LoggingInterval.Interval30Min;
                        break;
                    case LoggingConst.LoggingInterval.Interval30Min:
                        retValue = LoggingConst.LoggingInterval.Interval1Hour;
                        break;
                    // Interval1Hour is the top of the ladder and maps to itself, as does any value
                    // not listed.
                    case LoggingConst.LoggingInterval.Interval1Hour:
                        retValue = LoggingConst.LoggingInterval.Interval1Hour;
                        break;
                    default:
                        retValue = LoggingConst.LoggingInterval.Interval1Hour;
                        break;
                }
            }

            return retValue;
        }

        /// <summary>
        /// 測定完了通知のデリゲート
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        public delegate void LoggingTestCompletedEventHandler(object sender, LoggingTestCompletedEventArgs e);

        /// <summary>
        /// 測定完了通知イベント
        /// </summary>
        public event LoggingTestCompletedEventHandler LoggingTestCompleted;

        private void Logging_LoggingTestCompleted(object sender, LoggingTestCompletedEventArgs args)
        {
            // With no subscribers, a null view or a hidden view, the notification is dropped
            // rather than queued.
            if (LoggingTestCompleted != null)
            {
                if (LoggingSettingView == null) { return; }
                if (!LoggingSettingView.Visible) { return; }

                // Control.Invoke runs the subscribers on the thread that owns the form's handle
                // and blocks the raising thread until they finish.
                LoggingSettingView.Invoke(LoggingTestCompleted, new object[] { this, args });
            }
        }

        private void Worker_DoWork(object sender, DoWorkEventArgs e)
        {
            // Runs on a BackgroundWorker thread, so it must not touch the form. A missing
            // argument, or a channels or productInfo entry of the wrong type, ends the work
            // silently without starting a test.
            Dictionary<string, object> settingValues = e.Argument as Dictionary<string, object>;
            if (settingValues == null) { return; }

            Dictionary<string, List<ChannelInfo>> channels = settingValues["channels"] as Dictionary<string, List<ChannelInfo>>;
            List<Dictionary<string, object>> productInfo = settingValues["productInfo"] as List<Dictionary<string, object>>;
            if (channels == null) { return; }
            if (productInfo == null) { return; }

            //
            // 測定対象の機器情報、使用するチャネルの情報、測定条件を非同期で開始する
            //
            // 測定対象の機器情報
            ProductList product = new ProductList();
            foreach (Dictionary<string, object> productInfoValues in productInfo)
            {
                // Each device dictionary must contain all six keys, or the indexer throws
                // KeyNotFoundException; a value of the wrong type becomes null through as.
                string company = productInfoValues["company"] as string;
                string model = productInfoValues["model"] as string;
                string serial = productInfoValues["serial"] as string;
                string version = productInfoValues["version"] as string;
                ConnectionLan connection = productInfoValues["connection"] as ConnectionLan;
                Dictionary<string, object> productCommonConfiguration = productInfoValues["commonConfiguration"] as Dictionary<string, object>;
                // Devices without a channel list under "model#serial" are left out of the
                // ProductList.
                if (channels.ContainsKey(String.Format("{0}#{1}", model, serial)))
                {
                    // Key:チャネルID Value:チャネル名
                    productCommonConfiguration["channels"] = channels[String.Format("{0}#{1}", model, serial)].ToDictionary(channelInfo => channelInfo.Id, channelInfo => channelInfo.Name);
                    productCommonConfiguration["intervalMs"] = 0;
                    productCommonConfiguration["duration"] = TimeSpan.Zero;
                    productCommonConfiguration["dataDir"] = "";
                    productCommonConfiguration["devideCount"] = 0;

                    product.AddProduct(company, model, serial, version, connection, productCommonConfiguration);
                }
            }

            LoggingTestParameter parameter = new LoggingTestParameter(2, 600);

            // StartTest is reached even when no device matched and the ProductList is empty.
            Logging.StartTest(product, parameter, LoggingConst.MeasurementValueType.Numeric, 30000, 30000);
        }
    }
}
