/*
 * Keeps the most recent items in a bounded buffer and reports, for each trigger, the buffer as it
 * stands a set number of Puts after that trigger. Trigger records the caller's object with a
 * countdown starting at countNotify. Each accepted Put appends the item and decrements every
 * pending countdown. NotifyDue then raises NotifyTriggerEventCompleted once for each trigger at
 * zero or below, passing its object and a copy of the buffer, oldest first. Several triggers can
 * be pending at the same time.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using BRILAVEL.GENNECT.One.Common.Utilities;

namespace MonitoringLibrary.XAccess
{
    /// <summary>
    /// トリガバッファに入れるデータの基底クラス(測定時刻と時間分解能)
    /// </summary>
    public class TriggerDataBase
    {
        public DateTime MeasurementTime { get; private set; }

        public CommonUtility.TimeResolutionAbs TimeResolution { get; private set; }

        public TriggerDataBase(DateTime measurementTime, CommonUtility.TimeResolutionAbs timeResolution)
        {
            MeasurementTime = measurementTime;
            TimeResolution = timeResolution;
        }
    }

    /// <summary>
    /// 直近のデータを保持する循環バッファ。トリガがかかると、その後countNotify件のデータを入れた時点で
    /// バッファの内容(トリガ前後のデータ)をイベントで通知する。
    /// </summary>
    public class TriggerCircularBuffer<T> where T : TriggerDataBase
    {
        public class TriggerNotifyEventArgs : EventArgs
        {
            /// <summary>
            /// トリガ時に渡された情報
            /// </summary>
            public object EventProperty { get; private set; }

            /// <summary>
            /// 通知時のバッファの内容(古い順)
            /// </summary>
            public List<T> DataBuffer { get; private set; }

            public TriggerNotifyEventArgs(object eventProperty, List<T> dataBuffer)
            {
                EventProperty = eventProperty;
                DataBuffer = dataBuffer;
            }
        }

        public delegate void NotifyTriggerEventHandler(object sender, TriggerNotifyEventArgs args);

        public event NotifyTriggerEventHandler NotifyTriggerEventCompleted;

        private readonly LinkedList<T> mBuffer = new LinkedList<T>();
        /// <summary>
        /// Each pending trigger pairs the caller's object with the number of Puts still needed
        /// before it is reported.
        /// </summary>
        private readonly List<KeyValuePair<object, int>> mTriggers = new List<KeyValuePair<object, int>>();
        private readonly int mCapacity;
        private readonly int mCountNotify;
        private readonly bool mIsOverwrite;

        public object SyncRoot { get; } = new object();

        /// <param name="capacity">保持する件数</param>
        /// <param name="countNotify">トリガ後、通知までに入れる件数</param>
        /// <param name="isOverwrite">満杯の時、最も古いデータを捨てて入れるか(falseなら入れない)</param>
        public TriggerCircularBuffer(int capacity, int countNotify, bool isOverwrite)
        {
            // Capacity is at least 1 and countNotify at least 0. With countNotify 0, a trigger is
            // reported immediately inside Trigger, using the buffer as it is.
            mCapacity = Math.Max(1, capacity);
            mCountNotify = Math.Max(0, countNotify);
            mIsOverwrite = isOverwrite;
        }

        public int Count
        {
            get { return mBuffer.Count; }
        }

        public void Put(T data)
        {
            // When the buffer is full and overwrite is off, the item is dropped and the method
            // returns before the countdowns, so a rejected item does not bring a report closer.
            // With overwrite on, the oldest item is removed first.
            if (mBuffer.Count >= mCapacity)
            {
                if (!mIsOverwrite) return;
                mBuffer.RemoveFirst();
            }
            mBuffer.AddLast(data);
            // Example: capacity 5, countNotify 2. After Trigger the count is 2; the next two Puts
            // take it to 1 and then 0, and the second Put reports up to 5 items, the last two of
            // which arrived after the trigger.
            for (int i = mTriggers.Count - 1; i >= 0; i--)
            {
                mTriggers[i] = new KeyValuePair<object, int>(mTriggers[i].Key, mTriggers[i].Value - 1);
            }
            NotifyDue();
        }

        public void Trigger(object eventProperty)
        {
            lock (SyncRoot)
            {
                mTriggers.Add(new KeyValuePair<object, int>(eventProperty, mCountNotify));
                NotifyDue();
            }
        }

        private void NotifyDue()
        {
            // Due triggers are copied with ToList so that removing them from mTriggers does not
            // alter the sequence being enumerated. Each report gets its own list from
            // mBuffer.ToList(), so later Puts do not change it.
            foreach (var trigger in mTriggers.Where(t => t.Value <= 0).ToList())
            {
                mTriggers.Remove(trigger);
                NotifyTriggerEventCompleted?.Invoke(this, new TriggerNotifyEventArgs(trigger.Key, mBuffer.ToList()));
            }
        }
    }
}
