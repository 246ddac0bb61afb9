namespace PBatteryViewer
{
    /// <summary>
    /// Y軸表示パラメータ
    /// </summary>
    public enum EViewAxisY
    {
        /// <summary>
        /// 最大値レンジに合わせる
        /// </summary>
        _MAX_RANGE = 0,
        /// <summary>
        /// 0デフォルト表示
        /// </summary>
        _AUTO,
    }
}
