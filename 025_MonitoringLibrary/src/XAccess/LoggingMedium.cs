/*
 * Turns one measurement-completed event into a Logging.LList row and passes the event's
 * measurement time and the given time resolution to TriggerDataBase. The row's date and time come
 * from the event's MeasurementTime. Each entry of the event's Qmeas collection becomes a channel
 * only if it has a sensor dictionary with model, serial and ch, plus string value, exp, unit and
 * si. Any other entry is dropped without notice.
 */
using System;
using System.Collections.Generic;
using BRILAVEL.GENNECT.Communication;
using BRILAVEL.GENNECT.One.Common.Utilities;

namespace MonitoringLibrary.XAccess
{
    public class LoggingMedium : TriggerDataBase
    {
        /// <summary>
        /// ロギングのメディアを取得/設定するプロパティ
        /// </summary>
        public Logging.LList LoggingMediumData { get; private set; }

        /** コンストラクタ */
        public LoggingMedium(CommonUtility.TimeResolutionAbs timeResolution,
                        QmeasCompletedEventArgs qmeasArgs)
            : base(qmeasArgs.MeasurementTime, timeResolution)
        {
            // Built once here, and the private setter keeps it fixed after construction. It is
            // null when the event has no Qmeas collection.
            LoggingMediumData = GetLoggingMedium(qmeasArgs);
        }

        /// <summary>
        /// ロギングのメディアを取得
        /// </summary>
        /// <param name="qmeasArgs">フェッチイベント情報</param>
        /// <returns>ロギングのメディア</returns>
        static private Logging.LList GetLoggingMedium(QmeasCompletedEventArgs qmeasArgs)
        {
            if (qmeasArgs == null) { return null; }
            DateTime dt = qmeasArgs.MeasurementTime;
            var qmeasList = qmeasArgs.Qmeas;
            if (qmeasList == null) return null;
            Logging.LList list = new Logging.LList();

            // yyyy-MM-dd gives a zero-padded four-digit year, month and day. HH is the 24-hour
            // clock, so 3 PM is written as 15.
            list.Date = dt.ToString("yyyy-MM-dd");
            list.Time = dt.ToString("HH:mm:ss"); //time: '時:分:秒'
            // ChannelList is created even when no entry qualifies, so the result can be a row with
            // zero channels rather than null.
            list.ChannelList = new List<Logging.LList.LLChannel>();

            foreach (var qmeasValue in qmeasList)
            {
                Logging.LList.LLChannel channel = new Logging.LList.LLChannel();
                // datetime must be present but is never read; the row's time comes from
                // MeasurementTime instead.
                if (qmeasValue.ContainsKey("sensor") &&
                    qmeasValue.ContainsKey("datetime") && qmeasValue.ContainsKey("value") &&
                    qmeasValue.ContainsKey("exp") && qmeasValue.ContainsKey("unit") &&
                    qmeasValue.ContainsKey("si"))
                {
                    var sensor = qmeasValue["sensor"] as Dictionary<string, string>;
                    var value = qmeasValue["value"] as string;
                    var exp = qmeasValue["exp"] as string;
                    var unit = qmeasValue["unit"] as string;
                    var si = qmeasValue["si"] as string;
                    // The as casts give null for values of the wrong type, and any null skips the
                    // entry.
                    if (sensor == null || value == null || exp == null ||
                        unit == null || si == null) continue;

                    if (sensor.ContainsKey("model") && sensor.ContainsKey("serial") &&
                        sensor.ContainsKey("ch")
                       )
                    {
                        string model = sensor["model"];
                        string serial = sensor["serial"];
                        string ch = sensor["ch"];
                    
                        channel.Model = model;
                        channel.Serial = serial;
                        channel.ChannelName = ch;
                        channel.ChannelDisplayName = ch;
                        // ChannelIdName joins the three sensor fields with #, so model M1, serial
                        // S2 and ch 3 give M1#S2#3. ChannelName and ChannelDisplayName both get
                        // the bare ch.
                        channel.ChannelIdName = String.Format("{0}#{1}#{2}",
                            model, serial, ch);
                        channel.Value = value;
                        channel.Exp = exp;
                        channel.Unit = unit;
                        channel.Si = si;
                        list.ChannelList.Add(channel);
                    }
                }
            }

            return list;
        }
    }
}
