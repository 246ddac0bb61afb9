/*
 * A dockable panel that shows data headers in a grouped, read-only grid and passes user actions to
 * the controller. UpdateDgv groups rows by the type column, sorts them by type and then date-time
 * (both descending), replaces group captions with display text, and reselects the row whose uuid
 * matches a key. Selecting a row stores its uuid as the controller's SelectedKey and asks the
 * controller to rebind the data view and update the information. The remove button asks the
 * controller to clear data, and cell formatting shows display text for type keys in data rows.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using PBatteryViewer.XComponents;
using GENNECTXHelper;
using PBatteryViewer.Properties;
using BRILAVEL.GENNECT.One.Common.Model;
using WeifenLuo.WinFormsUI.Docking;



namespace PBatteryViewer
{
    public partial class FrmDataMgr : DockContent
    {
        /// <summary>
        /// DataGridViewのプロパティ
        /// </summary>
        public PBatteryViewer.XComponents.OutlookGrid DgvDataMgr
        { get { return dgvDataMgr; } }

        /// <summary>
        /// コントローラ格納変数
        /// </summary>
        private BatteryViewerController mController;

        /// <summary>
        /// FrmDataMgrコンストラクタ
        /// </summary>
        public FrmDataMgr(BatteryViewerController controller)
        {
            InitializeComponent();
            mController = controller;

            // The column definition is built from the designer's columns, so this call must come
            // after InitializeComponent.
            DgvDataMgr.InitDgvValid(new OutlookGridColumnDefineDataMgr(DgvDataMgr.Columns));
        }

        /// <summary>
        /// DataGridView　更新関数
        /// </summary>
        public void UpdateDgv(string str_key)
        {
            if (DgvDataMgr == null)
            {
                return;
            }

            if (DgvDataMgr.Columns == null)
            {
                return;
            }

            if (DgvDataMgr.Columns.Count < 1)
            {
                return;
            }

            // Columns are found by their designer Name. If either name changes, the lookup no
            // longer finds the column and Col_Type.Index fails.
            DataGridViewColumn Col_Type = DgvDataMgr.Columns["Col_DB_Type"];
            DataGridViewColumn Col_DateTime = DgvDataMgr.Columns["Col_DB_DateTime"];

            // Grouping and the primary sort key both use the type column, so rows that share a
            // type end up next to each other.
            DgvDataMgr.GroupTemplate.Column = Col_Type;
            // Descending applies to both keys. For example, "logging" comes before "battery", and
            // within one type the larger Datetime string comes first.
            DgvDataMgr.Sort(new CommonHeaderComparer(Col_Type.Index, Col_DateTime.Index, ListSortDirection.Descending));
            // Group captions are relabelled after sorting, and the selection is restored last so
            // that it targets the row in its final position.
            StyleDgv();

            SelectRow(str_key);
        }

        public void SelectRow(string str_key)
        {
            // An empty key leaves the current selection as it is.
            if (string.IsNullOrEmpty(str_key))
            {
                return;
            }

            if (dgvDataMgr == null)
            {
                return;
            }
            
            OutlookGrid dgv = dgvDataMgr;
            if (dgv == null)
            {
                return;
            }

            // A linear scan that selects only the first matching non-new row. Other rows are not
            // deselected here.
            foreach (OutlookGridRow row in dgv.Rows)
            {
                if (row.IsNewRow == true)
                {
                    continue;
                }

                string uuid = GetUuidKey(row);
                if (str_key != uuid)
                {
                    continue;
                }

                // Setting Selected raises SelectionChanged, which then pushes this uuid to the
                // controller.
                row.Selected = true;
                break;
            }
        }

        public string GetUuidKey(OutlookGridRow _row)
        {
            // Every early exit returns "", and a null cell value also gives "", so callers never
            // receive null.
            string uuid = "";
            if (_row == null)
            {
                return uuid;
            }

            if (_row.Cells == null)
            {
                return uuid;
            }

            DataGridViewCell col = _row.Cells["Col_DB_Uuid"];
            if (col == null)
            {
                return uuid;
            }

            uuid = col.Value == null ? "" : col.Value.ToString();
            return uuid;
        }

        /// <summary>
        /// DataGridView のスタイルを整える
        /// 
        /// recordset にデータが入力された後に実行すること
        ///</summary>
        public void StyleDgv()
        {
            if (dgvDataMgr.Rows == null)
            {
                return;
            }

            // グループヘッダー
            // type Key 文字列の置き換え
            foreach (OutlookGridRow row in dgvDataMgr.Rows)
            {
                // Only group rows are relabelled here; data rows are handled in CellFormatting.
                if (row.IsGroupRow == false)
                {
                    continue;
                }
                if (row.Group == null)
                {
                    continue;
                }
                if (row.Group.Value == null)
                {
                    continue;
                }

                // グループヘッダーの置き換え
                string org_grp_val = row.Group.Value as string;
                // For example, a group value of "battery_img" is shown with the controller's text
                // for that key, while Group.Value keeps the raw key.
                org_grp_val = mController.GetTypeString(org_grp_val);
                row.Group.DispValue = org_grp_val;
            }
        }

        /// <summary>
        /// Compares bound items as CommonHeader objects, first by Type and then by Datetime when
        /// the types are equal. Each comparison uses string.Compare and is negated unless the
        /// direction is Ascending.
        /// </summary>
        public class CommonHeaderComparer : System.Collections.IComparer
        {
            private ListSortDirection direction;
            private int columnIndex;
            private int columnIndex_Sub;

            public CommonHeaderComparer(int columnIndex, int columnIndex_sub, ListSortDirection direction)
            {
                this.columnIndex = columnIndex;
                this.columnIndex_Sub = columnIndex_sub;
                this.direction = direction;
            }

            public int Compare(object x, object y)
            {
                CommonHeader left = (CommonHeader)x;
                CommonHeader right = (CommonHeader)y;

                // With Descending, string.Compare("logging", "battery") is positive, so
                // multiplying by -1 makes it negative and "logging" sorts first.
                int result = string.Compare(left.Type, right.Type) * (direction == ListSortDirection.Ascending ? 1 : -1);
                if (result == 0)
                {
                    // Items with the same Type are ordered by their Datetime strings in the same
                    // direction.
                    result = string.Compare(left.Datetime, right.Datetime) * (direction == ListSortDirection.Ascending ? 1 : -1);
                }
                return result;
            }
        }


        /// <summary>
        /// グリッド選択変更
        /// </summary>
        private void dgvDataMgr_SelectionChanged(object sender, EventArgs e)
        {
            // nullチェック
            if (dgvDataMgr == null) return;
            if (dgvDataMgr.SelectedRows == null) return;
            if (dgvDataMgr.SelectedRows.Count <= 0) return;

            // When more than one row is selected, only SelectedRows[0] drives the update.
            DataGridViewRow select = dgvDataMgr.SelectedRows[0];

            DataGridViewCell col = select.Cells["Col_DB_Uuid"];
            EViewParameter ViewParema = mController.GetViewParameter();
            EViewAxisX ViewAxisX = mController.GetAxisXParameter();
            EViewAxisY ViewAxisY = mController.GetAxisYParameter();

            if (col == null)
            {
                return;
            }

            if (col.Value == null)
            {
                return;
            }

            // キー取得
            string key = col.Value as string;
            // The "as string" cast gives null for a non-string value, so this check rejects that
            // case as well as an empty uuid.
            if (string.IsNullOrEmpty(key))
            {
                return;
            }

            // キーコントローラーにてデータ保持
            mController.SelectedKey = key;

            // データビュー
            mController.BindDataView(ViewParema, ViewAxisX, ViewAxisY, null, key);
            // SelectedKey is set before BindDataView and UpdateInformation, so both calls see the
            // new selection if they read it.
            mController.UpdateInformation(key);
        }

        private void btnRemove_Click(object sender, EventArgs e)
        {
            // The controller does all the clearing; this handler does not refresh the grid itself.
            mController.ClearData();
        }

        private void dgvDataMgr_CellFormatting(object sender, DataGridViewCellFormattingEventArgs e)
        {
            OutlookGrid dgv = sender as OutlookGrid;
            if (dgv == null)
            {
                return;
            }

            int row = e.RowIndex;
            int col = e.ColumnIndex;

            // Header cells, which have an index of -1, are skipped.
            if (row < 0 || col < 0)
            {
                return;
            }

            OutlookGridRow r = dgv.Rows[row] as OutlookGridRow;
            if (r == null)
            {
                return;
            }

            // Group rows get their captions from StyleDgv, so only data rows are formatted here.
            if (r.IsGroupRow == true)
            {
                return;
            }

            if (dgv.Columns[col].Name != "Col_DB_Type")
            {
                return;
            }

            if (r.Cells[col].Value == null)
            {
                return;
            }

            // Only the displayed text changes; the cell keeps its raw type key for sorting and
            // grouping. FormattingApplied tells the grid that no further formatting is needed.
            e.Value = mController.GetTypeString(r.Cells[col].Value.ToString());
            e.FormattingApplied = true;
        }
    }
}
