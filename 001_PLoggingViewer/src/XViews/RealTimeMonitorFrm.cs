/*
 * Shows a live readout panel of measurement channels, one product group per instrument, and keeps
 * it in step with a controller. The controller supplies the instrument/channel map, which Load (or
 * Refresh) turns into product controls in the flow panel; event wiring is only done afterwards, in
 * Shown or at the end of Refresh, so it reaches every control that now exists. Cursor moves on the
 * controller push channel values into the panel. The filter text box and the checked-only toggle
 * ask the controller to change channel visibility, then relayout everything. Clearing all
 * selections, and any graph-display toggle, route back to the controller and update the
 * selection-count label.
 */
using static PLogging.LoggingEx;
using PLoggingViewer.XAccess;
using PLoggingViewer.XComponents;
using PLoggingViewer.XController;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using WeifenLuo.WinFormsUI.Docking;

namespace PLoggingViewer.XViews {
    public partial class RealTimeMonitorFrm : DockContent {
        /// <summary>
        /// Set once in the constructor and used by every handler; the form cannot work without it.
        /// </summary>
        private RealTimeLoggingMainController mController;


        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="_Controller"></param>
        public RealTimeMonitorFrm(RealTimeLoggingMainController _Controller) {
            // The flow panel is emptied before any controls are built, so it starts with no
            // product groups.
            InitializeComponent();

            //コントロール(UCProductMeasData)を全クリア
            //ConfigurationPanel内でコントロール初期化が実行されているので、こちらでは不要かもしれないがとりあえず追加
            InitializeUserControlList();

            mController = _Controller;
            lblMonitorType.Text = Properties.Resources.Txt_CursorValue;

            //イベントの登録
            mController.CursorData_Changed += OnCursorData_Changed;
            // The controller raises both events, so these subscriptions tie this form's lifetime
            // to the controller's.
            mController.TrackBar_ValueChanged += OnTrackBar_ValueChanged;
            tbxFilter.TextChanged += TbxFilter_TextChanged;
            cbxSelectChecked.CheckedChanged += CbxSelectChecked_CheckedChanged;
        }


        /// <summary>
        /// The cast in the loop requires the flow panel to hold only UCProductMeasData; any other
        /// control type would throw InvalidCastException.
        /// </summary>
        public List<UCProductMeasData> GetControlCollection {
            get {
                List<UCProductMeasData> ret_collection = new List<UCProductMeasData>();

                foreach (UCProductMeasData item in this.flowLayoutPanel1.Controls) {
                    ret_collection.Add(item);
                }

                return ret_collection;
            }
        }


        /// <summary>
        /// 使用チャンネルの設定変更を反映する
        /// </summary>
        /// <param name="instrumentChannelItems"></param>
        public void UpdateChannels(InstrumentChannelItems instrumentChannelItems) {

            // Products are matched by control Name against the dictionary key, and channels by
            // ChannelIndex against CH_Index, taking the first match. A product or channel with no
            // match keeps its current settings.
            foreach (UCProductMeasData pm in this.flowLayoutPanel1.Controls) {
                if (pm == null) continue;
                if (!instrumentChannelItems.InstrumentChannels.ContainsKey(pm.Name)) continue;

                foreach (UCOneCHMeasData itemCh in pm.GetControlCollection) {
                    if (itemCh == null) continue;
                    InstrumentChannelItems.ChannelItem cItems = instrumentChannelItems.InstrumentChannels[pm.Name].FirstOrDefault(c => c.ChannelIndex == itemCh.CH_Index);
                    if (cItems == null) continue;
                    // The controller handler is detached for the duration of SetSettingInfo, so a
                    // GraphDispChanged raised while settings are applied does not reach the
                    // controller; it is reattached straight after.
                    itemCh.GraphDispChanged -= mController.ItemCh_GraphDispChanged;
                    itemCh.SetSettingInfo(cItems.ChannelColor, cItems.ChannelDisplayName, cItems.IsVisible, "");
                    itemCh.GraphDispChanged += mController.ItemCh_GraphDispChanged;

                }
            }

        }


        /// <summary>
        /// フォームの再描画処理
        /// </summary>
        public override void Refresh() {
            base.Refresh();

            // Runs the same start-up as Load and Shown, but in one call, so the panel can be
            // rebuilt from the current channel map.
            mController.RealTimeMonitorStartUp(this);

            //フィルター初期化
            cbxSelectChecked.Checked = false;

            //
            //プロダクト（Logger、Adapterなど）と測定データ情報を同期させる
            //
            flowLayoutPanel1.Controls.Clear();

            // The old controls were cleared above, so every group here is new. Events are
            // subscribed again further down because the new controls have no handlers yet.
            Dictionary<string, List<InstrumentChannelItems.ChannelItem>> instrumentChannels = mController.GetInstrumentChannelItems().InstrumentChannels;
            foreach (var ic in instrumentChannels) {
                UCProductMeasData pMeasData = new UCProductMeasData(ic.Key, ic.Value);
                flowLayoutPanel1.Controls.Add(pMeasData);
            }

            mController.RealTimeMonitor_SetDefaultInfo();

            UpdateSelectedChannelsLabel();
            SubscribeControlEvents();

            flowLayoutPanel1.Focus();
        }


        /// <summary>
        /// 描画実行の選択変更イベント
        /// </summary>
        /// <param name="sender"></param>
        public void OnItemCh_GraphDispChanged(object sender) {
            UpdateSelectedChannelsLabel();
        }


        /// <summary>
        /// トラッキングカーソルの移動により値変更が実行された場合、オブザーブされる処理
        /// </summary>
        /// <param name="tracker_hit_items"></param>
        public void OnCursorData_Changed(object sender, List<LMChannel> tracker_hit_items) {
            // A null or empty hit list leaves the label and all values untouched.
            if (tracker_hit_items == null) return;
            if (tracker_hit_items.Count <= 0) return;

            SuspendLayout();
            flowLayoutPanel1.SuspendLayout();

            lblMonitorType.ForeColor = SystemColors.ControlText;

            // The time comes from the first hit only. For example, a Datetime of 14:05:09.750
            // gives the text "<cursor caption>(14:05:09)".
            lblMonitorType.Text = string.Format("{0}({1})", Properties.Resources.Txt_CursorValue,
                                    tracker_hit_items[0].Datetime.ToString("HH:mm:ss"));

            lblMonitorType.BackColor = Color.FromArgb(205, 213, 235);


            //※サスペンドしないと落ちる
            foreach (UCProductMeasData prodmd in flowLayoutPanel1.Controls) {
                // All layouts are suspended in one pass before any value is written, and resumed
                // in reverse nesting order afterwards, so the panel lays out once rather than once
                // per channel.
                prodmd.UCProductMeasData_SuspendLayout();
                foreach (UCOneCHMeasData item in prodmd.GetControlCollection) {
                    item.SuspendLayout();
                }
            }

            foreach (UCProductMeasData prodmd in flowLayoutPanel1.Controls) {
                foreach (UCOneCHMeasData itemCh in prodmd.GetControlCollection) {
                    //チャンネル測定データ取得
                    var ch = tracker_hit_items.Find(channel => channel.CH_Index == itemCh.CH_Index);

                    if (ch == null) continue;

                    itemCh.SetMeasureValue(ch.Value, ch.Si, ch.Unit);
                    itemCh.SetBackColor(Color.FromArgb(205, 213, 235));
                }
            }

            foreach (UCProductMeasData prodmd in flowLayoutPanel1.Controls) {
                foreach (UCOneCHMeasData item in prodmd.GetControlCollection) {
                    item.ResumeLayout();
                }

                prodmd.UCProductMeasData_ResumeLayout();
            }

            flowLayoutPanel1.ResumeLayout();
            ResumeLayout();
        }


        /// <summary>
        /// trackbarが動いた際のイベント
        /// </summary>
        /// <param name="minDt"></param>
        /// <param name="maxDt"></param>
        public void OnTrackBar_ValueChanged(object sender, DateTime minDt, DateTime maxDt) {
        }


        /// <summary>
        /// Builds the product groups and applies the controller defaults. Event subscription waits
        /// for Shown.
        /// </summary>
        private void RealTimeMonitorFrm_Load(object sender, EventArgs e) {
            mController.RealTimeMonitorStartUp(this);

            // Load初期化
            foreach (var ic in mController.GetInstrumentChannelItems().InstrumentChannels) {
                UCProductMeasData pMeasData = new UCProductMeasData(ic.Key, ic.Value);
                flowLayoutPanel1.Controls.Add(pMeasData);
            }

            mController.RealTimeMonitor_SetDefaultInfo();
        }


        private void RealTimeMonitorFrm_Shown(object sender, EventArgs e) {
            UpdateSelectedChannelsLabel();
            SubscribeControlEvents();
            flowLayoutPanel1.Focus();
        }


        private void TbxFilter_TextChanged(object sender, EventArgs e) {
            // Both filter inputs are always sent together, so typing keeps the checked-only
            // setting and toggling keeps the text.
            string filterWords = tbxFilter.Text.Trim();
            bool is_checked_only = cbxSelectChecked.Checked;

            mController.UpdateUCOneCHMeasDataVisible(filterWords, is_checked_only);
            UpdateAll();
        }


        private void CbxSelectChecked_CheckedChanged(object sender, EventArgs e) {
            string filterWords = tbxFilter.Text.Trim();
            bool is_checked_only = cbxSelectChecked.Checked;

            mController.UpdateUCOneCHMeasDataVisible(filterWords, is_checked_only);

            // Index 1 is the checked toggle icon and index 0 the unchecked one, following the
            // image list keys set in InitializeComponent.
            if (is_checked_only)
                cbxSelectChecked.ImageIndex = 1;
            else
                cbxSelectChecked.ImageIndex = 0;

            UpdateAll();
        }


        private void btnRemoveAll_Click(object sender, EventArgs e) {
            foreach (UCProductMeasData pm in flowLayoutPanel1.Controls) {
                foreach (UCOneCHMeasData item in pm.GetControlCollection) {
                    // Without detaching, the controller would handle GraphDispChanged once per
                    // channel; instead it runs once below with a null sender. The form's own label
                    // handler stays attached.
                    item.GraphDispChanged -= mController.ItemCh_GraphDispChanged;
                    item.IsGraphDisp = false;
                    item.GraphDispChanged += mController.ItemCh_GraphDispChanged;
                }
            }

            UpdateSelectedChannelsLabel();

            // ##弊害
            //「全項目クリア」実行の際、処理が重くなる
            //  →mController.ItemCh_GraphDispChangedを実行する前にイベントの解除を行う
            //グラフの再描画
            mController.ItemCh_GraphDispChanged(null);
        }


        #region マウスキャプチャ

        private void FlowLayoutPanel1_MouseEnter(object sender, EventArgs e) {
            flowLayoutPanel1.Focus();
        }

        private void FlowLayoutPanel1_Enter(object sender, EventArgs e) {
            flowLayoutPanel1.Focus();
        }

        #endregion


        private void FlowLayoutPanel1_Scroll(object sender, ScrollEventArgs e) {
            // Processes pending window messages during each scroll event, so the panel repaints
            // while the user scrolls.
            Application.DoEvents();
        }


        /// <summary>
        /// チェックボックス状態が変更された際のイベントを登録
        /// </summary>
        private void SubscribeControlEvents() {
            foreach (UCProductMeasData pm in flowLayoutPanel1.Controls) {
                foreach (UCOneCHMeasData item in pm.GetControlCollection) {
                    // Only controls present in the panel at call time are wired, so this must
                    // follow any rebuild of the panel. Each channel gets three controller handlers
                    // plus the local label update.
                    item.GraphDispChanged += mController.ItemCh_GraphDispChanged;
                    item.GraphColorChanged += mController.ItemCh_GraphColorChanged;
                    item.DispCHNameChanged += mController.ItemCh_DispCHNameChanged;

                    item.GraphDispChanged += OnItemCh_GraphDispChanged;
                }
            }

            flowLayoutPanel1.Enter += FlowLayoutPanel1_Enter;
            flowLayoutPanel1.MouseEnter += FlowLayoutPanel1_MouseEnter;
            flowLayoutPanel1.Scroll += FlowLayoutPanel1_Scroll;

        }


        /// <summary>
        /// コントロール初期化
        /// </summary>
        private void InitializeUserControlList() {
            if (flowLayoutPanel1.Controls.Count > 0) {
                foreach (Control ctl in flowLayoutPanel1.Controls) {
                    flowLayoutPanel1.Controls.Remove(ctl);
                }
            }
        }


        /// <summary>
        /// コントロールの全更新
        /// </summary>
        private void UpdateAll() {
            // Follows the same suspend, update and resume pattern as OnCursorData_Changed, so one
            // relayout covers the whole visibility change.
            SuspendLayout();
            flowLayoutPanel1.SuspendLayout();
            foreach (UCProductMeasData prodmd in flowLayoutPanel1.Controls) {
                prodmd.UCProductMeasData_SuspendLayout();
                foreach (UCOneCHMeasData item in prodmd.GetControlCollection) {
                    item.SuspendLayout();
                }
            }

            foreach (UCProductMeasData pm in flowLayoutPanel1.Controls) {
                foreach (UCOneCHMeasData item in pm.GetControlCollection) {
                    item.UpdateAll();
                }

                // UCOneCHMeasDataを表示状態にする処理をしている最中に
                // UCProductMeasDataの高さ取得を行うと画面がちらつくので、表示状態に変えるのが完了した後でUCProductMeasDataの高さ設定をする。
                pm.UpdateUCProductMeasDataHeight();

                // Ordering inside each product depends on the checked-only toggle, so it runs
                // after visibility and height are settled.
                pm.SortControl(cbxSelectChecked.Checked);
            }

            foreach (UCProductMeasData prodmd in flowLayoutPanel1.Controls) {
                foreach (UCOneCHMeasData item in prodmd.GetControlCollection) {
                    item.ResumeLayout();
                }

                prodmd.UCProductMeasData_ResumeLayout();
            }

            flowLayoutPanel1.ResumeLayout();
            ResumeLayout();
        }


        /// <summary>
        /// 描画項目の選択状況を更新する
        /// </summary>
        private void UpdateSelectedChannelsLabel() {

            // The count comes from the controller, not from the controls here, so it reflects
            // whatever the controller treats as selected.
            var checkedCount = mController.GetUCOneCHMeasData_GraphDisp_CheckedCount();

            // Zero selections turn the label grey. Any other count restores the blue used as its
            // designer default.
            if (checkedCount == 0) {
                lblSelectCount.BackColor = Color.FromArgb(119, 119, 119);
            } else {
                lblSelectCount.BackColor = Color.FromArgb(33, 150, 243);
            }

            // 選択した表示項目数：{0}
            lblSelectCount.Text = string.Format(Properties.Resources.Txt_SelectionCount, checkedCount);
        }


        #region Event

        // ユーザーコントロールの読み込み終了を知らせるイベントデリゲート
        public delegate void GetOneCHMeasDataListDisplayCompletedEventHandler(Object sender, EventArgs e);
        public event GetOneCHMeasDataListDisplayCompletedEventHandler GetOneCHMeasDataListDisplayCompleted;
        /// <summary>
        /// Raises the event with this form as sender, and only when a subscriber exists.
        /// </summary>
        private void OnOneCHMeasDataListDisplayCompleted(EventArgs e) {
            if (GetOneCHMeasDataListDisplayCompleted != null)
                GetOneCHMeasDataListDisplayCompleted.Invoke(this, e);
        }


        #endregion
    }
}
