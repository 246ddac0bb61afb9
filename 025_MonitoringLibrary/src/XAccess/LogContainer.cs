/*
 * Defines the data-contract shape of a usage log. LogContainer wraps a single LogBody under the
 * "log" element. LogBody carries the application version, a timestamp and three lists: devices,
 * data counts and operation counts. The constructor fills in the version and time and leaves the
 * lists empty for callers to append to before the object is serialized. The Order values on each
 * DataMember fix the order in which the serializer writes the elements, and all counts are kept as
 * strings.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace BRILAVEL.GENNECT.One.Common.Model.Log
{
    /// <summary>
    /// 使用状況ログ(アプリケーションのバージョン、接続した機器、データ件数、操作回数)
    /// </summary>
    [DataContract]
    public class LogContainer
    {
        [DataMember(Name = "log")]
        public LogBody Log { get; set; }

        public LogContainer(string appVersion)
        {
            // The date is local time from DateTime.Now with no offset, written as year-month-day
            // and 24-hour hours:minutes:seconds. The lists start empty rather than null, so
            // callers can Add to them straight away.
            Log = new LogBody
            {
                AppVersion = appVersion,
                Date = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss"),
                LogDevices = new List<LogDevice>(),
                LogDataSummary = new List<LogData>(),
                LogOperationSummary = new List<LogOperation>(),
            };
        }
    }

    [DataContract]
    public class LogBody
    {
        [DataMember(Name = "app_version", Order = 1)]
        public string AppVersion { get; set; }
        [DataMember(Name = "date", Order = 2)]
        public string Date { get; set; }
        [DataMember(Name = "devices", Order = 3)]
        public List<LogDevice> LogDevices { get; set; }
        [DataMember(Name = "data_summary", Order = 4)]
        public List<LogData> LogDataSummary { get; set; }
        [DataMember(Name = "operation_summary", Order = 5)]
        public List<LogOperation> LogOperationSummary { get; set; }
    }

    [DataContract]
    public class LogDevice
    {
        [DataMember(Name = "model", Order = 1)]
        public string Model { get; set; }
        [DataMember(Name = "address", Order = 2)]
        public string Address { get; set; }
        [DataMember(Name = "maker", Order = 3)]
        public string Maker { get; set; }
        [DataMember(Name = "instrument", Order = 4)]
        public string Instrument { get; set; }
        [DataMember(Name = "type", Order = 5)]
        public string Type { get; set; }
        [DataMember(Name = "serial", Order = 6)]
        public string Serial { get; set; }
        [DataMember(Name = "version", Order = 7)]
        public string Version { get; set; }
    }

    [DataContract]
    public class LogData
    {
        [DataMember(Name = "type", Order = 1)]
        public string Type { get; set; }
        /// <summary>
        /// Count is a string, so callers convert the number before storing it here; LogOperation
        /// below has the same two-field shape.
        /// </summary>
        [DataMember(Name = "count", Order = 2)]
        public string Count { get; set; }
    }

    [DataContract]
    public class LogOperation
    {
        [DataMember(Name = "type", Order = 1)]
        public string Type { get; set; }
        [DataMember(Name = "count", Order = 2)]
        public string Count { get; set; }
    }
}
