/*
 * Three WinForms pieces for the viewer: a WatermarkTextBox that adds nothing to its base class, a
 * two-thumb range bar over data indices, and a grid checkbox column whose header box sets every
 * row. The range bar's own updates keep PointIndex_Min ≤ PointIndex_Max inside the data count, map
 * indices to pixels linearly, and raise TrackBar_ChangedStart on press and TrackBar_Changed on
 * release; moving the mouse in between only repaints.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace PLoggingViewer.XComponents
{
    /// <summary>
    /// 003 の PBatteryViewer.XComponents.WatermarkTextBox (共通の一つ) をこの名前で使う
    /// </summary>
    public class WatermarkTextBox : PBatteryViewer.XComponents.WatermarkTextBox
    {
    }

    /// <summary>
    /// 範囲指定用トラックバー: データ番号の範囲 [PointIndex_Min, PointIndex_Max] を左右のつまみで選ぶ
    /// </summary>
    public class CustomTrackBar : Control
    {
        public delegate void TrackBar_ChangedStartEventHandler(object sender);
        public delegate void TrackBar_ChangedEventHandler(object sender, int PointIndex_Min, int PointIndex_Max, bool isTrackBarLeft, bool isTrackBarRight);

        /// <summary>つまみを動かし始めた</summary>
        public event TrackBar_ChangedStartEventHandler TrackBar_ChangedStart;
        /// <summary>つまみを離した (選んだ範囲)</summary>
        public event TrackBar_ChangedEventHandler TrackBar_Changed;

        /// <summary>
        /// Thumb width in pixels; the track is inset by this much at each end.
        /// </summary>
        private const int ThumbWidth = 8;
        private int mPointCount;
        private bool mDragLeft;
        private bool mDragRight;

        public int NumberTicks { get; set; }
        public int PointIndex_Min { get; set; }
        public int PointIndex_Max { get; set; }

        public CustomTrackBar()
        {
            DoubleBuffered = true;
            Height = 20;
        }

        /// <summary>データ数と表示範囲が変わった</summary>
        public void PointNumChanged(int pointCount, int pointIndexMin, int pointIndexMax)
        {
            // Clamps both ends into [0, count − 1] with min ≤ max; e.g. count 100, min −5, max 150
            // gives 0 and 99, and count 0 gives 0 and 0.
            mPointCount = Math.Max(pointCount, 0);
            PointIndex_Min = Math.Max(0, Math.Min(pointIndexMin, mPointCount - 1));
            PointIndex_Max = Math.Max(PointIndex_Min, Math.Min(pointIndexMax, mPointCount - 1));
            Invalidate();
        }

        private int IndexToX(int index)
        {
            int width = Width - 2 * ThumbWidth;
            // Linear index-to-pixel map; e.g. a 232 px control (216 px track), 101 points and
            // index 50 give 8 + 216·50/100 = 116. The long product keeps width·index from
            // overflowing int for large counts.
            return mPointCount <= 1 ? ThumbWidth : ThumbWidth + (int)((long)width * index / (mPointCount - 1));
        }

        private int XToIndex(int x)
        {
            // Width is kept at least 1 so a very narrow control does not divide by zero.
            int width = Math.Max(1, Width - 2 * ThumbWidth);
            // Inverse of IndexToX, rounded to the nearest index; with the numbers above, x = 116
            // gives round(108·100/216) = 50.
            int index = mPointCount <= 1 ? 0 : (int)Math.Round((double)(x - ThumbWidth) * (mPointCount - 1) / width);
            return Math.Max(0, Math.Min(index, Math.Max(0, mPointCount - 1)));
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            int y = Height / 2;
            e.Graphics.FillRectangle(SystemBrushes.ControlDark, ThumbWidth, y - 2, Math.Max(0, Width - 2 * ThumbWidth), 4);
            // With no data only the empty track is drawn.
            if (mPointCount == 0) return;
            int left = IndexToX(PointIndex_Min);
            int right = IndexToX(PointIndex_Max);
            e.Graphics.FillRectangle(Brushes.SteelBlue, left, y - 3, Math.Max(1, right - left), 6);
            // The left thumb is drawn just left of the min position and the right thumb just right
            // of the max, so neither covers the selected span.
            e.Graphics.FillRectangle(SystemBrushes.Highlight, left - ThumbWidth, 0, ThumbWidth, Height);
            e.Graphics.FillRectangle(SystemBrushes.Highlight, right, 0, ThumbWidth, Height);
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            if (mPointCount == 0) return;
            // The thumb nearer the press is grabbed, the left one on a tie; a press anywhere on
            // the bar starts a drag, not only on a thumb.
            mDragLeft = Math.Abs(e.X - IndexToX(PointIndex_Min)) <= Math.Abs(e.X - IndexToX(PointIndex_Max));
            mDragRight = !mDragLeft;
            TrackBar_ChangedStart?.Invoke(this);
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            if (!mDragLeft && !mDragRight) return;
            int index = XToIndex(e.X);
            // A dragged thumb stops at the other thumb's index instead of passing it.
            if (mDragLeft) PointIndex_Min = Math.Min(index, PointIndex_Max);
            else PointIndex_Max = Math.Max(index, PointIndex_Min);
            Invalidate();
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            if (!mDragLeft && !mDragRight) return;
            // Flags are copied before clearing, so the event reports which thumb moved and later
            // moves without a press do nothing.
            bool left = mDragLeft, right = mDragRight;
            mDragLeft = mDragRight = false;
            TrackBar_Changed?.Invoke(this, PointIndex_Min, PointIndex_Max, left, right);
        }
    }

    /// <summary>
    /// ヘッダにチェックボックスを持つチェックボックス列: ヘッダのクリックで全行のチェックを切り替える
    /// </summary>
    public class DataGridViewCustomCheckBoxHeaderColumn : DataGridViewCheckBoxColumn
    {
        public DataGridViewCustomCheckBoxHeaderColumn()
        {
            HeaderCell = new CheckBoxHeaderCell();
        }

        private class CheckBoxHeaderCell : DataGridViewColumnHeaderCell
        {
            private bool mChecked;

            protected override void Paint(Graphics graphics, Rectangle clipBounds, Rectangle cellBounds, int rowIndex, DataGridViewElementStates dataGridViewElementState, object value, object formattedValue, string errorText, DataGridViewCellStyle cellStyle, DataGridViewAdvancedBorderStyle advancedBorderStyle, DataGridViewPaintParts paintParts)
            {
                // Passes empty formatted text so the header caption is not drawn under the
                // checkbox.
                base.Paint(graphics, clipBounds, cellBounds, rowIndex, dataGridViewElementState, value, "", errorText, cellStyle, advancedBorderStyle, paintParts);
                // Centres a 13×13 box in the header cell.
                Point p = new Point(cellBounds.X + (cellBounds.Width - 13) / 2, cellBounds.Y + (cellBounds.Height - 13) / 2);
                ControlPaint.DrawCheckBox(graphics, p.X, p.Y, 13, 13, mChecked ? ButtonState.Checked : ButtonState.Normal);
            }

            protected override void OnMouseClick(DataGridViewCellMouseEventArgs e)
            {
                base.OnMouseClick(e);
                // Each click flips the header state and writes it to every row; checking single
                // rows afterwards does not change the header box.
                mChecked = !mChecked;
                foreach (DataGridViewRow row in DataGridView.Rows)
                    row.Cells[ColumnIndex].Value = mChecked;
                DataGridView.InvalidateColumn(ColumnIndex);
            }
        }
    }
}
