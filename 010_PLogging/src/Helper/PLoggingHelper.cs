/*
 * Static helpers for the logging plugin. They classify content types, load an image or a JSON
 * logging file, and turn a deserialized Logging object into a per-channel LoggingEx model.
 * IsAcceptableFormat uses GetRoughFileGroup to accept image types and the exact logging type. The
 * error-reporting GetLoggingContent overload deserializes the first existing .json candidate and
 * guarantees a first Statistics entry. GetLoggingEx then reads that entry for per-channel
 * statistics and units. GetLoggingEx sizes its channel list with Max and converts each measured
 * string with GetDoubleValue, mapping OVER markers to the ±9.999E+99 constants.
 */
using BRILAVEL.GENNECT.One.Common.Utilities;
using BRILAVEL.GENNECT.One.Common.Utilities.Serializer;
using PluginContract.Helper;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text;

namespace PLogging.Helper
{
    public static class PLoggingHelper
    {
        #region 定数

        /// <summary>
        /// Content type compared with != against the caller's string, so the match is exact and
        /// case-sensitive.
        /// </summary>
        public static string CONTENT_TYPE_LOGGING = "logging";

        /// <summary>
        /// Number that GetDoubleValue gives for "OVER" or "+OVER" readings; the field below is the
        /// negative counterpart for "-OVER".
        /// </summary>
        public static double P_OVER_DOUBLE_VALUE = 9.999E+99;
        public static double M_OVER_DOUBLE_VALUE = -9.999E+99;

        #endregion

        #region public methods

        /// <summary>
        /// Accepts any type ending in "_img" and the exact type "logging". Traced: "picture_img"
        /// gives IMAGE and true, "logging" gives OTHER and true, "report_pdf" gives PDF and false,
        /// and "xyz" gives OTHER and false.
        /// </summary>
        public static bool IsAcceptableFormat(string str_content_type, out EFileGroup file_group)
        {
            bool ret = false;
            file_group = EFileGroup.NON;

            // Null or empty text returns false with file_group left at NON. This check also keeps
            // GetRoughFileGroup from calling EndsWith on null.
            if (string.IsNullOrEmpty(str_content_type))
            {
                return ret;
            }

            file_group = GetRoughFileGroup(str_content_type);
            if (file_group == EFileGroup.IMAGE)
            {
                ret = true;
            }
            else if (file_group == EFileGroup.OTHER)
            {
                if (CONTENT_TYPE_LOGGING != str_content_type)
                {
                    ret = false;
                }
                else
                {
                    ret = true;
                }
            }

            return ret;
        }

        /// <summary>
        /// Suffix test in fixed order: "_img" first, then "pdf", and anything else is OTHER. A type
        /// ending in neither suffix, including "logging", falls into OTHER.
        /// </summary>
        public static EFileGroup GetRoughFileGroup(string str_content_type)
        {
            EFileGroup file_group = EFileGroup.NON;

            if (str_content_type.EndsWith("_img"))
            {
                file_group = EFileGroup.IMAGE;
            }
            else if (str_content_type.EndsWith("pdf"))
            {
                file_group = EFileGroup.PDF;
            }
            else
            {
                file_group = EFileGroup.OTHER;
            }

            return file_group;
        }

        /// <summary>
        /// Returns true only when the file exists, its extension is in the supported image set, and
        /// CreateImage returns a non-null image. Any exception from loading is shown as an error
        /// message, and the method returns false.
        /// </summary>
        public static bool GetImageContent(string str_content_path, out Image image)
        {
            bool ret = false;

            image = null;

            if (!File.Exists(str_content_path))
            {
                return ret;
            }

            if (!CommonUtility.SupportedImageExtensions.Contains(Path.GetExtension(str_content_path)))
            {
                return ret;
            }
            try
            {
                image = GennectOneUtility.CreateImage(str_content_path);
                if (image == null)
                {
                    return ret;
                }
            }
            catch (Exception e)
            {
                MessageHelper.ShowMsgError(e.Message);
                return ret;
            }

            ret = true;

            return ret;
        }

        /// <summary>
        /// Picks the first candidate that exists and has the ".json" extension, checks that the
        /// file is accessible, and reads it as UTF-8. It returns true once the read succeeds; read
        /// failures are shown as a message box error.
        /// </summary>
        public static bool GetLoggingContent(List<string> candidateFiles, out Logging logging)
        {
            bool ret = false;

            logging = null;

            var list_logging_file = candidateFiles.Where(f => File.Exists(f) && Path.GetExtension(f).Equals(".json")).ToList();
            if (list_logging_file.Count == 0)
            {
                return ret;
            }

            string logging_file = list_logging_file[0];

            if (!File.Exists(logging_file))
            {
                return ret;
            }

            if (!CommonUtility.IsFileAccessible(logging_file))
            {
                return ret;
            }

            try
            {
                using (var sr = new StreamReader(logging_file, Encoding.UTF8))
                {
                    string json_utf8 = sr.ReadToEnd();
                }
            }
            catch (Exception e)
            {
                MessageHelper.ShowMsgError(e.Message);
                return ret;
            }

            ret = true;

            return ret;
        }

        /// <summary>
        /// The error-reporting overload puts the exception text into err_message instead of showing
        /// a message. It returns true after a successful read even if deserialization yields null,
        /// so callers must still check logging.
        /// </summary>
        public static bool GetLoggingContent(List<string> candidateFiles, out Logging logging, ref string err_message)
        {
            bool ret = false;
            logging = null;

            // The ".json" comparison is case-sensitive, so a file ending in ".JSON" is skipped.
            // Only the first match in list order is used.
            var list_logging_file = candidateFiles.Where(f => File.Exists(f) && Path.GetExtension(f).Equals(".json")).ToList();
            if (list_logging_file.Count == 0)
            {
                return ret;
            }

            string logging_file = list_logging_file[0];
            try
            {
                if (!File.Exists(logging_file))
                {
                    return ret;
                }

                using (var sr = new StreamReader(logging_file, Encoding.UTF8))
                {
                    string json_utf8 = sr.ReadToEnd();

                    logging = JsonSerializer.Deserialize<Logging>(json_utf8, null);
                }
                // Supplies one empty statistic with an empty channel list when none is present.
                // GetLoggingEx can then index Statistics[0] without further null handling.
                if (logging != null && (logging.Statistics == null || !logging.Statistics.Any()))
                {
                    logging.Statistics = new List<Logging.LStatistic>() { new Logging.LStatistic() { ChannelList = new List<Logging.LStatistic.LSChannel>() } };
                }
            }
            catch (Exception e)
            {
                err_message = e.Message;
                return ret;
            }

            ret = true;

            return ret;
        }

        /// <summary>
        /// Builds one LoggingEx channel for each index up to the largest of the color, instrument,
        /// comment and statistics-channel counts. Each channel gets a measurement entry for every
        /// row of ListList. logging_ex is always assigned, but it has no channels when the input is
        /// null.
        /// </summary>
        public static bool GetLoggingEx(Logging logging, out LoggingEx logging_ex)
        {
            bool ret = false;
            logging_ex = new LoggingEx();

            if (logging == null)
            {
                return false;
            }

            logging_ex.Start = logging.Start;
            logging_ex.Stop = logging.Stop;
            logging_ex.Interval = logging.Interval;
            logging_ex.Channels = new List<LoggingEx.LChannel>();

            int max_ch = 0;
            int color_count = 0;
            int instrument_count = 0;
            int comment_count = 0;
            int stat_ch_count = 0;
            // Maps each statistics channel index to its unit text, built from the average's Si
            // prefix and Unit. For example, Si "m" and Unit "V" give "mV", and a missing average
            // gives "".
            Dictionary<int, string> dict_unit = new Dictionary<int, string>();
            if (logging.Color != null)
            {
                color_count = logging.Color.Count;
            }
            if (logging.Instruments != null)
            {
                instrument_count = logging.Instruments.Count;
            }
            if (logging.Comment != null)
            {
                comment_count = logging.Comment.Count;
            }

            if (logging.Statistics != null && logging.Statistics.Any())
            {
                if (logging.Statistics[0].ChannelList != null)
                {
                    stat_ch_count = logging.Statistics[0].ChannelList.Count;
                    for (int stat_index = 0; stat_index < stat_ch_count; stat_index++)
                    {
                        var ch_stat = logging.Statistics[0].ChannelList[stat_index];
                        var ch_stat_aver = ch_stat == null ? null : ch_stat.Ave;
                        dict_unit[stat_index] = string.Format("{0}{1}",
                            ch_stat_aver == null ? "" : ch_stat_aver.Si,
                            ch_stat_aver == null ? "" : ch_stat_aver.Unit);
                    }
                }
            }

            // Example: 3 colors, 2 instruments, 0 comments and 4 statistics channels give 4
            // channels. Channel 3 then gets only its statistic, unit and measurements.
            max_ch = Max(color_count, instrument_count, comment_count, stat_ch_count);

            // All channels are created visible before the fill loop, so the fill loop can address
            // Channels[i] directly.
            for (int i = 0; i < max_ch; i++)
            {
                LoggingEx.LChannel ch = new LoggingEx.LChannel();
                ch.IsVisible = true;
                logging_ex.Channels.Add(ch);
            }
            for (int i = 0; i < max_ch; i++)
            {
                logging_ex.Channels[i].Index = i;
                if (i < instrument_count)
                {
                    logging_ex.Channels[i].Instrument = logging.Instruments[i];
                }
                if (i < color_count)
                {
                    logging_ex.Channels[i].Color = logging.Color[i];
                }
                if (i < comment_count)
                {
                    logging_ex.Channels[i].Comment = logging.Comment[i];
                }

                if (i < stat_ch_count)
                {
                    logging_ex.Channels[i].Statistic = logging.Statistics[0].ChannelList[i];
                }

                logging_ex.Channels[i].Unit = dict_unit.ContainsKey(i) ? dict_unit[i] : "";

                logging_ex.Channels[i].ListMeas = new List<LoggingEx.LMChannel>();
                // Row index restarts at 0 for each channel, so the same row has the same Index
                // across channels.
                Int64 index = 0;
                // ListList must be non-null here, because it is enumerated without a check.
                foreach (var data in logging.ListList)
                {
                    LoggingEx.LMChannel ch_meas = new LoggingEx.LMChannel();
                    ch_meas.CH_Index = i;
                    ch_meas.Index = index;
                    ch_meas.Date = data.Date;
                    ch_meas.Time = data.Time;
                    // DateTime.Parse uses the current culture and throws FormatException on text
                    // it cannot read; nothing in this method catches it.
                    ch_meas.Datetime = DateTime.Parse(string.Format("{0} {1}", data.Date, data.Time));
                    // A row with fewer channels than i leaves Value, Exp and Unit unset.
                    // GetDoubleValue then yields 0 for the missing value.
                    if (data.ChannelList != null && i < data.ChannelList.Count)
                    {
                        ch_meas.Value = data.ChannelList[i].Value;
                        ch_meas.Exp = data.ChannelList[i].Exp;
                        ch_meas.Unit = string.Format("{0}{1}", data.ChannelList[i].Si, data.ChannelList[i].Unit);
                    }
                    ch_meas.DoubleValue = GetDoubleValue(ch_meas.Value);
                    logging_ex.Channels[i].ListMeas.Add(ch_meas);
                    index++;
                }
            }

            ret = true;
            return ret;
        }

        /// <summary>
        /// Parses with the invariant culture and float style, so "1.5E+3" gives 1500. If parsing
        /// fails, blank or whitespace text gives 0, "OVER" or "+OVER" (any case) gives 9.999E+99,
        /// "-OVER" gives -9.999E+99, and any other text gives 0.
        /// </summary>
        public static double GetDoubleValue(string value) 
        {
            double dblVal = Double.NaN;
            if (!Double.TryParse(value, 
                                 System.Globalization.NumberStyles.Float, 
                                 System.Globalization.CultureInfo.InvariantCulture, 
                                 out dblVal))
            {
                // error
                // though blank, empty string and OVER are presumed.
                if (string.IsNullOrWhiteSpace(value))
                {
                    dblVal = 0;
                }
                else if (value.ToUpper().Equals("OVER") || value.ToUpper().Equals("+OVER"))
                {
                    dblVal = P_OVER_DOUBLE_VALUE;
                }
                else if (value.ToUpper().Equals("-OVER"))
                {
                    dblVal = M_OVER_DOUBLE_VALUE;
                }
                else
                {
                    dblVal = 0;
                }
            }
            return dblVal;
        }

        /// <summary>
        /// Unlike GetDoubleValue, any text that does not parse, including blank text and "OVER",
        /// yields NaN.
        /// </summary>
        public static double GetDoubleValueForMaxMin(string value)
        {
            double dblVal = Double.NaN;
            if (!Double.TryParse(value,
                                 System.Globalization.NumberStyles.Float,
                                 System.Globalization.CultureInfo.InvariantCulture,
                                 out dblVal))
            {
                dblVal = Double.NaN;
            }
            return dblVal;
        }
        
        /// <summary>
        /// Joins date and time with a single space. A missing time still leaves the trailing space,
        /// so only a null argument gives "".
        /// </summary>
        public static string GetDateTimeString(Logging.LDateTime l_datetime) 
        {
            string ret = "";
            if (l_datetime == null) 
            {
                return ret;
            }

            string str_date = string.IsNullOrEmpty(l_datetime.Date) ? "" : l_datetime.Date;
            string str_time = string.IsNullOrEmpty(l_datetime.Time) ? "" : l_datetime.Time;

            ret = string.Format("{0} {1}", str_date, str_time);
            return ret;
        }

        /// <summary>
        /// Missing parts become empty between the colons. For example, Hh "01", Mm null and Ss "30"
        /// give "01::30", and a null argument gives "".
        /// </summary>
        public static string GetIntervalString(Logging.LInterval l_interval)
        {
            string ret = "";
            if (l_interval == null)
            {
                return ret;
            }
            string _H = string.IsNullOrEmpty(l_interval.Hh) ? "" : l_interval.Hh;
            string _M = string.IsNullOrEmpty(l_interval.Mm) ? "" : l_interval.Mm;
            string _S = string.IsNullOrEmpty(l_interval.Ss) ? "" : l_interval.Ss;

            ret = string.Format("{0}:{1}:{2}", _H, _M, _S);
            return ret;
        }

        /// <summary>
        /// Returns true when, at this index, none of the three lists holds a non-empty string. A
        /// null list or an index past a list's end counts as empty for that list. For example, with
        /// counts 1, 3 and 0 and index 2, only the second list's element decides the result.
        /// </summary>
        public static bool IsEmptyStringList(int index, 
            List<string> list_string_1, 
            List<string> list_string_2, 
            List<string> list_string_3)
        {
            bool ret = true;
            int count_list_1 = list_string_1 == null ? 0 : list_string_1.Count;
            int count_list_2 = list_string_2 == null ? 0 : list_string_2.Count;
            int count_list_3 = list_string_3 == null ? 0 : list_string_3.Count;

            bool is_1_false = (index >= count_list_1) || string.IsNullOrEmpty(list_string_1[index]);
            bool is_2_false = (index >= count_list_2) || string.IsNullOrEmpty(list_string_2[index]);
            bool is_3_false = (index >= count_list_3) || string.IsNullOrEmpty(list_string_3[index]);

            if (is_1_false && is_2_false && is_3_false)
            {
                return ret;
            }
            ret = false;

            return ret;
        }

        /// <summary>
        /// A channel is empty when it is null, when Ave, Max and Min are all null, or when Ave
        /// exists but its Value, Si and Unit are all empty. A channel with Ave null but Max set
        /// counts as not empty.
        /// </summary>
        public static bool IsEmptyChannel(Logging.LStatistic.LSChannel channel)
        {
            bool ret = true;

            if (channel == null)
            {
                return ret;
            }
            if ((channel.Ave == null) && (channel.Max == null) && (channel.Min == null))
            {
                return ret;
            }
            if ((channel.Ave != null) &&
                (string.IsNullOrEmpty(channel.Ave.Value) &&
                string.IsNullOrEmpty(channel.Ave.Si) &&
                string.IsNullOrEmpty(channel.Ave.Unit)))
            {
                return ret;
            }

            ret = false;
            return ret;
        }

        /// <summary>
        /// Returns 0 for no arguments, otherwise the largest value; for example, Max(3, 2, 0, 4)
        /// gives 4.
        /// </summary>
        public static int Max(params int[] nums)
        {
            if (nums.Length == 0) return 0;

            int tmpMaxnum = nums[0];
            for (int i = 1; i < nums.Length; i++)
            {
                tmpMaxnum = tmpMaxnum > nums[i] ? tmpMaxnum : nums[i];
            }

            return tmpMaxnum;
        }

        /// <summary>
        /// Resolves the executable name against the directory of the assembly that holds this
        /// helper, not the process working directory.
        /// </summary>
        public static string GetViewerExePath(string exe_name)
        {
            var ret = "";
            var assembly = System.Reflection.Assembly.GetExecutingAssembly();
            var path = Path.GetDirectoryName(assembly.Location);
            ret = Path.Combine(path, exe_name);
            return ret;
        }

        #endregion
    }
}
