/*
 * Shows a list of items in a DataGridView by reflection: each column's DataPropertyName picks a
 * property of every item. Rows are rebuilt from the stored list on each BindData or Sort. When the
 * group template has a column, a head row is inserted wherever that column's value differs from
 * the previous item's, showing the value and its row count. Grouping compares only neighbours, so
 * items need sorting to get one group per value.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace PBatteryViewer.XComponents
{
    /// <summary>
    /// Items (objects whose properties the columns' DataPropertyName name) shown as rows, grouped by the
    /// value of GroupTemplate.Column: a group row heads each run of equal values. Sort orders the items.
    /// </summary>
    public class OutlookGrid : DataGridView
    {
        private ArrayList mItems = new ArrayList();

        public IOutlookGridGroup GroupTemplate { get; set; }
        public Image CollapseIcon { get; set; }
        public Image ExpandIcon { get; set; }

        public OutlookGrid()
        {
            GroupTemplate = new OutlookGridDefaultGroup();
            RowTemplate = new OutlookGridRow();
        }

        /// <summary>The columns come from the designer; the definition adds nothing to them here.</summary>
        public void InitDgvValid(OutlookGridDataSourceColumnDefine column_define)
        {
        }

        /// <summary>Shows these items, one row each.</summary>
        public void BindData(IEnumerable items)
        {
            // The items are copied, so Sort reorders this copy, not the caller's collection.
            mItems = new ArrayList(items.Cast<object>().ToList());
            FillGrid();
        }

        /// <summary>Shows these items; the second argument names a column to group by ("" keeps GroupTemplate's).</summary>
        public void BindData(IEnumerable items, string groupColumnName)
        {
            // A name that is empty or not among the columns leaves the template's column
            // unchanged.
            if (!string.IsNullOrEmpty(groupColumnName) && Columns.Contains(groupColumnName)) GroupTemplate.Column = Columns[groupColumnName];
            BindData(items);
        }

        /// <summary>Orders the items with the comparer and shows them again.</summary>
        public new void Sort(IComparer comparer)
        {
            // Declared with new, this runs only through an OutlookGrid reference; the comparer
            // receives the raw items.
            mItems.Sort(comparer);
            FillGrid();
        }

        private void FillGrid()
        {
            Rows.Clear();
            IOutlookGridGroup group = null;
            foreach (object item in mItems)
            {
                // Without a template or a group column, every row gets a null group and no head
                // rows appear.
                if (GroupTemplate != null && GroupTemplate.Column != null)
                {
                    object value = GetValue(item, GroupTemplate.Column.DataPropertyName);
                    // Values A, A, B, A give heads A (2), B (1) and A (1). Static Equals also puts
                    // consecutive null values in one group.
                    if (group == null || !Equals(group.Value, value))
                    {
                        // The clone leaves Value, DispValue and ItemCount unset, so each count
                        // starts at zero.
                        group = (IOutlookGridGroup)GroupTemplate.Clone();
                        group.Value = value;
                        group.DispValue = Convert.ToString(value);
                        OutlookGridRow head = new OutlookGridRow { IsGroupRow = true, Group = group };
                        head.CreateCells(this);
                        Rows.Add(head);
                    }
                    group.ItemCount++;
                }
                OutlookGridRow row = new OutlookGridRow { Group = group };
                row.CreateCells(this);
                foreach (DataGridViewColumn col in Columns)
                {
                    object v = GetValue(item, col.DataPropertyName);
                    // Collections other than strings are joined, so a list of 1 and 2 shows as "1,
                    // 2".
                    row.Cells[col.Index].Value = (v is IEnumerable && !(v is string)) ? string.Join(", ", ((IEnumerable)v).Cast<object>()) : v;
                }
                Rows.Add(row);
            }
        }

        private static object GetValue(object item, string name)
        {
            // A null item, empty name or missing property gives a null cell value.
            if (item == null || string.IsNullOrEmpty(name)) return null;
            var prop = item.GetType().GetProperty(name);
            return prop == null ? null : prop.GetValue(item, null);
        }

        protected override void OnCellFormatting(DataGridViewCellFormattingEventArgs e)
        {
            OutlookGridRow row = (e.RowIndex >= 0 && e.RowIndex < Rows.Count) ? Rows[e.RowIndex] as OutlookGridRow : null;
            if (row != null && row.IsGroupRow)
            {
                // Group rows show the value and count in the first column, such as "B01 (3)", and
                // nothing in the others. FormattingApplied stops further formatting of those
                // cells.
                e.Value = (e.ColumnIndex == 0 && row.Group != null) ? string.Format("{0} ({1})", row.Group.DispValue, row.Group.ItemCount) : "";
                e.FormattingApplied = true;
                return;
            }
            base.OnCellFormatting(e);
        }
    }

    /// <summary>A data row, or the head row of a group.</summary>
    public class OutlookGridRow : DataGridViewRow
    {
        public bool IsGroupRow { get; set; }
        public IOutlookGridGroup Group { get; set; }

        public override object Clone()
        {
            // The base clone copies only DataGridViewRow state, so the two custom properties are
            // copied here.
            OutlookGridRow row = (OutlookGridRow)base.Clone();
            row.IsGroupRow = IsGroupRow;
            row.Group = Group;
            return row;
        }
    }

    /// <summary>A group of rows with one value of the group column.</summary>
    public class OutlookGridDefaultGroup : IOutlookGridGroup
    {
        public string Text { get; set; }
        public object Value { get; set; }
        public bool Collapsed { get; set; }
        public DataGridViewColumn Column { get; set; }
        public int ItemCount { get; set; }
        public string DispValue { get; set; }
        public int Height { get; set; }

        public int CompareTo(object obj)
        {
            // Compares the values as strings; a null or non-group argument counts as an empty
            // string.
            return string.Compare(Convert.ToString(Value), Convert.ToString((obj as IOutlookGridGroup)?.Value));
        }

        public object Clone()
        {
            return new OutlookGridDefaultGroup { Text = Text, Collapsed = Collapsed, Column = Column, Height = Height };
        }
    }
}
