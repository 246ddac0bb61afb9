/*
 * Two docked windows and a version dialog of the logging viewer. FrmDataMgr lists data headers in
 * a grid grouped by type; when the user or UpdateDgv selects a row, it tells the controller the
 * row's uuid, shows a loading label and runs the load command, and CommandLoadContentCompleted
 * then re-enables the view and runs the refresh commands. mLoadedKey holds the uuid whose load was
 * last started, so selecting the same data again loads nothing. FrmInformation shows the chosen
 * header's properties and any image the controller holds for its uuid, and FrmVersion shows the
 * assembly name and version.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using BRILAVEL.GENNECT.One.Common.Model;
using PBatteryViewer.XComponents;
using PLoggingViewer.XController;
using WeifenLuo.WinFormsUI.Docking;

namespace PLoggingViewer.XViews
{
    /// <summary>
    /// データ一覧: 読み込んだヘッダを種別ごとに並べ、選んだデータを読み込ませる
    /// </summary>
    public class FrmDataMgr : DockContent
    {
        private readonly RealTimeLoggingMainController mController;
        private readonly OutlookGrid dgvDataMgr = new OutlookGrid();
        private readonly Label lblIndicator = new Label { Dock = DockStyle.Bottom, Height = 20, Text = "Loading...", Visible = false };
        /// <summary>
        /// Uuid whose load was last started; it is set before the load runs and stays set even if
        /// the load fails, so only a different uuid starts another load.
        /// </summary>
        private string mLoadedKey;

        public OutlookGrid DgvDataMgr { get { return dgvDataMgr; } }

        public FrmDataMgr(RealTimeLoggingMainController controller)
        {
            mController = controller;
            Text = "Data";

            dgvDataMgr.Dock = DockStyle.Fill;
            dgvDataMgr.ReadOnly = true;
            dgvDataMgr.AllowUserToAddRows = false;
            dgvDataMgr.AllowUserToDeleteRows = false;
            dgvDataMgr.RowHeadersVisible = false;
            dgvDataMgr.MultiSelect = false;
            dgvDataMgr.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            dgvDataMgr.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill;
            // Columns bind by DataPropertyName to the Type, Title, Datetime and Uuid values of
            // each bound item; the hidden Uuid column holds the key that GetUuidKey reads.
            dgvDataMgr.Columns.Add(new DataGridViewTextBoxColumn { Name = "Col_DB_Type", DataPropertyName = "Type", HeaderText = "Type" });
            dgvDataMgr.Columns.Add(new DataGridViewTextBoxColumn { Name = "Col_DB_Title", DataPropertyName = "Title", HeaderText = "Title" });
            dgvDataMgr.Columns.Add(new DataGridViewTextBoxColumn { Name = "Col_DB_DateTime", DataPropertyName = "Datetime", HeaderText = "Date/Time" });
            dgvDataMgr.Columns.Add(new DataGridViewTextBoxColumn { Name = "Col_DB_Uuid", DataPropertyName = "Uuid", Visible = false });
            // Shows the display string for type codes without changing the cell's stored value.
            dgvDataMgr.CellFormatting += DgvDataMgr_CellFormatting;

            Controls.Add(dgvDataMgr);
            // Added last, the bottom-docked label is laid out first, so the filling grid takes the
            // space above it.
            Controls.Add(lblIndicator);
            SubscribeOrUnsubscribeSelectionEvent(true);
        }

        /// <summary>選択イベントを受ける/受けない</summary>
        public void SubscribeOrUnsubscribeSelectionEvent(bool subscribe)
        {
            // Removing first keeps at most one handler attached, so calling with true twice does
            // not start two loads per selection.
            dgvDataMgr.SelectionChanged -= DgvDataMgr_SelectionChanged;
            if (subscribe) dgvDataMgr.SelectionChanged += DgvDataMgr_SelectionChanged;
        }

        /// <summary>種別でまとめて日時順に並べ、キーの行を選ぶ (そのデータが未読込なら読み込む)</summary>
        public void UpdateDgv(string str_key)
        {
            string loadedKey = mLoadedKey;
            // Unsubscribed while grouping, sorting and selecting, so the row changes below start
            // no loads; one explicit call after resubscribing handles the final selection.
            SubscribeOrUnsubscribeSelectionEvent(false);
            dgvDataMgr.GroupTemplate.Column = dgvDataMgr.Columns["Col_DB_Type"];
            dgvDataMgr.Sort(new CommonHeaderComparer());
            foreach (OutlookGridRow row in dgvDataMgr.Rows)
            {
                // Group rows show the controller's type string; a data row is selected only when
                // its uuid equals str_key, so an unknown key leaves no data row selected and
                // nothing loads.
                if (row.IsGroupRow && row.Group != null) row.Group.DispValue = mController.GetTypeString(row.Group.Value as string);
                row.Selected = !row.IsGroupRow && GetUuidKey(row) == str_key;
            }
            SubscribeOrUnsubscribeSelectionEvent(true);
            // Runs the handler once: it starts a load only if a data row is selected and its uuid
            // differs from mLoadedKey.
            DgvDataMgr_SelectionChanged(dgvDataMgr, EventArgs.Empty);
            // 読み込みが始まらなかった (ドロップで何も加わらなかったなど): 操作できる状態に戻す
            if (mLoadedKey == loadedKey) { lblIndicator.Visible = false; mController.View.Enabled = true; }
        }

        public string GetUuidKey(DataGridViewRow row)
        {
            // A null row or an empty cell gives an empty string, which the selection handler
            // treats as no key.
            object value = row == null ? null : row.Cells["Col_DB_Uuid"].Value;
            return value == null ? "" : value.ToString();
        }

        /// <summary>読み込み中の表示</summary>
        public void StartIndicatorDialog()
        {
            lblIndicator.Visible = true;
        }

        /// <summary>データの読み込みが終わった: 表示を更新する</summary>
        public void CommandLoadContentCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            // Runs whether or not the load failed, so the label is hidden and the view re-enabled
            // in both cases.
            lblIndicator.Visible = false;
            mController.View.Enabled = true;
            if (e.Error != null)
            {
                // On error the message is shown and no refresh command runs, so the previous
                // display stays.
                MessageBox.Show(this, e.Error.Message);
                return;
            }
            // Refresh order: the monitor, then the content view with the current channel
            // visibilities and a reset display range, then the information pane.
            mController.Execute(mController.CommandUpdateMonitor);
            mController.Execute(mController.CommandInitializeContentView, new Dictionary<string, object>
            {
                { "indexVisibilities", mController.GetChannelVisibility() },
                { "isResetDisplayRange", true },
            });
            mController.Execute(mController.CommandUpdateInformation);
        }

        private void DgvDataMgr_SelectionChanged(object sender, EventArgs e)
        {
            if (dgvDataMgr.SelectedRows.Count == 0) return;
            OutlookGridRow row = dgvDataMgr.SelectedRows[0] as OutlookGridRow;
            if (row == null || row.IsGroupRow) return;
            string key = GetUuidKey(row);
            if (string.IsNullOrEmpty(key) || key == mLoadedKey) return;

            // Set before the commands run, so any further SelectionChanged for this row returns at
            // the check above.
            mLoadedKey = key;
            // The controller gets the chosen uuid before the label is shown and CommandLoadContent
            // runs.
            mController.Execute(mController.CommandUpdateDataSelection, new Dictionary<string, object> { { "uuid", key } });
            StartIndicatorDialog();
            mController.Execute(mController.CommandLoadContent);
        }

        private void DgvDataMgr_CellFormatting(object sender, DataGridViewCellFormattingEventArgs e)
        {
            // Negative indexes are header cells.
            if (e.RowIndex < 0 || e.ColumnIndex < 0) return;
            OutlookGridRow row = dgvDataMgr.Rows[e.RowIndex] as OutlookGridRow;
            if (row == null || row.IsGroupRow || dgvDataMgr.Columns[e.ColumnIndex].Name != "Col_DB_Type" || e.Value == null) return;
            // Only cells of data rows in the Type column are replaced by the type's display
            // string; FormattingApplied marks the value as already formatted.
            e.Value = mController.GetTypeString(e.Value.ToString());
            e.FormattingApplied = true;
        }

        /// <summary>種別、日時 (新しい順) で並べる</summary>
        private class CommonHeaderComparer : System.Collections.IComparer
        {
            /// <summary>
            /// Both arguments are cast to CommonHeader, so the grid must compare bound CommonHeader
            /// items; any other object throws InvalidCastException. Types sort in ascending order;
            /// within one type the Datetime comparison is negated, so with Datetime strings "B" and
            /// "A" the "B" row comes first.
            /// </summary>
            public int Compare(object x, object y)
            {
                CommonHeader left = (CommonHeader)x;
                CommonHeader right = (CommonHeader)y;
                int result = string.Compare(left.Type, right.Type);
                return result != 0 ? result : -string.Compare(left.Datetime, right.Datetime);
            }
        }
    }

    /// <summary>
    /// 選んだデータのヘッダ情報 (項目と値、画像ならプレビュー)
    /// </summary>
    public class FrmInformation : DockContent
    {
        private readonly RealTimeLoggingMainController mController;
        private readonly RichTextBoxEx rtbxInformation = new RichTextBoxEx { Dock = DockStyle.Fill, ReadOnly = true };
        private readonly ImageViewerEx.ExViewer imvInformation = new ImageViewerEx.ExViewer { Dock = DockStyle.Bottom, Height = 120 };

        public FrmInformation(RealTimeLoggingMainController controller)
        {
            mController = controller;
            Text = "Information";
            Controls.Add(rtbxInformation);
            Controls.Add(imvInformation);
        }

        public void Update(CommonHeader header, Dictionary<string, string> dic_plugintypes_string)
        {
            // Both panes are cleared first, so a null header leaves them empty rather than showing
            // the previous data.
            rtbxInformation.Clear();
            imvInformation.Clear();
            if (header == null) return;

            Dictionary<string, List<string>> property_value;
            // The text pane is filled only when the utility reports success; otherwise it stays
            // empty.
            if (BRILAVEL.GENNECT.One.Common.Utilities.CommonHeaderUtility.GetHeaderPropertyValue(header, dic_plugintypes_string, out property_value))
                rtbxInformation.UpdatePropertyValues(property_value);
            // A null Uuid is checked as an empty string rather than passed to ContainsKey.
            if (mController.DicImages.ContainsKey(header.Uuid ?? "")) imvInformation.Image = mController.DicImages[header.Uuid];
        }
    }

    /// <summary>
    /// バージョン情報
    /// </summary>
    public class FrmVersion : Form
    {
        public FrmVersion()
        {
            // Name and version come from this assembly's own metadata.
            System.Reflection.AssemblyName name = typeof(FrmVersion).Assembly.GetName();
            Text = "Version";
            FormBorderStyle = FormBorderStyle.FixedDialog;
            StartPosition = FormStartPosition.CenterParent;
            MaximizeBox = MinimizeBox = false;
            ClientSize = new System.Drawing.Size(320, 100);
            Controls.Add(new Label { Dock = DockStyle.Fill, TextAlign = System.Drawing.ContentAlignment.MiddleCenter, Text = name.Name + "  " + name.Version });
        }
    }
}
