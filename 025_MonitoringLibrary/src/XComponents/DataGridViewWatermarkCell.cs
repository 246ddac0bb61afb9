/*
 * Shows grey italic placeholder text in a text cell whose value is null, DBNull or empty. It does
 * this by changing the style and formatted value handed to the standard text cell painter. The
 * placeholder is skipped in design mode, for a cell in a row that is being edited, and when no
 * watermark text is set.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.ComponentModel;

namespace MonitoringLibrary.XComponents
{
    public class DataGridViewWatermarkCell : DataGridViewTextBoxCell
    {

        // 保持変数
        private string watermarkTextValue;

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
                return this.watermarkTextValue;
            }
            set
            {
                this.watermarkTextValue = value;
            }
        }

        /// <summary>
        /// 複製します。
        /// </summary>
        public override object Clone()
        {
            DataGridViewWatermarkCell cell = (DataGridViewWatermarkCell)base.Clone();
            cell.WatermarkText = this.WatermarkText;

            return cell;
        }

        protected override void Paint(Graphics graphics, Rectangle clipBounds, Rectangle cellBounds, int rowIndex, DataGridViewElementStates cellState, object value, object formattedValue, string errorText, DataGridViewCellStyle cellStyle, DataGridViewAdvancedBorderStyle advancedBorderStyle, DataGridViewPaintParts paintParts)
        {
            // Declared outside the branches so the font created for the watermark can be disposed
            // after painting.
            Font watermarkFont = null;
            if ((this.OwningColumn.Site == null) || (!this.OwningColumn.Site.DesignMode))
            {
                if ((this.RowIndex < 0) || (!this.IsInEditMode))
                {
                    if (!string.IsNullOrEmpty(this.WatermarkText))
                    {
                        // The null test comes first so ToString is never called on a null value.
                        if (((this.GetValue(rowIndex) == null) || (string.IsNullOrEmpty(this.GetValue(rowIndex).ToString()))) || (this.GetValue(rowIndex) == DBNull.Value))
                        {
                            // ウォーターマークテキストの描画
                            cellStyle.Font = watermarkFont = new Font(cellStyle.Font, FontStyle.Italic);
                            cellStyle.ForeColor = Color.Gray;
                            formattedValue = this.WatermarkText;
                        }
                    }
                }
            }

            base.Paint(graphics, clipBounds, cellBounds, rowIndex, cellState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts);
            // Disposed only after base.Paint has finished drawing with it.
            if (watermarkFont != null) watermarkFont.Dispose();
        }
    }
}
