/*
 * Helpers for Windows Forms controls, plus a progress counter. ControlHelper embeds a form inside
 * another control, turns on double buffering, clamps and sets progress bar values, and stops and
 * restarts painting by sending WM_SETREDRAW through NativeMethods.SendMessage. BeginControlUpdate
 * and EndControlUpdate are meant to be called as a pair on the same control, because only the
 * second turns redrawing back on and invalidates. BkArgumentA carries a string sequence, a message
 * collection and total and current counts, and GetPercent turns those counts into an integer
 * percentage that can be passed to SetProgressPercentage.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace GENNECTXHelper
{
    /// <summary>
    /// コントロールのヘルパークラスです。
    /// </summary>
    public static class ControlHelper
    {
        /* Win32メッセージ　*/
        /// <summary>
        /// WM_SETREDRAWメッセージ番号です。
        /// </summary>
        private const int WM_SETREDRAW = 0x0B;

        /// <summary>フォーム (DockContent など) をパネルの中に表示する (ドッキングはしない)</summary>
        public static void HostInPanel(Control parent, Form content)
        {
            // A form must stop being top-level before it can be added to another control's
            // Controls collection, because Windows Forms rejects a top-level control as a child.
            content.TopLevel = false;
            content.FormBorderStyle = FormBorderStyle.None;
            // With no border and Fill docking, the form covers the parent's client area and looks
            // like part of the panel rather than a separate window.
            content.Dock = DockStyle.Fill;
            parent.Controls.Add(content);
            // A child form is not visible just because it was added, so it is shown explicitly
            // after it is parented.
            content.Show();
        }

        /// <summary>
        /// 指定の<see cref="Control"/>をダブルバッファリング化します。
        /// </summary>
        /// <param name="control">Control</param>
        public static void EnableDoubleBuffering(Control control)
        {
            // DoubleBuffered is a protected property of Control, so it is set through reflection
            // with NonPublic on the control's runtime type; this works for any Control subclass
            // without deriving from it.
            control.GetType().InvokeMember("DoubleBuffered"
                                         , BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.SetProperty
                                         , null
                                         , control
                                         , new object[] { true });
        }

        /// <summary>
        /// <paramref name="pgBar"/>に、<paramref name="percentage"/>のパーセンテージを設定します。
        /// </summary>
        /// <param name="pgBar">更新対象の進捗バー</param>
        /// <param name="percentage">設定するパーセンテージ</param>
        /// <remarks>
        /// 更新対象の進捗バーの更新を一度に設定にしたとき、アニメーション効果が起こってしまう。
        /// その症状を防ぐために、このメソッドを生成しました。
        /// </remarks>
        public static void SetProgressPercentage(ProgressBar pgBar, int percentage)
        {
            // Values below Minimum or above Maximum are clamped. An in-range value is first set
            // one step past the target, capped at Maximum, and then set back to the target, so the
            // last assignment moves the bar downward. For example, with Maximum 100 a value of 50
            // is set as 51 and then 50, while 100 is set as 100 twice. This two-step order is how
            // the method handles the animation issue in the remarks, so merging it into one
            // assignment brings that behaviour back.
            if (percentage < pgBar.Minimum)
            {
                pgBar.Value = pgBar.Minimum;
            }
            else if (pgBar.Maximum < percentage)
            {
                pgBar.Value = pgBar.Maximum;
            }
            else
            {
                //更新対象の進捗バーの最大値を超えないようにした計算式
                pgBar.Value = percentage + 1 > pgBar.Maximum ? pgBar.Maximum : percentage + 1;

                //If it should be: [PBar.Value = percentage]
                pgBar.Value = percentage;
            }
        }

        /// <summary>
        /// <paramref name="pgBar"/>に、<paramref name="percentage"/>のパーセンテージを設定します。
        /// </summary>
        /// <param name="pgBar">更新対象の進捗バー</param>
        /// <param name="percentage">設定するパーセンテージ</param>
        /// <remarks>
        /// 更新対象の進捗バーの更新を一度に設定にしたとき、アニメーション効果が起こってしまう。
        /// その症状を防ぐために、このメソッドを生成しました。
        /// </remarks>
        public static void SetProgressPercentage(ToolStripProgressBar pgBar, int percentage)
        {
            // Same clamping and one-past-then-back sequence as the ProgressBar overload, applied
            // to a ToolStripProgressBar.
            if (percentage < pgBar.Minimum)
            {
                pgBar.Value = pgBar.Minimum;
            }
            else if (pgBar.Maximum < percentage)
            {
                pgBar.Value = pgBar.Maximum;
            }
            else
            {
                //更新対象の進捗バーの最大値を超えないようにした計算式
                pgBar.Value = percentage + 1 > pgBar.Maximum ? pgBar.Maximum : percentage + 1;

                //If it should be: [PBar.Value = percentage]
                pgBar.Value = percentage;
            }
        }

        /// <summary>
        /// コントロールの描画処理を中止する。
        /// </summary>
        /// <remarks>
        /// このメソッド以降の描画更新処理は、定義してある最後のEndControlUpdateを呼ぶまで、描画処理を停止します。。
        /// </remarks>
        public static void BeginControlUpdate(Control control)
        {
            //描画停止させるようにする
            NativeMethods.SendMessage(
                                // Handle
                                new HandleRef(control, control.Handle),
                                //message
                                WM_SETREDRAW, 
                                //wordParam
                                IntPtr.Zero,
                                //lonParam
                                IntPtr.Zero);
        }

        /// <summary>
        /// コントロールの描画処理の中止を解除する。
        /// </summary>
        /// <param name="control">中止を解除するコントロール</param>
        /// <remarks>
        /// このメソッドを呼ぶまで、描画処理を停止します。
        /// </remarks>
        public static void EndControlUpdate(Control control)
        {
            //描画を再開させるようにする
            NativeMethods.SendMessage(
                                // Handle
                                new HandleRef(control, control.Handle),
                                //message
                                WM_SETREDRAW,
                                //wordParam
                                new IntPtr(1),
                                //lonParam
                                IntPtr.Zero);
            // Turning redraw back on with wParam 1 does not repaint by itself, so Invalidate
            // queues a repaint of whatever changed while BeginControlUpdate had drawing turned off
            // with wParam 0.
            control.Invalidate();
        }
    }

    /// <summary>
    /// 引数切り替え元のクラス
    /// </summary>
    public class BkArgumentA
    {
        /// <summary>
        /// 進捗状態となる総数を保持する変数だ。
        /// </summary>
        private double mdTotal = 0.0;

        /// <summary>
        /// 進捗状態となる総数を保持する変数だ。
        /// </summary>
        private int mTotal = 0;

        /// <summary>
        /// 進捗状態を保持する変数だ。
        /// </summary>
        private double mdNow = 0.0;

        /// <summary>
        /// 進捗状態を保持する変数だ。
        /// </summary>
        private int mNow = 0;

        /// <summary>
        /// 標準の入出力の引数だ。
        /// </summary>
        public IEnumerable<string> StrObject { get; set; }

        /// <summary>
        /// 入出力のメッセージ情報を保持する
        /// </summary>
        public PluginContract.PMessageCollection Messages { get; set; }

        /// <summary>
        /// このクラスの総数プロパティだ。
        /// </summary>
        public double dTotal
        {
            get
            {
                return mdTotal;
            }
            set
            {
                mdTotal = value;
            }
        }

        /// <summary>
        /// このクラスの総数プロパティだ。
        /// </summary>
        public int Total
        {
            get
            {
                return mTotal;
            }
            set
            {
                // Setting Total writes both the int and the double field, so GetPercent, which
                // reads dTotal, sees the new count; setting dTotal directly leaves Total
                // unchanged.
                mdTotal = value;
                mTotal = value;
            }
        }

        /// <summary>
        /// このクラスの現在プロパティだ。
        /// </summary>
        public double dNow
        {
            get
            {
                return mdNow;
            }
            set
            {
                mdNow = value;
            }
        }

        /// <summary>
        /// このクラスの現在プロパティだ。
        /// </summary>
        public int Now
        {
            get
            {
                return mNow;
            }
            set
            {
                // Like Total, Now also updates the double field, so progress set through Now shows
                // up in GetPercent.
                mdNow = value;
                mNow = value;
            }
        }

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="obj">処理対象列挙子</param>
        public BkArgumentA(IEnumerable<string> obj)
        {
            this.StrObject = obj;
            // Count() walks the sequence once when the object is built, and the result is stored,
            // so items added to the source later do not change Total.
            this.Total = this.StrObject.Count();
            this.Messages = new PluginContract.PMessageCollection();
            this.Now = 0;
        }

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="count">処理対象の総数</param>
        public BkArgumentA(int count)
        {
            // Only a count is given here, so StrObject starts as an empty list rather than null.
            this.Total = count;
            this.StrObject = new List<string>();
            this.Messages = new PluginContract.PMessageCollection();
            this.Now = 0;
        }

        /// <summary>
        /// パーセント値を返します。
        /// </summary>
        /// <returns>パーセント値</returns>
        public int GetPercent()
        {
            int backPercent = 0;

            // A total of zero is reported as complete (100) and a negative total as 0, so the
            // division below never runs with a zero divisor.
            if (this.dTotal == 0)
            {
                backPercent = 100;
            }
            else if (this.dTotal < 0)
            {
                backPercent = 0;
            }
            else
            {
                double percentD = 0;

                // For example, dNow 3 and dTotal 2 give 150, which the next branch clamps to 100,
                // and a negative dNow gives a value the second branch turns into 0.
                percentD = (dNow * 100) / dTotal;

                // Only a value strictly between 0 and 100 goes through CommonUtility.RoundUp, and
                // that result is capped at 100 again.
                if (percentD >= 100)
                {
                    backPercent = 100;
                }
                else if (percentD <= 0)
                {
                    backPercent = 0;
                }
                else
                {
                    //整数値に丸めます。
                    backPercent = BRILAVEL.GENNECT.One.Common.Utilities.CommonUtility.RoundUp(percentD);
                    //100以上の値になっている場合は、100に補正します。
                    backPercent = backPercent >= 100 ? 100 : backPercent;
                }
            }

            return backPercent;
        }
    }
}
