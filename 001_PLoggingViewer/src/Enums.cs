/*
 * Defines the integer-backed selector values used for channel choice, data parameters, X and Y
 * axis display modes, displayed parameter combinations and trend X-axis modes; each enum starts at
 * zero and counts up by one.
 */
namespace PLoggingViewer
{
    // チャンネル番号
    public enum EChannelIndex
    {
        _CH1 = 0,
        _CH2 = 1,
        _CH3 = 2,
        _CH4 = 3,
        _CH5 = 4,
        _CH6 = 5,
        _CH7 = 6,
        _CH8 = 7,
        /// <summary>
        /// _All takes the value 8, directly after the eight single channels numbered 0 to 7, so it
        /// lies outside the per-channel range.
        /// </summary>
        _All = 8,
    }

    // データパラメータ
    public enum EDataParameter
    {
        _All = 0,
        _R = 1,
        _V = 2,
        _T = 3,
    }

    // X軸表示
    public enum EViewAxisX
    {
        _AUTO = 0,
        _C_5 = 1,
        _C_10 = 2,
        _C_50 = 3,
        _C_100 = 4,
    }

    // Y軸表示
    public enum EViewAxisY
    {
        _MAX_RANGE = 0,
        _AUTO = 1,
    }

    // 表示パラメータ
    public enum EViewParameter
    {
        _R = 0,
        _V = 1,
        _T = 2,
        _R_V = 3,
        _R_T = 4,
        _V_T = 5,
    }

    // トレンド表示のX軸
    public enum EViewTrendAxisX
    {
        _AUTO = 0,
        _HOUR = 1,
        _DAY = 2,
        _MONTH = 3,
        _YEAR = 4,
    }
}
