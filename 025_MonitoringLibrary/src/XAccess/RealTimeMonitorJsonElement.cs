/*
 * Declares the data types for real-time logging. They are a data-contract class with default
 * settings for one monitor control, the JSON content RealTimeLogging_Data with nested date,
 * interval, statistic and list records, and an in-memory RealTimeLogging_DataEx whose channels
 * hold one value per field. A plain RealTimeLoggingInformation holds flags, times and intervals.
 * The Name and Order attributes fix the JSON key names and their output order, so renaming a C#
 * property leaves the content format unchanged. Members without DataMember are skipped by the
 * serializer and exist only in memory.
 */
using System;
using System.Drawing;

using PluginContract;
using System.Runtime.Serialization;
using System.Collections.Generic;

namespace MonitoringLibrary.XAccess
{
    #region 리얼타임로깅 컨트롤 Json
    /// <summary>
    /// Field initializers supply defaults only for instances made with new. The data-contract
    /// serializer does not run them when deserializing, so a member missing from the input stays at
    /// its type default (false, null or an empty Color), not the value below.
    /// </summary>
    [DataContract()]
    public class RealTimeMonitor_JsonSerializer
    {
        private bool m_UserControlVisible = true;
        [DataMember()]
        public bool UserControlVisible
        {
            get
            {
                return m_UserControlVisible;
            }
            set
            {
                m_UserControlVisible = value;
            }
        }

        private bool m_ChannelVisibility = false;
        [DataMember()]
        public bool ChannelVisibility
        {
            get
            {
                return m_ChannelVisibility;
            }
            set
            {
                m_ChannelVisibility = value;
            }
        }

        private Color m_GraphColor = Color.Red;
        [DataMember()]
        public Color GraphColor
        {
            get
            {
                return m_GraphColor;
            }
            set
            {
                m_GraphColor = value;
            }
        }

        private string m_ChannelName = "U1_Ins";
        [DataMember()]
        public string ChannelName
        {
            get
            {
                return m_ChannelName;
            }
            set
            {
                m_ChannelName = value;
            }
        }

        private string m_ChannelDisplayName = "U1_Ins(電圧実効値/瞬時値)";
        [DataMember()]
        public string ChannelDisplayName
        {
            get
            {
                return m_ChannelDisplayName;
            }
            set
            {
                m_ChannelDisplayName = value;
            }
        }

        private string m_MeasureUnit = "V";
        [DataMember()]
        public string MeasureUnit
        {
            get
            {
                return m_MeasureUnit;
            }
            set
            {
                m_MeasureUnit = value;
            }
        }
    }
    #endregion 리얼타임로깅 컨트롤 Json

    #region RT로깅 Json
    /// <summary>
    /// JSON content for a real-time logging result. Instruments, Color, ChannelVisibility,
    /// ChannelIdName, ChannelDisplayName and Comment are separate lists, and nothing in this class
    /// ties their lengths together.
    /// </summary>
    [System.Runtime.Serialization.DataContractAttribute()]
    public class RealTimeLogging_Data : StandardContent
    {
        [System.Runtime.Serialization.DataMemberAttribute(Name = "instruments", Order = 1)]
        public List<string> Instruments { get; set; }

        [System.Runtime.Serialization.DataMemberAttribute(Name = "color", Order = 2)]
        public List<string> Color { get; set; }

        [System.Runtime.Serialization.DataMemberAttribute(Name = "visibility", Order = 3)]
        public List<bool> ChannelVisibility { get; set; }

        [System.Runtime.Serialization.DataMemberAttribute(Name = "channel_id_name", Order = 4)]
        public List<string> ChannelIdName { get; set; }

        [System.Runtime.Serialization.DataMemberAttribute(Name = "channel_disp_name", Order = 5)]
        public List<string> ChannelDisplayName { get; set; }

        /// <summary>
        /// ChannelName has no DataMember attribute, so it is neither written to nor read from the
        /// JSON, and it stays null after deserialization until code sets it.
        /// </summary>
        public List<string> ChannelName { get; set; }

        [System.Runtime.Serialization.DataMemberAttribute(Name = "comment", Order = 6)]
        public List<string> Comment { get; set; }

        [System.Runtime.Serialization.DataMemberAttribute(Name = "start", Order = 7)]
        public LDateTime Start { get; set; }

        [System.Runtime.Serialization.DataMemberAttribute(Name = "stop", Order = 8)]
        public LDateTime Stop { get; set; }

        [System.Runtime.Serialization.DataMemberAttribute(Name = "interval", Order = 9)]
        public LInterval Interval { get; set; }

        [System.Runtime.Serialization.DataMemberAttribute(Name = "statistics", Order = 10)]
        public List<LStatistic> Statistics { get; set; }

        [System.Runtime.Serialization.DataMemberAttribute(Name = "list", Order = 11)]
        public List<LList> ListList { get; set; }


        /// <summary>
        /// Date and time are kept as separate strings exactly as stored; nothing here parses or
        /// checks them.
        /// </summary>
        [System.Runtime.Serialization.DataContractAttribute()]
        public class LDateTime
        {

            [System.Runtime.Serialization.DataMemberAttribute(Name ="date", Order = 1)]
            public string Date { get; set; }

            [System.Runtime.Serialization.DataMemberAttribute(Name = "time", Order = 2)]
            public string Time { get; set; }
        }

        /// <summary>
        /// The interval is split into hour, minute and second strings, for example hh 00, mm 01, ss
        /// 30 for a 90-second interval. Nothing here converts them to numbers.
        /// </summary>
        [System.Runtime.Serialization.DataContractAttribute()]
        public class LInterval
        {

            [System.Runtime.Serialization.DataMemberAttribute(Name = "hh", Order = 1)]
            public string Hh { get; set; }

            [System.Runtime.Serialization.DataMemberAttribute(Name = "mm", Order = 2)]
            public string Mm { get; set; }

            [System.Runtime.Serialization.DataMemberAttribute(Name = "ss", Order = 3)]
            public string Ss { get; set; }
        }

        /// <summary>
        /// Each statistic entry holds a list of per-channel records, and each record has an average
        /// plus maximum and minimum readings.
        /// </summary>
        [System.Runtime.Serialization.DataContractAttribute()]
        public class LStatistic
        {
            [System.Runtime.Serialization.DataMemberAttribute(Name = "channels", Order = 1)]
            public List<LSChannel> ChannelList { get; set; }

            [System.Runtime.Serialization.DataContractAttribute()]
            public class LSChannel
            {

                [System.Runtime.Serialization.DataMemberAttribute(Name = "ave", Order = 1)]
                public LAverage Ave { get; set; }

                [System.Runtime.Serialization.DataMemberAttribute(Name = "max", Order = 2)]
                public LMaxMin Max { get; set; }

                [System.Runtime.Serialization.DataMemberAttribute(Name = "min", Order = 3)]
                public LMaxMin Min { get; set; }

                /// <summary>
                /// Value, Si and Unit stay strings. DataNum is skipped by the serializer, so it
                /// reads 0 after loading until code assigns it.
                /// </summary>
                [System.Runtime.Serialization.DataContractAttribute()]
                public class LAverage
                {

                    [System.Runtime.Serialization.DataMemberAttribute(Name = "value", Order = 1)]
                    public string Value { get; set; }

                    [System.Runtime.Serialization.DataMemberAttribute(Name = "si", Order = 2)]
                    public string Si { get; set; }

                    [System.Runtime.Serialization.DataMemberAttribute(Name = "unit", Order = 3)]
                    public string Unit { get; set; }

                    // 콘텐츠에는 저장이 안되고, plot에 출력할 부분에만 
                    public int DataNum { get; set; }
                }

                /// <summary>
                /// Maximum and minimum readings carry their own date and time strings with the
                /// value. doubleValue is stored under the key doublevalue and is still a string, so
                /// numeric use needs parsing.
                /// </summary>
                [System.Runtime.Serialization.DataContractAttribute()]
                public class LMaxMin
                {

                    [System.Runtime.Serialization.DataMemberAttribute(Name = "date", Order = 1)]
                    public string Date { get; set; }

                    [System.Runtime.Serialization.DataMemberAttribute(Name = "time", Order = 2)]
                    public string Time { get; set; }

                    [System.Runtime.Serialization.DataMemberAttribute(Name = "value", Order = 3)]
                    public string Value { get; set; }

                    [System.Runtime.Serialization.DataMemberAttribute(Name = "doublevalue", Order = 4)]
                    public string doubleValue { get; set; }

                    [System.Runtime.Serialization.DataMemberAttribute(Name = "si", Order = 5)]
                    public string Si { get; set; }

                    [System.Runtime.Serialization.DataMemberAttribute(Name = "unit", Order = 6)]
                    public string Unit { get; set; }

                    // 콘텐츠에는 저장이 안되고, 인스턴스 생성 후  plot에 출력할 부분에만 
                    public int DataNum { get; set; }
                }
            }
        }

        /// <summary>
        /// One record per date and time pair with a list of per-channel readings. Exp, Value, Si
        /// and Unit are all kept as strings.
        /// </summary>
        [System.Runtime.Serialization.DataContractAttribute()]
        public class LList
        {

            [System.Runtime.Serialization.DataMemberAttribute(Name = "date", Order = 1)]
            public string Date { get; set; }

            [System.Runtime.Serialization.DataMemberAttribute(Name = "time", Order = 2)]
            public string Time { get; set; }

            [System.Runtime.Serialization.DataMemberAttribute(Name = "channels", Order = 3)]
            public List<LLChannel> ChannelList { get; set; }
           
            [System.Runtime.Serialization.DataContractAttribute()]
            public class LLChannel
            {

                [System.Runtime.Serialization.DataMemberAttribute(Name = "exp", Order = 1)]
                public string Exp { get; set; }

                [System.Runtime.Serialization.DataMemberAttribute(Name = "value", Order = 2)]
                public string Value { get; set; }

                [System.Runtime.Serialization.DataMemberAttribute(Name = "si", Order = 3)]
                public string Si { get; set; }

                [System.Runtime.Serialization.DataMemberAttribute(Name = "unit", Order = 4)]
                public string Unit { get; set; }
            }
        }
    }
    #endregion RT로깅 콘텐츠 Json

    #region RT로깅 DataEX
    /// <summary>
    /// In-memory form of a logging result. Start, Stop and Interval reuse the JSON nested types,
    /// while channel data lives in LChannel objects with one value per field where
    /// RealTimeLogging_Data holds lists.
    /// </summary>
    [Serializable()]
    public class RealTimeLogging_DataEx
    {
        public RealTimeLogging_Data.LDateTime Start { get; set; }
        public RealTimeLogging_Data.LDateTime Stop { get; set; }
        public RealTimeLogging_Data.LInterval Interval { get; set; }
        public List<LChannel> Channels { get; set; }

        /// <summary>
        /// RT로깅 채널정보
        /// </summary>
        [Serializable()]
        public class LChannel
        {
            // 리얼 타임 모니터 툴용
            public bool ChannelVisibility { get; set; }
            public string Unit { get; set; }
            /// <summary>
            /// No range checks apply here. Statistic reuses the JSON per-channel statistic type,
            /// and ListMeas holds LMChannel records.
            /// </summary>
            public int Index { get; set; }

            // 결과 2016.09.15
            public string Instrument { get; set; }
            public string Comment { get; set; }
            public string ChannelIdName { get; set; }
            public string ChannelDisplayName { get; set; }

            public string ChannelName { get; set; }
            public string Color { get; set; }

            public RealTimeLogging_Data.LStatistic.LSChannel Statistic { get; set; }
            public List<LMChannel> ListMeas { get; set; }
        }

        /// <summary>
        /// 측정치 채널 정보
        /// </summary>
        [Serializable()]
        public class LMChannel
        {
            /// <summary>
            /// CH_Index is an int while Index is a long, so a measurement index can exceed the int
            /// range. Datetime and DoubleValue hold typed values next to the string fields, and
            /// nothing here keeps the two in step.
            /// </summary>
            public int CH_Index { get; set; }
            public long Index { get; set; }
            public string Date { get; set; }
            public string Time { get; set; }

            // 이 부분을 계산하는건 시간이 많이 걸림
            public DateTime Datetime { get; set; }

            public string Exp { get; set; }
            public string Value { get; set; }

            public double DoubleValue { get; set; }
            
            public string Si { get; set; }
            public string Unit { get; set; }
        }
    }

    #endregion RT로깅 DataEX

    #region 실시간 로깅 전체 정보

    /// <summary>
    /// Plain settings object, not a data contract. Until assigned, the DateTime members are
    /// DateTime.MinValue, the TimeSpan members are TimeSpan.Zero and the bools are false.
    /// </summary>
    public class RealTimeLoggingInformation
    {
        /// <summary>
        /// 실시간 로깅을 처음 사용하는지, 변경해야 하는 상황인지
        /// </summary>
        public bool IsInitialize { get; set; }

        /// <summary>
        /// 인터벌
        /// </summary>
        public TimeSpan Interval { get; set; }
        
        public bool IsLoggingTypeContinuous { get; set; }

        /// <summary>
        /// 시작
        /// </summary>
        public DateTime Start { get; set; }

        /// <summary>
        /// 종료
        /// </summary>
        public DateTime Stop { get; set; }

        /// <summary>
        /// 평균값을 구하는데 걸린 시간
        /// </summary>
        public TimeSpan RemainTime { get; set; }
    }
    #endregion 실시간 로깅 전체 정보
}
