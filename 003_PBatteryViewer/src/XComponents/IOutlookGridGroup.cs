using System;
using System.Windows.Forms;
namespace PBatteryViewer.XComponents
{
    /// <summary>
    /// OutlookGridのグループ行
    /// </summary>
    public interface IOutlookGridGroup : IComparable, ICloneable
    {
        /// <summary>
        /// 表示テキスト
        /// </summary>
        string Text { get; set; }
        
        /// <summary>
        /// 値
        /// </summary>
        Object Value { get; set; }

        /// <summary>
        /// 展開状態
        /// </summary>
        bool Collapsed { get; set; }

        /// <summary>
        /// グループ対象クラス
        /// </summary>
        DataGridViewColumn Column { get; set; }

        /// <summary>
        /// グループ化された件数
        /// </summary>
        int ItemCount { get; set; } 
        /// <summary>
        /// 表示値
        /// </summary>
        string DispValue { get; set; }

        /// <summary>
        /// グループ行H
        /// </summary>
        int Height { get; set; }
    }
}
