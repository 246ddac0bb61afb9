using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace PBatteryViewer.XComponents
{
    /// <summary>
    /// カラムデータの型定義
    /// </summary>
    public interface OutlookGridDataSourceColumnDefine
    {
        /// <summary>
        /// 型定義
        /// </summary>
        Dictionary<string, EColumnType> DataSourceColumnType { get; set; }

        /// <summary>
        /// カラム情報獲得
        /// </summary>
        /// <param name="dbColumnName">DB名</param>
        /// <returns>カラム情報</returns>
        DataGridViewColumn GetColumn(string dbColumnName);

        /// <summary>
        /// セル情報獲得
        /// </summary>
        /// <param name="dbColumnName">DB名</param>
        /// <param name="value">値</param>
        /// <returns>セル情報</returns>
        DataGridViewCell GetCell(string dbColumnName,Object value);
   }
}
