/*
 * Draws a text cell as a row of items, each preceded by a small tag image, and leaves every other
 * case to the watermark cell's painting. The value text is passed with ',' to
 * CommonUtility.GetSplit, and each returned item is drawn in turn. Custom drawing runs only
 * outside design mode, with a tag image set and a value that is neither null, DBNull nor empty
 * text. It then paints border and background itself and skips the base painter. checkBlank tracks
 * the used width, and the first item that no longer fits is replaced by two dots.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using BRILAVEL.GENNECT.One.Common.Utilities;

namespace MonitoringLibrary.XComponents
{
    public class DataGridViewTagtextCell : DataGridViewWatermarkCell
    {
        /// <summary>
        /// Clone copies this reference, so copies of a cell draw from the same Image instance.
        /// </summary>
        Image mTagImage;
        /// <summary>
        /// データのタグ画像です。
        /// </summary>
        public Image TagImage
        {
            get
            {
                return this.mTagImage;
            }
            set
            {
                this.mTagImage = value;
            }
        }

        /// <summary>
        /// 複製します。
        /// </summary>
        public override object Clone()
        {
            DataGridViewTagtextCell cell = (DataGridViewTagtextCell)base.Clone();
            cell.TagImage = this.TagImage;

            return cell;
        }

        protected override void Paint(Graphics graphics, Rectangle clipBounds, Rectangle cellBounds, int rowIndex, DataGridViewElementStates cellState, object value, object formattedValue, string errorText, DataGridViewCellStyle cellStyle, DataGridViewAdvancedBorderStyle advancedBorderStyle, DataGridViewPaintParts paintParts)
        {
            // Design-time grids, and cells failing any check below, are painted by the watermark
            // base instead.
            if ((this.OwningColumn.Site == null) || (!this.OwningColumn.Site.DesignMode))
            {
                if ((this.RowIndex >= 0) || (!this.IsInEditMode))
                {
                    if (this.mTagImage != null)
                    {
                        if (this.GetValue(rowIndex) != null)
                        {
                            if (this.GetValue(rowIndex) != DBNull.Value)
                            {
                                if (!((this.GetValue(rowIndex) == null) || (string.IsNullOrEmpty(this.GetValue(rowIndex).ToString()))))
                                {
                                    // The tag image is resampled into a 12x12 bitmap on every
                                    // paint and disposed when drawing ends. Its width is what both
                                    // checkBlank and the cursor advance use.
                                    using (Bitmap bmp = new Bitmap(TagImage, new Size(12, 12)))
                                    {

                                    // Drawing starts 1 pixel right and 3 pixels down from the cell
                                    // corner, not from the area inside the borders.
                                    Point drawPoint = cellBounds.Location;
                                    drawPoint.X = drawPoint.X + 1;
                                    drawPoint.Y = drawPoint.Y + 3;
                                    Rectangle rect = this.BorderWidths(advancedBorderStyle);

                                    Rectangle valBounds = new Rectangle(cellBounds.Left + rect.Left, cellBounds.Top + rect.Top, cellBounds.Width - rect.Right, cellBounds.Height - rect.Bottom);

                                    if ((paintParts & DataGridViewPaintParts.Border) == DataGridViewPaintParts.Border)
                                    {
                                        this.PaintBorder(graphics, clipBounds, cellBounds, cellStyle, advancedBorderStyle);
                                    }

                                    Color color;

                                    // The selection colour is used whenever the cell is selected
                                    // and selection background is requested; edit state is not
                                    // considered here.
                                    if (((cellState & DataGridViewElementStates.Selected) == DataGridViewElementStates.Selected) && (paintParts & DataGridViewPaintParts.SelectionBackground) == DataGridViewPaintParts.SelectionBackground)
                                    {
                                        color = cellStyle.SelectionBackColor;
                                    }
                                    else
                                    {
                                        color = cellStyle.BackColor;
                                    }

                                    if ((paintParts & DataGridViewPaintParts.Background) == DataGridViewPaintParts.Background)
                                    {
                                        using (SolidBrush cellBackground = new SolidBrush(color))
                                        {
                                            graphics.FillRectangle(cellBackground, valBounds);
                                        }
                                    }

                                    // Without the foreground part the method returns after the
                                    // background, so base painting is not reached either.
                                    if ((paintParts & DataGridViewPaintParts.ContentForeground) != DataGridViewPaintParts.ContentForeground)
                                    {
                                        return;
                                    }

                                    // Items are measured against the full cell width, starting
                                    // from a used width of 0.
                                    var list = CommonUtility.GetSplit(value.ToString(), ',');
                                    float totalW = 0;

                                    foreach (var i in list)
                                    {
                                        var b = checkBlank(graphics, bmp, i, cellStyle.Font, cellBounds.Width, ref totalW);

                                        // The first item that does not fit ends the row with two
                                        // dots at the current position; the dots are not
                                        // width-checked themselves.
                                        if (!b)
                                        {
                                            TextRenderer.DrawText(graphics, $"..", cellStyle.Font, drawPoint, cellStyle.ForeColor, color);
                                            return;
                                        }

                                        graphics.DrawImage(bmp, drawPoint);
                                        drawPoint.X = drawPoint.X + bmp.Width;
                                        var ss = graphics.MeasureString(i, cellStyle.Font);
                                        TextRenderer.DrawText(graphics, i, cellStyle.Font, drawPoint, cellStyle.ForeColor, color);
                                        // The cursor moves by the tag width, the measured text
                                        // width and 1 pixel, the same amount checkBlank added to
                                        // totalW.
                                        drawPoint.X = drawPoint.X + (int)(ss.Width) + 1;
                                    }

                                    // Returning here keeps base.Paint from drawing the raw value
                                    // over the items.
                                    return;
                                    }
                                }
                            }
                        }
                    }
                }
            }
            base.Paint(graphics, clipBounds, cellBounds, rowIndex, cellState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts);
        }
        /// <summary>
        /// Reserves room for one item: measured text width plus image width plus 1. Example: width
        /// 100, used 0, text 30 wide with a 12-pixel image needs 43, fits, and leaves used at 43. A
        /// next text 50 wide needs 63 against 57 left and fails. totalF changes only on success.
        /// </summary>
        private bool checkBlank(Graphics g, Image image, string str, Font font , Single maxF,   ref Single totalF)
        {
            var sb = false;
            var tw = (maxF - totalF);
            var cw = g.MeasureString(str, font).Width + image.Width + 1;
            if (tw <= 0) return sb;
            if (tw < cw) return sb;
            sb = true;
            totalF += cw;
            return sb;
        }

    }
}
