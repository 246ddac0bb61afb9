/*
 * Ties the data manager form to its grid. The constructor builds the designer controls, keeps the
 * controller, and hands the grid a column definition. That definition indexes the grid's columns
 * by their data property name, so a column or a fresh cell can be looked up by database column
 * name.
 */
using PGeneralViewer.XComponents;
using System.Collections.Generic;
using System.Windows.Forms;

namespace PGeneralViewer
{
    public partial class FrmDataMgr
    {
        /// <summary>
        /// Constructor
        /// </summary>
        public FrmDataMgr(GeneralViewerController controller)
        {
            InitializeComponent();

            mController = controller;

            // Must follow InitializeComponent, which creates the columns; the map is built once,
            // so columns added to the grid later are not in it.
            DgvDataMgr.InitDgvValid(new OutlookGridColumnDefineDataMgr(DgvDataMgr.Columns));

        }
    }


    public class OutlookGridColumnDefineDataMgr : OutlookGridDataSourceColumnDefine
    {

        /// <summary>Column types by DB column name
        /// 
        /// </summary>
        public Dictionary<string, EColumnType> DataSourceColumnType
        {
            get { return mDataSourceColumnType; }
            set { mDataSourceColumnType = value; }
        }
        private Dictionary<string, EColumnType> mDataSourceColumnType = new Dictionary<string, EColumnType>();

        /// <summary>Get DataGridViewColumn from DB Column
        /// 
        /// </summary>
        private Dictionary<string, DataGridViewColumn> mDataSourceColumns = new Dictionary<string, DataGridViewColumn>();


        public OutlookGridColumnDefineDataMgr(
            DataGridViewColumnCollection columns)
        {
            mDataSourceColumns.Clear();

            //DGV型に左右されるプロパティを初期化しなければならないものは、ここに列挙。
            foreach (DataGridViewColumn dgvc in columns)
            {
                // Keyed by DataPropertyName, e.g. "CoFolders" for the related-folders column;
                // Dictionary.Add throws if two columns share one.
                mDataSourceColumns.Add(dgvc.DataPropertyName, dgvc);
            }
        }



        public DataGridViewColumn GetColumn(string dbColumnName)
        {
            // Throws KeyNotFoundException for a name that no column uses as its data property
            // name.
            return mDataSourceColumns[dbColumnName];
        }

        /// <summary>Creates a cell for the DB column holding the value.
        /// </summary>
        public DataGridViewCell GetCell(string dbColumnName, object value)
        {
            // The clone carries the column template's cell type and style; the cast needs a
            // watermark cell, and value must be non-null because ToString is called on it.
            DataGridViewCell cell = null;

            //Clone CellTemplate
            cell = (DataGridViewWatermarkCell)mDataSourceColumns[dbColumnName].CellTemplate.Clone();

            //BD value
            cell.Value = value.ToString();

            return cell;
        }


    }

}
