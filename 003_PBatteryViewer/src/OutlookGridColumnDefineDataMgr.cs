/*
 * Indexes a grid's columns by their DataPropertyName so callers can fetch a column or build a
 * standalone cell from a DB column name. The constructor fills this map once, and GetColumn and
 * GetCell only read it; DataSourceColumnType is a separate map that callers set and read.
 */
using System.Collections.Generic;
using PBattery;
using System.Windows.Forms;

using PBatteryViewer.XComponents;


namespace PBatteryViewer
{
    /**
     *  DB列情報. user class
     *  @description:
     *     定義ファイルとTempファイルの列を定義する.
     **/
    public class OutlookGridColumnDefineDataMgr : OutlookGridDataSourceColumnDefine
    {

        /** DBの型情報.
         * @description:string型に変換するための情報.
         **/
        private Dictionary<string, EColumnType> mDataSourceColumnType = new Dictionary<string, EColumnType>();
        public Dictionary<string, EColumnType> DataSourceColumnType
        {
            get { return mDataSourceColumnType; }
            set { mDataSourceColumnType = value; }
        }

        /// <summary>
        /// Keyed by DataPropertyName, so two columns with the same name make Dictionary.Add throw
        /// in the constructor.
        /// </summary>
        private Dictionary<string, DataGridViewColumn> mDataSourceColumns = new Dictionary<string, DataGridViewColumn>();
        public OutlookGridColumnDefineDataMgr(DataGridViewColumnCollection columns)
        {
            mDataSourceColumns.Clear();
            
            // Columns -> Dictionaryにする.
            foreach (DataGridViewColumn column in columns) mDataSourceColumns.Add(column.DataPropertyName, column);
        
        }
        public System.Windows.Forms.DataGridViewColumn GetColumn(string dbColumnName)
        {
            // Throws KeyNotFoundException when no column has this DataPropertyName.
            return mDataSourceColumns[dbColumnName];
        }
        public System.Windows.Forms.DataGridViewCell GetCell(string dbColumnName, object value)
        {                        
            DataGridViewCell cell = null;
            // Cloning gives each call its own cell; the cast throws unless the template is a
            // DataGridViewWatermarkCell.
            cell = (DataGridViewWatermarkCell)mDataSourceColumns[dbColumnName].CellTemplate.Clone();
            // The value is stored as text, so 42 becomes "42", and a null value throws here.
            cell.Value = value.ToString();

            return cell;
        }
     
    }
}
