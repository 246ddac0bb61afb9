/*
 * Returns the first grid row whose cell in the named column, compared as text via ToString, equals
 * the value. A null grid, a null value or no match gives null, and null cells never match.
 */
using System.Windows.Forms;

namespace PBattery.XHelper
{
    /// <summary>
    /// コントロール操作のヘルパ
    /// </summary>
    public static class BatteryControlHelper
    {
        /// <summary>列 column の値が value の行を返す (無ければ null)</summary>
        public static DataGridViewRow Find(DataGridView dgv, string column, string value)
        {
            if (dgv == null || value == null) { return null; }
            foreach (DataGridViewRow row in dgv.Rows)
            {
                object v = row.Cells[column].Value;
                if (v != null && v.ToString() == value) { return row; }
            }
            return null;
        }
    }
}
