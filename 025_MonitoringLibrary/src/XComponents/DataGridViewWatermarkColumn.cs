/*
 * Text box column whose template is a watermark cell. WatermarkText reads from the template and
 * writes to both the template and the cells already in the grid.
 */
using System;
using System.Windows.Forms;
using System.ComponentModel;

namespace MonitoringLibrary.XComponents
{
    /// <summary>
    /// データに関連付けたウォーターマークテキストを表示する<see cref="T:System.Windows.Forms.DataGridViewTextBoxColumn"/>です。
    /// </summary>
    public class DataGridViewWatermarkColumn : System.Windows.Forms.DataGridViewTextBoxColumn
    {
        /// <summary>
        /// 初期化子を使用して、<see cref="T:System.Windows.Forms.DataGridViewTextBoxColumn"/>のWatermarkColumnを初期化します。
        /// </summary>
        public DataGridViewWatermarkColumn()
            : base()
        {
            this.CellTemplate = new DataGridViewWatermarkCell();
        }

        /// <summary>
        /// ユーザにウォーターマークとして表示するテキストを取得または設定します。
        /// </summary>
        [Description("ユーザにウォーターマークとして表示するテキストを取得または設定します。")]
        [Category("外観")]
        [DefaultValue("")]
        [Localizable(true)]
        public string WatermarkText
        {
            get
            {
                if (this.CellTemplate == null)
                {
                    // Thrown when the template has been cleared; a template of another type fails
                    // at the cast instead.
                    throw new InvalidOperationException("DataGridViewWatermarkCell is required as CellTemplate");
                }
                else
                {
                    return ((DataGridViewWatermarkCell)this.CellTemplate).WatermarkText;
                }
            }
            set
            {
                // Unchanged text skips both the template write and the row walk. Reading the
                // getter here also raises the exception above when the template is null.
                if (WatermarkText != value)
                {
                    ((DataGridViewWatermarkCell)this.CellTemplate).WatermarkText = value;

                    if (this.DataGridView != null)
                    {
                        DataGridViewRowCollection rows = this.DataGridView.Rows;
                        int rowCount = rows.Count;

                        for (int rowIndex = 0; rowIndex < rowCount; rowIndex++)
                        {
                            // SharedRow avoids unsharing rows, so one cell shared by several rows
                            // is updated once for all of them; cells of other types are skipped.
                            DataGridViewWatermarkCell dataGridViewCell = rows.SharedRow(rowIndex).Cells[this.Index] as DataGridViewWatermarkCell;
                            if (dataGridViewCell != null)
                            {
                                dataGridViewCell.WatermarkText = value;
                            }
                        }
                    }
                }
            }
        }
    }
}
