namespace PBatteryViewer
{
    /// <summary>
    /// 測定パラメータ
    /// </summary>
    public enum EDataParameter
    {
        /// <summary>
        /// 全測定値
        /// </summary>
        _All = 0,
        /// <summary>
        /// 抵抗
        /// </summary>
        _R,
        /// <summary>
        /// 電圧
        /// </summary>
        _V,
        /// <summary>
        /// 温度
        /// </summary>
        _T
    }
}
