namespace PBatteryViewer
{
    /// <summary>
    /// 表示パラメータ
    /// </summary>
    public enum EViewParameter
    {
        /// <summary>
        /// 抵抗
        /// </summary>
        _R = 0,
        /// <summary>
        /// 電圧
        /// </summary>
        _V,
        /// <summary>
        /// 温度
        /// </summary>
        _T,
        /// <summary>
        /// 抵抗・電圧
        /// </summary>
        _R_V,
        /// <summary>
        /// 抵抗・温度
        /// </summary>
        _R_T,
        /// <summary>
        /// 電圧・温度
        /// </summary>
        _V_T,
    }
}
