/*
 * Extends System.Timers.Timer with a dictionary of held data and a count; Start(data) stops the
 * timer, swaps in the data, zeroes the count and starts again, so a repeated call restarts the
 * wait.
 */
using System.Collections.Generic;
using System.Timers;

namespace PLoggingViewer
{
    /// <summary>
    /// データを預かって経過回数を数えるタイマー: 表示範囲の変更が落ち着いてからデータ一覧を更新するのに使う
    /// </summary>
    public class DataHoldingTimer : Timer
    {
        public DataHoldingTimer(double interval) : base(interval)
        {
            Data = new Dictionary<string, object>();
        }

        /// <summary>Start 後に経過した回数</summary>
        public int ElapsedCount { get; set; }

        /// <summary>預かったデータ</summary>
        public Dictionary<string, object> Data { get; private set; }

        /// <summary>データを預かり、数え直して開始する</summary>
        public void Start(Dictionary<string, object> data)
        {
            Stop();
            // A null argument becomes an empty dictionary, so Data is never null.
            Data = data ?? new Dictionary<string, object>();
            ElapsedCount = 0;
            Start();
        }
    }
}
