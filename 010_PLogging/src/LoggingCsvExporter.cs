/*
 * Writes a Logging result as a sectioned, separator-delimited text file. Save opens the target
 * file and calls a chain of Get* builders in a fixed order, writing each returned block with
 * WriteLine, and returns false as soon as one builder reports failure. GetHeader unpacks the
 * StandardContent into channel lists, start/stop/interval, statistics and data rows, and Save
 * hands these to the later builders. GetChannelBlock computes the channel count that sizes the
 * data column header and every data row. Each row is built as a dictionary, passed through a
 * SwitchDecimalSymbol overload that reformats its numeric cells with the chosen decimal setting,
 * and joined on the first character of the separator.
 */
using PluginContract;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using BRILAVEL.GENNECT.One.Common.Utilities;
using System.IO;
using BRILAVEL.GENNECT.One.Common.Model;
using PLogging.Helper;
using System.Globalization;

namespace PLogging
{
    public class LoggingCsvExporter
    {
        /// <summary>
        /// Keys of one channel information row. The EChannel overload of SwitchDecimalSymbol walks
        /// a row by casting 0..Count-1 to this enum, so the values must stay contiguous from zero
        /// and every key must be present in the row.
        /// </summary>
        private enum EChannel
        {
            CH = 0,
            Instrumet,
            Comment,
        }

        private enum EHeader
        {
            Type = 0,
            Date,
            Model,
            Serial,
            Unit,
            Comment,
            Total
        }

        /// <summary>
        /// Column keys of one statistics row, in output order; Ave_Unit, Max_Unit and Min_Unit hold
        /// the SI prefix joined to the unit. The EStatistic overload of SwitchDecimalSymbol casts
        /// 0..Count-1 to this enum, so the values must stay contiguous from zero.
        /// </summary>
        private enum EStatistic
        {
            CH = 0,
            Ave,
            Ave_Unit,
            Max,
            Max_Unit,
            Max_Date,
            Max_Time,
            Min,
            Min_Unit,
            Min_Date,
            Min_Time,
        }

        /// <summary>
        /// Column titles of the channel information section. The header line is taken from Values,
        /// so the entry order here has to match the order of the row built in GetChannelBlock.
        /// </summary>
        private Dictionary<EChannel, string> LIST_COL_CHANNEL_HEADER = new Dictionary<EChannel, string>()
        {
             { EChannel.CH, "CH" }
            ,{ EChannel.Instrumet, "Instrument" }
            ,{ EChannel.Comment, "Comment" }
        };

        /// <summary>
        /// Eleven column titles of the statistics section; the three unit columns have empty titles
        /// so that they sit under their value columns. The order must match the row dictionary in
        /// GetStatisticBlock.
        /// </summary>
        private Dictionary<EStatistic, string> LIST_COL_STATISTIC_HEADER = new Dictionary<EStatistic, string>()
        {
             { EStatistic.CH, "CH" }
            ,{ EStatistic.Ave, "Ave" }
            ,{ EStatistic.Ave_Unit, "" }
            ,{ EStatistic.Max, "Max" }
            ,{ EStatistic.Max_Unit, "" }
            ,{ EStatistic.Max_Date, "Date" }
            ,{ EStatistic.Max_Time, "Time" }
            ,{ EStatistic.Min, "Min" }
            ,{ EStatistic.Min_Unit, "" }
            ,{ EStatistic.Min_Date, "Date" }
            ,{ EStatistic.Min_Time, "Time" }
        };

        public string str_val_start { get; set; }

        /// <summary>
        /// Returns true only when every section was built and written. On an exception err_message
        /// receives its Message and the result is false, while a builder that returns false leaves
        /// err_message untouched. The file is opened with append false before any section is built,
        /// so a false result can still leave it truncated or partly written.
        /// </summary>
        public bool Save(string file_path, StandardContent content, CommonHeader common_header, PCommonOpt _common_opt, ref string err_message)
        {
            bool b_result = false;

            // Decimal is passed to every SwitchDecimalSymbol call; the first character of
            // Separator delimits cells, and the whole Separator string surrounds '=' in the key
            // lines.
            string _decimal = _common_opt.Decimal;
            string _separator = _common_opt.Separator;

            // A null or empty path, content or header returns false without setting err_message
            // and without creating the file.
            if (string.IsNullOrEmpty(file_path))
                return b_result;

            if (content == null)
                return b_result;

            if (common_header == null)
                return b_result;

            try
            {
                // With Encoding.UTF8 the StreamWriter writes a byte order mark at the start of the
                // file.
                using (var sw = new StreamWriter(file_path, false, Encoding.UTF8))
                {
                    string str_header;


                    // The 8 is never used: GetChannelBlock assigns channel_count through its out
                    // parameter before either data builder reads it.
                    var channel_count = 8;

                    #region GetHeader

                    List<string> list_instrument;
                    List<string> list_color;
                    List<string> list_comment;
                    Logging.LDateTime start_datetime;
                    Logging.LDateTime stop_datetime;
                    Logging.LInterval interval;
                    List<Logging.LStatistic> statistics;
                    List<Logging.LList> list_logging;

                    // GetHeader fails when content is not a Logging instance, which ends the
                    // export here with the file already opened.
                    if (!GetHeader(
                                common_header,
                                content,
                                _separator,
                                out str_header,
                                out list_instrument,
                                out list_color,
                                out list_comment,
                                out start_datetime,
                                out stop_datetime,
                                out interval,
                                out statistics,
                                out list_logging
                        ))
                    {
                        return b_result;
                    }
                    // The block already ends in CommonUtility.CrLfStr, and WriteLine adds the
                    // writer's own line terminator after it.
                    sw.WriteLine(str_header);

                    #endregion

                    #region GetPropertyHeader

                    string str_property_header;

                    // Start, stop and interval come from GetHeader's out values.
                    if (!GetPropertyHeader(
                                start_datetime,
                                stop_datetime,
                                interval,
                                _separator,
                                out str_property_header
                        ))
                    {
                        return b_result;
                    }
                    sw.WriteLine(str_property_header);

                    #endregion

                    #region GetChannelHeader

                    string str_channel_header;
                    if (!GetChannelHeader(
                                out str_channel_header
            ))
                    {
                        return b_result;
                    }
                    sw.WriteLine(str_channel_header);

                    string str_channel_column_header;
                    // Column header lines carry no trailing CrLfStr, so WriteLine alone terminates
                    // them.
                    if (!GetChannelColumnHeader(
                                _separator,
                                out str_channel_column_header
            ))
                    {
                        return b_result;
                    }
                    sw.WriteLine(str_channel_column_header);

                    string str_channel_block;
                    // channel_count is set here and later sizes the data column header and each
                    // data row, so this call must run before GetDataColumnHeader and GetDataBlock.
                    if (!GetChannelBlock(
                                list_instrument,
                                list_color,
                                list_comment,
                                _separator,
                                _decimal,
                                out channel_count,
                                out str_channel_block
            ))
                    {
                        return b_result;
                    }
                    sw.WriteLine(str_channel_block);
                    #endregion

                    #region GetStatisticHeader

                    string str_statistic_header;
                    if (!GetStatisticHeader(
                                out str_statistic_header
            ))
                    {
                        return b_result;
                    }
                    sw.WriteLine(str_statistic_header);

                    string str_statistic_column_header;
                    if (!GetStatisticColumnHeader(
                                _separator,
                                out str_statistic_column_header
            ))
                    {
                        return b_result;
                    }
                    sw.WriteLine(str_statistic_column_header);

                    string str_statistic_block;
                    // Only the first LStatistic is exported. statistics[0] is read without a count
                    // check, so an empty list throws, which the catch turns into a false result
                    // with err_message set.
                    if (!GetStatisticBlock(
                                statistics[0],
                                _separator,
                                _decimal,
                                out str_statistic_block
            ))
                    {
                        return b_result;
                    }
                    sw.WriteLine(str_statistic_block);
                    #endregion

                    #region GetDataColumnHeader

                    string str_data_header;
                    if (!GetDataHeader(
                                out str_data_header))
                    {
                        return b_result;
                    }
                    sw.WriteLine(str_data_header);

                    string str_data_column_header;
                    // The column units are taken from the first data row of list_logging.
                    if (!GetDataColumnHeader(
                                list_logging,
                                _separator,
                                channel_count,
                                out str_data_column_header))
                    {
                        return b_result;
                    }
                    sw.WriteLine(str_data_column_header);

                    string str_column_block;
                    if (!GetDataBlock(
                                list_logging,
                                _separator,
                                _decimal,
                                channel_count,
                                out str_column_block))
                    {
                        return b_result;
                    }
                    sw.WriteLine(str_column_block);

                    string str_footer;
                    // GetFooter yields an empty string, so this writes only a line terminator at
                    // the end of the file.
                    if (!GetFooter(
                                    common_header,
                                    _separator,
                                    out str_footer))
                    {
                        return b_result;
                    }
                    sw.WriteLine(str_footer);

                    #endregion

                    b_result = true;

                }
            }
            catch (Exception ex)
            {
                // Exceptions from any writing step end up here, including an
                // IndexOutOfRangeException from _separator[0] when the separator is empty.
                err_message = ex.Message;
            }

            return b_result;
        }

        /// <summary>
        /// Fills the out values from the content's Logging fields and builds nine quoted key lines
        /// from common_header. Every out value receives an empty default first, so all of them are
        /// assigned even when the method returns false.
        /// </summary>
        private bool GetHeader(
            CommonHeader common_header,
            StandardContent content,
            string _separator,
            out string str_header,
            out List<string> list_instrument,
            out List<string> list_color,
            out List<string> list_comment,
            out Logging.LDateTime start_datetime,
            out Logging.LDateTime stop_datetime,
            out Logging.LInterval interval,
            out List<Logging.LStatistic> statistics,
            out List<Logging.LList> list_logging
            )
        {
            bool b_result = false;

            str_header = "";

            list_instrument = new List<string>();
            list_color = new List<string>();
            list_comment = new List<string>();
            start_datetime = null;
            stop_datetime = null;
            interval = null;
            statistics = new List<Logging.LStatistic>();
            list_logging = new List<Logging.LList>();

            StringBuilder sb = new StringBuilder();

            if (common_header == null)
                return b_result;

            if (content == null)
                return b_result;


            // Any StandardContent that is not a Logging yields false.
            var logging_result = content as Logging;
            if (logging_result == null)
            {
                return b_result;
            }

            list_instrument = logging_result.Instruments;
            list_color = logging_result.Color;
            list_comment = logging_result.Comment;
            start_datetime = logging_result.Start;
            stop_datetime = logging_result.Stop;
            interval = logging_result.Interval;
            statistics = logging_result.Statistics;
            list_logging = logging_result.ListList;

            // Each template becomes key, separator, '=', separator, then the quoted value; with
            // separator ',' and Type X, the line reads #Type,=,"X".
            string str_type =           "#Type"
                                    + _separator +  "="
                                    + _separator + "\"{0}\"";
            string str_date =           "#Date"
                                    + _separator + "="
                                    + _separator + "\"{0}\"";
            string str_model =          "#Model No."
                                    + _separator + "="
                                    + _separator + "\"{0}\"";
            string str_serial =         "#Serial No."
                                    + _separator + "="
                                    + _separator + "\"{0}\"";
            string str_instrument =     "#Instrument"
                                    + _separator + "="
                                    + _separator + "\"{0}\"";
            string str_additional =     "#Additional Info."
                                    + _separator + "="
                                    + _separator + "\"{0}\"";
            string str_tag =            "#Tag"
                                    + _separator + "="
                                    + _separator + "\"{0}\"";
            string str_title =          "#Title"
                                    + _separator + "="
                                    + _separator + "\"{0}\"";
            string str_comment =        "#Comment"
                                    + _separator + "="
                                    + _separator + "\"{0}\"";

            // Non-blank serials get a '#' prefix and blank ones become empty strings, so positions
            // are kept: {"A1", " "} becomes {"#A1", ""}.
            List<string> list_serial = (common_header.Serial == null) ?
                                            new List<string>() { } :
                                            common_header.Serial.Select(s => (string.IsNullOrWhiteSpace(s)) ? "" : string.Format("#{0}", s)).ToList()
                                            ;

            str_type = string.Format(str_type, (string.IsNullOrEmpty(common_header.Type)) ? "" : common_header.Type);
            str_date = string.Format(str_date, (string.IsNullOrEmpty(common_header.Datetime)) ? "" : common_header.Datetime);
            // List-valued fields go through CommonUtility.SetSplit with the separator's first
            // character; a null list gives an empty quoted value.
            str_model = string.Format(str_model, (common_header.Model == null) ? "" : CommonUtility.SetSplit(common_header.Model, _separator[0]));
            str_serial = string.Format(str_serial, CommonUtility.SetSplit(list_serial, _separator[0]));
            str_instrument = string.Format(str_instrument, (common_header.Instrument == null) ? "" : CommonUtility.SetSplit(common_header.Instrument, _separator[0]));
            str_additional = string.Format(str_additional, (common_header.Additional == null) ? "" : CommonUtility.SetSplit(common_header.Additional, _separator[0]));
            str_tag = string.Format(str_tag, (common_header.Tag == null) ? "" : CommonUtility.SetSplit(common_header.Tag, _separator[0]));
            str_title = string.Format(str_title, (string.IsNullOrEmpty(common_header.Title)) ? "" : common_header.Title);
            str_comment = string.Format(str_comment, (string.IsNullOrEmpty(common_header.Comment)) ? "" : common_header.Comment);


            // Lines are appended in this fixed order, each ending with CrLfStr.
            sb.Append(str_type);
            sb.Append(CommonUtility.CrLfStr);

            sb.Append(str_date);
            sb.Append(CommonUtility.CrLfStr);

            sb.Append(str_model);
            sb.Append(CommonUtility.CrLfStr);

            sb.Append(str_serial);
            sb.Append(CommonUtility.CrLfStr);

            sb.Append(str_instrument);
            sb.Append(CommonUtility.CrLfStr);

            sb.Append(str_additional);
            sb.Append(CommonUtility.CrLfStr);

            sb.Append(str_tag);
            sb.Append(CommonUtility.CrLfStr);

            sb.Append(str_title);
            sb.Append(CommonUtility.CrLfStr);

            sb.Append(str_comment);
            sb.Append(CommonUtility.CrLfStr);

            str_header = sb.ToString();

            b_result = true;

            return b_result;
        }

        /// <summary>
        /// Builds the #Start, #Stop and #Interval lines from the text that PLoggingHelper formats;
        /// always returns true.
        /// </summary>
        private bool GetPropertyHeader(
                                    Logging.LDateTime start_datetime,
                                    Logging.LDateTime stop_datetime,
                                    Logging.LInterval interval,
                                    string _separator,
                                    out string str_data_header
            )
        {
            bool b_result = false;

            str_data_header = "";

            string str_start = PLoggingHelper.GetDateTimeString(start_datetime);
            string str_stop = PLoggingHelper.GetDateTimeString(stop_datetime);
            string str_interval = PLoggingHelper.GetIntervalString(interval);

            // Helper results are discarded for a null stop or interval, so those lines carry an
            // empty quoted value; start is always written as the helper returned it.
            if (stop_datetime == null)
            {
                str_stop = "";
            }
            if (interval == null)
            {
                str_interval = "";
            }

            StringBuilder sb = new StringBuilder();

            string str_stat_Start =     "#Start"
                                    + _separator + "="
                                    + _separator + "\"{0}\"";
            string str_stop_Stop =      "#Stop"
                                    + _separator + "="
                                    + _separator + "\"{0}\"";
            string str_stat_Interval =  "#Interval"
                                    + _separator + "="
                                    + _separator + "\"{0}\"";

            str_stat_Start = string.Format(str_stat_Start, str_start);
            str_stop_Stop = string.Format(str_stop_Stop, str_stop);
            str_stat_Interval = string.Format(str_stat_Interval, str_interval);

            sb.Append(str_stat_Start);
            sb.Append(CommonUtility.CrLfStr);

            sb.Append(str_stop_Stop);
            sb.Append(CommonUtility.CrLfStr);

            sb.Append(str_stat_Interval);
            sb.Append(CommonUtility.CrLfStr);

            str_data_header = sb.ToString();

            b_result = true;


            return b_result;
        }

        private bool GetChannelHeader(
                                out string str_channel_header
            )
        {
            bool b_result = false;

            StringBuilder sb = new StringBuilder();

            string str_header = "#Channel Information";

            sb.Append(str_header);
            sb.Append(CommonUtility.CrLfStr);

            str_channel_header = sb.ToString();

            b_result = true;

            return b_result;
        }

        private bool GetChannelColumnHeader(
                                string _separator,
                                out string str_channel_column_header
            )
        {
            bool b_result = false;
            b_result = true;
            str_channel_column_header = "";
            // The titles come in Values order, then are joined on the separator's first character.
            List<string> list_col_header = LIST_COL_CHANNEL_HEADER.Values.ToList();

            str_channel_column_header = CommonUtility.SetSplit(list_col_header, _separator[0]);

            b_result = true;

            return b_result;
        }

        /// <summary>
        /// Writes one row per channel index up to the longest of the three lists and reports that
        /// length as channel_count, which later fixes the number of value columns. Example: 4
        /// instruments, 2 colors and 3 comments give channel_count 4, and shorter lists give empty
        /// cells past their end.
        /// </summary>
        private bool GetChannelBlock(
            List<string> list_instrument,
            List<string> list_color,
            List<string> list_comment,
            string _separator,
            string _decimal,
            out int channel_count,
            out string str_channel_block
        )
        {
            bool b_result = false;

            str_channel_block = "";


            StringBuilder sb = new StringBuilder();

            // A null list counts as zero, so three null lists give channel_count 0 and an empty
            // block.
            int instrument_count = (list_instrument == null) ? 0 : list_instrument.Count;
            int color_count = (list_color == null) ? 0 : list_color.Count;
            int comment_count = (list_comment == null) ? 0 : list_comment.Count;

            // list_color affects only this count; no color cell is written to the row.
            channel_count = PLoggingHelper.Max(new int[] { instrument_count, color_count, comment_count });


            for (int i = 0; i < channel_count; i++)
            {
                // Indices the helper reports as empty are skipped, but the label still uses i + 1,
                // so the numbering keeps gaps: an empty index 1 yields rows CH1 and CH3.
                if (PLoggingHelper.IsEmptyStringList(i, list_instrument, list_color, list_comment))
                    continue;

                string channel = "";
                string instrument = "";
                string comment = "";
                string str_channel_name_fmt = "CH{0}";
                channel = string.Format(str_channel_name_fmt, i + 1);
                if (i < instrument_count)
                {
                    instrument = (string.IsNullOrEmpty(list_instrument[i])) ? "" : list_instrument[i];
                }

                if (i < comment_count)
                {
                    comment = (string.IsNullOrEmpty(list_comment[i])) ? "" : list_comment[i];
                }

                Dictionary<EChannel, string> dic_data_row = new Dictionary<EChannel,string>()
                {
                        { EChannel.CH, channel },
                        { EChannel.Instrumet, instrument },
                        { EChannel.Comment, comment }
                };

                // Every non-empty cell of this row, including the CH label and free text, goes
                // through CommonUtility.GetDoubleString with the decimal setting.
                SwitchDecimalSymbol(_decimal, ref dic_data_row);

                // The cell order relies on Values following the order in which the entries were
                // added, which is the same order as LIST_COL_CHANNEL_HEADER.
                var list_data_row = dic_data_row.Values.ToList();

                sb.Append(CommonUtility.SetSplit(list_data_row, _separator[0]));
                sb.Append(CommonUtility.CrLfStr);

            }

            str_channel_block = sb.ToString();


            b_result = true;

            return b_result;
        }


        /// <summary>
        /// Emits the single #Statistics section line; always returns true.
        /// </summary>
        private bool GetStatisticHeader(
                                out string str_statistic_header
            )
        {
            bool b_result = false;

            StringBuilder sb = new StringBuilder();

            string str_header = "#Statistics";

            sb.Append(str_header);
            sb.Append(CommonUtility.CrLfStr);

            str_statistic_header = sb.ToString();

            b_result = true;

            return b_result;
        }

        private bool GetStatisticColumnHeader(
                                string _separator,
                                out string str_channel_column_header
            )
        {
            bool b_result = false;
            b_result = true;
            str_channel_column_header = "";


            List<string> list_col_header = LIST_COL_STATISTIC_HEADER.Values.ToList();

            str_channel_column_header = CommonUtility.SetSplit(list_col_header, _separator[0]);

            b_result = true;

            return b_result;
        }

        /// <summary>
        /// Writes one row per non-empty channel of a single LStatistic. A null statistics returns
        /// false, which makes Save stop before the data sections.
        /// </summary>
        private bool GetStatisticBlock(
            Logging.LStatistic statistics,
            string _separator,
            string _decimal,
            out string str_statistic_block
        )
        {
            bool b_result = false;
            str_statistic_block = "";

            if (statistics == null)
                return b_result;



            StringBuilder sb = new StringBuilder();


            // i counts every channel, skipped ones included, so a row's CH number equals its
            // position in ChannelList plus one.
            int i = 0;
            foreach (var channel in statistics.ChannelList)
            {
                if (PLoggingHelper.IsEmptyChannel(channel))
                {
                    i++;
                    continue;
                }


                string str_channel = "";
                string str_ave = "";
                string str_ave_Si = "";
                string str_ave_unit = "";
                string str_max = "";
                string str_max_Si = "";
                string str_max_unit = "";
                string str_max_date = "";
                string str_max_time = "";
                string str_min = "";
                string str_min_Si = "";
                string str_min_unit = "";
                string str_min_date = "";
                string str_min_time = "";

                string str_channel_name_fmt = "CH{0}";

                //統計情報
                str_channel = string.Format(str_channel_name_fmt, i + 1);
                // A missing Ave, Max or Min object, or an empty field, gives an empty cell.
                str_ave = (channel.Ave == null) ? "" : (string.IsNullOrEmpty(channel.Ave.Value)) ? "" : channel.Ave.Value;
                str_ave_Si = (channel.Ave == null) ? "" : (string.IsNullOrEmpty(channel.Ave.Si)) ? "" : channel.Ave.Si;
                // Unit cells join the SI prefix to the unit, for example Si "k" and Unit "V" give
                // "kV"; with no unit the cell stays empty even when Si is set.
                str_ave_unit = (channel.Ave == null) ? "" : (string.IsNullOrEmpty(channel.Ave.Unit)) ? "" : str_ave_Si + channel.Ave.Unit;
                str_max = (channel.Max == null) ? "" : (string.IsNullOrEmpty(channel.Max.Value)) ? "" : channel.Max.Value;
                str_max_Si = (channel.Max == null) ? "" : (string.IsNullOrEmpty(channel.Max.Si)) ? "" : channel.Max.Si;
                str_max_unit = (channel.Max == null) ? "" : (string.IsNullOrEmpty(channel.Max.Unit)) ? "" : str_max_Si + channel.Max.Unit;
                str_max_date = (channel.Max == null) ? "" : (string.IsNullOrEmpty(channel.Max.Date)) ? "" : channel.Max.Date;
                str_max_time = (channel.Max == null) ? "" : (string.IsNullOrEmpty(channel.Max.Time)) ? "" : channel.Max.Time;
                str_min = (channel.Min == null) ? "" : (string.IsNullOrEmpty(channel.Min.Value)) ? "" : channel.Min.Value;
                str_min_Si = (channel.Min == null) ? "" : (string.IsNullOrEmpty(channel.Min.Si)) ? "" : channel.Min.Si;
                str_min_unit = (channel.Min == null) ? "" : (string.IsNullOrEmpty(channel.Min.Unit)) ? "" : str_min_Si + channel.Min.Unit;
                str_min_date = (channel.Min == null) ? "" : (string.IsNullOrEmpty(channel.Min.Date)) ? "" : channel.Min.Date;
                str_min_time = (channel.Min == null) ? "" : (string.IsNullOrEmpty(channel.Min.Time)) ? "" : channel.Min.Time;

                Dictionary<EStatistic, string> dic_data_row = new Dictionary<EStatistic,string>()
                {
                        { EStatistic.CH, str_channel },
                        { EStatistic.Ave, str_ave },
                        { EStatistic.Ave_Unit, str_ave_unit },
                        { EStatistic.Max, str_max },
                        { EStatistic.Max_Unit, str_max_unit },
                        { EStatistic.Max_Date, str_max_date },
                        { EStatistic.Max_Time, str_max_time },
                        { EStatistic.Min, str_min },
                        { EStatistic.Min_Unit, str_min_unit },
                        { EStatistic.Min_Date, str_min_date },
                        { EStatistic.Min_Time, str_min_time }
                };

                // All non-empty cells, dates and times included, go through GetDoubleString.
                SwitchDecimalSymbol(_decimal, ref dic_data_row);

                var list_data_row = dic_data_row.Values.ToList();

                sb.Append(CommonUtility.SetSplit(list_data_row, _separator[0]));
                sb.Append(CommonUtility.CrLfStr);

                i++;

            }

            str_statistic_block = sb.ToString();

            b_result = true;

            return b_result;
        }

        private bool GetDataHeader(out string str_data_header
            )
        {
            bool b_result = false;

            StringBuilder sb = new StringBuilder();

            string str_header = "#Data List";

            sb.Append(str_header);
            sb.Append(CommonUtility.CrLfStr);

            str_data_header = sb.ToString();

            b_result = true;

            return b_result;
        }

        /// <summary>
        /// Builds the titles No, Date, Time and DateTime, followed by one CHn(unit) title per
        /// channel with units taken from the first data row; with channel_count 2 and units V and
        /// A, the last two titles are CH1(V) and CH2(A).
        /// </summary>
        private bool GetDataColumnHeader(
                                        List<Logging.LList> list_data,
                                        string _separator,
                                        int channel_count,
                                        out string str_column_header
            )
        {
            bool b_result = false;
            b_result = true;

            str_column_header = "";

            // There is one empty unit per channel, so without data rows the titles read CH1(),
            // CH2() and so on.
            string[] sa_unit = new int[channel_count].Select(li => "").ToArray();
            if (list_data.Count > 0)
            {
                var list_list = list_data[0];
                var i = 0;
                // Units are matched to titles by position in the first row's ChannelList, and
                // sa_unit is indexed by that position, so the list may not be longer than
                // channel_count.
                foreach (var list in list_list.ChannelList)
                {
                    sa_unit[i] = (string.IsNullOrEmpty(list.Unit)) ? "" : list.Unit;
                    i++;
                }
            }


            var list_column_header = new List<string>()
            {
                 "No"
                ,"Date"
                ,"Time"
                ,"DateTime"
            };

            for (int i = 0; i < channel_count; i++)
            {
                list_column_header.Add(string.Format("CH{0}({1})", i + 1, sa_unit[i]));
            }

            str_column_header = CommonUtility.SetSplit(list_column_header, _separator[0]);

            b_result = true;

            return b_result;
        }

        /// <summary>
        /// Writes one line per LList: a running number from 1, the date, the time, "date time", and
        /// then channel_count value cells taken from each channel's Exp. Channels missing from a
        /// row's ChannelList stay empty, so every line has 4 + channel_count cells.
        /// </summary>
        private bool GetDataBlock(
                    List<Logging.LList> list_data,
                    string _separator,
                    string _decimal,
                    int channel_count,
                    out string str_data_block)
        {
            bool b_result = false;
            str_data_block = "";

            // A null list returns false; an empty list returns true with an empty block.
            if (list_data == null)
                return b_result;

            StringBuilder sb = new StringBuilder();

            var no = 0;

            foreach (var data_list in list_data)
            {
                string str_no = (no + 1).ToString();

                string str_date = (string.IsNullOrEmpty(data_list.Date)) ? "" : data_list.Date;
                string str_time = (string.IsNullOrEmpty(data_list.Time)) ? "" : data_list.Time;

                // The arrays are rebuilt for each row, so values from one row never carry into the
                // next.
                string[] sa_value = new int[channel_count].Select(li => "").ToArray();
                string[] sa_value_SI = new int[channel_count].Select(li => "").ToArray();
                string[] sa_unit = new int[channel_count].Select(li => "").ToArray();


                var i = 0;
                foreach (var channel_list in data_list.ChannelList)
                {
                    sa_value[i] = (string.IsNullOrEmpty(channel_list.Exp)) ? "" : channel_list.Exp;
                    sa_unit[i] = (string.IsNullOrEmpty(channel_list.Unit)) ? "" : channel_list.Unit;
                    i++;
                }

                // dateTime joins date and time with one space, so two empty parts produce a single
                // space.
                Dictionary<string, string> dic_data_row = new Dictionary<string,string>()
                {
                        { "number", str_no },
                        { "date", str_date },
                        { "time", str_time },
                        { "dateTime", string.Format("{0} {1}", str_date, str_time) }
                };
                for (int j = 0; j < channel_count; j++)
                {
                    // The keys value_1..value_N start with "value", the prefix that the string
                    // overload of SwitchDecimalSymbol converts; the number, date and time cells
                    // are left as written.
                    dic_data_row[string.Format("value_{0}", j+1)] = sa_value[j];
                }

                SwitchDecimalSymbol(_decimal, ref dic_data_row);

                var list_data_row = dic_data_row.Values.ToList();

                sb.Append(CommonUtility.SetSplit(list_data_row, _separator[0]));
                sb.Append(CommonUtility.CrLfStr);


                no++;
            }

            str_data_block = sb.ToString();

            b_result = true;

            return b_result;
        }


        /// <summary>
        /// Always returns true with an empty footer string.
        /// </summary>
        private bool GetFooter(
                        CommonHeader common_header,
                        string _separator,
                        out string str_footer)
        {
            bool b_result = true;

            str_footer = "";

            return b_result;
        }

        /// <summary>
        /// Reformats only entries whose key starts with "value" and whose text is non-empty, using
        /// CommonUtility.GetDoubleString with the decimal setting. The keys are copied to a list
        /// first so that assigning values inside the loop does not invalidate the key enumeration.
        /// </summary>
        private void SwitchDecimalSymbol(string _decimal, ref Dictionary<string, string> dic_data_row)
        {
            if (dic_data_row == null)
                return;
            if (dic_data_row.Count == 0)
                return;

            foreach (var key in dic_data_row.Keys.ToList())
            {
                if (!key.StartsWith("value"))
                    continue;
                if (string.IsNullOrEmpty(dic_data_row[key]))
                {
                    continue;
                }

                dic_data_row[key] = CommonUtility.GetDoubleString(dic_data_row[key], _decimal);
            }
        }

        /// <summary>
        /// Reformats every non-empty cell of a channel row. The int loop relies on each of
        /// 0..Count-1 existing as an EChannel key; a missing key would throw KeyNotFoundException.
        /// </summary>
        private void SwitchDecimalSymbol(string _decimal, ref Dictionary<EChannel, string> dic_data_row)
        {
            if (dic_data_row == null)
                return;
            if (dic_data_row.Count == 0)
                return;

            for (int key = 0, count = dic_data_row.Keys.Count; key < count; key++)
            {
                if (string.IsNullOrEmpty(dic_data_row[(EChannel)key]))
                {
                    continue;
                }

                dic_data_row[(EChannel)key] = CommonUtility.GetDoubleString(dic_data_row[(EChannel)key], _decimal);
            }
        }

        /// <summary>
        /// Same walk over a statistics row, which GetStatisticBlock always fills with all eleven
        /// EStatistic keys.
        /// </summary>
        private void SwitchDecimalSymbol(string _decimal, ref Dictionary<EStatistic, string> dic_data_row)
        {
            string decimal_symbol = CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator;

            if (dic_data_row == null)
                return;
            if (dic_data_row.Count == 0)
                return;


            for (int key = 0, count = dic_data_row.Keys.Count; key < count; key++)
            {
                if (string.IsNullOrEmpty(dic_data_row[(EStatistic)key]))
                {
                    continue;
                }


                dic_data_row[(EStatistic)key] =CommonUtility.GetDoubleString(dic_data_row[(EStatistic)key], _decimal);
            }
        }
    }
}
