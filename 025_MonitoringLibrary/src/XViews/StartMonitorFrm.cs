/*
 * Dialog for starting a monitor run. When shown, it asks its StartMonitorController to run a trial
 * logging pass over the chosen channels. From the measured delay, the controller picks a minimum
 * and a default interval, and only intervals at or above that minimum are offered. OK stays
 * disabled until the trial succeeds. Callers then read Interval, Duration and DivisionCount, each
 * computed from the current control values.
 */
using BRILAVEL.GENNECT.Communication;
using MonitoringLibrary.XAccess;
using MonitoringLibrary.XController;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace MonitoringLibrary.XViews
{
    /// <summary>
    /// モニタ開始の設定画面。選択チャンネルを試しに測定して最小の間隔を求め、間隔と期間を選ばせる。
    /// </summary>
    public class StartMonitorFrm : Form
    {
        private readonly StartMonitorController mController;
        /// <summary>
        /// Clamped to at least 1, so a count of 0 or less reaches CalcDivisionCount as 1.
        /// </summary>
        private readonly int mChannelCount;
        private readonly ComboBox cmbInterval;
        private readonly NumericUpDown nudDurationMin;
        private readonly Label lblStatus;
        private readonly Button btnOk;

        public StartMonitorFrm(int channelCount, Dictionary<string, List<ChannelInfo>> channels, List<Dictionary<string, object>> productInfo)
        {
            mChannelCount = Math.Max(1, channelCount);
            mController = new StartMonitorController(this, channels, productInfo);
            mController.LoggingTestCompleted += Controller_LoggingTestCompleted;

            SuspendLayout();
            Text = Properties.Resources.Txt_Function_Monitor;
            ClientSize = new Size(340, 150);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MinimizeBox = false;
            MaximizeBox = false;
            Controls.Add(new Label { Text = "Interval", Location = new Point(12, 15), AutoSize = true });
            // Disabled and empty until the trial completes and fills it.
            cmbInterval = new ComboBox { DropDownStyle = ComboBoxStyle.DropDownList, Location = new Point(130, 12), Width = 190, Enabled = false };
            Controls.Add(cmbInterval);
            Controls.Add(new Label { Text = "Duration [min] (0: no end)", Location = new Point(12, 47), AutoSize = true });
            // Whole minutes from 0 to 525600, which is 365 × 24 × 60. 0 means no end, per the
            // label.
            nudDurationMin = new NumericUpDown { Location = new Point(200, 44), Width = 120, Maximum = 525600 };
            Controls.Add(nudDurationMin);
            lblStatus = new Label { Location = new Point(12, 78), Size = new Size(316, 20) };
            Controls.Add(lblStatus);
            btnOk = new Button { Text = "OK", DialogResult = DialogResult.OK, Location = new Point(164, 110), Enabled = false };
            var btnCancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel, Location = new Point(250, 110) };
            Controls.Add(btnOk);
            Controls.Add(btnCancel);
            AcceptButton = btnOk;
            CancelButton = btnCancel;
            ResumeLayout(false);

            // The trial starts on Shown, so the window is already visible while it runs.
            Shown += (s, e) => mController.StartLogggingTest();
        }

        /// <summary>
        /// 測定するチャンネル
        /// </summary>
        public Dictionary<string, List<ChannelInfo>> Channels
        {
            get { return mController.Channels; }
        }

        /// <summary>
        /// 測定する機器の情報
        /// </summary>
        public List<Dictionary<string, object>> ProdcutInfo
        {
            get { return mController.ProductInfo; }
        }

        /// <summary>
        /// 記録間隔(ミリ秒)
        /// </summary>
        public int Interval
        {
            // Falls back to the one-second interval while nothing is selected; otherwise the
            // selected enum value is the interval in milliseconds.
            get { return cmbInterval.SelectedItem == null ? (int)LoggingConst.LoggingInterval.Interval1Sec : (int)(LoggingConst.LoggingInterval)cmbInterval.SelectedItem; }
        }

        /// <summary>
        /// モニタの間隔(ミリ秒)
        /// </summary>
        public int IntervalMonitor
        {
            // Returns exactly the same value as Interval.
            get { return Interval; }
        }

        /// <summary>
        /// 測定期間(TimeSpan.Zeroは終了なし)
        /// </summary>
        public TimeSpan Duration
        {
            get { return mController.GetTimeSpanFromMinutes((long)nudDurationMin.Value); }
        }

        /// <summary>
        /// ファイル分割のデータ数
        /// </summary>
        public long DivisionCount
        {
            // Recomputed on each read from the clamped channel count and the current interval.
            get { return mController.CalcDivisionCount(mChannelCount, Interval); }
        }

        private void Controller_LoggingTestCompleted(object sender, LoggingTestCompletedEventArgs e)
        {
            LoggingConst.LoggingInterval defaultInterval;
            LoggingConst.LoggingInterval minInterval = mController.GetMinLoggingInterval(e.DelayMs, out defaultInterval);
            cmbInterval.Items.Clear();
            // Enum.GetValues returns values sorted by magnitude, so the list runs upward from the
            // minimum.
            foreach (LoggingConst.LoggingInterval interval in Enum.GetValues(typeof(LoggingConst.LoggingInterval)).Cast<LoggingConst.LoggingInterval>().Where(i => i >= minInterval))
            {
                cmbInterval.Items.Add(interval);
            }
            // If the default is not among the added items, nothing is selected and Interval falls
            // back to one second.
            cmbInterval.SelectedItem = defaultInterval;
            cmbInterval.Enabled = true;
            // A failed trial still fills the intervals, but it shows a warning and keeps OK
            // disabled, leaving only Cancel.
            lblStatus.Text = e.IsSuccess ? string.Empty : Properties.Resources.Txt_Warn_Instruments_NotReached;
            btnOk.Enabled = e.IsSuccess;
        }
    }
}
