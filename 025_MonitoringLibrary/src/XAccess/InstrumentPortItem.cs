/*
 * Holds one instrument port setting that is serialized through DataContract, plus the event data
 * for a LAN-FTP setting change. Setting InstrumentPortValue also rebuilds InstrumentPortDisplay:
 * null or empty gives empty text, "Manual" and "Auto" map to localized resource strings, and any
 * other value is shown unchanged. InstrumentPortDisplay is not a data member, so this setter is
 * the only place that derives it from the port value.
 */
using MonitoringLibrary.Properties;
using System;
using System.Runtime.Serialization;

namespace MonitoringLibrary.XAccess
{
    /// <summary>
    /// FTP保存時の装置のポート番号設定
    /// </summary>
    [DataContract]
    public class InstrumentPortItem
    {
        /// <summary>
        /// 装置のポート番号
        /// </summary>
        [DataMember(Name = "instrument_port", Order = 0)]
        public string InstrumentPortValue
        {
            get { return mInstrumentPortValue; }
            set
            {
                mInstrumentPortValue = value;
                // The null or empty test must come first, because calling Equals on a null value
                // would throw.
                if (string.IsNullOrEmpty(mInstrumentPortValue))
                {
                    InstrumentPortDisplay = string.Empty;
                }
                else if (mInstrumentPortValue.Equals("Manual"))
                {
                    InstrumentPortDisplay = Resources.Txt_Lan_ManualPort;
                }
                else if (mInstrumentPortValue.Equals("Auto"))
                {
                    InstrumentPortDisplay = Resources.Txt_Auto;
                }
                else if (int.TryParse(mInstrumentPortValue, out int outt))
                {
                    // Numeric text such as "21" is displayed as is, the same as the fallback
                    // branch for unrecognized text.
                    InstrumentPortDisplay = mInstrumentPortValue;
                }
                else
                {
                    InstrumentPortDisplay = mInstrumentPortValue;
                }
            }
        }

        /// <summary>
        /// 装置のポート番号
        /// </summary>
        private string mInstrumentPortValue = string.Empty;

        /// <summary>
        /// 装置のポート番号
        /// </summary>
        public string InstrumentPortDisplay { get; set; } = string.Empty;

        /// <summary>
        /// 有効・無効
        /// </summary>
        [DataMember(Name = "is_default_port", Order = 2)]
        public bool IsDefaultPort { get; set; } = true;

        /// <summary>
        /// ポートタイプ
        /// </summary>
        [DataMember(Name = "port_item_type", Order = 3)]
        public PortItemType PortItemType { get; set; }

        /// <summary>
        /// initialize this instance.
        /// </summary>
        /// <param name="instrumentPort">port no.</param>
        /// <param name="isDefaultPort">is use default port.</param>
        /// <param name="portItemType">default, custom, Ftps</param>
        public InstrumentPortItem(string instrumentPort, bool isDefaultPort, PortItemType portItemType)
        {
            // Assigning through the property rather than the field makes the constructor fill
            // InstrumentPortDisplay too.
            InstrumentPortValue = instrumentPort;
            IsDefaultPort = isDefaultPort;
            PortItemType = portItemType;
        }
    }

    /// <summary>
    /// LAN-FTPの設定変更イベント
    /// </summary>
    public class LanFtpSettingChageRequiredEventArgs : EventArgs
    {
        /// <summary>
        /// 対象装置uuid
        /// </summary>
        public System.Collections.Generic.List<string> Uuids { get; set; }

        /// <summary>
        /// 設定状態
        /// </summary>
        public bool IsOn { get; set; }

        /// <summary>
        /// 対象装置uuidと設定状態を指定し初期化
        /// </summary>
        public LanFtpSettingChageRequiredEventArgs(System.Collections.Generic.List<string> uuids, bool isOn)
        {
            // The caller's list is kept by reference, so later changes to it show through Uuids.
            Uuids = uuids;
            IsOn = isOn;
        }
    }
}
