/*
 * Defines the serialized shape of a logging record, a per-channel form of the same data, and an
 * extension that splits a sequence of record dictionaries into runs that join end to end. In the
 * record, per-channel values sit in separate lists, and the statistics and listed measurements are
 * nested types. The DataMember Name and Order attributes fix the serialized field names and their
 * sequence. Properties without DataMember are ignored by the data contract serializer.
 * GroupConsecutive walks its input once, and its local iterator shares a flag with the outer loop,
 * so each run starts at the element that ended the previous one.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;
using System.Collections;
using System.Linq;

namespace PLogging
{
    [DataContract]
    public class Logging : PluginContract.StandardContent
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
        /// Has no DataMember, so the serializer neither writes nor reads it, and it stays null
        /// after deserialization unless code sets it.
        /// </summary>
        public List<string> ChannelName { get; set; }
        [DataMember(Name = "channel_disp_name", Order = 5)]
        public List<string> ChannelDisplayName { get; set; }

        [DataMember(Name = "comment", Order = 6)]
        public List<string> Comment { get; set; }

        [DataMember(Name = "start", Order = 7)]
        public LDateTime Start { get; set; }

        [DataMember(Name = "stop", Order = 8)]
        public LDateTime Stop { get; set; }

        /// <summary>
        /// Hours, minutes and seconds are held as strings, and these classes do no conversion to
        /// the TimeSpan that IsConcatenable reads under the "interval" key.
        /// </summary>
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
                    /// Has no DataMember, so it is skipped on serialization and stays null after
                    /// deserialization unless code sets it.
                    /// </summary>
                    public string doubleValue { get; set; }
                    [DataMember(Name = "si", Order = 4)]
                    public string Si { get; set; }
                    [DataMember(Name = "unit", Order = 5)]
                    public string Unit { get; set; }
                }
            }
        }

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

    /// <summary>
    /// Holds a record regrouped per channel instead of as the parallel lists of Logging, and it
    /// reuses the Logging nested types for Start, Stop, Interval and Statistic.
    /// </summary>
    public class LoggingEx
    {
        public Logging.LDateTime Start { get; set; }
        public Logging.LDateTime Stop { get; set; }
        public Logging.LInterval Interval { get; set; }
        public List<LChannel> Channels { get; set; }
        public class LChannel
        {
            public bool IsVisible { get; set; }
            public string Unit { get; set; }
            public int Index { get; set; }
            public string Instrument { get; set; }
            public string Comment { get; set; }
            public string ChannelIdName { get; set; }
            public string ChannelDisplayName { get; set; }
            public string Color { get; set; }

            public Logging.LStatistic.LSChannel Statistic { get; set; }
            public List<LMChannel> ListMeas { get; set; }

            public LChannel() { }
            /// <summary>
            /// The copy constructor copies the value members. Statistic and ListMeas are copied
            /// only as references, so the copy and its source share the same statistic object and
            /// measurement list, and a change made through one is seen by the other.
            /// </summary>
            public LChannel(LChannel source)
            {
                this.IsVisible = source.IsVisible;
                this.Unit = source.Unit;
                this.Index = source.Index;
                this.Instrument = source.Instrument;
                this.Comment = source.Comment;
                this.ChannelIdName= source.ChannelIdName;
                this.ChannelDisplayName = source.ChannelDisplayName;
                this.Color = source.Color;
                this.Statistic = source.Statistic;
                this.ListMeas = source.ListMeas;
            }
        }
        public class LMChannel
        {
            //List<int>のindex→所属チャンネル／Measurement Channel
            public int CH_Index { get; set; }
            //List<int>のindex→記録番号
            public long Index { get; set; }
            public string Date { get; set; }
            public string Time { get; set; }
            /// <summary>
            /// Datetime and DoubleValue sit beside the string Date, Time and Value, and nothing in
            /// this class keeps each pair in step.
            /// </summary>
            public DateTime Datetime { get; set; }
            public string Exp { get; set; }
            public string Value { get; set; }
            public double DoubleValue { get; set; }
            public string Si { get; set; }
            public string Unit { get; set; }
        }

    }

    /// <summary>
    /// ロギングデータ用のエクスポート用拡張メソッド
    /// </summary>
    public static class LoggingExporterExtension
    {
        //リストが連続しているものを利用するための拡張メソッド
        //シンプルにリストを取得するのみのメソッド
        public static IEnumerable<IEnumerable<Dictionary<string, object>>> GroupConsecutive(this IEnumerable<Dictionary<string, object>> src)
        {
            // The local iterator sets more through its MoveNext calls, and the do-while condition
            // reads it; it is the only state the two share.
            bool more = false;
            IEnumerator<Dictionary<string, object>> srcEnumerator = src.GetEnumerator();
            // An empty source yields no groups. Otherwise the enumerator is left on the first
            // element, which the local iterator reads through Current.
            if (srcEnumerator.MoveNext())
            {
                List<Dictionary<string, object>> res;
                do
                {
                    // ToList must run the inner iterator to its end before the loop tests more.
                    // When the inner loop stops on an element that does not join, Current already
                    // holds that element, so it becomes the first element of the next group.
                    res = GroupConsecutiveInternal(srcEnumerator).ToList();
                    yield return res;
                }
                while (more);
            }
            yield break;

            //戻り値用、およびcsi格納用の連続したリストを取得する
            IEnumerable<Dictionary<String, Object>> GroupConsecutiveInternal(IEnumerator<Dictionary<String, Object>> csi)
            {
                Dictionary<String, Object> elementUpdate;
                Dictionary<String, Object> element;
                element = elementUpdate = csi.Current;
                yield return element;
                // Each new element is compared with the one just yielded, not with the first
                // element of the group. For example, with records A, B and C where B joins A and C
                // joins B, the result is one group [A, B, C]. If C does not join B, C starts a
                // second group and more stays true.
                while ((more = csi.MoveNext()) && IsConcatenable(csi.Current, elementUpdate))
                {
                    element = elementUpdate = csi.Current;
                    yield return element;
                }
                yield break;
            }
        }
        //逐次チェックしてリストの連続性を確認するメソッド
        private static bool IsConcatenable(Dictionary<String, Object> myCsv, Dictionary<String, Object> hisCsv)
        {
            // These are direct casts, so a missing key throws KeyNotFoundException and a value of
            // another type throws InvalidCastException. Every dictionary therefore needs a
            // TimeSpan "interval" and DateTime "start" and "stop" entries.
            TimeSpan myInterval = (TimeSpan)myCsv["interval"];
            TimeSpan hisInterval = (TimeSpan)hisCsv["interval"];
            if (!myInterval.Equals(hisInterval)) return false;
            // The as casts turn a channels value of any other type into null, which is treated as
            // not joinable instead of throwing.
            List<string> myChannel = myCsv["channels"] as List<string>;
            List<string> hisChannel = hisCsv["channels"] as List<string>;
            if (myChannel == null || hisChannel == null) return false;
            if (!IsMatch(myChannel, hisChannel)) return false;
            DateTime myStarttime = (DateTime)myCsv["start"];
            DateTime myStoptime = (DateTime)myCsv["stop"];
            DateTime hisStarttime = (DateTime)hisCsv["start"];
            DateTime hisStoptime = (DateTime)hisCsv["stop"];
            // A join works in either direction: one record must start exactly one interval after
            // the other stops. For example, a stop of 10:59:00 with an interval of 00:01:00 gives
            // 11:00:00, so a start of 11:00:00 joins and a start of 11:00:01 does not.
            // DateTime.Equals compares ticks only and ignores Kind.
            if (!myStarttime.Equals(hisStoptime + hisInterval) && !hisStarttime.Equals(myStoptime + myInterval)) return false;

            return true;
        }
        //リストの値が等しいかどうかを比較するメソッド
        private static bool IsMatch(List<string> l1, List<string> l2)
        {
            // The lists must have the same count and equal strings at each index, so the same
            // channels in a different order do not match. String.Equals compares ordinally and is
            // case-sensitive.
            if (l1 == null || l2 == null) return false;
            if (l1.Count != l2.Count) return false;
            bool retval = true;
            for (int i = 0; i < l1.Count; i++)
            {
                // The loop stops at the first position that differs, and two empty lists compare
                // as equal.
                if (!l1[i].Equals(l2[i]))
                {
                    retval = false;
                    break;
                }
            }
            return retval;
        }
    }
}
