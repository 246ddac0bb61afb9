/*
 * Turns a dropped logging JSON file into the per-channel form the viewer plots, plus small helpers
 * for redraw suspension, intervals, colours and names. GetLoggingContent picks one file and
 * deserializes it into Logging. GetLoggingEx then sizes the channel list and fills each channel
 * through GetChannelVisibility, GetInstrument, GetChannelColor and GetChannelName. It also copies
 * every record's value for that channel while tracking the channel's maximum and minimum.
 * GetDataCount and GetIntervalMs read the resulting LoggingEx, and BeginControlUpdate and
 * EndControlUpdate are meant to be called as a pair around bulk control changes.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text;
using System.Windows.Forms;

using BRILAVEL.GENNECT.One.Common.Utilities;
using BRILAVEL.GENNECT.One.Common.Utilities.Serializer;
using PLogging;
using OxyPlot;
using System.Globalization;
using System.IO;
using PLoggingViewer.XAccess;
using PLogging.Helper;

namespace PLoggingViewer.XHelper
{
	public static class RealTimeLoggingHelper
	{
        // WM_SETREDRAW message
        private static int WM_SETREDRAW = 0x000B;

        /// <summary>
        /// A direct Win32 call is used because WM_SETREDRAW has no managed equivalent in Windows
        /// Forms.
        /// </summary>
        [DllImport("user32.dll")]
        public static extern IntPtr SendMessage(HandleRef hWnd, int msg, IntPtr wParam, IntPtr lParam);

        /// <summary>
        /// コントロールの表示をいったん保留する
        /// </summary>
        /// <remarks>
        /// EndControlUpdate()メソッドが呼ばれるまで再描画処理が保留することでちらつきを防ぐ。
        /// </remarks>
        public static void BeginControlUpdate(Control control)
        {
            // wParam 0 turns redrawing off. Reading control.Handle creates the window handle if it
            // does not exist yet.
            SendMessage(new HandleRef(control, control.Handle),
                WM_SETREDRAW, IntPtr.Zero, IntPtr.Zero);
        }


        /// <summary>
        /// コントロールの表示保留を解除する
        /// </summary>
        public static void EndControlUpdate(Control control)
        {
            // wParam 1 turns redrawing back on. Without the matching EndControlUpdate call, the
            // control stays frozen.
            SendMessage(new HandleRef(control, control.Handle),
                WM_SETREDRAW, new IntPtr(1), IntPtr.Zero);

            // Re-enabling redraw does not repaint by itself, so the control is invalidated to show
            // the changes made while drawing was suspended.
            control.Invalidate();
        }

        /// <summary>
        /// DnDのファイル群からロギングの内容を取得する。
        /// </summary>
        /// <param name="candidateFiles"></param>
        /// <param name="logging"></param>
        /// <returns></returns>
        public static bool GetLoggingContent(List<string> candidateFiles, out Logging logging)
        {
            bool ret = false;
            logging = null;

            // Only existing files are kept whose extension is exactly ".json" and whose file name
            // contains "logging". Both comparisons are case-sensitive, so "LOGGING.JSON" is
            // rejected.
            List<string> listFiles = candidateFiles.Where<string>(f => File.Exists(f) && Path.GetExtension(f).Equals(".json") && Path.GetFileName(f).Contains("logging")).ToList<string>();

            if (listFiles.Count == 0) return ret;
            // Existence is checked a second time because the file can disappear between the filter
            // and this point.
            if (File.Exists(listFiles[0]) == false) return ret;

            // Returns false when the file cannot be opened, leaving logging null.
            if (false == CommonUtility.IsFileAccessible(listFiles[0])) return ret;

            // ファイル内容をそのまま戻す（タブがあった場合でも、最初の1タブのファイルを採用する。
            // 2タブ以上でのDnDは原理的に出来ない。
            try
            {
                using (StreamReader reader = new StreamReader(listFiles[0], System.Text.Encoding.UTF8))
                {
                    string json_content = reader.ReadToEnd();
                    // Any read or parse failure lands in the catch below, which returns false. In
                    // that case logging stays null because the assignment never completed.
                    logging = JsonSerializer.Deserialize<Logging>(json_content);
                }
            }
            catch
            {
                return ret;
            }

            ret = true;

            return ret;
        }

        /// <summary>
        /// Logging情報から、ビューワで必要となる情報に変換する。
        /// </summary>
        /// <param name="logging"></param>
        /// <param name="logging_ex"></param>
        /// <returns></returns>
        ///  
        public static bool GetLoggingEx(Logging logging, out LoggingEx logging_ex, out InstrumentChannelItems instrumentChannelItems, out Dictionary<int, bool> indexChannelVisibility, out Dictionary<int, String> indexChannelName)
        {
            bool ret = false;

            // Every out value is created before the null check, so callers get non-null containers
            // even when false is returned.
            logging_ex = new LoggingEx();
            instrumentChannelItems = new InstrumentChannelItems(logging);
            indexChannelVisibility = new Dictionary<int, bool>();
            indexChannelName = new Dictionary<int, string>();

            if (logging == null) return ret;

            logging_ex.Start = logging.Start;
            logging_ex.Stop = logging.Stop;
            logging_ex.Interval = logging.Interval;

            // Channelを作成する。
            logging_ex.Channels = new List<LoggingEx.LChannel>();

            // The channel count is the largest of four list lengths. For example, 4 colours, 2
            // instruments, no comments and 3 statistic channels give 4 channels. ChannelVisibility
            // and ChannelName do not affect the count.
            int chMax = 0;

            int chColor = 0;
            int chInstrument = 0;
            int chComment = 0;
            int chStatistics = 0;

            Dictionary<int, String> dicSIList = new Dictionary<int, String>();

            if (logging.Color != null)
            {
                chColor = logging.Color.Count;
            }

            if (logging.Instruments != null)
            {
                chInstrument = logging.Instruments.Count;
            }

            if (logging.Comment != null)
            {
                chComment = logging.Comment.Count;
            }

            // Only the first statistics entry is read, both for units here and for per-channel
            // statistics further down.
            if (logging.Statistics != null && logging.Statistics.Any())
            {
                if (logging.Statistics[0].ChannelList != null)
                {
                    chStatistics = logging.Statistics[0].ChannelList.Count;

                    for (int i = 0; i < chStatistics; i++)
                    {
                        Logging.LStatistic.LSChannel.LAverage aveSI = logging.Statistics[0].ChannelList[i] == null ? null : logging.Statistics[0].ChannelList[i].Ave;
                        // The unit string is the Si prefix joined with the unit, and it becomes ""
                        // when the channel or its Ave is missing.
                        dicSIList[i] = string.Format("{0}{1}", aveSI == null ? "" : aveSI.Si, aveSI == null ? "" : aveSI.Unit);
                    }
                }
            }

            // When all four lists are null or empty, chMax is 0, no channels are built, and true
            // is still returned.
            chMax = Max(new int[] { chColor, chInstrument, chComment, chStatistics });

            for (int ch = 0; ch < chMax; ch++)
            {
                LoggingEx.LChannel ch_item = new LoggingEx.LChannel();

                // This value is overwritten in the next loop by GetChannelVisibility.
                ch_item.IsVisible = true;

                logging_ex.Channels.Add(ch_item);
            }

            for (int ch = 0; ch < chMax; ch++)
            {
                logging_ex.Channels[ch].Index = ch;
                logging_ex.Channels[ch].IsVisible = RealTimeLoggingHelper.GetChannelVisibility(logging, ch, chMax);
                logging_ex.Channels[ch].Instrument = RealTimeLoggingHelper.GetInstrument(logging, ch, chMax);
                logging_ex.Channels[ch].Color = RealTimeLoggingHelper.GetChannelColor(logging, ch, chMax);
                logging_ex.Channels[ch].ChannelDisplayName = RealTimeLoggingHelper.GetChannelName(logging, ch, chMax);
                // Comment receives the channel name, not the raw Comment entry.
                logging_ex.Channels[ch].Comment = RealTimeLoggingHelper.GetChannelName(logging, ch, chMax);
                // The id has the form "instrument#name", for example "DMM1#Temp", or "#Temp" when
                // no instrument is known.
                logging_ex.Channels[ch].ChannelIdName = string.Format("{0}#{1}", GetInstrument(logging, ch, chMax), GetChannelName(logging, ch, chMax));
                // A missing or null statistic is replaced by one with empty Ave, Max and Min
                // objects, so the Max and Min writes at the end of this loop have an object to
                // set.
                logging_ex.Channels[ch].Statistic = (ch < chStatistics ? logging.Statistics[0].ChannelList[ch] : null) ?? new Logging.LStatistic.LSChannel() { Ave = new Logging.LStatistic.LSChannel.LAverage(), Max = new Logging.LStatistic.LSChannel.LMaxMin(), Min = new Logging.LStatistic.LSChannel.LMaxMin() };
                logging_ex.Channels[ch].Unit = dicSIList.ContainsKey(ch) ? dicSIList[ch] : "";
                logging_ex.Channels[ch].ListMeas = new List<LoggingEx.LMChannel>();

                indexChannelVisibility[ch] = logging_ex.Channels[ch].IsVisible;
                // Removing "#name" from the id leaves the instrument. For example, "Temp" with
                // "DMM1#Temp" becomes "Temp(DMM1)", and with no instrument it becomes "Temp()".
                indexChannelName[ch] = string.Format("{0}({1})", logging_ex.Channels[ch].ChannelDisplayName, logging_ex.Channels[ch].ChannelIdName.Replace("#" + logging_ex.Channels[ch].ChannelDisplayName, ""));

                // *********************************************************************
                // ***** 以下チャンネルの最大値、最小値を一つのループで取得しています。
                // *********************************************************************
                double channel_max_value = double.MinValue;
                // These sentinels stay unchanged only when no record gives a number. That case is
                // tested after the loop.
                double channel_min_value = double.MaxValue;

                //ListとIndexを取得
                if (logging.ListList.Count > 0)
                {
                    // Index counts records from 0 and is the same for every channel, so one row
                    // lines up across all channels.
                    long index = 0;
                    foreach (Logging.LList l in logging.ListList)
                    {
                        LoggingEx.LMChannel m = new LoggingEx.LMChannel();

                        // 計算したデータを入れる。
                        m.CH_Index = ch;

                        m.Index = index;
                        m.Date = l.Date;
                        m.Time = l.Time;
                        // Date and Time are parsed with the current culture. A pair that does not
                        // parse throws out of this method.
                        m.Datetime = DateTime.Parse(string.Format("{0} {1}", l.Date, l.Time));
                        // A record with fewer channels than ch leaves Value, Exp and Unit at their
                        // defaults, but the record is still added, so every channel gets one entry
                        // per record.
                        if (l.ChannelList != null && ch < l.ChannelList.Count)
                        {
                            m.Value = l.ChannelList[ch].Value;
                            m.Exp = l.ChannelList[ch].Exp;
                            m.Unit = string.Format("{0}{1}", l.ChannelList[ch].Si, l.ChannelList[ch].Unit);
                        }
                        //基数単位が入ったデータを数値データとして扱えるようにする。
                        m.DoubleValue = RealTimeLoggingHelper.GetDoubleValue(m.Value);

                        // MAX  MIN を取得する。
                        double max_min_value = GetDoubleValueForMaxMin(m.Value);
                        // Values that convert to NaN are left out of the maximum and minimum.
                        if (Double.IsNaN(max_min_value) == false)
                        {
                            channel_max_value = Math.Max(channel_max_value, max_min_value);
                            channel_min_value = Math.Min(channel_min_value, max_min_value);
                        }


                        logging_ex.Channels[ch].ListMeas.Add(m);
                        index++;
                    }
                }

                // If neither sentinel was replaced, no numeric value was found and both are stored
                // as "NaN".
                if (channel_max_value.Equals(double.MinValue) == false && channel_min_value.Equals(double.MaxValue) == false)
                {
                    // Max Min を設定する。
                    logging_ex.Channels[ch].Statistic.Max.doubleValue = channel_max_value.ToString(System.Globalization.CultureInfo.InvariantCulture);
                    // The invariant culture keeps '.' as the decimal separator whatever the
                    // machine's locale.
                    logging_ex.Channels[ch].Statistic.Min.doubleValue = channel_min_value.ToString(System.Globalization.CultureInfo.InvariantCulture);
                }
                else
                {
                    // Max Minにdouble.Nanを。
                    logging_ex.Channels[ch].Statistic.Max.doubleValue = double.NaN.ToString(System.Globalization.CultureInfo.InvariantCulture);
                    logging_ex.Channels[ch].Statistic.Min.doubleValue = double.NaN.ToString(System.Globalization.CultureInfo.InvariantCulture);
                }
            }

            ret = true;

            return ret;
        }


        /// <summary>
        /// チャンネルが持つデータの最大本数を返す。
        /// </summary>
        /// <param name="loggingEx"></param>
        /// <returns></returns>
        public static int GetDataCount(LoggingEx loggingEx)
        {
            // Although the summary says maximum, the loop keeps the smallest ListMeas count.
            // Because 0 also marks "not set yet", a zero count is replaced by the next channel's
            // count: [5,0,3] gives 3, but [5,3,0] gives 0. GetLoggingEx gives all channels the
            // same count, so normally this is the number of records.
            int maxListCount = 0;

            foreach (LoggingEx.LChannel ch in loggingEx.Channels)
            {
                int listCount = ch.ListMeas.Count;
                if (maxListCount == 0)
                {
                    maxListCount = listCount;
                }
                maxListCount = Math.Min(listCount, maxListCount);
            }
            return maxListCount;
        }

        /// <summary>
        /// 数値情報を取得する。
        /// </summary>
        /// <param name="value"></param>
        /// <returns></returns>
        public static double GetDoubleValue(string value)
        {
            //基数単位が入ったデータを数値データとして扱えるようにする。
            return PLoggingHelper.GetDoubleValue(value);
        }

        /// <summary>
        /// 数値情報を取得する。
        /// </summary>
        /// <param name="value"></param>
        /// <returns></returns>
        public static double GetDoubleValueForMaxMin(string value)
        {
            // This is kept separate from GetDoubleValue because GetLoggingEx uses it only for the
            // maximum and minimum, where a NaN result means "skip".
            return PLoggingHelper.GetDoubleValueForMaxMin(value);
        }

        /// <summary>
        /// 配置時間情報を取得する。
        /// </summary>
        /// <param name="loggingEx"></param>
        /// <returns></returns>
        public static int GetIntervalMs(LoggingEx loggingEx)
        {
            // The result falls back to 1000 ms when Interval is null or any of its parts does not
            // parse as an integer.
            int ret = 1000;

            string sh = loggingEx.Interval == null ? "00" : loggingEx.Interval.Hh;
            string sm = loggingEx.Interval == null ? "00" : loggingEx.Interval.Mm;
            string ss = loggingEx.Interval == null ? "01" : loggingEx.Interval.Ss;

            TimeSpan interval = new TimeSpan(0, 0, 1);

            int h;
            int m;
            int s;

            if (int.TryParse(sh, out h) && int.TryParse(sm, out m) && int.TryParse(ss, out s))
            {
                interval = new TimeSpan(h, m, s);
            }

            // For example, Hh "00", Mm "01" and Ss "30" give 90000. The total is truncated to int.
            ret = (int)interval.TotalMilliseconds;

            return ret;
        }

        /// <summary>
        /// チャンネルの色を取得する。
        /// ない場合（旧バージョンで作成されたロギングのファイル）である場合、デフォルトの色を割りあてていく。
        /// </summary>
        /// <param name="logging"></param>
        /// <param name="index"></param>
        /// <param name="channelCount"></param>
        /// <returns></returns>
        internal static string GetChannelColor(Logging logging, int index, int channelCount)
        {
            if (logging != null)
            {
                if (logging.Color != null)
                {
                    if (index < logging.Color.Count)
                    {
                        // An explicit colour is used only when it is present and non-empty.
                        // Otherwise the default palette is used.
                        if (string.IsNullOrEmpty(logging.Color[index]) == false) return logging.Color[index];
                    }
                }
            }

            // コントロールとの親和性を高めるため、リストで回す。
            List<string> lstDefaultColor = GetDefaultColors();

            // The index wraps modulo the palette size, so channels past the end of the palette
            // reuse colours from the start.
            return lstDefaultColor[index % lstDefaultColor.Count];
        }


        internal static string GetInstrument(Logging logging, int index, int channelCount)
        {
            if (logging == null) return "";
            if (logging.Instruments == null) return "";
            // Returns "" when there is no instrument for this index, which makes ChannelIdName
            // start with "#".
            if (index >= logging.Instruments.Count) return "";

            return logging.Instruments[index];
        }

        internal static bool GetChannelVisibility(Logging logging, int index, int channelCount)
        {
            bool isVisible = false;

            // チャンネル1は、特別表示にする。
            if (index == 0)
            {
                // The first channel is always visible, whatever ChannelVisibility says.
                isVisible = true;
            }
            else
            {
                if (logging == null) return isVisible;
                if (logging.ChannelVisibility == null) return isVisible;
                // Channels with no visibility entry default to hidden.
                if (index >= logging.ChannelVisibility.Count) return isVisible;

                isVisible = logging.ChannelVisibility[index];
            }

            return isVisible;
        }


        /// <summary>
        /// チャンネル名を取得する。
        /// ない場合は、CH数から算出する。
        /// チャンネル名は　comment が昔あったので、そちらでも代表する。
        /// 現在は　ChannelName　を使用する。
        /// 旧バージョンでのデータでは、Comment決め打で流れます。
        /// </summary>
        /// <param name="logging"></param>
        /// <param name="index"></param>
        /// <param name="channelCount"></param>
        /// <returns></returns>
        internal static string GetChannelName(Logging logging, int index, int channelCount)
        {
            if (logging != null)
            {
                // ChannelName　があったら、それを取得
                if (logging.ChannelName != null)
                {
                    // ChannelName is used only when its length equals channelCount exactly, and
                    // then its entry is returned even if empty. channelCount is the largest list
                    // length, so a shorter ChannelName is ignored entirely.
                    if (logging.ChannelName.Count == channelCount)
                    {
                        return logging.ChannelName[index];
                    }
                }

                // ChannelName　がなくて、comment、チャンネル名と同じ数のデータがある
                // チャンネル名をcommentの中から優先して取得する。
                if (logging.Comment != null)
                {
                    // Comment is used only when its length matches channelCount and the entry is
                    // non-empty.
                    if (logging.Comment.Count == channelCount)
                    {
                        if (string.IsNullOrEmpty(logging.Comment[index]) == false)
                        {
                            return logging.Comment[index];
                        }
                    }
                }
            }

            // Index 2 gives "CH3".
            return string.Format("CH{0}", index + 1);
        }


        private static List<string> GetDefaultColors()
        {
            List<string> ret = new List<string>();

            // A new PlotModel is created only to read OxyPlot's default palette, and this happens
            // on every call, so once per channel from GetLoggingEx.
            PlotModel model = new PlotModel();

            foreach (OxyColor color in model.DefaultColors)
            {
                // Colours are written as lowercase rrggbb hex digits with no leading '#', the same
                // form the Color list is returned in.
                ret.Add(string.Format("{0:x2}{1:x2}{2:x2}", color.R, color.G, color.B));
            }

            return ret;
        }

        public static int Max(params int[] nums)
        {
            // An empty array gives 0, which is what the channel count expects when no list has
            // entries.
            if (nums.Length == 0) return 0;

            int maxValue = nums[0];
            for (int i = 1; i < nums.Length; i++)
            {
                // For example, {4, 2, 0, 3} gives 4.
                maxValue = maxValue > nums[i] ? maxValue : nums[i];
            }
            return maxValue;
        }
    }
}
