/*
 * Declares the contracts for a grouped grid: the column kinds a cell can have, the group object
 * that list items must implement (comparable for ordering and cloneable through its base
 * interfaces), and a column-definition source that maps data-source column names to grid columns
 * and cells.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace PLoggingViewer.XComponents
{
    public enum EColumnType
    {
        Text,           //! 文字列型
        WatermarkText,  //! ウォータマーク文字列
        Check,          //! チェックボックス
        Image,          //! 画像型
        TagText,        //! はめ込み文字列
    }

    // グループを実現するインタフェース
    // リストのアイテムはこのインタフェースまたはその派生クラスでなければならない
    public interface IOutlookGridGroup : IComparable, ICloneable
    {
        // グループヘッダに表示する文字列
        String Text
        {
            get;
            set;
        }

        // グループキーを文字列で表現したもの（＝グループヘッダで表示されたもの）。比較に使われる
        String DispValue
        {
            get;
            set;
        }

        // グループキー
        Object Value
        {
            get;
            set;
        }

        // 折り畳みステータス
        Boolean Collapsed
        {
            get;
            set;
        }

        // グループヘッダ行を表示するのに使われるユーザ定義列
        DataGridViewColumn Column
        {
            get;
            set;
        }

        // このグループに属しているアイテムの数
        int ItemCount
        {
            get;
            set;
        }

        // このリストの高さ
        int Height
        {
            get;
            set;
        }
    }

    public interface OutlookGridDataSourceColumnDefine
    {
        /// <summary>
        /// Keyed by data-source column name, giving the EColumnType recorded for that column.
        /// </summary>
        Dictionary<string, EColumnType> DataSourceColumnType { get; set; }
        DataGridViewColumn GetColumn(string dbColumnName);
        /// <summary>
        /// Returns a cell for the named data-source column and the given value.
        /// </summary>
        DataGridViewCell GetCell(string dbColumnName, Object value);
    }
}
