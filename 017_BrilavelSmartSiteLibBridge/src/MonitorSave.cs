using System.Drawing;

namespace Brilavel.SmartSite.LibBridge
{
    /// <summary>
    /// モニター表示要素の表示位置保存用クラス
    /// </summary>
    [System.Serializable()]
    public class MonitorSave
    {
        /// <summary>
        /// モニター表示要素の表示位置
        /// </summary>
        public Point Point;
        /// <summary>
        /// 現在のモニター表示要素のサイズ
        /// </summary>
        public int NowMonitorSize;
        public int OldMonitosize;
        /// <summary>
        /// 移動可能か
        /// </summary>
        public bool AllowMove;
        /// <summary>
        /// COMモジュールのComID
        /// </summary>
        public int ComID;
        /// <summary>
        /// モジュールのユニットID
        /// </summary>
        public int ModuleID;
        /// <summary>
        /// モジュールのモジュールタイプ
        /// </summary>
        public int ModuleType;
        /// <summary>
        /// 接続メンバー数上限(2を下回る場合は無視)
        /// </summary>
        public int MaxMemberIndex;
        /// <summary>
        /// モニター共通部分の表示設定識別用
        /// </summary>
        public System.Int64 InternalID;
        /// <summary>
        /// 正常時の色
        /// </summary>
        public int NormalColor;
        /// <summary>
        /// 警報時の色
        /// </summary>
        public int AlarmColor;
        /// <summary>
        /// 背景色
        /// </summary>
        public int BackgroundColor;
        /// <summary>
        /// ItemEnabled
        /// </summary>
        public int[] ItemEnabled;
        /// <summary>
        /// Item2332_Enabled
        /// </summary>
        public bool[] Item2332_Enabled;
    }
}
