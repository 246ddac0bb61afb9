/*
 * Dockable list of the selected general data's time-stamped entries, bound through BsList to the
 * DataList member of whatever DataSource is assigned to it. Columns are not bound to properties;
 * CellFormatting fills each text cell from the GData at that row and numbers rows from 1. The user
 * ticks rows, and Delete passes their 1-based numbers to the controller for removal. On success,
 * the selected key is flagged as edited so that FrmViewer writes the content back when it closes.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using PGeneral;
using WeifenLuo.WinFormsUI.Docking;

namespace PGeneralViewer
{
    /// <summary>
    /// データビューワ: 選んだジェネラルデータの時刻ごとの測定値一覧 (チェックした行は削除できる)
    /// </summary>
    public class FrmDataViewer : DockContent
    {
        private readonly GeneralViewerController mController;
        private readonly Label lblTitle = new Label { Dock = DockStyle.Left, Width = 60, TextAlign = System.Drawing.ContentAlignment.MiddleLeft };
        private readonly TextBox tbxTitle = new TextBox { Dock = DockStyle.Fill, ReadOnly = true };
        private readonly Button btnDelete = new Button { Name = "btnDelete", Dock = DockStyle.Right, Width = 90, Text = "Delete" };
        /// <summary>
        /// Only DataMember is fixed here, so the grid stays empty until a DataSource with a
        /// DataList member is set on BsList.
        /// </summary>
        private readonly BindingSource bsList = new BindingSource { DataMember = "DataList" };
        /// <summary>
        /// Columns are added by hand in the constructor, so auto-generation is off to keep bound
        /// properties from adding extra columns.
        /// </summary>
        private readonly DataGridView dgvList = new DataGridView
        {
            Dock = DockStyle.Fill,
            AutoGenerateColumns = false,
            AllowUserToAddRows = false,
            AllowUserToDeleteRows = false,
            RowHeadersVisible = false,
            SelectionMode = DataGridViewSelectionMode.FullRowSelect,
            AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells,
        };

        public Label LblTitle { get { return lblTitle; } }
        public TextBox TbxTitle { get { return tbxTitle; } }
        public BindingSource BsList { get { return bsList; } }
        public DataGridView DgvList { get { return dgvList; } }

        public FrmDataViewer(GeneralViewerController controller)
        {
            mController = controller;
            Text = "General";

            // The checkbox column is the only editable one; the read-only columns get their text
            // from CellFormatting.
            dgvList.Columns.Add(new DataGridViewCheckBoxColumn { Name = "Col_Check", HeaderText = "", Width = 30 });
            dgvList.Columns.Add(new DataGridViewTextBoxColumn { Name = "Col_No", HeaderText = "No.", ReadOnly = true });
            dgvList.Columns.Add(new DataGridViewTextBoxColumn { Name = "Col_Date", HeaderText = "Date", ReadOnly = true });
            dgvList.Columns.Add(new DataGridViewTextBoxColumn { Name = "Col_Time", HeaderText = "Time", ReadOnly = true });
            dgvList.Columns.Add(new DataGridViewTextBoxColumn { Name = "Col_Values", HeaderText = "Values", ReadOnly = true });
            dgvList.Columns.Add(new DataGridViewTextBoxColumn { Name = "Col_Comment", HeaderText = "Comment", ReadOnly = true });
            dgvList.CellFormatting += DgvList_CellFormatting;
            dgvList.DataSource = bsList;

            Panel pnlTitle = new Panel { Dock = DockStyle.Top, Height = 26 };
            pnlTitle.Controls.Add(tbxTitle);
            pnlTitle.Controls.Add(lblTitle);
            pnlTitle.Controls.Add(btnDelete);
            Controls.Add(dgvList);
            Controls.Add(pnlTitle);
            btnDelete.Click += BtnDelete_Click;
        }

        /// <summary>チェックボックスをすべて未選択にする</summary>
        public void InitCheckboxSelection()
        {
            foreach (DataGridViewRow row in dgvList.Rows)
            {
                row.Cells["Col_Check"].Value = false;
            }
        }

        /// <summary>チェックした行の番号 (1 から)</summary>
        public List<long> GetCheckedNumbers()
        {
            // Numbers are the grid index plus one, matching the No. column; for example, ticks at
            // indices 0 and 2 give [1, 3]. true.Equals treats null or false cells as unchecked.
            return dgvList.Rows.Cast<DataGridViewRow>()
                .Where(row => true.Equals(row.Cells["Col_Check"].Value))
                .Select(row => (long)row.Index + 1).ToList();
        }

        private void BtnDelete_Click(object sender, EventArgs e)
        {
            // EndEdit commits a checkbox the user just clicked. Without it, the current cell's new
            // tick is not yet in Value and that row would be missed.
            dgvList.EndEdit();
            string key = mController.SelectedKey;
            if (mController.RemoveDataList(key, GetCheckedNumbers()))
            {
                // The flag is set only when removal reports success, so a failed delete causes no
                // rewrite on close.
                mController.Model.DicIsContentEdit[key] = true;
            }
        }

        private void DgvList_CellFormatting(object sender, DataGridViewCellFormattingEventArgs e)
        {
            // Out-of-range indices and rows that are not GData are left to default formatting.
            General.GData data = e.RowIndex >= 0 && e.RowIndex < bsList.Count ? bsList[e.RowIndex] as General.GData : null;
            if (data == null) return;
            switch (dgvList.Columns[e.ColumnIndex].Name)
            {
                case "Col_No": e.Value = (e.RowIndex + 1).ToString(); break;
                case "Col_Date": e.Value = data.Date; break;
                case "Col_Time": e.Value = data.Time; break;
                case "Col_Values": e.Value = FormatResults(data.ResultList); break;
                case "Col_Comment": e.Value = data.Comment; break;
                default: return;
            }
            e.FormattingApplied = true;
        }

        /// <summary>一時刻の測定値を「機種 測定器: 値 単位」で並べる</summary>
        public static string FormatResults(List<General.GData.GResult> results)
        {
            // For example, Model "M", Instrument "I" and values 1 with Si "k", Unit "V" and 2 with
            // Unit "A" give "M I: 1 kV, 2 A". Results are joined with "; ", and a null value list
            // gives "M I: ".
            if (results == null) return "";
            return string.Join("; ", results.Select(r => string.Format("{0} {1}: {2}", r.Model, r.Instrument,
                string.Join(", ", (r.ValueList ?? new List<General.GData.GResult.GValue>()).Select(v => v.Value + " " + v.Si + v.Unit)))));
        }
    }
}
