namespace PBatteryViewer
{
    /// <summary>
    /// トレンドX軸表示パラメータ
    /// </summary>
    public enum EViewTrendAxisX
    {
        /// <summary>
        /// 自動
        /// </summary>
        _AUTO = 0,
        /// <summary>
        /// 時
        /// </summary>
        _HOUR,
        /// <summary>
        /// 日
        /// </summary>
        _DAY,
        /// <summary>
        /// 月
        /// </summary>
        _MONTH,
        /// <summary>
        /// 年
        /// </summary>
        _YEAR,
    }
}
