/*
 * Connects a battery device-setting form to a BatteryModel and manages threshold tables stored
 * both in the database and as JSON files on disk. Initiate checks the view and model types, adds
 * the "battery_thresh" grid type and group -1 to the model's DB filter, and loads every table
 * through DbCore. Each insert path writes a serialized BatteryThreshTable into a new GUID-named
 * folder under the GENNECT common directory. It then builds GRID and METADATA records from a
 * CommonHeader, inserts both, and refreshes the form's grid. Deletion removes METADATA rows, then
 * GRID rows, then the matching folders. The DB methods all read mModel, which is set only by
 * Initiate.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Text;
using GENNECTXHelper;
using BRILAVEL.GENNECT.One.Common.Model;
using BRILAVEL.GENNECT.One.Common.Utilities;
using PluginContract.Helper;
using PBattery.Properties;

namespace PBattery
{
    /// <summary>
    /// Battery用コントローラです。
    /// 
    /// DBのアクセス時は、基本の設計として、
    /// ・基本は１動作を１回行う。
    /// ・キャンセル動作は考慮しない。
    /// であるため、
    /// 個々のメソッド内でも
    /// 同様とするようコーディングしている。
    /// </summary>
    public class BatteryViewController : IController
    {
        ////////////////////////////////////////
        // メンバ変数群を記述する。
        private IView mView = null;
        /// <summary>
        /// Stays null until Initiate accepts a BatteryModel; every DB method below reaches the
        /// database through its DbCore.
        /// </summary>
        private BatteryModel mModel = null;

        ////////////////////////////////////////
        // プロパティ群を記述する。
        #region プロパティ

        public IView View
        {
            get
            {
                return this.mView;
            }
        }

        public IModel Model
        {
            get
            {
                return this.mModel;
            }
        }
        #endregion

        ////////////////////////////////////////
        // メソッド群を記述する。
        #region 制御系
        /// <summary>
        /// 初期化を行います。
        /// </summary>
        public void Initiate(IView view, IModel model)
        {
            // Viewのキャスト
            if (view is FrmBatteryDeviceSetting)
            {
                // Any other view type, null included, throws here before the model is checked, so
                // neither field is set.
                this.mView = (FrmBatteryDeviceSetting)view;
            }
            else
            {
                // 例外を送出
                throw new InvalidCastException(
                    "FrmBatterySetting or FrmBatteryDevSetting is required as IView initiation.");
            }
            // Modelのキャスト
            if (model is BatteryModel)
            {
                // A null or wrong model throws too, but by this point mView has already been
                // assigned.
                this.mModel = (BatteryModel)model;
            }
            else
            {
                // 例外を送出
                throw new InvalidCastException(
                    "Only BatteryModel is required as IModel initiation.");
            }

            // グループフィルタの追加
            mModel.DbCore.Filter.FieldValuesGrid.Add(
                DBFieldGrid.TYPE, "battery_thresh");
            // Both filter entries are added before InitializeDb, so they are already on
            // DbCore.Filter when SetAllDt loads the tables.
            mModel.DbCore.Filter.GroupId.Add(-1);

            // 各種DBの実体化(そのソフトに必要なDB群を初期化する)
            this.InitializeDb();
        }

        /// <summary>
        /// Public, so it can be called again to reload every table from a fresh connection string;
        /// it needs mModel and cannot run before Initiate.
        /// </summary>
        public void InitializeDb()
        {
            // 接続子テキスト取得
            string strConnString = DbUtility.GetConnectionString();
            // 全ブロックDBの実体化
            this.mModel.DbCore.SetAllDt(strConnString);
        }
        /// <summary>
        /// Reloads the GRID table from the database and passes it to the form. It returns without
        /// doing anything before Initiate or while DbCore.DtGrid is still null, so the insert,
        /// delete and update paths can call it unconditionally.
        /// </summary>
        public void UpdateDgv()
        {
            // 「Model」または「View」にnullがある場合
            if (this.mModel == null ||
                this.mView == null)
            {
                // 何もせずに終了
                return;
            }
            // そのソフトについて初期化されていない場合
            if (this.mModel.DbCore.DtGrid == null)
            {
                // 何もせずに終了
                return;
            }

            // 接続子文字列の取得
            string strConnString = DbUtility.GetConnectionString();
            // テーブル情報の取得
            DataTable dt = this.mModel.DbCore.SelectDb(
                DBTable.GRID, strConnString, false, false);
            // Viewの型チェック
            if (View is FrmBatteryDeviceSetting)
            {
                // DataGridViewの更新
                ((FrmBatteryDeviceSetting)mView).UpdateDgv(dt);
            }
        }
        #endregion

        #region DB系
        #region GRID
        /// <summary>
        /// テーブルリストの挿入。
        /// </summary>
        public bool InsertNewThreshTable(string strTitle, out string uuid)
        {
            // flg becomes true only after the file, both inserts and the refresh have all run; on
            // every earlier return or exception the caller gets false and an empty uuid.
            bool flg = false;
            uuid = "";

            try
            {
                // 共通ヘッダーの生成
                CommonHeader header = new CommonHeader();
                header.Additional = new List<string>();
                header.Check = false;
                header.CoFolders = new List<string>();
                header.Comment = "";
                header.Datetime = DateTime.Now.ToString();
                header.Title = strTitle;
                // The same type string Initiate adds to the grid filter, so the new record belongs
                // to the set this controller loads.
                header.Type = "battery_thresh";
                // Left empty here; the real UUID is read back from the GRID record that
                // CreateDbInsertRecord builds.
                header.Uuid = "";
                // A fresh GUID gives each table its own folder. Two tables created within the same
                // timestamp therefore get separate paths even though their file names match.
                header.Folder = Guid.NewGuid().ToString();
                header.Gps = new List<string>();
                header.GroupPath = "";
                header.Instrument = new List<string>();
                header.Model = new List<string>();
                header.Serial = new List<string>();
                header.Tag = new List<string>();

                Dictionary<string, object> dicDataGrid =
                    new Dictionary<string, object>();
                Dictionary<string, object> dicDataMetadata =
                    new Dictionary<string, object>();
                List<Dictionary<string, object>> lstDicDataColumn =
                    new List<Dictionary<string, object>>();
                List<Dictionary<string, object>> lstDicDataRow =
                        new List<Dictionary<string, object>>();
                List<Dictionary<string, object>> lstDicDataSData =
                        new List<Dictionary<string, object>>();
                List<Dictionary<string, object>> lstDicDataMData =
                        new List<Dictionary<string, object>>();
                List<int> lstCheckGrpsClicked =
                        new List<int>();

                // Only the time-based part varies, so the folder name, not the file name, keeps
                // stored tables apart.
                string strfilename =
                    "threshold_" + 
                    CommonUtility.GetSimpleDateTimeString(DateTime.Now) + ".json";

                string strDir = CommonHeaderUtility.GetProgramFilesCommonDir(
                    ProgramFilesCommonDirType.GENNECT, false);
                // GENNECTのデータ作成先ディレクトリ
                string strGenDir = Path.Combine(strDir, header.Folder);
                string strjsonPath = Path.Combine(strGenDir, strfilename);

                // 指定したパスにディレクトリが存在しない場合は作成、存在する場合は何もしない。
                System.IO.Directory.CreateDirectory(strGenDir);

                // Adjusts access rights on the new folder before the existence check and before
                // anything is written into it.
                GennectOneUtility.SetFullControl2Directory(strGenDir);

                // If the folder is still missing, an error is shown and false is returned before
                // any file is written or any DB row inserted.
                if (!System.IO.Directory.Exists(strGenDir))
                {
                    MessageHelper.ShowMsgError(Resources.Msg_Error_DataFileNotCreated);
                    return flg;
                }
                //Json出力
                using (System.IO.StreamWriter sw = new System.IO.StreamWriter(strjsonPath, false, System.Text.Encoding.UTF8))
                {
                    // A new table is built with the constructor flag true and serialized as it is;
                    // the caller supplies no content.
                    BatteryThreshTable tbl = new BatteryThreshTable(true);
                    string strData = BRILAVEL.GENNECT.One.Common.Utilities.Serializer.JsonSerializer.Serialize<BatteryThreshTable>(tbl, (Encoding)null);
                    sw.Write(strData);
                }

                // Fills dicDataGrid and dicDataMetadata from the header fields set above; only
                // these two dictionaries are sent to the database.
                header.CreateDbInsertRecord(ref dicDataGrid, ref dicDataMetadata, ref lstDicDataColumn
                    , ref lstDicDataRow, ref lstDicDataSData, ref lstDicDataMData, lstCheckGrpsClicked);
                // A missing UUID key or a null value throws here, and the catch below turns that
                // into an error message and a false result.
                header.Uuid = dicDataGrid[DBFieldManager.GetFieldName(
                                DBFieldGrid.UUID)].ToString();
                // GRID is inserted before METADATA; InsertDb reports its own errors in a message
                // box and does not throw.
                this.InsertDb(DBTable.GRID, dicDataGrid);
                this.InsertDb(DBTable.METADATA, dicDataMetadata);
                // Refreshes the form after both inserts so the new row shows up in the grid.
                this.UpdateDgv();
                // A null value under "uuid" gives "" instead of throwing.
                uuid = dicDataGrid["uuid"] == null ? "" : dicDataGrid["uuid"].ToString();
                flg = true;
            }
            catch (Exception ex)
            {
                // エラーが発生した場合
                MessageHelper.ShowMsgError(ex.Message);
            }
            // After an exception this can be false even though the folder and JSON file were
            // already written.
            return flg;
        }

        /// <summary>
        /// Same flow as InsertNewThreshTable, but it uses the caller's header and table. Title,
        /// Uuid and Folder are written into that header object, so the caller can read the new
        /// folder and UUID afterwards.
        /// </summary>
        public bool InsertThreshTable(string strTitle, CommonHeader header, BatteryThreshTable table, out string uuid)
        {
            bool flg = false;
            uuid = "";

            try
            {

                header.Title = strTitle;
                header.Uuid = "";
                header.Folder = Guid.NewGuid().ToString();

                Dictionary<string, object> dicDataGrid =
                    new Dictionary<string, object>();
                Dictionary<string, object> dicDataMetadata =
                    new Dictionary<string, object>();
                List<Dictionary<string, object>> lstDicDataColumn =
                    new List<Dictionary<string, object>>();
                List<Dictionary<string, object>> lstDicDataRow =
                        new List<Dictionary<string, object>>();
                List<Dictionary<string, object>> lstDicDataSData =
                        new List<Dictionary<string, object>>();
                List<Dictionary<string, object>> lstDicDataMData =
                        new List<Dictionary<string, object>>();
                List<int> lstCheckGrpsClicked =
                        new List<int>();

                string strfilename =
                    "threshold_" +
                    CommonUtility.GetSimpleDateTimeString(DateTime.Now) + ".json";

                string strDir = CommonHeaderUtility.GetProgramFilesCommonDir(
                    ProgramFilesCommonDirType.GENNECT, false);
                // GENNECTのデータ作成先ディレクトリ
                string strGenDir = Path.Combine(strDir, header.Folder);
                string strjsonPath = Path.Combine(strGenDir, strfilename);

                // 指定したパスにディレクトリが存在しない場合は作成、存在する場合は何もしない。
                System.IO.Directory.CreateDirectory(strGenDir);

                GennectOneUtility.SetFullControl2Directory(strGenDir);

                if (!System.IO.Directory.Exists(strGenDir))
                {
                    MessageHelper.ShowMsgError(Resources.Msg_Error_DataFileNotCreated);
                    return flg;
                }
                //Json出力
                using (System.IO.StreamWriter sw = new System.IO.StreamWriter(strjsonPath, false, System.Text.Encoding.UTF8))
                {
                    // The caller's table is serialized unchanged, in place of a newly built one.
                    BatteryThreshTable tbl = table;
                    string strData = BRILAVEL.GENNECT.One.Common.Utilities.Serializer.JsonSerializer.Serialize<BatteryThreshTable>(tbl, (Encoding)null);
                    sw.Write(strData);
                }

                header.CreateDbInsertRecord(ref dicDataGrid, ref dicDataMetadata, ref lstDicDataColumn
                    , ref lstDicDataRow, ref lstDicDataSData, ref lstDicDataMData, lstCheckGrpsClicked);
                header.Uuid = dicDataGrid[DBFieldManager.GetFieldName(
                                DBFieldGrid.UUID)].ToString();
                this.InsertDb(DBTable.GRID, dicDataGrid);
                this.InsertDb(DBTable.METADATA, dicDataMetadata);
                this.UpdateDgv();
                uuid = dicDataGrid["uuid"] == null ? "" : dicDataGrid["uuid"].ToString();
                flg = true;
            }
            catch (Exception ex)
            {
                // エラーが発生した場合
                MessageHelper.ShowMsgError(ex.Message);
            }
            return flg;
        }

        /// <summary>
        /// Batch form: headers[i] is paired with tables[i] by position. If tables is shorter,
        /// indexing throws and the catch returns false, while rows already inserted for earlier
        /// headers stay and their UUIDs remain in uuids. An empty headers list returns true with no
        /// UUIDs.
        /// </summary>
        public bool InsertThreshTable(List<CommonHeader> headers, List<BatteryThreshTable> tables, out List<string> uuids)
        {
            bool flg = false;
            uuids = new List<string>();

            try
            {
                // Position counter into tables, advanced once per header at the end of the loop
                // body.
                int i = 0;
                foreach (CommonHeader header in headers)
                {
                    string uuid = "";
                    header.Uuid = "";
                    // Each header gets its own GUID folder, so entries in one batch never share a
                    // directory.
                    header.Folder = Guid.NewGuid().ToString();

                    Dictionary<string, object> dicDataGrid =
                        new Dictionary<string, object>();
                    Dictionary<string, object> dicDataMetadata =
                        new Dictionary<string, object>();
                    List<Dictionary<string, object>> lstDicDataColumn =
                        new List<Dictionary<string, object>>();
                    List<Dictionary<string, object>> lstDicDataRow =
                            new List<Dictionary<string, object>>();
                    List<Dictionary<string, object>> lstDicDataSData =
                            new List<Dictionary<string, object>>();
                    List<Dictionary<string, object>> lstDicDataMData =
                            new List<Dictionary<string, object>>();
                    List<int> lstCheckGrpsClicked =
                            new List<int>();

                    string strfilename =
                        "threshold_" +
                        CommonUtility.GetSimpleDateTimeString(DateTime.Now) + ".json";

                    string strDir = CommonHeaderUtility.GetProgramFilesCommonDir(
                        ProgramFilesCommonDirType.GENNECT, false);
                    // GENNECTのデータ作成先ディレクトリ
                    string strGenDir = Path.Combine(strDir, header.Folder);
                    string strjsonPath = Path.Combine(strGenDir, strfilename);

                    // 指定したパスにディレクトリが存在しない場合は作成、存在する場合は何もしない。
                    System.IO.Directory.CreateDirectory(strGenDir);

                    GennectOneUtility.SetFullControl2Directory(strGenDir);

                    if (!System.IO.Directory.Exists(strGenDir))
                    {
                        MessageHelper.ShowMsgError(Resources.Msg_Error_DataFileNotCreated);
                        // Returns partway through the batch; rows inserted for earlier headers are
                        // kept.
                        return flg;
                    }
                    //Json出力
                    using (System.IO.StreamWriter sw = new System.IO.StreamWriter(strjsonPath, false, System.Text.Encoding.UTF8))
                    {
                        BatteryThreshTable tbl = tables[i];
                        string strData = BRILAVEL.GENNECT.One.Common.Utilities.Serializer.JsonSerializer.Serialize<BatteryThreshTable>(tbl, (Encoding)null);
                        sw.Write(strData);
                    }

                    header.CreateDbInsertRecord(ref dicDataGrid, ref dicDataMetadata, ref lstDicDataColumn
                        , ref lstDicDataRow, ref lstDicDataSData, ref lstDicDataMData, lstCheckGrpsClicked);
                    header.Uuid = dicDataGrid[DBFieldManager.GetFieldName(
                                    DBFieldGrid.UUID)].ToString();
                    this.InsertDb(DBTable.GRID, dicDataGrid);
                    this.InsertDb(DBTable.METADATA, dicDataMetadata);
                    // Refreshes the grid once per header, not once at the end.
                    this.UpdateDgv();
                    uuid = dicDataGrid["uuid"] == null ? "" : dicDataGrid["uuid"].ToString();
                    uuids.Add(uuid);
                    i++;
                }

                // Set only after every header has been processed without an early return or
                // exception.
                flg = true;
            }
            catch (Exception ex)
            {
                // エラーが発生した場合
                MessageHelper.ShowMsgError(ex.Message);
            }
            return flg;
        }

        /// <summary>
        /// 閾値表の削除を実施します。
        /// </summary>
        public bool DeleteThreshTables(
            List<Dictionary<string, object>> uuidConds,
            List<string> folders)
        {
            // METADATA rows go before GRID rows, and a failure in either returns false before any
            // folder is touched.
            bool flg = false;
            //DBの削除
            if (!this.DeleteDb(DBTable.METADATA, uuidConds))
            {
                return flg;
            }
            if (!this.DeleteDb(DBTable.GRID, uuidConds))
            {
                return flg;
            }
            // The view is refreshed as soon as both DB deletes succeed, whatever happens to the
            // folders afterwards.
            this.UpdateDgv();

            //閾値表のフォルダ除去
            try
            {
                // 削除するフォルダリスト
                List<string> lstDelFolder = new List<string>();
                //コンテンツを格納しているフォルダ
                string strGenDir =
                    CommonHeaderUtility.GetProgramFilesCommonDir(
                        ProgramFilesCommonDirType.GENNECT, false);
                // 各フォルダに対して
                foreach (string strFolder in folders)
                {
                    // 例外処理
                    try
                    {
                        // フォルダパス取得
                        string strFolderPath = System.IO.Path.Combine(strGenDir, strFolder);
                        // フォルダが存在しない場合は除外
                        if (!System.IO.Directory.Exists(strFolderPath))
                        {
                            // Folders that no longer exist are skipped, and a failed path lookup
                            // for one folder is swallowed so the loop continues.
                            continue;
                        }
                        // 削除リストにフォルダパスを格納
                        lstDelFolder.Add(strFolderPath);
                    }
                    catch
                    {
                    }
                }
                // 対象が存在しない場合
                if (!(lstDelFolder.Count > 0))
                {
                    // If none of the folders exist, false is returned even though the DB rows have
                    // already been deleted.
                    return flg;
                }
                // フォルダを削除
                CommonUtility.DeleteDirs(lstDelFolder);
            }
            catch
            {
                // 何もせずに終了
                return flg;
            }

            // True only when both DB deletes succeeded and DeleteDirs was called without throwing.
            flg = true;
            return flg;
        }

        /// <summary>
        /// 閾値表更新処理を実施します。
        /// </summary>
        public bool UpdateThreshTables(Dictionary<DBTable,
                                        Tuple<Dictionary<string, object>,
                                        List<Dictionary<string, object>>>>
                                            dicTableDataCond)
        {
            // Hands the whole table-to-(data, conditions) map to DbCore.UpdateDb in a single call.
            bool flg = false;
            try
            {
                // 接続文字列の取得
                string strConnString = DbUtility.GetConnectionString();
                // DataBaseの更新
                if (!this.mModel.DbCore.UpdateDb(strConnString, dicTableDataCond))
                {
                    // A false result from DbCore skips the view refresh; exceptions are swallowed
                    // with no message and also give false.
                    return flg;
                }
                // 表示の更新
                this.UpdateDgv();
            }
            catch
            {
                return flg;
            }
            flg = true;
            return flg;
        }
        #endregion

        #region CRUD
        /// <summary>
        /// Runs a conditional SELECT on one table. Enum values below 0 or above 7 return null
        /// without touching the database, and an exception shows its message and also returns null.
        /// </summary>
        public DataTable SelectDb(DBTable table, Dictionary<string, object> dicCond)
        {
            DataTable dt = null;

            try
            {
                // 接続文字列の取得
                string strConnString = DbUtility.GetConnectionString();
                // Table有効性確認
                if ((int)table < 0 || (int)table > 7)
                {
                    // 何もせずに終了
                    return dt;
                }
                dt =
                    this.mModel.DbCore.SelectDb(strConnString, table, dicCond);
                return dt;
            }
            catch (Exception ex)
            {
                // エラーが発生した場合
                MessageHelper.ShowMsgError(ex.Message);
                return dt;
            }
        }

        /// <summary>
        /// Inserts one record, then reloads that table's cached DataTable with SetDt. Once both
        /// calls finish without an exception the method returns true, whatever DbCore.InsertDb
        /// returned; an exception shows its message and returns false.
        /// </summary>
        public bool InsertDb(DBTable table, Dictionary<string, object> dicCond)
        {
            bool flg = false;

            try
            {
                // 接続文字列の取得
                string strConnString = DbUtility.GetConnectionString();
                // Table有効性確認
                if ((int)table < 0 || (int)table > 7)
                {
                    // 何もせずに終了
                    return flg;
                }
                flg =
                    this.mModel.DbCore.InsertDb(strConnString, table, dicCond);

                // データテーブルの更新
                this.mModel.DbCore.SetDt(table, strConnString);

                return true;
            }
            catch (Exception ex)
            {
                // エラーが発生した場合
                MessageHelper.ShowMsgError(ex.Message);
                return flg;
            }
        }
        /// <summary>
        /// Single-condition delete following the same pattern: range check on the table, delete,
        /// reload with SetDt, then true whenever no exception occurred.
        /// </summary>
        public bool DeleteDb(DBTable table, Dictionary<string, object> dicCond)
        {
            bool flg = false;

            try
            {
                // 接続文字列の取得
                string strConnString = DbUtility.GetConnectionString();
                // Table有効性確認
                if ((int)table < 0 || (int)table > 7)
                {
                    // 何もせずに終了
                    return flg;
                }
                flg =
                    this.mModel.DbCore.DeleteDb(strConnString, table, dicCond);

                // データテーブルの更新
                this.mModel.DbCore.SetDt(table, strConnString);

                return true;
            }
            catch (Exception ex)
            {
                // エラーが発生した場合
                MessageHelper.ShowMsgError(ex.Message);
                return flg;
            }
        }
        /// <summary>
        /// Deletes with a list of conditions and returns DbCore.DeleteDb's own result, so
        /// DeleteThreshTables sees a false from the DB layer. The table is reloaded with SetDt
        /// either way.
        /// </summary>
        public bool DeleteDb(DBTable table,
            List<Dictionary<string, object>> dicConds)
        {
            bool flg = false;

            try
            {
                // 接続文字列の取得
                string strConnString = DbUtility.GetConnectionString();
                // Table有効性確認
                if ((int)table < 0 || (int)table > 7)
                {
                    // 何もせずに終了
                    return flg;
                }
                flg =
                    this.mModel.DbCore.DeleteDb(strConnString, table, dicConds);

                // データテーブルの更新
                this.mModel.DbCore.SetDt(table, strConnString);

                return flg;
            }
            catch (Exception ex)
            {
                // エラーが発生した場合
                MessageHelper.ShowMsgError(ex.Message);
                return flg;
            }
        }
        #endregion
        #endregion
    }
}
