/*
 * Draws a DataGridView button cell whose face is an image picked from the cell's current
 * push-button state, scaled to the cell height and centred. The Enabled setter and the focus and
 * mouse handlers change the state field. At paint time the ButtonImage getter reads that field to
 * choose the hot, disabled or normal image. Each image setter falls back to the null image held at
 * the moment it is called, so NullButtonImage must be assigned before the others for that fallback
 * to apply. Clone copies the settings onto the copy in that same order.
 */
using System;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Design;
using System.ComponentModel;
using System.Windows.Forms.Design;
using System.Windows.Forms.VisualStyles;

namespace MonitoringLibrary.XComponents
{
    // ===========================================
    // DataGridViewImageButtonCell
    // ===========================================
    public class DataGridViewImageButtonCell : DataGridViewButtonCell
    {
        // プロパティ保持用変数
        private bool _enabled;

        /// <summary>
        /// Drives both image selection and the state passed to ButtonRenderer. The mouse and focus
        /// handlers keep Disabled unchanged, so only the Enabled or ButtonState setters move a cell
        /// out of it.
        /// </summary>
        private PushButtonState _buttonState;

        protected Image _buttonImageHot;
        protected Image _buttonImageNormal;
        protected Image _buttonImageDisabled;
        /// <summary>
        /// Fallback image copied into the other image fields when they are set to null. ButtonImage
        /// never returns this field itself, only the fields that may hold the same reference.
        /// </summary>
        protected Image _buttonImageNull;

        protected bool _buttonVisible;

        private DataGridViewCellStyle _style;

        /// <summary>
        /// Used only in the paint scale factor, where twice this value plus 2 is subtracted from
        /// the cell height before the image is fitted.
        /// </summary>
        private int _buttonImageOffset;

        public DataGridViewImageButtonCell()
        {
            // プロパティ保持用変数の初期化
            _enabled = true;
            _buttonState = PushButtonState.Normal;
            _buttonVisible = true;
            // With an offset of 2, the image is scaled to the inner cell height minus 6 pixels.
            _buttonImageOffset = 2;

            _style = new DataGridViewCellStyle();
        }

        [Description("ボタンの有効/無効を設定/取得します。")]
        [Category("動作")]
        [DefaultValue(true)]
        public bool Enabled
        {
            get
            {
                return _enabled;
            }
            set
            {
                _enabled = value;

                // Changing Enabled always overwrites the state, so a Hot or Pressed state is
                // dropped even when the value is true. ButtonState can still be set to Disabled on
                // its own while Enabled stays true.
                if (value)
                {
                    _buttonState = PushButtonState.Normal;
                }
                else
                {
                    _buttonState = PushButtonState.Disabled;
                }
            }
        }

        [Description("ボタンの表示状態を設定/取得します。")]
        [Category("動作")]
        [DefaultValue(true)]
        public bool ButtonVisible
        {
            get
            {
                return _buttonVisible;
            }
            set
            {
                // When false, ButtonImage returns null and Paint draws only border and background.
                _buttonVisible = value;
            }
        }

        [Description("ボタンの状態（通常/ホット/押下/無効/デフォルト）を設定/取得します。")]
        [Category("動作")]
        public PushButtonState ButtonState
        {
            get
            {
                return _buttonState;
            }
            set
            {
                _buttonState = value;
            }
        }

        [Description("各種ボタン画像が未指定の場合に表示する画像を設定/取得します。")]
        [Category("表示")]
        [DefaultValue(null)]
        public Image NullButtonImage
        {
            get
            {
                return _buttonImageNull;
            }
            set
            {
                _buttonImageNull = value;
            }
        }

        [Description("通常状態のボタンの画像を設定/取得します。")]
        [Category("表示")]
        [DefaultValue(null)]
        public Image NormalButtonImage
        {
            get
            {
                return _buttonImageNormal;
            }
            set
            {
                // A null value is replaced by whatever NullButtonImage holds now. Changing
                // NullButtonImage later does not update this field.
                if (value == null)
                {
                    _buttonImageNormal = _buttonImageNull;
                }
                else
                {
                    _buttonImageNormal = value;
                }
            }
        }

        [Description("無効状態のボタンの画像を設定/取得します。")]
        [Category("表示")]
        [DefaultValue(null)]
        public Image DisabledButtonImage
        {
            get
            {
                return _buttonImageDisabled;
            }
            set
            {
                // Same null fallback as the normal image, resolved at the time of assignment.
                if (value == null)
                {
                    _buttonImageDisabled = _buttonImageNull;
                }
                else
                {
                    _buttonImageDisabled = value;
                }
            }
        }

        [Description("ホット状態のボタンの画像を設定/取得します。")]
        [Category("表示")]
        [DefaultValue(null)]
        public Image HotButtonImage
        {
            get
            {
                return _buttonImageHot;
            }
            set
            {
                // Same null fallback as the normal image, resolved at the time of assignment.
                if (value == null)
                {
                    _buttonImageHot = _buttonImageNull;
                }
                else
                {
                    _buttonImageHot = value;
                }
            }
        }

        public Image ButtonImage
        {
            get
            {
                // A hidden button reports no image, and Paint uses that to skip drawing the
                // button.
                if (_buttonVisible == false)
                {
                    return null;
                }

                switch (_buttonState)
                {
                    case PushButtonState.Disabled:
                        return _buttonImageDisabled;
                    case PushButtonState.Hot:
                        return _buttonImageHot;
                    case PushButtonState.Normal:
                        return _buttonImageNormal;
                    // Pressed, Default and any other state reuse the normal image; only Disabled
                    // and Hot have images of their own.
                    case PushButtonState.Pressed:
                        return _buttonImageNormal;
                    case PushButtonState.Default:
                        return _buttonImageNormal;
                    default:
                        return _buttonImageNormal;
                }
            }
        }

        public override object Clone()
        {
            DataGridViewImageButtonCell cell = (DataGridViewImageButtonCell)base.Clone();
            // NullButtonImage is copied first so that any null image copied after it resolves to
            // the copy's fallback.
            cell.NullButtonImage = this.NullButtonImage;
            cell.NormalButtonImage = this.NormalButtonImage;
            cell.DisabledButtonImage = this.DisabledButtonImage;
            cell.HotButtonImage = this.HotButtonImage;
            cell.ButtonState = this.ButtonState;
            // Enabled is applied after ButtonState and overwrites it, so the copy always starts in
            // Normal or Disabled, never Hot or Pressed.
            cell.Enabled = this.Enabled;
            cell.ButtonVisible = this.ButtonVisible;

            return cell;
        }

        protected override void OnMouseDown(DataGridViewCellMouseEventArgs e)
        {
            // Disabled is kept; any other state becomes Pressed, so Paint draws the button as
            // pushed until mouse-up or focus leaves.
            this.ButtonState = this.ButtonState.Equals(PushButtonState.Disabled) ? PushButtonState.Disabled : PushButtonState.Pressed;

            base.OnMouseDown(e);
        }

        protected override void OnMouseUp(DataGridViewCellMouseEventArgs e)
        {
            this.ButtonState = this.ButtonState.Equals(PushButtonState.Disabled) ? PushButtonState.Disabled : PushButtonState.Normal;

            base.OnMouseUp(e);
        }

        protected override void OnLeave(int rowIndex, bool throughMouseClick)
        {
            this.ButtonState = this.ButtonState.Equals(PushButtonState.Disabled) ? PushButtonState.Disabled : PushButtonState.Normal;

            base.OnLeave(rowIndex, throughMouseClick);
        }

        /// <summary>
        /// OnEnter runs when the cell becomes the current cell, so Hot here marks focus rather than
        /// mouse hover.
        /// </summary>
        protected override void OnEnter(int rowIndex, bool throughMouseClick)
        {
            this.ButtonState = this.ButtonState.Equals(PushButtonState.Disabled) ? PushButtonState.Disabled : PushButtonState.Hot;
            base.OnEnter(rowIndex, throughMouseClick);
        }

        protected override void Paint(Graphics graphics, Rectangle clipBounds, Rectangle cellBounds, int rowIndex, DataGridViewElementStates elementState, object value, object formattedValue, string errorText, DataGridViewCellStyle cellStyle, DataGridViewAdvancedBorderStyle advancedBorderStyle, DataGridViewPaintParts paintParts)
        {
            // Rejected before any drawing because the back colours are read from the style.
            if (cellStyle == null)
            {
                throw new ArgumentNullException("cellStyle");
            }

            // ****************************************
            // セルの描画
            // ****************************************

            //- - - - - 枠線，背景の描画 - - - - -
            if ((paintParts & DataGridViewPaintParts.Border) != DataGridViewPaintParts.None)
            {
                this.PaintBorder(graphics, clipBounds, cellBounds, cellStyle, advancedBorderStyle);
            }

            // BorderWidths gives left and top in X and Y, and right and bottom in Width and
            // Height, so Right is left plus right. Example: a 100x24 cell with 1-pixel borders
            // gives a 98x22 area at offset (1,1).
            Rectangle borderWidths = this.BorderWidths(advancedBorderStyle);
            Rectangle valBounds = cellBounds;
            valBounds.Offset(borderWidths.X, borderWidths.Y);
            valBounds.Width -= borderWidths.Right;
            valBounds.Height -= borderWidths.Bottom;

            // 背景色を決める
            Brush bkgrBrush;
            DataGridView dataGridView = this.DataGridView;

            Point currentCell = dataGridView.CurrentCellAddress;

            // The cell counts as current only while an editing control exists and the current cell
            // is this column and row. In that case the plain back colour is used even when the
            // cell is selected.
            bool cellCurrent =
                currentCell.X == this.ColumnIndex &&
                currentCell.Y == rowIndex &&
                this.DataGridView.EditingControl != null;

            bool cellSelected = (elementState & DataGridViewElementStates.Selected) != 0;

            if (((paintParts & DataGridViewPaintParts.SelectionBackground) != 0) && cellSelected && !cellCurrent)
            {
                bkgrBrush = new SolidBrush(cellStyle.SelectionBackColor);
            }
            else
            {
                bkgrBrush = new SolidBrush(cellStyle.BackColor);
            }

            if ((paintParts & DataGridViewPaintParts.Background) != 0)
            {
                SolidBrush cellBackground = (SolidBrush)bkgrBrush;

                // A translucent back colour is not filled at all, leaving whatever lies beneath.
                if (cellBackground.Color.A == 255)
                {
                    if (valBounds.Width > 0 && valBounds.Height > 0)
                    {
                        // セルの背景色でセルを塗りつぶす
                        graphics.FillRectangle(bkgrBrush, valBounds);
                    }
                }
            }
            bkgrBrush.Dispose();

            //- - - - - ボタンの描画 - - - - -
            if (this.ButtonImage != null)
            {
                // ボタンの描画
                Rectangle imageBounds = this.BorderWidths(advancedBorderStyle);
                // The image area is moved by the left and top border widths and reduced by the
                // right and bottom widths.
                Rectangle cellBounds2 = cellBounds;

                cellBounds2.X += imageBounds.X;
                cellBounds2.Y += imageBounds.Y;
                cellBounds2.Height -= imageBounds.Height;
                cellBounds2.Width -= imageBounds.Width;

                // Scale that fits the image into the area height less twice the offset and 2 more
                // pixels. Example: a height of 22 with offset 2 leaves 16, so a 32-pixel-high
                // image gets a factor of 0.5.
                double factor = (double)(cellBounds2.Height - ((_buttonImageOffset * 2) + 2)) / ButtonImage.Height;

                // Centre of the area; half the scaled size is subtracted next. Example: left 0 and
                // width 100 with a 16-pixel-wide image gives x = 50 - 8 = 42.
                int x = cellBounds2.Left + (int)(cellBounds2.Width / 2.0);
                int y = cellBounds2.Top + (int)(cellBounds2.Height / 2.0);

                Size size = ButtonImage.Size;
                size = this.ZoomSize(size, factor);
                x -= (int)(size.Width / 2.0);
                y -= (int)(size.Height / 2.0);

                Rectangle rect = new Rectangle(x, y, size.Width, size.Height);
                // ButtonRenderer draws the button face over the whole area and the image into
                // rect, unfocused, in the cell's current state.
                ButtonRenderer.DrawButton(graphics, cellBounds2, this.ButtonImage, rect, false, ButtonState);
            }
        }

        private Size ZoomSize(Size original, double factor)
        {
            // Casting truncates toward zero, so 33 pixels at factor 0.5 become 16.
            int w = (int)(original.Width * factor);
            int h = (int)(original.Height * factor);
            return new Size(w, h);
        }
    }
}
