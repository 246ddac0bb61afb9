/*
 * Exposes the image button cell's settings on a DataGridView column so they can be set once for
 * the whole column. Each property reads through CellTemplate, which the constructor fills with a
 * new image button cell. A getter throws InvalidOperationException when the template has been
 * cleared, and the cast fails when the template is of another type. Each setter writes the
 * template, which new rows copy. It then pushes the same value into this column's cell of every
 * row already in the grid.
 */
using System;
using System.Drawing.Design;
using System.ComponentModel;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using System.Drawing;

namespace MonitoringLibrary.XComponents
{
    public class DataGridViewImageButtonColumn : DataGridViewButtonColumn
    {
        public DataGridViewImageButtonColumn()
        {
            // Replacing this template later with a cell of another type makes the casts in every
            // property throw InvalidCastException.
            this.CellTemplate = new DataGridViewImageButtonCell();
        }

        [Description("ボタンの有効/無効を設定/取得します。")]
        [Category("動作")]
        [DefaultValue(true)]
        public bool Enabled
        {
            get
            {
                // Guards against a cleared template. The setter reads this getter first, so it
                // throws the same exception.
                if (this.CellTemplate == null)
                {
                    throw new InvalidOperationException("DataGridViewImageButtonCell is required as CellTemplate");
                }
                else
                {
                    return ((DataGridViewImageButtonCell)this.CellTemplate).Enabled;
                }
            }
            set
            {
                // Reading through the getter skips both the template write and the row walk when
                // the value is unchanged. On the template, the cell's Enabled setter also resets
                // its state to Normal or Disabled.
                if (this.Enabled != value)
                {
                    ((DataGridViewImageButtonCell)this.CellTemplate).Enabled = value;

                    if (this.DataGridView != null)
                    {
                        DataGridViewRowCollection rows = this.DataGridView.Rows;
                        // Count is read once before the loop, and every index up to it is visited.
                        int rowCount = rows.Count;

                        for (int rowIndex = 0; rowIndex < rowCount; rowIndex++)
                        {
                            // SharedRow returns the row without unsharing it, so one cell object
                            // may stand for several rows and a single assignment updates all of
                            // them. The as cast skips cells of another type in this column.
                            DataGridViewImageButtonCell dataGridViewCell = rows.SharedRow(rowIndex).Cells[this.Index] as DataGridViewImageButtonCell;

                            if (dataGridViewCell != null)
                            {
                                // Each cell's state is reset too, because the cell's Enabled
                                // setter also writes its state.
                                dataGridViewCell.Enabled = value;
                            }
                        }
                    }
                }
            }
        }

        [Description("ボタンの状態（通常/ホット/押下/無効/デフォルト）を設定/取得します。")]
        [Category("動作")]
        public System.Windows.Forms.VisualStyles.PushButtonState ButtonState
        {
            get
            {
                if (this.CellTemplate == null)
                {
                    throw new InvalidOperationException("DataGridViewImageButtonCell is required as CellTemplate");
                }
                else
                {
                    // Returns the template's state. The mouse and focus handlers act only on cells
                    // in rows and leave the template untouched.
                    return ((DataGridViewImageButtonCell)this.CellTemplate).ButtonState;
                }
            }
            set
            {
                // Setting the column state overrides each existing cell's own state, including a
                // Disabled state set through Enabled, while the cells' Enabled flags stay as they
                // were.
                if (this.ButtonState != value)
                {
                    ((DataGridViewImageButtonCell)this.CellTemplate).ButtonState = value;

                    if (this.DataGridView != null)
                    {
                        DataGridViewRowCollection rows = this.DataGridView.Rows;
                        int rowCount = rows.Count;

                        for (int rowIndex = 0; rowIndex < rowCount; rowIndex++)
                        {
                            DataGridViewImageButtonCell dataGridViewCell = rows.SharedRow(rowIndex).Cells[this.Index] as DataGridViewImageButtonCell;

                            if (dataGridViewCell != null)
                            {
                                dataGridViewCell.ButtonState = value;
                            }
                        }
                    }
                }
            }
        }

        [Description("各種ボタン画像が未指定の場合に表示する画像を設定/取得します。")]
        [Category("表示")]
        [DefaultValue(null)]
        public Image NullButtonImage
        {
            get
            {
                if (this.CellTemplate == null)
                {
                    throw new InvalidOperationException("DataGridViewImageButtonCell is required as CellTemplate");
                }
                else
                {
                    return ((DataGridViewImageButtonCell)this.CellTemplate).NullButtonImage;
                }
            }
            set
            {
                // Images compare by reference, so assigning an equal but distinct Image still runs
                // the update. Existing cells keep the images already resolved from their old null
                // image; only later null assignments use the new one.
                if (this.NullButtonImage != value)
                {
                    ((DataGridViewImageButtonCell)this.CellTemplate).NullButtonImage = value;

                    if (this.DataGridView != null)
                    {
                        DataGridViewRowCollection rows = this.DataGridView.Rows;
                        int rowCount = rows.Count;

                        for (int rowIndex = 0; rowIndex < rowCount; rowIndex++)
                        {
                            DataGridViewImageButtonCell dataGridViewCell = rows.SharedRow(rowIndex).Cells[this.Index] as DataGridViewImageButtonCell;

                            if (dataGridViewCell != null)
                            {
                                dataGridViewCell.NullButtonImage = value;
                            }
                        }
                    }
                }
            }
        }

        [Description("通常状態のボタンの画像を設定/取得します。")]
        [Category("表示")]
        [DefaultValue(null)]
        public Image NormalButtonImage
        {
            get
            {
                if (this.CellTemplate == null)
                {
                    throw new InvalidOperationException("DataGridViewImageButtonCell is required as CellTemplate");
                }
                else
                {
                    return ((DataGridViewImageButtonCell)this.CellTemplate).NormalButtonImage;
                }
            }
            set
            {
                // A null value reaches each cell setter, which stores that cell's NullButtonImage
                // instead. The getter afterwards may therefore return that image rather than null,
                // and a repeated null assignment is not treated as unchanged.
                if (this.NormalButtonImage != value)
                {
                    ((DataGridViewImageButtonCell)this.CellTemplate).NormalButtonImage = value;

                    if (this.DataGridView != null)
                    {
                        DataGridViewRowCollection rows = this.DataGridView.Rows;
                        int rowCount = rows.Count;

                        for (int rowIndex = 0; rowIndex < rowCount; rowIndex++)
                        {
                            DataGridViewImageButtonCell dataGridViewCell = rows.SharedRow(rowIndex).Cells[this.Index] as DataGridViewImageButtonCell;

                            if (dataGridViewCell != null)
                            {
                                dataGridViewCell.NormalButtonImage = value;
                            }
                        }
                    }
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
                if (this.CellTemplate == null)
                {
                    throw new InvalidOperationException("DataGridViewImageButtonCell is required as CellTemplate");
                }
                else
                {
                    return ((DataGridViewImageButtonCell)this.CellTemplate).DisabledButtonImage;
                }
            }
            set
            {
                // Same path as the normal image: template first, then each existing row's cell,
                // with null resolving to that cell's own NullButtonImage.
                if (this.DisabledButtonImage != value)
                {
                    ((DataGridViewImageButtonCell)this.CellTemplate).DisabledButtonImage = value;

                    if (this.DataGridView != null)
                    {
                        DataGridViewRowCollection rows = this.DataGridView.Rows;
                        int rowCount = rows.Count;

                        for (int rowIndex = 0; rowIndex < rowCount; rowIndex++)
                        {
                            DataGridViewImageButtonCell dataGridViewCell = rows.SharedRow(rowIndex).Cells[this.Index] as DataGridViewImageButtonCell;

                            if (dataGridViewCell != null)
                            {
                                dataGridViewCell.DisabledButtonImage = value;
                            }
                        }
                    }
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
                if (this.CellTemplate == null)
                {
                    throw new InvalidOperationException("DataGridViewImageButtonCell is required as CellTemplate");
                }
                else
                {
                    return ((DataGridViewImageButtonCell)this.CellTemplate).HotButtonImage;
                }
            }
            set
            {
                // Same path as the normal image: template first, then each existing row's cell,
                // with null resolving to that cell's own NullButtonImage.
                if (this.HotButtonImage != value)
                {
                    ((DataGridViewImageButtonCell)this.CellTemplate).HotButtonImage = value;

                    if (this.DataGridView != null)
                    {
                        DataGridViewRowCollection rows = this.DataGridView.Rows;
                        int rowCount = rows.Count;

                        for (int rowIndex = 0; rowIndex < rowCount; rowIndex++)
                        {
                            DataGridViewImageButtonCell dataGridViewCell = rows.SharedRow(rowIndex).Cells[this.Index] as DataGridViewImageButtonCell;

                            if (dataGridViewCell != null)
                            {
                                dataGridViewCell.HotButtonImage = value;
                            }
                        }
                    }
                }
            }
        }

    }
}
