/*
 * Runs a dockable data manager panel whose read-only grid lists records grouped by type. UpdateDgv
 * groups on the Type column, sorts with CommonHeaderComparer, swaps group captions for display
 * text from the controller, and reselects the row whose Uuid cell matches a key. Selecting a row
 * passes its Uuid to the controller, which rebinds the data view and its information. Type cells
 * in body rows are shown through the same controller conversion during formatting.
 */
using System;
using System.Windows.Forms;
using PGeneralViewer.XComponents;

namespace PGeneralViewer
{
    /// <summary>data manager <para />
    /// データマネージャー</summary>
    public partial class FrmDataMgr : WeifenLuo.WinFormsUI.Docking.DockContent
    {
        /// <summary>
        /// Set by the constructor; StyleDgv and the event handlers call it without a null check.
        /// </summary>
        private GeneralViewerController mController;

        /// <summary>just to reference when we need to modify it.</summary>
        public OutlookGrid DgvDataMgr { get { return dgvDataMgr; } }

        /// <summary>update the information grid view <para />
        /// 情報グリッドビューを更新します</summary>
        public void UpdateDgv(string str_key)
        {
            // With no columns, the name lookups below would return null, so nothing is grouped or
            // sorted.
            if (this.DgvDataMgr == null) return;
            if (this.DgvDataMgr.Columns == null) return;
            if (!(this.DgvDataMgr.Columns.Count > 0)) return;

            //作为分组基准
            var column_group = this.DgvDataMgr.Columns["Col_DB_Type"];
            var column_sort = this.dgvDataMgr.Columns["Col_DB_DateTime"];

            this.DgvDataMgr.GroupTemplate.Column = column_group;
            // The comparer orders the bound CommonHeader items by Type, then Datetime, both
            // descending.
            this.DgvDataMgr.Sort(
                new CommonHeaderComparer(
                    column_group.Index, column_sort.Index, System.ComponentModel.ListSortDirection.Descending));

            // Group rows exist only after grouping and sorting, so their captions are set
            // afterwards.
            this.StyleDgv();

            // Runs last so the key finds its row in the final order.
            this.SelectRow(str_key);
        }

        /// <summary>
        /// 修改表格样式
        /// </summary>
        public void StyleDgv()
        {
            if (this.dgvDataMgr.Rows == null) return;

            foreach (OutlookGridRow dgrGroup in this.dgvDataMgr.Rows)
            {
                if (dgrGroup.IsGroupRow)
                {
                    if (dgrGroup.Group == null) continue;
                    if (dgrGroup.Group.Value == null) continue;

                    // A non-string group value becomes null here and is still passed to
                    // GetTypeString.
                    string str_value = dgrGroup.Group.Value as string;
                    str_value = this.mController.GetTypeString(str_value);

                    dgrGroup.Group.DispValue = str_value;
                }
            }
        }

        /// <summary>check whether the selectd row is indentical with key <para />
        /// 選択した行が鍵で同じかどうかをチェックします</summary>
        public void SelectRow(string str_key)
        {
            if (string.IsNullOrEmpty(str_key)) return;
            if (this.dgvDataMgr == null) return;

            OutlookGrid ddgSource = this.dgvDataMgr;
            if (ddgSource == null) return;

            foreach (OutlookGridRow dgrSource in ddgSource.Rows)
            {
                if (dgrSource.IsNewRow) continue;

                // Only the first matching row is selected; rows selected before are left as they
                // are.
                if (str_key == this.GetUuidKey(dgrSource))
                {
                    dgrSource.Selected = true;
                    break;
                }
            }
        }

        public string GetUuidKey(OutlookGridRow _row)
        {
            string str_key = "";

            if (_row == null) return str_key;
            if (_row.Cells == null) return str_key;

            DataGridViewCell cell = _row.Cells["Col_DB_Uuid"];
            if (cell == null) return str_key;

            // Missing rows, cells or values give "" so callers can compare without null checks; a
            // Uuid value of 42 becomes "42".
            str_key = (cell.Value == null) ? "" : (cell.Value.ToString());

            return str_key;
        }

        #region datagridview codes

        private void dgvDataMgr_SelectionChanged(object sender, EventArgs e)
        {
            if (this.dgvDataMgr == null) return;
            if (this.dgvDataMgr.SelectedRows == null) return;
            if (this.dgvDataMgr.SelectedRows.Count <= 0) return;

            // A row whose Uuid cell is null, not a string, or empty leaves the controller
            // untouched.
            DataGridViewRow dgr = this.dgvDataMgr.SelectedRows[0];

            DataGridViewCell cell = dgr.Cells["Col_DB_Uuid"];
            if (cell == null) return;
            if (cell.Value == null) return;

            string str_key = cell.Value as string;
            if (string.IsNullOrEmpty(str_key)) return;

            this.mController.SelectedKey = str_key;
            this.mController.BindDataView(str_key);
            this.mController.UpdateInformation(str_key);
        }

        private void dgvDataMgr_DragEnter(object sender, DragEventArgs e)
        {
            if (e.Data.GetDataPresent(DataFormats.FileDrop))
            {
                e.Effect = DragDropEffects.Copy;
            }
            else
            {
                e.Effect = DragDropEffects.None;
            }
        }
        #endregion

        #region common events

        private void btnClear_Click(object sender, EventArgs e)
        {
            this.mController.ClearData();
        }

        private void dgvDataMgr_CellFormatting(object sender, DataGridViewCellFormattingEventArgs e)
        {
            OutlookGrid grid = sender as OutlookGrid;
            if (grid == null) return;

            int row_idx = e.RowIndex;
            int clm_idx = e.ColumnIndex;

            if (row_idx < 0 || clm_idx < 0) return;

            OutlookGridRow row = grid.Rows[row_idx] as OutlookGridRow;
            if (row == null) return;

            if (!row.IsGroupRow)
            {
                // Group rows are skipped because StyleDgv sets their captions. Only the displayed
                // text changes here; the cell value keeps the raw type.
                if (grid.Columns[clm_idx].Name == "Col_DB_Type")
                {
                    if (row.Cells[clm_idx].Value == null) return;
                    e.Value = mController.GetTypeString(row.Cells[clm_idx].Value.ToString());
                    e.FormattingApplied = true;
                }
            }
        }

        #endregion

        #region define column header clicked comparer

        #region column comparer

        /// <summary>列排序</summary>
        public class CommonHeaderComparer : System.Collections.IComparer
        {
            private System.ComponentModel.ListSortDirection direction;

            private int columnIndex;
            private int columnIndex_Sub;

            public CommonHeaderComparer(int columnIndex, int columnIndex_sub, System.ComponentModel.ListSortDirection direction)
            {
                this.columnIndex = columnIndex;
                this.columnIndex_Sub = columnIndex_sub;
                this.direction = direction;
            }

            public int Compare(object x, object y)
            {
                // Both arguments must be CommonHeader items, or the cast throws
                // InvalidCastException.
                BRILAVEL.GENNECT.One.Common.Model.CommonHeader row1 = (BRILAVEL.GENNECT.One.Common.Model.CommonHeader)x;
                BRILAVEL.GENNECT.One.Common.Model.CommonHeader row2 = (BRILAVEL.GENNECT.One.Common.Model.CommonHeader)y;

                // Any direction other than Ascending flips the sign. For example, "A" against "B"
                // gives -1 ascending and 1 descending.
                int int_result = string.Compare(row1.Type, row2.Type) * (direction == System.ComponentModel.ListSortDirection.Ascending ? +1 : -1);

                if (int_result == 0)
                {
                    // Datetime breaks ties only between equal types, compared as text in the same
                    // direction.
                    int_result = string.Compare(
                                row1.Datetime, row2.Datetime) * (direction == System.ComponentModel.ListSortDirection.Ascending ? +1 : -1);
                }

                return int_result;
            }
        }

        #endregion column comparer

        #endregion define column header clicked comparer
    }
}
