/*
 * Waits for a period while still pumping Windows messages, using a static Windows Forms timer
 * whose Tick decrements Count. Each wait method creates a new timer, sets Count and IsAbort, then
 * loops until Count reaches 0 or TmrStop clears IsAbort. All waits share these static fields, so a
 * call made during another wait resets them.
 */
using System;
using System.Windows.Forms;

namespace GENNECTXHelper
{
    public static class TimerHelper
    {
        /// <summary>
        /// 計測時間表示用タイマ
        /// </summary>
        public static System.Windows.Forms.Timer WaitTimer;

        /// <summary>
        /// 計測時間表示用タイマ停止フラグ([true]:[タイマ動作],[false]:[タイマ停止])
        /// </summary>
        public static bool IsAbort;

        /// <summary>
        /// 命令実行までの残り秒数
        /// </summary>
        public static int Count;

        /// <summary>
        /// 秒数の単位で時間を待機する。
        /// </summary>
        /// <param name="sec">待機する時間(秒)</param>
        public static void TmrWaitSec(int sec)
        {
            WaitTimer = new System.Windows.Forms.Timer();
            WaitTimer.Tick += new EventHandler(waittmr_Tick);
            WaitTimer.Interval = 1000;
            Count = sec;
            IsAbort = true;
            WaitTimer.Start();

            while (true)
            {
                if (IsAbort == false) { break; }
                if (Count <= 0) { break; }

                // DoEvents lets the timer's Tick, which arrives through the message loop, run on
                // this thread; without it Count would not change.
                Application.DoEvents();
            }
            WaitTimer.Stop();
        }

        /// <summary>
        /// ミリ秒の単位で時間を待機する。
        /// </summary>
        /// <param name="millisec">待機する時間(ミリ秒)</param>
        public static void TmrWaitMili(int millisec)
        {
            WaitTimer = new System.Windows.Forms.Timer();
            WaitTimer.Tick += new EventHandler(waittmr_Tick);
            WaitTimer.Interval = Math.Max(1, millisec);
            // For any positive delay Count becomes 1, so the first tick ends the wait; for
            // example, 250 gives Interval 250. For 0 or a negative value, Count starts at 0 or
            // below and the loop exits at once.
            Count = Math.Min(1, millisec);
            IsAbort = true;
            WaitTimer.Start();

            while (true)
            {
                if (IsAbort == false) { break; }
                if (Count <= 0) { break; }

                Application.DoEvents();
            }
            WaitTimer.Stop();
        }

        /// <summary>
        /// 時間の待機を中止する。
        /// </summary>
        public static void TmrStop()
        {
            IsAbort = false;
        }

        /// <summary>
        /// タイマ処理時に呼び出されるイベント
        /// </summary>
        private static void waittmr_Tick(object sender, EventArgs e)
        {
            Count--;
        }
    }
}
