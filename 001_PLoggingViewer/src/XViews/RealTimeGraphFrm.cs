/*
 * Shows the real-time monitor graph as a dockable panel and hands nearly all of the work to
 * RealTimeLoggingMainController. The form exposes its plot view, title controls and buttons
 * through getters, and the controller drives drawing through calls such as UpdateOxyPlot,
 * ClearPltvGraph and UpdateHitResult. The constructor stores the controller, asks it to sync the
 * cursor and pan states, and subscribes to its cursor-data and track-bar events. Load then lets
 * the controller build the plot and connects the track bar to it. User actions set controller
 * state first and then run CommandUpdateContentView, with a parameter dictionary whose keys choose
 * what gets refreshed.
 */
using System;
using MonitoringLibrary.XAccess;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using PLogging;
using WeifenLuo.WinFormsUI.Docking;
using PLoggingViewer.XController;
using OxyPlot;
using PlotView = OxyPlot.WindowsForms.PlotView;
using System.Reflection;
using PLoggingViewer.Properties;


namespace PLoggingViewer.XViews
{
    using System;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.Diagnostics;
    using System.Drawing;
    using System.Windows.Forms;
    using global::PLogging;
    using WeifenLuo.WinFormsUI.Docking;
    using PLoggingViewer.XController;
    using PLoggingViewer.XAccess;
    using OxyPlot;
    using PlotView = OxyPlot.WindowsForms.PlotView;
    using System.Reflection;

    /// <summary>
    /// RealTimeモニターのグラフ画面
    /// </summary>
    public partial class RealTimeGraphFrm : DockContent
    {
        /// <summary>
        /// コントローラー
        /// </summary>
        private RealTimeLoggingMainController mController;

        /// <summary>
        /// 直前に選択されていた行のインデックス
        /// </summary>
        private int mPrevRowIndex = 0;

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="_Controller">コントローラー</param>
        public RealTimeGraphFrm(RealTimeLoggingMainController _Controller)
        {
            // The designer controls must exist before the steps below touch tsBtnCursor,
            // pltvGraph, tbxTitle or tableLayoutPanel1.
            InitializeComponent();

            //コントローラーの設定
            this.mController = _Controller;

            //グラフ部のカーソルと
            this.mController.UpdateCursorOnOff();
            // Both toggles are synced here, before Load, so RealTimeGraphStartUp has not yet run
            // on this form when the controller handles them.
            this.mController.UpdatePanningOnOff();

            //カーソルボタンは表示しない（とりあえず）
            this.tsBtnCursor.Visible = false;

            //ダブルバッファリングに変更し、以下のコントロールの描画時のちらつきを防止する
            EnableDoubleBuffering(this.PltvGraph);

            //dgvChannelsの変化eventHandler
            this.mController.CursorData_Changed += OnCursorData_Changed;
            //Trackbarの変化EventHandler
            this.mController.TrackBar_ValueChanged += OnTrackBar_ValueChanged;

            //title textboxはReadOnly
            this.tbxTitle.ReadOnly = true;
            //Trackbar非表示
            UpdateTrackbarVisibility(false);
        }

        #region メンバ関数

        /// <summary>
        /// 「データグリッドビュー」プロパティ用ゲッター
        /// </summary>
        public DataGridView DgvData
        {
            // Always returns null, so any caller reading this property must be ready to get no
            // grid.
            get { return null; }
        }

        /// <summary>
        /// 「グラフ強調線・時刻」プロパティ用ゲッター
        /// </summary>
        public PlotView PltvGraph
        {
            // EnableDoubleBuffering, GetDateTimeAxisMaxMin, the panning handler and UpdateOxyPlot
            // all work on this same PlotView instance.
            get { return this.pltvGraph; }
        }
        /// <summary>
        /// 「グラフタイトル」プロパティ用ゲッター
        /// </summary>
        public Label LabelTitle
        {
            get { return this.lblTitle; }
        }
        /// <summary>
        /// 「グラフタイトルTextbox」プロパティ用ゲッター
        /// </summary>
        public TextBox TextboxTitle
        {
            get { return this.tbxTitle; }
        }

        /// <summary>
        /// 「日時軸全表示」プロパティ用ゲッター
        /// </summary>
        public ToolStripButton BtnDisplayAll
        {
            get { return this.tsBtnDisplayAll; }
        }

        #region Eventhandler
        /// <summary>
        /// 設定情報読出し完了通知を受け取る。
        /// </summary>
        /// <param name="_settingInfo">設定情報</param>
        public void OnSettingInfoReadCompleted(Dictionary<string, List<RealTimeMonitor_JsonSerializer>> _settingInfo)
        {

        }

        /// <summary>
        /// データグリッドビュー保存完了通知を受け取る。
        /// </summary>
        /// <param name="_parameter">データグリッドビュー情報</param>
        public void OnMeasureData_RepositoryCompleted(Dictionary<string, object> _parameter)
        {

        }

        /// <summary>
        /// tracker update
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="tracker_hit_items"></param>
        public void OnCursorData_Changed(object sender, List<LoggingEx.LMChannel> tracker_hit_items)
        {
            // Events raised by this form itself are ignored, so a cursor change started here does
            // not loop back into TrackerChanged_fromDataGridView.
            if (sender.Equals(this) == true)
            {
                return;
            }

            //dgvChannelsで変更されたのでカーソルを更新
            this.mController.TrackerChanged_fromDataGridView();
        }

        /// <summary>
        /// 更新日時範囲が変更された
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="minDt"></param>
        /// <param name="maxDt"></param>
        public void OnTrackBar_ValueChanged(object sender, DateTime minDt, DateTime maxDt)
        {
            //領域の保持は行わない

            //データ更新
            this.mController.SetPlotModelDisplayRange(minDt, maxDt, double.NaN, double.NaN);
            // Only the dates are given to SetPlotModelDisplayRange; the last two arguments are
            // passed as NaN. The refresh then sends isResetDisplayRange false, so the range just
            // set is kept, and channel visibility is left as it is.
            this.mController.Execute(this.mController.CommandUpdateContentView, new Dictionary<string, Object>()
            {
                {"indexVisibilities", null},
                {"isResetDisplayRange", false},
                {"isUpdateChannelVisibility", false}
            });
        }


        /// <summary>
        /// 現在の更新日時範囲を取得する
        /// </summary>
        /// <param name="minDateTime"></param>
        /// <param name="maxDateTime"></param>
        public void GetDateTimeAxisMaxMin(out DateTime minDateTime, out DateTime maxDateTime)
        {
            // These defaults are what the caller gets whenever a check below fails. A graph that
            // is not ready yet therefore gives the full DateTime range instead of throwing.
            minDateTime = DateTime.MinValue;
            maxDateTime = DateTime.MaxValue;

            if (true == (PltvGraph is null))
            {
                return;
            }
            if (true == (PltvGraph.ActualModel is null))
            {
                return;
            }
            if (true == (PltvGraph.ActualModel.Axes is null))
            {
                return;
            }
            // With fewer than two axes the defaults are returned, even though only Axes[0] is read
            // below. For example, the empty model set by ClearPltvGraph has no axes, so it stops
            // here.
            if (2 > PltvGraph.ActualModel.Axes.Count)
            {
                return;
            }

            // Axes[0] must be a DateTimeAxis; any other axis type makes the cast null, and the
            // defaults stand.
            OxyPlot.Axes.DateTimeAxis axisSrc = PltvGraph.ActualModel.Axes[0] as OxyPlot.Axes.DateTimeAxis;
            if (null == axisSrc)
            {
                return;
            }

            // 更新日時範囲
            minDateTime = OxyPlot.Axes.DateTimeAxis.ToDateTime(axisSrc.Minimum);
            // Minimum and Maximum are OxyPlot's double date values for the axis limits; they are
            // converted back to DateTime for the caller.
            maxDateTime = OxyPlot.Axes.DateTimeAxis.ToDateTime(axisSrc.Maximum);
        }
        #endregion

        /// <summary>
        /// Tracker位置から、カーソル表示を行う
        /// </summary>
        /// <param name="targetDt">TrackerのX軸（日時）</param>
        public void UpdateHitResult_fromTracker(DateTime targetDt)
        {
            // The form keeps no hit data of its own; the lookup of channel values at the tracker
            // time is done by the controller.
            this.mController.GetCursorData_fromTrackerTime(targetDt);
        }



        /// <summary>
        /// 画面ロード時にグラフを初期化し、トラックバーのイベントを設定する。
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void RealTimeGraphFrm_Load(object sender, EventArgs e)
        {
            //OxyPlotの初期化
            this.mController.RealTimeGraphStartUp(this);

            //範囲指定用トラックバーのイベントの設定
            this.customTrackBar1.TrackBar_ChangedStart += mController.TrackBar_BarChangedStart;
            // The track-bar events are subscribed in Load, after RealTimeGraphStartUp has set up
            // the plot, so bar moves reach the controller only once the graph has been
            // initialised.
            this.customTrackBar1.TrackBar_Changed += mController.TrackBar_BarChanged;
        }


        /// <summary>
        /// 更新強調線の値リストのセル書式設定
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void dgvGraphCursor_CellFormatting(object sender, System.Windows.Forms.DataGridViewCellFormattingEventArgs e)
        {
        }

        /// <summary>
        /// 更新強調線の対象グラフチャンネル名指定
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>

        private void dgvChannels_SelectionChanged(object sender, EventArgs e)
        {
            // Counts and indices start at zero and are filled by the guard assignments below.
            int dgvRowCount = 0;
            int dgvColCount = 0;
            int selectedColIndex = 0;
            int selectedCount = 0;
            int lineindex = 0;
            string colName = string.Empty;

            // The grid is taken from sender, so the handler works with whatever DataGridView
            // raises it; any other sender ends the handler.
            DataGridView dgvChannels = sender as DataGridView;
            if (dgvChannels == null)
            {
                return;
            }

            if (dgvChannels.Rows == null)
            {
                return;
            }
            if (dgvChannels.Columns == null)
            {
                return;
            }
            // 行数
            if ((dgvRowCount = dgvChannels.Rows.Count) == 0)
            {
                //終了する。
                return;
            }
            if ((dgvColCount = dgvChannels.Columns.Count) == 0)
            {
                return;
            }
            // mPrevRowIndex is written by dgvChannels_RowLeave and is used below to reselect a
            // row, so it must be a valid row of this grid. For example, with 3 rows and a stored
            // index of 5, the handler stops.
            if (this.mPrevRowIndex < 0 || this.mPrevRowIndex >= dgvRowCount)
            {
                //処理中止
                return;
            }
            if (this.mController == null)
            {
                //処理中止
                return;
            }
            //選択行数
            if ((selectedCount = dgvChannels.SelectedRows.Count) == 0)
            {
                return;
            }

            // CurrentCellAddress.X is the current cell's column, or -1 when there is none. The
            // range check on the next line turns -1 into an empty column name.
            selectedColIndex = dgvChannels.CurrentCellAddress.X;

            colName = (0 <= selectedColIndex && selectedColIndex < dgvColCount) ? dgvChannels.Columns[selectedColIndex].Name : "";

            // A click in the visibility column must not change the selected channel. The handler
            // detaches itself, deselects the clicked row, reselects the previous row, and then
            // reattaches, so these Selected changes do not re-enter this method.
            if (colName == "Col_Channel_Visible")
            {
                //SelctionChangedを一時停止して、操作
                dgvChannels.SelectionChanged -= dgvChannels_SelectionChanged;

                //操作したセルで選択された行を特定して、選択フラグをオフにする
                dgvChannels.CurrentRow.Selected = false;

                //以前選択されていた行を選択フラグをオンにする
                dgvChannels.Rows[mPrevRowIndex].Selected = true;

                //SelctionChangedを復活
                dgvChannels.SelectionChanged += dgvChannels_SelectionChanged;
            }
            else
            {
                DataGridViewCell colCell;
                // The channel index is read from the first selected row's Col_Channel_Index cell.
                if ((colCell = dgvChannels.SelectedRows[0].Cells["Col_Channel_Index"]) == null)
                {
                    return;
                }
                // A null or non-integer cell value stops the update. For example, a value of 3
                // gives lineindex 3, while null becomes "" and fails the parse.
                if (int.TryParse((colCell.Value == null ? "" : colCell.Value.ToString()), out lineindex) == false)
                {
                    return;
                }

                // Writes the chosen channel index to the trace output.
                Trace.WriteLine(string.Format("Message:The channel has selected from the list, Index:{0}", lineindex));

                // isUpdateChannelVisibility true, together with channelIndex, tells the controller
                // which channel to update; the display range is kept.
                this.mController.Execute(
                    this.mController.CommandUpdateContentView,
                    new Dictionary<string, Object>()
                    {
                        {"indexVisibilities", null},
                        {"isResetDisplayRange", false},
                        {"isUpdateChannelVisibility", true},
                        {"channelIndex", lineindex}
                    });
            }
        }

        private void dgvChannels_RowLeave(object sender, DataGridViewCellEventArgs e)
        {
            // Records the row being left, so the next SelectionChanged can restore it when the
            // visibility column was clicked.
            mPrevRowIndex = e.RowIndex;
        }



        /// <summary>
        /// 最大表示（データ全表示）
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        public void tsBtnDisplayAll_Click(object sender, EventArgs e)
        {
            // Without a controller there is nothing to reset or refresh.
            if (this.mController == null)
            {
                return;
            }

            // データ全表示
            this.mController.SetAllResetRange();
            // SetAllResetRange runs first, and this refresh is the one path in this form that
            // sends isResetDisplayRange true.
            this.mController.Execute(this.mController.CommandUpdateContentView, new Dictionary<string, Object>()
            {
                {"indexVisibilities", null},
                {"isResetDisplayRange", true},
                {"isUpdateChannelVisibility", false}
            });
        }

        /// <summary>
        /// 「PAN」クリック・チェックボックスがオフ・オン時に発生。
        /// </summary>
        private void tsBtnPanning_Click(object sender, EventArgs e)
        {
            //クリックされたCheckBoxのインスタンスを取得
            ToolStripButton toolStripButton = sender as ToolStripButton;
            // The handler ends when the sender is not a ToolStripButton.
            if (null == toolStripButton)
            {
                //クリックされたオブジェクトがToolStripButton でない場合は終了
                return;
            }
            //メインコントローラーのインスタンスチェック
            if (this.mController == null)
            {
                //nullの場合は終了
                return;
            }

            // tsBtnPanning has CheckOnClick set, so Checked already holds the new state when Click
            // is raised. The controller flag is then copied into a new PlotControllerLogging
            // together with the cursor flag, so the plot's mouse bindings follow the new pan
            // state.
            this.mController.IsPanning = toolStripButton.Checked;

            //モデルのマウス操作有効状態の更新
            PltvGraph.Controller = new PlotControllerLogging(this.mController.IsPanning, this.mController.IsCursorVisible);

            // This refresh sends isUpdateGraphOnly in place of the isUpdateChannelVisibility key
            // that the other handlers send.
            this.mController.Execute(
                this.mController.CommandUpdateContentView,
                new Dictionary<string, Object>()
            {
                {"indexVisibilities", null},
                {"isResetDisplayRange", false},
                {"isUpdateGraphOnly", true}
            });
        }

        /// <summary>
        /// 「Hint」クリック時のイベントハンドラ。
        /// </summary>
        private void tsBtnHint_Click(object sender, EventArgs e)
        {
            // クリックされたボタンのオブジェクトを取得
            ToolStripButton toolStripButton = sender as ToolStripButton;
            // The popup is placed by converting the button's bottom-right corner through this
            // form's PointToScreen.
            if (toolStripButton == null)
            {
                //クリックされたオブジェクトがToolStripButton でない場合は終了
                return;
            }

            // 説明ウィンドウを表示
            Help.ShowPopup(this, Properties.Resources.Txt_ToolTipGraph, this.PointToScreen(new Point(toolStripButton.Bounds.Right, toolStripButton.Bounds.Bottom)));
        }

        /// <summary>
        /// 「LoggingInfo」クリック時のイベントハンドラ。
        /// </summary>
        private void tSBtnLoggingInfo_Click(object sender, EventArgs e)
        {
            //クリックされたボタンのオブジェクトを取得
            ToolStripButton toolStripButton = sender as ToolStripButton;
            // The information text is fetched from the controller on every click, so it reflects
            // the logging state at that moment.
            if (toolStripButton == null)
            {
                //クリックされたオブジェクトがToolStripButton でない場合は終了
                return;
            }

            // 計測情報の文章取得
            string toolTipReportInfoTrackInit = this.mController.GetRealTimeLoggingInformation();

            // 説明ウィンドウ表示
            Help.ShowPopup(this, toolTipReportInfoTrackInit, this.PointToScreen(new Point(toolStripButton.Bounds.Right, toolStripButton.Bounds.Bottom)));

        }

        #region 強調線（カーソル：+）関係

        /// <summary>
        /// 強調線設定値変更通知を受け取り、カーソル選択状態を更新する。
        /// </summary>
        /// <param name="tracker_hit_items">強調線Hit結果リスト</param>
        public void UpdateCursorValue(List<LoggingEx.LMChannel> tracker_hit_items)
        {
            // The notification goes to CursorData_ValueChanged with this form as sender. If that
            // raises CursorData_Changed back here, OnCursorData_Changed skips it because the
            // sender is this form.
            this.UpdateCursorValue_WithNotify(tracker_hit_items, true);
        }

        /// <summary>
        /// 下限、上限トラックバーの表示・非表示を制御する
        /// </summary>
        /// <param name="isVisible">非表示の場合false、表示の場合true</param>
        public void UpdateTrackbarVisibility(bool isVisible)
        {
            if (null == tableLayoutPanel1)
            {
                return;
            }
            // The designer places customTrackBar1 in row 4, so at least five row styles are needed
            // before RowStyles[4] can be changed.
            if (5 > tableLayoutPanel1.RowStyles.Count)
            {
                return;
            }
            if (true == isVisible)
            {
                // Only a row of zero height, which is a hidden track bar, is grown to 40 pixels; a
                // row that is already visible keeps its current height. For example, a height of 0
                // becomes 40, and a height of 40 is left as it is.
                if (0 >= tableLayoutPanel1.RowStyles[4].Height)
                {
                    // tableLayoutPanel1のrowstyle[4]を「サイズ40のピクセルで絶対 //!< 固定幅/高さを使用し、指定した高さは達成されません」
                    tableLayoutPanel1.RowStyles[4] = new System.Windows.Forms.RowStyle(SizeType.Absolute, 40F);
                }
            }
            else
            {
                // tableLayoutPanel1のrowstyle[4]を「サイズ0のピクセルで絶対 //!< 固定幅/高さを使用し、指定した高さは達成されません」
                tableLayoutPanel1.RowStyles[4] = new System.Windows.Forms.RowStyle(SizeType.Absolute, 0F);
            }
        }

        /// <summary>
        /// フォームクラスの持っている強調線リストから、表示リストを作る。（反映についてオプションあり）
        /// </summary>
        /// <param name="tracker_hit_items">強調線Hit結果リスト</param>
        /// <param name="IsNotify">設定値変更通知オプション</param>
        private void UpdateCursorValue_WithNotify(List<LoggingEx.LMChannel> tracker_hit_items, bool IsNotify = false)
        {
            this.mController.CursorData_ValueChanged(this);

        }

        #endregion

        /// <summary>
        /// 強調線ヒットデータクリア
        /// </summary>
        public void ClearPltvGraph()
        {
            // The method does nothing while the plot view is null.
            if (null == pltvGraph)
            {
                return;
            }
            // Replacing the model drops all series and axes, and InvalidatePlot(true) redraws the
            // view with the updated data. After this, GetDateTimeAxisMaxMin returns its defaults
            // until the controller sets up a new model.
            PltvGraph.Model = new OxyPlot.PlotModel();
            pltvGraph.Model.InvalidatePlot(true);
        }

        /// <summary>
        /// OxyPlotの更新
        /// </summary>
        public void UpdateOxyPlot()
        {
            //更新強調線を非表示にしてから更新
            this.PltvGraph.HideTracker();

            // The tracker is hidden first so it does not keep showing values from the old data.
            // Refresh then repaints the form and the plot view at once instead of waiting for the
            // next paint message.
            this.Refresh();
            this.pltvGraph.Refresh();
        }

        /// <summary>
        /// カーソル表示/非表示切替
        /// </summary>
        /// <param name="isOn">カーソル表示フラグ</param>
        public void UpdateCursorOnOff(bool isOn)
        {
            // Setting CheckState in code does not raise Click, so changing the button here does
            // not start any handler.
            this.tsBtnCursor.CheckState = isOn ? CheckState.Checked : CheckState.Unchecked;
        }

        /// <summary>
        /// PAN（ドラッグ）切り替え
        /// </summary>
        /// <param name="isOn">PAN表示フラグ</param>
        public void UpdatePanningOnOff(bool isOn)
        {
            // As with the cursor button, setting CheckState here does not raise Click, so
            // tsBtnPanning_Click and its refresh do not run.
            this.tsBtnPanning.CheckState = isOn ? CheckState.Checked : CheckState.Unchecked;
        }

        /// <summary>
        /// カーソル情報更新
        /// </summary>
        /// <param name="_hitResults"></param>
        public void UpdateHitResult(Dictionary<int, LoggingEx.LMChannel> _hitResults)
        {
            // The hit results, keyed by int, are stored on the controller, not on the form.
            this.mController.PlotModelHitResults = _hitResults;
        }

        #endregion

        #region スタティックメンバー関数と入れ子クラス

        /// <summary>
        /// プロパティメソッド「DoubleBuffered」を書き換え可能にする。
        /// </summary>
        /// <param name="control"></param>
        public static void EnableDoubleBuffering(Control control)
        {
            // DoubleBuffered is a protected property of Control, so it is set by reflection with
            // the NonPublic, Instance and SetProperty flags. GetType applies the call to the
            // control's concrete type.
            control.GetType().
                InvokeMember(
                 "DoubleBuffered",
                 BindingFlags.SetProperty | BindingFlags.Instance | BindingFlags.NonPublic,
                 null,
                 control,
                 new object[] { true });
        }


        #endregion

        #region 旧式（Wfs時代の様式）
        /// <summary>
        /// クリーンアップ処理
        /// </summary>
        /// <param name="disposing">マネージ状態のオブジェクトを解放できる場合はTRUE</param>
        protected override void Dispose(bool disposing)
        {
            // components owns the binding sources that the designer created with it, so disposing
            // it releases them; base.Dispose then releases the form and its controls.
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
        #endregion
    }
}
