namespace PBatteryViewer
{
    /// <summary>
    /// X軸表示パラメータ
    /// </summary>
    public enum EViewAxisX
    {
        /// <summary>
        /// 自動
        /// </summary>
        _AUTO = 0,
        /// <summary>
        /// 5回
        /// </summary>
        _C_5,
        /// <summary>
        /// 10回
        /// </summary>
        _C_10,
        /// <summary>
        /// 50回
        /// </summary>
        _C_50,
        /// <summary>
        /// 100回
        /// </summary>
        _C_100,
    }
}
