// Stand-in for the instrument client library's logging engine (BRILAVEL.GENNECT.Communication.Logging,
// LoggingConst and the completed-event args): polls the selected channels of each instrument over TCP
// at the monitoring interval and hands each round of values on.
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using System.Threading;

namespace BRILAVEL.GENNECT.Communication
{
    public static class LoggingConst
    {
        public enum MeasurementValueType
        {
            Format,
            DISPLAY,
            Numeric,
        }

        /// <summary>Logging intervals; the value is the interval in milliseconds.</summary>
        public enum LoggingInterval
        {
            Interval1Sec = 1000,
            Interval2Sec = 2000,
            Interval5Sec = 5000,
            Interval10Sec = 10000,
            Interval30Sec = 30000,
            Interval1Min = 60000,
            Interval2Min = 120000,
            Interval5Min = 300000,
            Interval10Min = 600000,
            Interval30Min = 1800000,
            Interval1Hour = 3600000,
        }
    }

    public class QmeasCompletedEventArgs : EventArgs
    {
        public DateTime MeasurementTime { get; }
        /// <summary>One entry a channel: sensor (model, serial, ch), datetime, value, exp, unit, si.</summary>
        public List<Dictionary<string, object>> Qmeas { get; }

        public QmeasCompletedEventArgs(DateTime measurementTime, List<Dictionary<string, object>> qmeas)
        {
            MeasurementTime = measurementTime;
            Qmeas = qmeas;
        }
    }

    public class LoggingCompletedEventArgs : EventArgs
    {
        /// <summary>"model#serial" to whether the instrument was reached.</summary>
        public Dictionary<string, bool> Result { get; }

        public LoggingCompletedEventArgs(Dictionary<string, bool> result)
        {
            Result = result;
        }
    }

    public class LoggingTestParameter
    {
        public int Count { get; }
        public int TimeoutSec { get; }

        public LoggingTestParameter(int count, int timeoutSec)
        {
            Count = count;
            TimeoutSec = timeoutSec;
        }
    }

    public class LoggingTestCompletedEventArgs : EventArgs
    {
        public bool IsSuccess { get; }
        /// <summary>The longest time one round over all channels took, in milliseconds.</summary>
        public int DelayMs { get; }

        public LoggingTestCompletedEventArgs(bool isSuccess, int delayMs)
        {
            IsSuccess = isSuccess;
            DelayMs = delayMs;
        }
    }

    public class Logging
    {
        private readonly int mIntervalMs;
        private readonly int mIntervalMonitorMs;
        private readonly TimeSpan mDuration;
        private Thread mThread;
        private volatile bool mStop;

        public event EventHandler<QmeasCompletedEventArgs> QmeasCompleted;
        public event EventHandler<Dictionary<string, bool>> StartupLoggingCompleted;
        public event EventHandler<LoggingCompletedEventArgs> StopLoggingComeleted;
        public event EventHandler<LoggingTestCompletedEventArgs> LoggingTestCompleted;

        public bool IsStarted { get; private set; }

        public Logging(int intervalMs, int intervalMonitorMs, TimeSpan duration, long divisionCount)
        {
            mIntervalMs = intervalMs;
            mIntervalMonitorMs = intervalMonitorMs;
            mDuration = duration;
        }

        public void Start(ProductList products, LoggingConst.MeasurementValueType valueType, int connectTimeout, int receiveTimeout)
        {
            var result = new Dictionary<string, bool>();
            foreach (ProductBase product in products.Products)
            {
                product.StartupCommnication(connectTimeout, receiveTimeout, valueType);
                result[product.Key] = product.EndStatus == HTcpClient.EndStatus.Normal;
            }
            StartupLoggingCompleted?.Invoke(this, result);

            int period = mIntervalMonitorMs > 0 ? mIntervalMonitorMs : mIntervalMs > 0 ? mIntervalMs : 1000;
            mStop = false;
            IsStarted = true;
            mThread = new Thread(() => Run(products, period, result)) { IsBackground = true, Name = "LoggingPoll" };
            mThread.Start();
        }

        private void Run(ProductList products, int period, Dictionary<string, bool> reached)
        {
            DateTime start = DateTime.Now;
            while (!mStop)
            {
                DateTime now = DateTime.Now;
                var qmeas = new List<Dictionary<string, object>>();
                foreach (ProductBase product in products.Products.Where(p => reached[p.Key]))
                {
                    qmeas.AddRange(product.Measure(ProductList.GetChannelIds(product), now));
                }
                QmeasCompleted?.Invoke(this, new QmeasCompletedEventArgs(now, qmeas));
                if (mDuration > TimeSpan.Zero && DateTime.Now - start >= mDuration)
                {
                    break;
                }
                int wait = period - (int)(DateTime.Now - now).TotalMilliseconds;
                for (int waited = 0; waited < wait && !mStop; waited += 50) Thread.Sleep(Math.Min(50, wait - waited));
            }
            IsStarted = false;
            StopLoggingComeleted?.Invoke(this, new LoggingCompletedEventArgs(reached));
        }

        public void Stop(ProductList products, bool isStopInstruments)
        {
            mStop = true;
            if (mThread != null && mThread != Thread.CurrentThread) mThread.Join(5000);
            if (isStopInstruments)
            {
                foreach (ProductBase product in products.Products) product.Query(":STOP");
            }
            IsStarted = false;
        }

        /// <summary>Measures every channel parameter.Count times and reports the longest round.</summary>
        public void StartTest(ProductList products, LoggingTestParameter parameter, LoggingConst.MeasurementValueType valueType, int connectTimeout, int receiveTimeout)
        {
            bool success = true;
            long delay = 0;
            foreach (ProductBase product in products.Products)
            {
                product.StartupCommnication(connectTimeout, receiveTimeout, valueType);
                if (product.EndStatus != HTcpClient.EndStatus.Normal)
                {
                    success = false;
                    continue;
                }
                for (int i = 0; i < Math.Max(1, parameter.Count); i++)
                {
                    Stopwatch watch = Stopwatch.StartNew();
                    var values = product.Measure(ProductList.GetChannelIds(product), DateTime.Now);
                    delay = Math.Max(delay, watch.ElapsedMilliseconds);
                    if (product.EndStatus != HTcpClient.EndStatus.Normal) success = false;
                }
                product.Close();
            }
            LoggingTestCompleted?.Invoke(this, new LoggingTestCompletedEventArgs(success, (int)delay));
        }
    }
}
