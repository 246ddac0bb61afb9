/*
 * Defines the JSON shape of a logging record as data contracts: instrument and channel lists,
 * start and stop times, an interval, per-channel statistics and a list of timestamped channel
 * readings. DataContractJsonSerializer writes only members marked DataMember, under the given Name
 * and in the given Order. Properties without the attribute stay in memory for program use and
 * never appear in the JSON. Every numeric quantity is carried as a string, so its formatting is
 * decided by whatever code fills these objects.
 */
using System.Collections.Generic;
using System.Runtime.Serialization.Json;
using PluginContract;
using System.Runtime.Serialization;

namespace MonitoringLibrary.XAccess
{
    [DataContract]
    public class Logging : StandardContent
    {
        [DataMember(Name = "instruments", Order = 1)]
        public List<string> Instruments { get; set; }
        [DataMember(Name = "color", Order = 2)]
        public List<string> Color { get; set; }
        [DataMember(Name = "visibility", Order = 3)]
        public List<bool> ChannelVisibility { get; set; }
        [DataMember(Name = "channel_id_name", Order = 4)]
        public List<string> ChannelIdName { get; set; }
        /// <summary>
        /// ChannelName has no DataMember, so the JSON carries only ChannelIdName and
        /// ChannelDisplayName for each channel.
        /// </summary>
        public List<string> ChannelName { get; set; }
        [DataMember(Name = "channel_disp_name", Order = 5)]
        public List<string> ChannelDisplayName { get; set; }
        [DataMember(Name = "comment", Order = 6)]
        public List<string> Comment { get; set; }
        /// <summary>
        /// Start and Stop keep date and time as separate strings instead of a DateTime, so the
        /// serializer's own date format is never used.
        /// </summary>
        [DataMember(Name = "start", Order = 7)]
        public LDateTime Start { get; set; }
        [DataMember(Name = "stop", Order = 8)]
        public LDateTime Stop { get; set; }
        [DataMember(Name = "interval", Order = 9)]
        public LInterval Interval { get; set; }
        [DataMember(Name = "statistics", Order = 10)]
        public List<LStatistic> Statistics { get; set; }
        [DataMember(Name = "list", Order = 11)]
        public List<LList> ListList { get; set; }

        [DataContract]
        public class LDateTime
        {
            [DataMember(Name = "date", Order = 1)]
            public string Date { get; set; }
            [DataMember(Name = "time", Order = 2)]
            public string Time { get; set; }
        }

        /// <summary>
        /// Hours, minutes and seconds are separate strings, and nothing here checks their ranges or
        /// zero padding.
        /// </summary>
        [DataContract]
        public class LInterval
        {
            [DataMember(Name = "hh", Order = 1)]
            public string Hh { get; set; }
            [DataMember(Name = "mm", Order = 2)]
            public string Mm { get; set; }
            [DataMember(Name = "ss", Order = 3)]
            public string Ss { get; set; }
        }

        /// <summary>
        /// Each statistic holds a channel list, and each channel has an average plus a maximum and
        /// minimum that also carry date and time fields.
        /// </summary>
        [DataContract]
        public class LStatistic
        {
            [DataMember(Name = "channels", Order = 1)]
            public List<LSChannel> ChannelList { get; set; }

            [DataContract]
            public class LSChannel
            {
                [DataMember(Name = "ave", Order = 1)]
                public LAverage Ave { get; set; }
                [DataMember(Name = "max", Order = 2)]
                public LMaxMin Max { get; set; }
                [DataMember(Name = "min", Order = 3)]
                public LMaxMin Min { get; set; }

                [DataContract]
                public class LAverage
                {
                    [DataMember(Name = "value", Order = 1)]
                    public string Value { get; set; }
                    [DataMember(Name = "si", Order = 2)]
                    public string Si { get; set; }
                    [DataMember(Name = "unit", Order = 3)]
                    public string Unit { get; set; }
                }

                [DataContract]
                public class LMaxMin
                {
                    [DataMember(Name = "date", Order = 1)]
                    public string Date { get; set; }
                    [DataMember(Name = "time", Order = 2)]
                    public string Time { get; set; }
                    [DataMember(Name = "value", Order = 3)]
                    public string Value { get; set; }
                    /// <summary>
                    /// doubleValue has no DataMember, so it exists in memory only and is not
                    /// written next to Value.
                    /// </summary>
                    public string doubleValue { get; set; }
                    [DataMember(Name = "si", Order = 4)]
                    public string Si { get; set; }
                    [DataMember(Name = "unit", Order = 5)]
                    public string Unit { get; set; }
                }
            }
        }

        /// <summary>
        /// One timestamped row of readings; LoggingMedium fills Date, Time and ChannelList from a
        /// measurement event.
        /// </summary>
        [DataContract]
        public class LList
        {
            [DataMember(Name = "date", Order = 1)]
            public string Date { get; set; }
            [DataMember(Name = "time", Order = 2)]
            public string Time { get; set; }
            [DataMember(Name = "channels", Order = 3)]
            public List<LLChannel> ChannelList { get; set; }

            [DataContract]
            public class LLChannel
            {
                /// <summary>
                /// Model, Serial and the three name fields are in memory only; each serialized
                /// channel carries just exp, value, si and unit.
                /// </summary>
                public string Model { get; set; }
                public string Serial { get; set; }
                public string ChannelDisplayName { get; set; }
                public string ChannelName { get; set; }
                public string ChannelIdName { get; set; }
                [DataMember(Name = "exp", Order = 1)]
                public string Exp { get; set; }
                [DataMember(Name = "value", Order = 2)]
                public string Value { get; set; }
                [DataMember(Name = "si", Order = 3)]
                public string Si { get; set; }
                [DataMember(Name = "unit", Order = 4)]
                public string Unit { get; set; }
            }
        }
    }
}
