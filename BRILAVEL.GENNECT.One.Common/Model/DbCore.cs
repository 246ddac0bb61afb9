using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.IO;
using System.Linq;
using BRILAVEL.GENNECT.One.Common.Utilities;

namespace BRILAVEL.GENNECT.One.Common.Model
{
    // The host's data-bank database as the plug-ins reach it: named tables of records (field name ->
    // value), kept in one file (a DataSet as XML) named by the connection string. Values are held as
    // invariant strings; a condition matches a record when every field it names has that value.

    /// <summary>Tables of the data-bank database.</summary>
    public enum DBTable { GRID, METADATA, t_battery_thresh_header, t_battery_thresh_table }

    /// <summary>Fields of the GRID table that callers name.</summary>
    public enum DBFieldGrid { UUID, TYPE, name, uuid }

    /// <summary>Fields of a data set's header record that callers name (its key and its folder).</summary>
    public enum DBFieldHeader { key, base_dir }

    /// <summary>Field names of the tables.</summary>
    public static class DBFieldManager
    {
        public static string GetFieldName(DBFieldGrid field)
        {
            return field.ToString().ToLowerInvariant();
        }

        public static string GetFieldName(DBFieldHeader field)
        {
            return field.ToString();
        }
    }

    public static class DbUtility
    {
        /// <summary>"Data Source=&lt;data bank root&gt;/gennect_db.xml"</summary>
        public static string GetConnectionString()
        {
            return "Data Source=" + Path.Combine(CommonHeaderUtility.GetProgramFilesCommonDir(ProgramFilesCommonDirType.GENNECT, false), "gennect_db.xml");
        }
    }

    /// <summary>What DbCore.SelectDb(DBTable.GRID, ...) shows: records whose fields have these values
    /// (GroupId -1 or empty: every group).</summary>
    public class DbFilter
    {
        public Dictionary<DBFieldGrid, object> FieldValuesGrid { get; } = new Dictionary<DBFieldGrid, object>();
        public List<int> GroupId { get; } = new List<int>();
    }

    public class DbCore
    {
        public DbFilter Filter { get; } = new DbFilter();

        /// <summary>The GRID table as last read (null until SetAllDt).</summary>
        public DataTable DtGrid { get; private set; }

        public void SetAllDt(string conn)
        {
            DtGrid = Load(conn).Tables[DBTable.GRID.ToString()];
        }

        public void SetDt(DBTable table, string conn)
        {
            SetAllDt(conn);
        }

        /// <summary>The GRID records that pass the filter.</summary>
        public DataTable SelectDb(DBTable table, string conn, bool unused1, bool unused2)
        {
            DataTable dt = Load(conn).Tables[table.ToString()];
            DataTable result = dt.Clone();
            foreach (DataRow row in dt.Rows)
            {
                if (Filter.FieldValuesGrid.All(f => !dt.Columns.Contains(DBFieldManager.GetFieldName(f.Key))
                        || Text(row[DBFieldManager.GetFieldName(f.Key)]) == Text(f.Value)))
                    result.ImportRow(row);
            }
            return result;
        }

        public DataTable SelectDb(string conn, DBTable table, Dictionary<string, object> cond)
        {
            DataTable dt = Load(conn).Tables[table.ToString()];
            DataTable result = dt.Clone();
            foreach (DataRow row in dt.Rows.Cast<DataRow>().Where(r => Matches(r, cond))) result.ImportRow(row);
            return result;
        }

        public bool InsertDb(string conn, DBTable table, Dictionary<string, object> record)
        {
            DataSet ds = Load(conn);
            DataTable dt = ds.Tables[table.ToString()];
            foreach (string key in record.Keys.Where(k => !dt.Columns.Contains(k))) dt.Columns.Add(key, typeof(string));
            DataRow row = dt.NewRow();
            foreach (var kv in record) row[kv.Key] = Text(kv.Value);
            dt.Rows.Add(row);
            Save(conn, ds);
            return true;
        }

        public bool DeleteDb(string conn, DBTable table, Dictionary<string, object> cond)
        {
            return DeleteDb(conn, table, new List<Dictionary<string, object>> { cond });
        }

        public bool DeleteDb(string conn, DBTable table, List<Dictionary<string, object>> conds)
        {
            DataSet ds = Load(conn);
            DataTable dt = ds.Tables[table.ToString()];
            foreach (DataRow row in dt.Rows.Cast<DataRow>().Where(r => conds.Any(c => Matches(r, c))).ToList()) dt.Rows.Remove(row);
            Save(conn, ds);
            return true;
        }

        /// <summary>Per table: set these fields on the records matching any of the conditions.</summary>
        public bool UpdateDb(string conn, Dictionary<DBTable, Tuple<Dictionary<string, object>, List<Dictionary<string, object>>>> changes)
        {
            DataSet ds = Load(conn);
            foreach (var change in changes)
            {
                DataTable dt = ds.Tables[change.Key.ToString()];
                foreach (DataRow row in dt.Rows.Cast<DataRow>().Where(r => change.Value.Item2.Any(c => Matches(r, c))))
                {
                    foreach (var kv in change.Value.Item1)
                    {
                        if (!dt.Columns.Contains(kv.Key)) dt.Columns.Add(kv.Key, typeof(string));
                        row[kv.Key] = Text(kv.Value);
                    }
                }
            }
            Save(conn, ds);
            return true;
        }

        private static bool Matches(DataRow row, Dictionary<string, object> cond)
        {
            return cond == null || cond.All(c => row.Table.Columns.Contains(c.Key) && Text(row[c.Key]) == Text(c.Value));
        }

        private static string Text(object value)
        {
            return value == null || value == DBNull.Value ? "" : Convert.ToString(value, CultureInfo.InvariantCulture);
        }

        private static string PathOf(string conn)
        {
            string path = conn ?? "";
            int i = path.IndexOf("Data Source=", StringComparison.OrdinalIgnoreCase);
            return i >= 0 ? path.Substring(i + "Data Source=".Length).Split(';')[0] : path;
        }

        private static DataSet Load(string conn)
        {
            DataSet ds = new DataSet("gennect");
            string path = PathOf(conn);
            if (File.Exists(path)) ds.ReadXml(path, XmlReadMode.ReadSchema);
            foreach (string name in Enum.GetNames(typeof(DBTable)).Where(n => !ds.Tables.Contains(n))) ds.Tables.Add(name);
            return ds;
        }

        private static void Save(string conn, DataSet ds)
        {
            string path = PathOf(conn);
            Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(path)));
            ds.WriteXml(path, XmlWriteMode.WriteSchema);
        }
    }
}
