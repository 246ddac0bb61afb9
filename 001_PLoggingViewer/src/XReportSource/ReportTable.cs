using System;
using System.Data;

namespace PLoggingViewer
{
    /// <summary>
    /// 帳票のデータセット: 型付きテーブルを名前で一つずつ持つ
    /// </summary>
    public class ReportDataSet : DataSet
    {
        protected T Table<T>(string name) where T : DataTable, new()
        {
            if (!Tables.Contains(name)) Tables.Add(new T());
            return (T)Tables[name];
        }
    }

    /// <summary>
    /// 帳票の型付きテーブル: 列は名前と型で決まり、行は TRow になる
    /// </summary>
    public class ReportTable<TRow> : DataTable where TRow : DataRow
    {
        private readonly Func<DataRowBuilder, TRow> mCreateRow;

        protected ReportTable(string name, Func<DataRowBuilder, TRow> createRow, params object[] columns) : base(name)
        {
            mCreateRow = createRow;
            for (int i = 0; i < columns.Length; i++)
            {
                Type type = i + 1 < columns.Length ? columns[i + 1] as Type : null;
                Columns.Add((string)columns[i], type ?? typeof(string));
                if (type != null) i++;
            }
        }

        protected override Type GetRowType() { return typeof(TRow); }
        protected override DataRow NewRowFromBuilder(DataRowBuilder builder) { return mCreateRow(builder); }
        protected TRow NewTypedRow() { return (TRow)NewRow(); }
        protected void AddTypedRow(TRow row) { Rows.Add(row); }
    }

    /// <summary>帳票の型付き行</summary>
    public class ReportRow : DataRow
    {
        protected ReportRow(DataRowBuilder builder) : base(builder) { }
        protected T Get<T>(string column) { return IsNull(column) ? default(T) : (T)this[column]; }
        protected void Set(string column, object value) { this[column] = value ?? DBNull.Value; }
    }
}
