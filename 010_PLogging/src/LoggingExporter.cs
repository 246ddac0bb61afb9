/*
 * Turns one or more logging data folders into CSV files. For each header, Analyze checks the
 * header's type and data folder, parses the folder's files into a Logging object, and stores it in
 * a string-keyed dictionary with its parsed interval, start, stop and channel labels. SaveContent
 * or SaveContents then passes each dictionary's header and Logging to LoggingCsvExporter. For
 * several headers, LoggingExporterExtension.GroupConsecutive first splits the dictionaries into
 * groups, and each group is sorted by start. Every group of two or more is then merged into one
 * Logging, with combined rows and recomputed min, max and average statistics.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using BRILAVEL.GENNECT.One.Common.Model;
using BRILAVEL.GENNECT.One.Common.Utilities;
using PLogging.Helper;
using PLogging.Properties;
using PluginContract;

namespace PLogging
{
    /// <summary>
    /// Keeps no fields, so each call builds its own dictionaries and CSV exporter and one instance
    /// can serve repeated exports.
    /// </summary>
    public class LoggingExporter
    {
        #region methods
        /// <summary>
        /// Returns false, with message holding an Alert, when analysis or saving fails. On success,
        /// message is the blank PMessagePlugin created by Analyze, because SaveContent only
        /// replaces it on failure.
        /// </summary>
        public bool Export(string saveFilePath, CommonHeader commonHeader, PCommonOpt commonOption, out PMessagePlugin message)
        {
            bool ret = false;
            Dictionary<string, object> exportObject = null;

            if (!Analyze(commonHeader, commonOption, out exportObject, out message)) return ret;

            if (!SaveContent(saveFilePath,exportObject,commonOption,ref message)) return ret;

            ret = true;

            return ret;               
        }

        /// <summary>
        /// Writes one CSV per merged group into saveDir. Alerts from analysis and from saving
        /// gather in messages. Returns true when at least one file was written, even if other
        /// headers or files failed.
        /// </summary>
        public bool Export(string saveDir, List<CommonHeader> commonHeaders, PCommonOpt commonOption, ref List<PMessagePlugin> messages)
        {
            bool ret = false;

            List<Dictionary<string, object>> exportObject = null;

            if (!Analyze(commonHeaders, commonOption, out exportObject, ref messages)) return ret;

            if(!SaveContents(saveDir,exportObject,commonOption,ref messages)) return ret;

            ret = true;

            return ret;            
        }

        /// <summary>
        /// Any failed check (wrong type, empty folder, no data file list, missing or empty
        /// directory) gives the same generic alert. A parse failure reports the helper's own text
        /// when it supplies some.
        /// </summary>
        private bool Analyze(CommonHeader commonHeader, PCommonOpt commonOption, out Dictionary<string,object> exportObject, out PMessagePlugin message)
        {
            bool ret = false;

            exportObject = new Dictionary<string, object>();

            message = new PMessagePlugin();

            if (!CheckContentType(commonHeader))
            {
                message = new PMessagePlugin(EPMessageType.Alert, Resources.Txt_Plugin_Name, Resources.Msg_Error_DataFileNotCreated);
                return ret;
            }
            if (string.IsNullOrEmpty(commonHeader.Folder))
            {
                message = new PMessagePlugin(EPMessageType.Alert, Resources.Txt_Plugin_Name, Resources.Msg_Error_DataFileNotCreated);
                return ret;
            }

            string dataDir = "";
            List<string> dataFiles = null;

            // The directory comes from the data group derived from the header type, combined with
            // the header's folder.
            if (!CommonHeaderUtility.GetDataFileList(CommonHeaderUtility.GetDataGroup(commonHeader.Type), commonHeader.Folder, out dataDir, out dataFiles))
            {
                message = new PMessagePlugin(EPMessageType.Alert, Resources.Txt_Plugin_Name, Resources.Msg_Error_DataFileNotCreated);
                return ret;
            }

            if(!Directory.Exists(dataDir))
            {
                message = new PMessagePlugin(EPMessageType.Alert, Resources.Txt_Plugin_Name, Resources.Msg_Error_DataFileNotCreated);
                return ret;
            }

            // Every file found in dataDir goes to the parser, and an empty directory fails before
            // any parsing.
            List<string> dataFilesOld = Directory.GetFiles(dataDir).ToList();

            if (dataFilesOld.Count == 0)
            {
                message = new PMessagePlugin(EPMessageType.Alert, Resources.Txt_Plugin_Name, Resources.Msg_Error_DataFileNotCreated);
                return ret;
            }

            //binary file, record file
            string strErrorMessage = "";
            Logging logging;
            if (!PLoggingHelper.GetLoggingContent(dataFilesOld, out logging, ref strErrorMessage))
            {
                message = string.IsNullOrEmpty(strErrorMessage) ? new PMessagePlugin(EPMessageType.Alert , Resources.Txt_Plugin_Name, Resources.Msg_Error_DataFileNotCreated) : new PMessagePlugin(EPMessageType.Alert , Resources.Txt_Plugin_Name, strErrorMessage);
                return ret;
            }

            // set channels list
            List<string> channels = new List<string>();
            // Pairs each instrument with the comment at the same index. With fewer comments than
            // instruments the label ends in a bare '#'; e.g. instruments [A, B] and comments [x]
            // give 'A#x' and 'B#'.
            for (int i =0 ; i < logging.Instruments.Count; i++) 
            {
                string strInstrument = logging.Instruments[i];
                string strComment = i < logging.Comment.Count ? logging.Comment[i] : "";
                channels.Add(string.Format("{0}#{1}",strInstrument,strComment));
            }

            int interval_hh;
            int interval_mm;
            int interval_ss;
            DateTime dateStart;
            DateTime dateStop;
            // Hour, minute and second strings that fail to parse count as 0, so Hh '1', Mm 'x', Ss
            // '30' gives 01:00:30. A start or stop that fails to parse becomes the current time.
            exportObject = new Dictionary<string, object>()
            {
                {"commonHeader" , commonHeader},
                {"logging" , logging},
                {"interval" , new TimeSpan(int.TryParse(logging.Interval.Hh , out interval_hh) ? interval_hh : 0 , int.TryParse(logging.Interval.Mm,out interval_mm) ? interval_mm : 0 , int.TryParse(logging.Interval.Ss,out interval_ss) ? interval_ss : 0 )},
                {"start" , DateTime.TryParse(string.Format("{0} {1}",logging.Start.Date,logging.Start.Time), out dateStart) ? dateStart : DateTime.Now},
                {"stop" , DateTime.TryParse(string.Format("{0} {1}",logging.Stop.Date,logging.Stop.Time), out dateStop) ? dateStop : DateTime.Now},
                {"channels" , channels}
            };
            // The dictionary always holds six entries here, so reaching this line means success.
            ret = exportObject.Count > 0;

            return ret;
        }

        /// <summary>
        /// Applies the single-header checks and parsing to every header, but a failing header only
        /// adds an alert and is skipped, so the rest can still export. The surviving dictionaries
        /// are then grouped and merged, and false is returned only when nothing comes out of the
        /// merge.
        /// </summary>
        private bool Analyze(List<CommonHeader> commonHeaders, PCommonOpt commonOption, out List<Dictionary<string,object>> exportObject, ref List<PMessagePlugin> messages)
        {
            bool ret = false;

            List<Dictionary<string, object>> exportObjects = new List<Dictionary<string, object>>();

            exportObject = new List<Dictionary<string, object>>();

            // The out-going list replaces the caller's, so entries the caller placed in it
            // beforehand are not in the returned list.
            messages = new List<PMessagePlugin>();

           foreach(CommonHeader commonHeader in commonHeaders)
           {
                if (!CheckContentType(commonHeader))
                {
                    messages.Add(new PMessagePlugin(EPMessageType.Alert, Resources.Txt_Plugin_Name, Resources.Msg_Error_DataFileNotCreated));
                    continue;
                }
                if (string.IsNullOrEmpty(commonHeader.Folder))
                {
                    messages.Add(new PMessagePlugin(EPMessageType.Alert, Resources.Txt_Plugin_Name, Resources.Msg_Error_DataFileNotCreated));
                    continue;
                }

                string dataDir = "";
                List<string> dataFiles = null;

                if (!CommonHeaderUtility.GetDataFileList(CommonHeaderUtility.GetDataGroup(commonHeader.Type), commonHeader.Folder, out dataDir, out dataFiles))
                {
                    messages.Add(new PMessagePlugin(EPMessageType.Alert, Resources.Txt_Plugin_Name, Resources.Msg_Error_DataFileNotCreated));
                    continue;
                }

                if(!Directory.Exists(dataDir))
                {
                    messages.Add(new PMessagePlugin(EPMessageType.Alert, Resources.Txt_Plugin_Name, Resources.Msg_Error_DataFileNotCreated));
                    continue;
                }

                List<string> dataFilesOld = Directory.GetFiles(dataDir).ToList();

                if (dataFilesOld.Count == 0)
                {
                    messages.Add(new PMessagePlugin(EPMessageType.Alert, Resources.Txt_Plugin_Name, Resources.Msg_Error_DataFileNotCreated));

                    continue;
                }

                //binary file, record file
                string strErrorMessage = "";
                Logging logging;
                if (!PLoggingHelper.GetLoggingContent(dataFilesOld, out logging, ref strErrorMessage))
                {
                    messages.Add(string.IsNullOrEmpty(strErrorMessage) ? new PMessagePlugin(EPMessageType.Alert , Resources.Txt_Plugin_Name, Resources.Msg_Error_DataFileNotCreated) : new PMessagePlugin(EPMessageType.Alert , Resources.Txt_Plugin_Name, strErrorMessage));
                    continue;
                }

                // set channels list
                List<string> channels = new List<string>();
                for (int i =0 ; i < logging.Instruments.Count; i++) 
                {
                    string strInstrument = logging.Instruments[i];
                    string strComment = i < logging.Comment.Count ? logging.Comment[i] : "";
                    channels.Add(string.Format("{0}#{1}",strInstrument,strComment));
                }

                int interval_hh;
                int interval_mm;
                int interval_ss;
                DateTime dateStart;
                DateTime dateStop;
                DateTime dateStartConcat;
                DateTime dateStopConcat;

                // startConcat and stopConcat are parsed just like start and stop. The merge
                // rewrites only start and stop, so a merged entry keeps its first file's values
                // under these two keys.
                exportObjects.Add(new Dictionary<string, object>()
                {
                    {"commonHeader" , commonHeader},
                    {"logging" , logging},
                    {"interval" , new TimeSpan(int.TryParse(logging.Interval.Hh , out interval_hh) ? interval_hh : 0 , int.TryParse(logging.Interval.Mm,out interval_mm) ? interval_mm : 0 , int.TryParse(logging.Interval.Ss,out interval_ss) ? interval_ss : 0 )},
                    {"start" , DateTime.TryParse(string.Format("{0} {1}",logging.Start.Date,logging.Start.Time), out dateStart) ? dateStart : DateTime.Now},
                    {"stop" , DateTime.TryParse(string.Format("{0} {1}",logging.Stop.Date,logging.Stop.Time), out dateStop) ? dateStop : DateTime.Now},
                    {"startConcat" , DateTime.TryParse(string.Format("{0} {1}",logging.Start.Date,logging.Start.Time), out dateStartConcat) ? dateStartConcat : DateTime.Now},
                    {"stopConcat" , DateTime.TryParse(string.Format("{0} {1}",logging.Stop.Date,logging.Stop.Time), out dateStopConcat) ? dateStopConcat : DateTime.Now},
                    {"channels" , channels}
                });
            }

            // Grouping must come before concatenation, since GetListConcated relies on each group
            // already being in start order.
            List<List<Dictionary<string,object>>> listGrouped = GetListGroupedByIntervalChannelStartStop(exportObjects);
            exportObject = GetListConcated(listGrouped);
            ret = exportObject.Count > 0;

            return ret;
        }

        /// <summary>
        /// Reads only the header and the Logging back out of the dictionary. Interval, start, stop
        /// and channels are not passed to the CSV writer.
        /// </summary>
        private bool SaveContent(string strSaveFilePath, Dictionary<string,object> exportObject,PCommonOpt commonOption,ref PMessagePlugin message)
        {
            bool ret = false;

            LoggingCsvExporter loggingCsvExporter = new LoggingCsvExporter();

            CommonHeader commonHeader = (CommonHeader)exportObject["commonHeader"];
            Logging logging = (Logging)exportObject["logging"];
            string strErrorMessage = "";
            if(!loggingCsvExporter.Save(strSaveFilePath,logging,commonHeader,commonOption,ref strErrorMessage))
            {
                message = new PMessagePlugin();
                strErrorMessage = string.IsNullOrEmpty(strErrorMessage) ? Resources.Msg_Error_DataFileNotCreated : strErrorMessage;
                message.Set(EPMessageType.Alert , Resources.Txt_Plugin_Name, strErrorMessage);
                return ret;
            }

            ret = true;

            return ret;
        }

        /// <summary>
        /// Writes each merged entry to its own file in strSaveDir. A failed file adds an alert and
        /// the loop moves on to the next entry.
        /// </summary>
        private bool SaveContents(string strSaveDir, List<Dictionary<string,object>> exportObject, PCommonOpt commonOption,ref List<PMessagePlugin> messages)
        {
            bool ret = false;

            int count = 0;
            // Taken once, so every file from this call shares the same timestamp prefix.
            DateTime dateSave = DateTime.Now;

            for(int i = 0; i < exportObject.Count; i++)
            {
                CommonHeader commonHeader = (CommonHeader)exportObject[i]["commonHeader"];
                Logging logging = (Logging)exportObject[i]["logging"];
                
                // The number is count+1, and count grows only on success, so a failed number is
                // reused. E.g. entry 0 saves as _1; entry 1 tries _2 and fails; entry 2 is then
                // written as _2.
                string strSaveFile = string.Format("{0}_{1}_{2}.csv", CommonUtility.GetSimpleDateTimeString(dateSave), "logging" , count+1);
                string strSaveFilePath = Path.Combine(strSaveDir,strSaveFile);

                LoggingCsvExporter loggingCsvExporter = new LoggingCsvExporter();

                string strErrorMessage = "";  
                if(!loggingCsvExporter.Save(strSaveFilePath,logging,commonHeader,commonOption,ref strErrorMessage))
                {
                    PMessagePlugin message = string.IsNullOrEmpty(strErrorMessage) ? new PMessagePlugin(EPMessageType.Alert , Resources.Txt_Plugin_Name, Resources.Msg_Error_DataFileNotCreated) : new PMessagePlugin(EPMessageType.Alert , Resources.Txt_Plugin_Name, strErrorMessage);
                    messages.Add(message);
                    continue;
                }
                count++;
            }

            // When no file was written, one more generic alert follows any per-file ones and the
            // whole export fails.
            if(count == 0)
            {
                messages.Add(new PMessagePlugin(EPMessageType.Alert , Resources.Txt_Plugin_Name, Resources.Msg_Error_DataFileNotCreated));
                return ret;
            }

            ret = true;
            
            return ret;
        }
        #endregion

        #region methods for concat
        // Group files by [interval, channel, start-stop] 
        private List<List<Dictionary<string,object>>> GetListGroupedByIntervalChannelStartStop(List<Dictionary<string,object>> list)
        {
            List<List<Dictionary<string,object>>> ret = new List<List<Dictionary<string, object>>>();

            // GroupConsecutive decides which entries share a group. Each group is then ordered by
            // its 'start' DateTime, so an entry whose start failed to parse sorts at the time it
            // was analysed.
            IEnumerable<IEnumerable<Dictionary<string,object>>> listGroupedConsecutive = LoggingExporterExtension.GroupConsecutive(list);

            foreach(IEnumerable<Dictionary<string,object>> listSubGrouped in listGroupedConsecutive)
            {
                ret.Add(listSubGrouped.OrderBy(gi => gi["start"]).ToList());
            }

            List<List<Dictionary<string,object>>> r = ret;

            return r;
        }

        /// <summary>
        /// Collapses each group into one dictionary. A single-entry group passes through unchanged.
        /// For larger groups the first entry's dictionary is reused with its Logging swapped for a
        /// merged one, so its header, channels and interval stand for the whole group and the other
        /// dictionaries are dropped.
        /// </summary>
        private List<Dictionary<string,object>> GetListConcated(List<List<Dictionary<string,object>>> listGrouped)
        {
            List<Dictionary<string,object>> ret = new List<Dictionary<string, object>>();

            foreach(List<Dictionary<string,object>> listItems in listGrouped)
            {
                if(listItems.Count == 0)
                {
                    continue;
                }
                if(listItems.Count == 1)
                {
                    ret.Add(listItems[0]);
                    continue;
                }
                // The fields set to null here mark 'not yet taken'; the loop below fills each one
                // from the first file that reaches it.
                Logging newLogging = new Logging(); 
                newLogging.Start = new Logging.LDateTime();
                newLogging.Stop = new Logging.LDateTime();
                newLogging.Statistics = null;
                newLogging.Color = null;
                newLogging.Comment = null;
                newLogging.Instruments = null;
                newLogging.Interval = null;
                newLogging.ListList = new List<Logging.LList>();

                // If no file supplies a time, startMin stays MaxValue and stopMax stays MinValue,
                // and these later become empty start and stop strings.
                DateTime startMin = DateTime.MaxValue;
                DateTime stopMax = DateTime.MinValue;
                List<Dictionary<string,object>> listCalcStatistics = null;
                foreach(Dictionary<string,object> listItem in listItems)
                {
                    // Statistics, Color, Instruments, Interval and Comment all come from the
                    // earliest file in the group. Later files only add rows and feed the running
                    // min, max and average.
                    if(newLogging.Statistics == null) newLogging.Statistics = ((Logging)listItem["logging"]).Statistics.ToList();
                    if(newLogging.Color == null) newLogging.Color = ((Logging)listItem["logging"]).Color;
                    if(newLogging.Instruments == null) newLogging.Instruments = ((Logging)listItem["logging"]).Instruments;
                    if(newLogging.Interval == null) newLogging.Interval = ((Logging)listItem["logging"]).Interval;
                    if(newLogging.Comment == null) newLogging.Comment= ((Logging)listItem["logging"]).Comment;
                    // One accumulator per channel of the first file's first statistics block.
                    // points and sum build the average; minDouble and maxDouble track numeric
                    // extremes; min and max hold the text written out, which can differ from them
                    // once an OVER marker is stored. Empty strings mean no value yet.
                    if(listCalcStatistics == null) listCalcStatistics = ((Logging)listItem["logging"]).Statistics[0].ChannelList.Select(ch => new Dictionary<string,object>(){
                        {"points" , 0},
                        {"sum" , 0.0} , 
                        {"max" , ""},
                        {"maxDouble" , double.MinValue},
                        {"min" , ""},
                        {"minDouble" , double.MaxValue},
                        {"maxDateTime" , ""},
                        {"minDateTime" , ""}
                    }).ToList();

                    DateTime loggingStart;
                    // An unparseable start falls back to the stop seen so far, and an unparseable
                    // stop to the start seen so far. E.g. after a file ending 10:00, a file with a
                    // broken start counts as starting at 10:00 when taking the minimum.
                    if(!DateTime.TryParse(string.Format("{0} {1}" , ((Logging)listItem["logging"]).Start.Date , ((Logging)listItem["logging"]).Start.Time) , out loggingStart))
                    {
                        loggingStart = stopMax;
                    }
                    DateTime loggingStop;
                    if(!DateTime.TryParse(string.Format("{0} {1}" , ((Logging)listItem["logging"]).Stop.Date , ((Logging)listItem["logging"]).Stop.Time) , out loggingStop))
                    {
                        loggingStop = startMin;
                    }
                    startMin = new DateTime(Math.Min(startMin.Ticks , loggingStart.Ticks));
                    stopMax = new DateTime(Math.Max(stopMax.Ticks , loggingStop.Ticks));

                    // calc statistics
                    for(int i = 0 ; i < ((Logging)listItem["logging"]).Statistics[0].ChannelList.Count; i ++)
                    {
                        // Channels beyond the first file's channel count have no accumulator and
                        // are ignored.
                        if(i >= listCalcStatistics.Count)
                        {
                            continue;
                        }

                        Logging.LStatistic.LSChannel lStatisticChannel =  ((Logging)listItem["logging"]).Statistics[0].ChannelList[i];

                        double minDouble;
                        // A numeric min replaces the stored one only when strictly smaller, so on
                        // a tie the earlier file's timestamp stays. Once '-OVER' is stored, its
                        // text and timestamp stick while minDouble keeps tracking numbers: mins
                        // -1.5, -OVER, -3.0 end as text '-OVER' with minDouble -3.0.
                        if(double.TryParse(lStatisticChannel.Min.Value , NumberStyles.Float, CultureInfo.InvariantCulture, out minDouble))
                        {
                            if(minDouble < (double)listCalcStatistics[i]["minDouble"])
                            {
                                listCalcStatistics[i]["minDouble"] = minDouble;
                                if(!((string)listCalcStatistics[i]["min"]).ToUpper().Equals("-OVER"))
                                {
                                    listCalcStatistics[i]["min"] = lStatisticChannel.Min.Value;
                                    listCalcStatistics[i]["minDateTime"] = string.Format("{0} {1}" , lStatisticChannel.Min.Date , lStatisticChannel.Min.Time);
                                }
                            }
                        }
                        else
                        {
                            // An exact '-OVER' always takes over the text. Any other non-number
                            // becomes '----' with no timestamp only when neither a number nor
                            // '-OVER' was stored before, so an earlier file's number survives a
                            // later '----'.
                            if(lStatisticChannel.Min.Value.Equals("-OVER"))
                            {
                                listCalcStatistics[i]["min"] = "-OVER";
                                listCalcStatistics[i]["minDateTime"] = string.Format("{0} {1}" , lStatisticChannel.Min.Date , lStatisticChannel.Min.Time);
                            }
                            else
                            {
                                // check old is number or not
                                double minOld;
                                if(!double.TryParse((string)listCalcStatistics[i]["min"], NumberStyles.Float, CultureInfo.InvariantCulture, out minOld) && !((string)listCalcStatistics[i]["min"]).Equals("-OVER"))
                                {
                                    listCalcStatistics[i]["min"] = "----";
                                    listCalcStatistics[i]["minDateTime"] = "";
                                }
                            }
                        }

                        double maxDouble;
                        if(double.TryParse(lStatisticChannel.Max.Value , NumberStyles.Float, CultureInfo.InvariantCulture, out maxDouble))
                        {
                            // Uses >=, so on a tie the later file's value and timestamp win, the
                            // opposite of min. A stored 'OVER' or '+OVER' locks the text the way
                            // '-OVER' does for min.
                            if(maxDouble >= (double)listCalcStatistics[i]["maxDouble"])
                            {
                                listCalcStatistics[i]["maxDouble"] = maxDouble;
                                if(!((string)listCalcStatistics[i]["max"]).ToUpper().Equals("OVER") && !((string)listCalcStatistics[i]["max"]).ToUpper().Equals("+OVER"))
                                {
                                    listCalcStatistics[i]["max"] = lStatisticChannel.Max.Value;
                                    listCalcStatistics[i]["maxDateTime"] = string.Format("{0} {1}" , lStatisticChannel.Max.Date , lStatisticChannel.Max.Time);
                                }
                            }
                        }
                        else
                        {
                            // Both 'OVER' and '+OVER' are stored as '+OVER'. Other non-numbers
                            // give '----' only when no number or over marker was stored yet.
                            if(lStatisticChannel.Max.Value.Equals("OVER") || lStatisticChannel.Max.Value.Equals("+OVER"))
                            {
                                listCalcStatistics[i]["max"] = "+OVER";
                                listCalcStatistics[i]["maxDateTime"] = string.Format("{0} {1}" , lStatisticChannel.Max.Date , lStatisticChannel.Max.Time);
                            }
                            else
                            {
                                // check old is number or not
                                double maxOld;
                                if(!double.TryParse((string)listCalcStatistics[i]["max"] , NumberStyles.Float , CultureInfo.InvariantCulture , out maxOld) && !((string)listCalcStatistics[i]["max"]).Equals("+OVER") && !((string)listCalcStatistics[i]["max"]).Equals("OVER"))
                                {
                                    listCalcStatistics[i]["max"] = "----";
                                    listCalcStatistics[i]["maxDateTime"] = "";
                                }
                            }
                        }
                    }

                    // Rows are appended in the group's start order, so the merged rows run file by
                    // file in time order.
                    newLogging.ListList.AddRange(((Logging)listItem["logging"]).ListList);
                }

                // calc list
                foreach(Logging.LList lList in newLogging.ListList)
                {
                    // The average is recomputed from every row, not from the files' own averages,
                    // and non-numeric cells are skipped. E.g. values 1.0, OVER and 3.0 count as 2
                    // points with sum 4.0, giving 2.
                    for(int i = 0; i < lList.ChannelList.Count; i ++)
                    {
                        if(i >= listCalcStatistics.Count())
                        {
                            continue;
                        }
                        int points = (int)listCalcStatistics[i]["points"];
                        double sum = (double)listCalcStatistics[i]["sum"];
                        string strValue = lList.ChannelList[i].Value;
                        double doubleValue;
                        if(double.TryParse(strValue, NumberStyles.Float, CultureInfo.InvariantCulture, out doubleValue))
                        {
                            listCalcStatistics[i]["points"] = points + 1;
                            listCalcStatistics[i]["sum"] = sum + doubleValue;
                        }
                    }
                }

                // Formats to whole seconds, dropping any fraction. A sentinel still in place gives
                // empty strings.
                newLogging.Start.Date = startMin.Equals(DateTime.MaxValue) ? "" : startMin.ToString("yyyy-MM-dd"); 
                newLogging.Start.Time = startMin.Equals(DateTime.MaxValue) ? "" : startMin.ToString("HH:mm:ss");
                newLogging.Stop.Date = stopMax.Equals(DateTime.MinValue) ? "" : stopMax.ToString("yyyy-MM-dd");
                newLogging.Stop.Time = stopMax.Equals(DateTime.MinValue) ? "" : stopMax.ToString("HH:mm:ss");

                // This loop and listCalcStatistics both take their length from the first file's
                // first statistics block, so every index has an accumulator.
                for(int i = 0 ; i < newLogging.Statistics[0].ChannelList.Count; i ++)
                {
                    int points = (int)listCalcStatistics[i]["points"];
                    double sum = (double)listCalcStatistics[i]["sum"];
                    string max = (string)listCalcStatistics[i]["max"];
                    string min = (string)listCalcStatistics[i]["min"];
                    // The stored timestamp strings are parsed back so they can be reformatted. A
                    // '----' entry has an empty timestamp, which fails to parse and leaves date
                    // and time empty.
                    bool maxDateTimeValid = DateTime.TryParse((string)listCalcStatistics[i]["maxDateTime"] , out DateTime maxDTime);
                    bool minDateTimeValid = DateTime.TryParse((string)listCalcStatistics[i]["minDateTime"] , out DateTime minDTime);
                    string maxDate = maxDateTimeValid ? maxDTime.ToString("yyyy-MM-dd") : "";
                    string maxTime = maxDateTimeValid ? maxDTime.ToString("HH:mm:ss") : "";
                    string minDate = minDateTimeValid ? minDTime.ToString("yyyy-MM-dd") : "";
                    string minTime = minDateTimeValid ? minDTime.ToString("HH:mm:ss") : "";

                    // Invariant culture keeps a dot as the decimal separator. A channel with no
                    // numeric cells gets '----'.
                    newLogging.Statistics[0].ChannelList[i].Ave.Value = points > 0 ? (sum / points).ToString(CultureInfo.InvariantCulture) : "----";
                    newLogging.Statistics[0].ChannelList[i].Min.Value = min;
                    newLogging.Statistics[0].ChannelList[i].Min.Date = minDate;
                    newLogging.Statistics[0].ChannelList[i].Min.Time = minTime;
                    newLogging.Statistics[0].ChannelList[i].Max.Value = max;
                    newLogging.Statistics[0].ChannelList[i].Max.Date = maxDate;
                    newLogging.Statistics[0].ChannelList[i].Max.Time = maxTime;
                }

                // Start and stop are recomputed from the merged strings so the entry spans the
                // whole group. Unparseable values fall back to the current time.
                listItems[0]["logging"] = newLogging;
                listItems[0]["start"] = DateTime.TryParse(string.Format("{0} {1}" , newLogging.Start.Date, newLogging.Start.Time), out DateTime dateStart) ? dateStart : DateTime.Now;
                listItems[0]["stop"] = DateTime.TryParse(string.Format("{0} {1}" , newLogging.Stop.Date, newLogging.Stop.Time), out DateTime dateStop) ? dateStop : DateTime.Now;

                ret.Add(listItems[0]);
            }

            return ret;
        }

        #endregion

        #region  helper methods

        /// <summary>
        /// Accepts only a non-null header whose Type is exactly 'logging', compared
        /// case-sensitively.
        /// </summary>
        private bool CheckContentType(CommonHeader common_header)
        {
            bool ret = false;
            if (common_header == null) return ret;

            string type = common_header.Type;

            if (string.IsNullOrEmpty(type)) return ret;

            if ("logging" != type) return ret;

            ret = true;

            return ret;
        }
        #endregion
    }
}
