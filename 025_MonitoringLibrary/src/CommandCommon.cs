/*
 * Base class for the commands: it keeps the main view controller they act on and two settable
 * setup temp-location strings. A static helper deletes data directories listed in a database
 * table.
 */
using BRILAVEL.GENNECT.One.Common.Model;
using BRILAVEL.GENNECT.One.Common.Utilities;
using MonitoringLibrary.XController;
using System.Collections.Generic;
using System.Data;
using System.IO;

namespace MonitoringLibrary
{
    class CommandCommon
    {
        public CommandCommon(MainViewController viewController)
        {
            ViewController = viewController;
        }
        /// <summary>
        /// 取得/設定：ビューコントローラ
        /// </summary>
        public MainViewController ViewController { get; set; }

        /// <summary>
        /// 取得／設定：Setupファイルの一時保管先
        /// </summary>
        public string SetupTempDir { get; set; }

        /// <summary>
        /// 取得／設定：Setupファイルの一時保管ファイルパス
        /// </summary>
        public string SetupTempPath { get; set; }

        /// <summary>
        /// Returns false only when the table or its Rows is null. Otherwise it returns true, even
        /// when no directory was found or deleted.
        /// </summary>
        public static bool DeleteFiles(DataTable dataTable)
        {
            bool result = false;
            List<string> dirs = new List<string>();
            if (dataTable == null)
            {
                return result;
            }
            if (dataTable.Rows == null)
            {
                return result;
            }
            foreach (DataRow row in dataTable.Rows)
            {
                // Reads each row by the key and base_dir column names that DBFieldManager
                // resolves.
                object valueKey = row[DBFieldManager.GetFieldName(DBFieldHeader.key)];
                object valueDir = row[DBFieldManager.GetFieldName(DBFieldHeader.base_dir)];
                if (valueDir != null && valueKey != null)
                {
                    EDataGroupDB group = CommonHeaderUtility.GetDataGroup(valueKey.ToString());
                    // Rows whose key maps to the Setting data group are never deleted.
                    if (EDataGroupDB.Setting == group)
                    {
                        continue;
                    }
                    string dir = valueDir.ToString();
                    // base_dir is taken as relative to the SmartDevice common program-files
                    // directory.
                    string absolute = Path.Combine(CommonHeaderUtility.GetProgramFilesCommonDir(ProgramFilesCommonDirType.SmartDevice, false), dir);
                    if (Directory.Exists(absolute))
                    {
                        dirs.Add(absolute);
                    }
                }
            }
            // Only directories that exist at scan time are collected, and they are deleted in one
            // batch after the scan.
            if (dirs.Count > 0)
            {
                CommonUtility.DeleteDirs(dirs);
            }
            result = true;
            return result;
        }
    }
}
