/*
 * Enumerations for port item kinds, after-LAN-update actions, special groups, list commands and
 * device-selection purposes. NextAction is a flag set, and the others are single choices.
 */
using System;

namespace MonitoringLibrary.XAccess
{
    /// <summary>
    /// 計測器ポートの項目の種類
    /// </summary>
    public enum PortItemType
    {
        /// <summary>
        /// These numbers match the port_item_type values in the default instrument-port settings
        /// JSON, which uses 0 to 3.
        /// </summary>
        Empty = 0,
        Auto = 1,
        Manual = 2,
        Nomal = 3,
        PortNumber = 4,
    }

    /// <summary>
    /// LANの更新後に行う処理
    /// </summary>
    [Flags]
    public enum NextAction
    {
        /// <summary>
        /// Because of [Flags], values combine. For example, FtpSettingCheck | CloseMainForm is 3.
        /// </summary>
        None = 0,
        FtpSettingCheck = 1,
        CloseMainForm = 2,
    }

    /// <summary>
    /// 特別なグループ
    /// </summary>
    public enum ESpecialGroup
    {
        Root,
        Uncategorized,
    }

    /// <summary>
    /// 一覧のコマンド
    /// </summary>
    public enum ECommand
    {
        Logging,
        Report,
    }

    /// <summary>
    /// 機器選択の用途
    /// </summary>
    public enum EDeviceSelectionType
    {
        Import,
        DeviceOperation,
        Maintenance,
        MeasurementLogging,
    }
}
