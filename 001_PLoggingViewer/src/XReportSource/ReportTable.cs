/*
 * Defines typed ADO.NET data sets that report code fills with rows. Each ReportDataSet subclass
 * exposes its tables through properties that create the table on first access, so a data set holds
 * one instance per table name. Each table is a ReportTable whose constructor builds its columns
 * from a flat name/type list and whose row factory makes the table produce its own ReportRow
 * subclass. Rows read and write their columns by name through ReportRow, which maps DBNull to the
 * type default. A row is created with the table's New... method, filled through its properties,
 * then added with the table's Add... method.
 */
using System;
using System.Data;

namespace PLoggingViewer
{
    /// <summary>
    /// 帳票のデータセット: 型付きテーブルを名前で一つずつ持つ
    /// </summary>
    public class ReportDataSet : DataSet
    {
        /// <summary>
        /// Returns the table registered under name, adding a new T first if there is none. The
        /// lookup uses name, while the new table takes the name its own constructor gives it, so
        /// the two must agree; each property below passes the same string its table type gives to
        /// the base constructor. Tables are added lazily, so a property never read leaves the data
        /// set without that table.
        /// </summary>
        protected T Table<T>(string name) where T : DataTable, new()
        {
            if (!Tables.Contains(name)) Tables.Add(new T());
            // The cast cannot fail for a table added here; it throws if a DataTable of another
            // type was already added under the same name.
            return (T)Tables[name];
        }
    }

    /// <summary>
    /// 帳票の型付きテーブル: 列は名前と型で決まり、行は TRow になる
    /// </summary>
    public class ReportTable<TRow> : DataTable where TRow : DataRow
    {
        /// <summary>
        /// Row factory given by each concrete table; NewRowFromBuilder uses it so every row the
        /// table makes is a TRow.
        /// </summary>
        private readonly Func<DataRowBuilder, TRow> mCreateRow;

        protected ReportTable(string name, Func<DataRowBuilder, TRow> createRow, params object[] columns) : base(name)
        {
            mCreateRow = createRow;
            // columns is a flat list of names, each optionally followed by the Type of that
            // column; a name with no Type after it becomes a string column. For "CreationDate",
            // "Logo", typeof(byte[]): at i = 0 the next item is a string, so CreationDate is a
            // string column; at i = 1 the next item is the byte[] Type, so Logo is byte[] and i
            // steps past the Type, ending the loop.
            for (int i = 0; i < columns.Length; i++)
            {
                // The last element has nothing after it, so it is always read as a name with the
                // string default.
                Type type = i + 1 < columns.Length ? columns[i + 1] as Type : null;
                // The (string) cast throws if a Type stands where a name is expected, such as two
                // Types in a row.
                Columns.Add((string)columns[i], type ?? typeof(string));
                if (type != null) i++;
            }
        }

        /// <summary>
        /// DataTable takes this as the row type of the table; it matches what NewRowFromBuilder
        /// returns.
        /// </summary>
        protected override Type GetRowType() { return typeof(TRow); }
        /// <summary>
        /// DataTable.NewRow calls this override, so rows come from the factory given to the
        /// constructor and the cast in NewTypedRow holds.
        /// </summary>
        protected override DataRow NewRowFromBuilder(DataRowBuilder builder) { return mCreateRow(builder); }
        protected TRow NewTypedRow() { return (TRow)NewRow(); }
        /// <summary>
        /// NewRow only makes a detached row; it belongs to Rows once passed here, and Rows.Add
        /// throws for a row already added or made by another table.
        /// </summary>
        protected void AddTypedRow(TRow row) { Rows.Add(row); }
    }

    /// <summary>帳票の型付き行</summary>
    public class ReportRow : DataRow
    {
        protected ReportRow(DataRowBuilder builder) : base(builder) { }
        /// <summary>
        /// A DBNull cell, including one never set, returns default(T): null for the string and
        /// byte[] properties here. A non-null value is cast directly, so T must be the column's own
        /// type, or InvalidCastException is thrown.
        /// </summary>
        protected T Get<T>(string column) { return IsNull(column) ? default(T) : (T)this[column]; }
        /// <summary>
        /// Stores null as DBNull.Value, the marker IsNull tests in Get, so setting a property to
        /// null and reading it back gives null.
        /// </summary>
        protected void Set(string column, object value) { this[column] = value ?? DBNull.Value; }
    }

    // The data sets both viewers' reports fill alike (018 derives its own names from these).
    public partial class dsCover : ReportDataSet
    {
        /// <summary>
        /// Like every table property here, the first read creates and adds the table; later reads
        /// return the same instance.
        /// </summary>
        public dtCoverDataTable dtCover { get { return Table<dtCoverDataTable>("dtCover"); } }

        public class dtCoverDataTable : ReportTable<dtCoverRow>
        {
            /// <summary>
            /// No Type follows any name, so all four columns are strings.
            /// </summary>
            public dtCoverDataTable() : base("dtCover", b => new dtCoverRow(b), "Title", "Subtitle", "Destination", "Author") { }
            public dtCoverRow NewdtCoverRow() { return NewTypedRow(); }
            public void AdddtCoverRow(dtCoverRow row) { AddTypedRow(row); }
        }

        public class dtCoverRow : ReportRow
        {
            /// <summary>
            /// Internal: rows are built only through the table's factory, reached by NewdtCoverRow.
            /// </summary>
            internal dtCoverRow(DataRowBuilder builder) : base(builder) { }
            public string Title { get { return Get<string>("Title"); } set { Set("Title", value); } }
            public string Subtitle { get { return Get<string>("Subtitle"); } set { Set("Subtitle", value); } }
            public string Destination { get { return Get<string>("Destination"); } set { Set("Destination", value); } }
            public string Author { get { return Get<string>("Author"); } set { Set("Author", value); } }
        }
    }

    public partial class dsParameter : ReportDataSet
    {
        public dtParameterDataTable dtParameter { get { return Table<dtParameterDataTable>("dtParameter"); } }

        public class dtParameterDataTable : ReportTable<dtParameterRow>
        {
            /// <summary>
            /// Only Logo is followed by a Type, so CreationDate is a string column and Logo holds
            /// raw bytes.
            /// </summary>
            public dtParameterDataTable() : base("dtParameter", b => new dtParameterRow(b), "CreationDate", "Logo", typeof(byte[])) { }
            public dtParameterRow NewdtParameterRow() { return NewTypedRow(); }
            public void AdddtParameterRow(dtParameterRow row) { AddTypedRow(row); }
        }

        public class dtParameterRow : ReportRow
        {
            internal dtParameterRow(DataRowBuilder builder) : base(builder) { }
            public string CreationDate { get { return Get<string>("CreationDate"); } set { Set("CreationDate", value); } }
            /// <summary>
            /// Returns null for a row whose Logo was never set or was set to null.
            /// </summary>
            public byte[] Logo { get { return Get<byte[]>("Logo"); } set { Set("Logo", value); } }
        }
    }

    public partial class dsHeader : ReportDataSet
    {
        public dtHeaderDataTable dtHeader { get { return Table<dtHeaderDataTable>("dtHeader"); } }

        public class dtHeaderDataTable : ReportTable<dtHeaderRow>
        {
            public dtHeaderDataTable() : base("dtHeader", b => new dtHeaderRow(b), "Date", "Time", "Title") { }
            public dtHeaderRow NewdtHeaderRow() { return NewTypedRow(); }
            public void AdddtHeaderRow(dtHeaderRow row) { AddTypedRow(row); }
        }

        public class dtHeaderRow : ReportRow
        {
            internal dtHeaderRow(DataRowBuilder builder) : base(builder) { }
            public string Date { get { return Get<string>("Date"); } set { Set("Date", value); } }
            public string Time { get { return Get<string>("Time"); } set { Set("Time", value); } }
            public string Title { get { return Get<string>("Title"); } set { Set("Title", value); } }
        }
    }

    public partial class dsContents : ReportDataSet
    {
        public dtContentsDataTable dtContents { get { return Table<dtContentsDataTable>("dtContents"); } }

        public class dtContentsDataTable : ReportTable<dtContentsRow>
        {
            /// <summary>
            /// All four columns, Page and TotalPage included, are strings, so their values are
            /// stored as text.
            /// </summary>
            public dtContentsDataTable() : base("dtContents", b => new dtContentsRow(b), "Name", "Page", "TotalPage", "index") { }
            public dtContentsRow NewdtContentsRow() { return NewTypedRow(); }
            public void AdddtContentsRow(dtContentsRow row) { AddTypedRow(row); }
        }

        public class dtContentsRow : ReportRow
        {
            internal dtContentsRow(DataRowBuilder builder) : base(builder) { }
            public string Name { get { return Get<string>("Name"); } set { Set("Name", value); } }
            public string Page { get { return Get<string>("Page"); } set { Set("Page", value); } }
            public string TotalPage { get { return Get<string>("TotalPage"); } set { Set("TotalPage", value); } }
            public string index { get { return Get<string>("index"); } set { Set("index", value); } }
        }
    }

    public partial class dsImage : ReportDataSet
    {
        /// <summary>
        /// Ten image tables, dtImageA to dtImageJ, share one column layout; each is a separate
        /// table in this data set with its own row type.
        /// </summary>
        public dtImageADataTable dtImageA { get { return Table<dtImageADataTable>("dtImageA"); } }
        public dtImageBDataTable dtImageB { get { return Table<dtImageBDataTable>("dtImageB"); } }
        public dtImageCDataTable dtImageC { get { return Table<dtImageCDataTable>("dtImageC"); } }
        public dtImageDDataTable dtImageD { get { return Table<dtImageDDataTable>("dtImageD"); } }
        public dtImageEDataTable dtImageE { get { return Table<dtImageEDataTable>("dtImageE"); } }
        public dtImageFDataTable dtImageF { get { return Table<dtImageFDataTable>("dtImageF"); } }
        public dtImageGDataTable dtImageG { get { return Table<dtImageGDataTable>("dtImageG"); } }
        public dtImageHDataTable dtImageH { get { return Table<dtImageHDataTable>("dtImageH"); } }
        public dtImageIDataTable dtImageI { get { return Table<dtImageIDataTable>("dtImageI"); } }
        public dtImageJDataTable dtImageJ { get { return Table<dtImageJDataTable>("dtImageJ"); } }

        /// <summary>
        /// Shared accessors for all the image tables: these names must match the columns each table
        /// declares, or Get and Set throw for the missing column.
        /// </summary>
        public class ImageRow : ReportRow
        {
            /// <summary>
            /// Protected: only the per-table row classes below construct it, each through its
            /// table's factory.
            /// </summary>
            protected ImageRow(DataRowBuilder builder) : base(builder) { }
            public string Date { get { return Get<string>("Date"); } set { Set("Date", value); } }
            public string Time { get { return Get<string>("Time"); } set { Set("Time", value); } }
            public string Title { get { return Get<string>("Title"); } set { Set("Title", value); } }
            public string ImageTypeStr { get { return Get<string>("ImageTypeStr"); } set { Set("ImageTypeStr", value); } }
            public byte[] ImageByte { get { return Get<byte[]>("ImageByte"); } set { Set("ImageByte", value); } }
        }

        public class dtImageADataTable : ReportTable<dtImageARow>
        {
            /// <summary>
            /// Only ImageByte carries a Type, so it is byte[] and the other four columns are
            /// strings; the other nine image tables repeat this list under their own names.
            /// </summary>
            public dtImageADataTable() : base("dtImageA", b => new dtImageARow(b), "Date", "Time", "Title", "ImageTypeStr", "ImageByte", typeof(byte[])) { }
            public dtImageARow NewdtImageARow() { return NewTypedRow(); }
            public void AdddtImageARow(dtImageARow row) { AddTypedRow(row); }
        }

        /// <summary>
        /// Adds no members; it gives dtImageADataTable a row type of its own for GetRowType and the
        /// typed New and Add methods.
        /// </summary>
        public class dtImageARow : ImageRow
        {
            internal dtImageARow(DataRowBuilder builder) : base(builder) { }
        }

        public class dtImageBDataTable : ReportTable<dtImageBRow>
        {
            public dtImageBDataTable() : base("dtImageB", b => new dtImageBRow(b), "Date", "Time", "Title", "ImageTypeStr", "ImageByte", typeof(byte[])) { }
            public dtImageBRow NewdtImageBRow() { return NewTypedRow(); }
            public void AdddtImageBRow(dtImageBRow row) { AddTypedRow(row); }
        }

        public class dtImageBRow : ImageRow
        {
            internal dtImageBRow(DataRowBuilder builder) : base(builder) { }
        }

        public class dtImageCDataTable : ReportTable<dtImageCRow>
        {
            public dtImageCDataTable() : base("dtImageC", b => new dtImageCRow(b), "Date", "Time", "Title", "ImageTypeStr", "ImageByte", typeof(byte[])) { }
            public dtImageCRow NewdtImageCRow() { return NewTypedRow(); }
            public void AdddtImageCRow(dtImageCRow row) { AddTypedRow(row); }
        }

        public class dtImageCRow : ImageRow
        {
            internal dtImageCRow(DataRowBuilder builder) : base(builder) { }
        }

        public class dtImageDDataTable : ReportTable<dtImageDRow>
        {
            public dtImageDDataTable() : base("dtImageD", b => new dtImageDRow(b), "Date", "Time", "Title", "ImageTypeStr", "ImageByte", typeof(byte[])) { }
            public dtImageDRow NewdtImageDRow() { return NewTypedRow(); }
            public void AdddtImageDRow(dtImageDRow row) { AddTypedRow(row); }
        }

        public class dtImageDRow : ImageRow
        {
            internal dtImageDRow(DataRowBuilder builder) : base(builder) { }
        }

        public class dtImageEDataTable : ReportTable<dtImageERow>
        {
            public dtImageEDataTable() : base("dtImageE", b => new dtImageERow(b), "Date", "Time", "Title", "ImageTypeStr", "ImageByte", typeof(byte[])) { }
            public dtImageERow NewdtImageERow() { return NewTypedRow(); }
            public void AdddtImageERow(dtImageERow row) { AddTypedRow(row); }
        }

        public class dtImageERow : ImageRow
        {
            internal dtImageERow(DataRowBuilder builder) : base(builder) { }
        }

        public class dtImageFDataTable : ReportTable<dtImageFRow>
        {
            public dtImageFDataTable() : base("dtImageF", b => new dtImageFRow(b), "Date", "Time", "Title", "ImageTypeStr", "ImageByte", typeof(byte[])) { }
            public dtImageFRow NewdtImageFRow() { return NewTypedRow(); }
            public void AdddtImageFRow(dtImageFRow row) { AddTypedRow(row); }
        }

        public class dtImageFRow : ImageRow
        {
            internal dtImageFRow(DataRowBuilder builder) : base(builder) { }
        }

        public class dtImageGDataTable : ReportTable<dtImageGRow>
        {
            public dtImageGDataTable() : base("dtImageG", b => new dtImageGRow(b), "Date", "Time", "Title", "ImageTypeStr", "ImageByte", typeof(byte[])) { }
            public dtImageGRow NewdtImageGRow() { return NewTypedRow(); }
            public void AdddtImageGRow(dtImageGRow row) { AddTypedRow(row); }
        }

        public class dtImageGRow : ImageRow
        {
            internal dtImageGRow(DataRowBuilder builder) : base(builder) { }
        }

        public class dtImageHDataTable : ReportTable<dtImageHRow>
        {
            public dtImageHDataTable() : base("dtImageH", b => new dtImageHRow(b), "Date", "Time", "Title", "ImageTypeStr", "ImageByte", typeof(byte[])) { }
            public dtImageHRow NewdtImageHRow() { return NewTypedRow(); }
            public void AdddtImageHRow(dtImageHRow row) { AddTypedRow(row); }
        }

        public class dtImageHRow : ImageRow
        {
            internal dtImageHRow(DataRowBuilder builder) : base(builder) { }
        }

        public class dtImageIDataTable : ReportTable<dtImageIRow>
        {
            public dtImageIDataTable() : base("dtImageI", b => new dtImageIRow(b), "Date", "Time", "Title", "ImageTypeStr", "ImageByte", typeof(byte[])) { }
            public dtImageIRow NewdtImageIRow() { return NewTypedRow(); }
            public void AdddtImageIRow(dtImageIRow row) { AddTypedRow(row); }
        }

        public class dtImageIRow : ImageRow
        {
            internal dtImageIRow(DataRowBuilder builder) : base(builder) { }
        }

        public class dtImageJDataTable : ReportTable<dtImageJRow>
        {
            public dtImageJDataTable() : base("dtImageJ", b => new dtImageJRow(b), "Date", "Time", "Title", "ImageTypeStr", "ImageByte", typeof(byte[])) { }
            public dtImageJRow NewdtImageJRow() { return NewTypedRow(); }
            /// <summary>
            /// As for every image table, a row from NewdtImageJRow must go to AdddtImageJRow of the
            /// same table; Rows.Add rejects a row made by another table.
            /// </summary>
            public void AdddtImageJRow(dtImageJRow row) { AddTypedRow(row); }
        }

        public class dtImageJRow : ImageRow
        {
            internal dtImageJRow(DataRowBuilder builder) : base(builder) { }
        }
    }
}
