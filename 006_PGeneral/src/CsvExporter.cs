/*
 * Writes measurement data held in a General content object to a delimited text file. Save runs the
 * steps in a fixed order: it writes a block of "#" header lines from the common header, regroups
 * the data-ordered entries into a per-channel GeneralCSV table, and sorts it. It then writes an
 * Information section (a column header plus six title rows) and a Data List section (a column
 * header plus one row per data index). The last step is an empty footer. Each step returns false
 * on failure and stops Save, so later sections are not written. All row builders walk
 * csv_general.Results in the same sorted order, which keeps the channel columns aligned across
 * sections.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using BRILAVEL.GENNECT.One.Common.Model;
using BRILAVEL.GENNECT.One.Common.Utilities;
using PGeneral.Helper;
using PluginContract;

namespace PGeneral
{
    /// <summary>
    /// CSV形式でエクスポートを行うクラス
    /// 
    /// </summary>
    public class GeneralCsvExporter
    {
        /// <summary>
        /// 列ヘッダのデータ列挙用
        /// </summary>
        private enum EColData
        {
            /// <summary>
            /// Keys for the column-header dictionaries: DataNum, Date and Time map to fixed text,
            /// Value and Misc are formatted once per channel, and Comment closes each data row.
            /// </summary>
            DataNum,
            Date,
            Time,
            Value,
            Misc,
            Comment,
        }


        /// <summary>
        /// Infoタイトルの列挙
        /// </summary>
        private enum ETitleInfo
        {
            /// <summary>
            /// Row titles of the Information section; GetInfoList writes one row per member in this
            /// same order.
            /// </summary>
            Model,
            Instrument,
            Func,
            Mode,
            Status,
            Filter,
        }

        /// <summary>
        /// Info列ヘッダの列挙
        /// </summary>
        private enum EColInfo
        {
            /// <summary>
            /// Single key for the "Info.{0}" per-channel column header template.
            /// </summary>
            Info,
        }


        /// <summary>
        /// header情報の列挙用
        /// </summary>
        private enum EHeader
        {
            Type,
            Date,
            Model,
            Serial,
            Unit,
            Comment,

            /// <summary>
            /// With no explicit values, Total gets 6, the count of the members declared before it.
            /// </summary>
            Total
        }

        /// <summary>
        /// 列ヘッダ
        ///  Inforの列内容
        /// </summary>
        private Dictionary<EColInfo, string> LIST_COLHEADER_INFO = new Dictionary<EColInfo, string>()
        {
            { EColInfo.Info, "Info.{0}" },
        };

        /// <summary>
        /// 列ヘッダ
        ///  Infoのタイトル内容
        /// </summary>
        private Dictionary<ETitleInfo, string> LIST_TITLE_INFO = new Dictionary<ETitleInfo, string>()
        {
            { ETitleInfo.Model, "Model" },
            { ETitleInfo.Instrument, "Instrument" },
            { ETitleInfo.Func, "Func" },
            { ETitleInfo.Mode, "Mode" },
            { ETitleInfo.Status, "Status" },
            { ETitleInfo.Filter, "Filter" },
        };

        /// <summary>
        /// 列ヘッダのデータ項目
        ///  Date,No.データの場合
        /// </summary>
        private Dictionary<EColData, string> LIST_COLHEADER_DATA = new Dictionary<EColData, string>()
        {
            { EColData.DataNum, "No." },
            { EColData.Date, "Date" },
            { EColData.Time, "Time" },
        };

        /// <summary>
        /// 列ヘッダのチャンネルデータ項目
        ///  Value,Miscデータの場合
        /// </summary>
        private Dictionary<EColData, string> LIST_COLHEADER_CH_DATA = new Dictionary<EColData, string>()
        {
            { EColData.Value, "Value{0}({1})" },
            { EColData.Misc, "Misc.{0}" },
        };

        /// <summary>
        /// 列ヘッダのCommentデータ
        /// </summary>
        private Dictionary<EColData, string> LIST_COLHEADER_COMMENT_DATA = new Dictionary<EColData, string>()
        {
            { EColData.Comment, "Comment" },
        };

        /// <summary>
        /// 列ヘッダのケース別分類
        /// </summary>
        /// <param name="channel_no"></param>
        /// <returns></returns>
        private string GetInfoColumnHeader(int channel_no)
        {
            // Formats the Info template with the 1-based channel number, e.g. channel 3 gives
            // "Info.3".
            string retData = "";
            retData = string.Format(LIST_COLHEADER_INFO[EColInfo.Info], channel_no);
            return retData;
        }

        /// <summary>
        /// 列ヘッダのケース別分類
        /// </summary>
        /// <param name="col_data"></param>
        /// <returns></returns>
        private string GetDataColumnHeader(EColData col_data)
        {
            string retData = "";
            // An out-of-range enum value yields an empty header rather than a dictionary lookup.
            if(!Enum.IsDefined(typeof(EColData), col_data))
            {
                return retData;
            }

            //EColData.Value, EColData.Miscは、チャンネル数に応じた取得
            if(EColData.Value == col_data || EColData.Misc == col_data)
            {
                return retData;
            }

            // Only DataNum, Date and Time have entries in LIST_COLHEADER_DATA; they map to "No.",
            // "Date" and "Time".
            retData = LIST_COLHEADER_DATA[col_data];
            return retData;
        }

        /// <summary>
        /// VAlueの項目数を取得する
        /// 
        /// </summary>
        /// <param name="channel_no"></param>
        /// <param name="unit"></param>
        /// <returns></returns>
        private string GetDataColumnHeaderValue(int channel_no, String unit)
        {
            // Example: channel 2 with unit "V" gives "Value2(V)", and an empty unit gives
            // "Value2()".
            string retData = "";
            retData = string.Format(LIST_COLHEADER_CH_DATA[EColData.Value], channel_no, unit);
            return retData;
        }

        /// <summary>
        /// Miscの項目数を取得する
        /// </summary>
        /// <param name="channel_no"></param>
        /// <returns></returns>
        private string GetDataColumnHeaderMisc(int channel_no)
        {
            // Example: channel 2 gives "Misc.2"; in the data rows this column carries the value's
            // segment text.
            string retData = "";  
            retData = string.Format(LIST_COLHEADER_CH_DATA[EColData.Misc], channel_no);
            return retData;
        }

        /// <summary>
        /// Generalの値をCSV出力に変更する
        /// 　出力処理
        /// </summary>
        /// <param name="file_path">出力先ファイルパス</param>
        /// <returns></returns>
        public bool Save(string file_path, StandardContent content, CommonHeader common_header, PCommonOpt _common_opt, ref string _message)
        {
            // ret stays false on every early return and is set true only after the footer is
            // written.
            bool ret = false;

            // _decimal is used only to convert values in GetDataList; _separator reaches every row
            // builder.
            String _decimal = _common_opt.Decimal;
            String _separator = _common_opt.Separator;


            // These checks come before the StreamWriter is created, so failing them leaves any
            // existing file untouched.
            if (String.IsNullOrEmpty(file_path)) return ret;
            if (content == null) return ret;
            if (common_header == null) return ret;
            try
            {
                // Append is false, so an existing file is truncated; Encoding.UTF8 makes the
                // writer emit a byte-order mark. From here on, a failing step leaves the sections
                // already written in the file.
                using (StreamWriter sw = new StreamWriter(file_path, false, Encoding.UTF8))
                {
                    string str_header = "";
                    string str_info_header = "";
                    string str_info_column_header = "";
                    string str_info_list = "";
                    string str_data_header = "";
                    string str_data_column_header = "";
                    string str_data_list = "";
                    string str_footer = "";

                    //GENNECTのヘッダに、独自ヘッダ情報を追加して出力内容とする
                    List<General.GData> list_general;
                    // GetHeader also hands back the General entries; it fails when content is not
                    // a General instance.
                    if (!GetHeader(common_header, content, _separator, out str_header, out list_general))
                    {
                        return ret;
                    }
                    // The header string already ends with CommonUtility.CrLfStr, and WriteLine
                    // adds its own line end after it. The same holds for the other sections built
                    // with a trailing CrLfStr.
                    sw.WriteLine(str_header);

                    //テーブル変換する
                    GeneralCSV csv_general;
                    int max_channel;
                    //General → GeneralCSVに変換
                    GetGeneralCSV(list_general, out csv_general, out max_channel);
                    //GeneralCSVのリストでは、Channel順で並んでいないのでソートを行ってから出力処理を行う
                    csv_general.SortResult();

                    //情報種別
                    if (!GetInfoHeader(out str_info_header))
                    {
                        return ret;
                    }
                    sw.WriteLine(str_info_header);
                    //情報種別列ヘッダ（チャンネル数の数だけ追加する必要あり）
                    if (!GetInfoColumnHeader(max_channel, _separator, out str_info_column_header))
                    {
                        return ret;
                    }
                    sw.WriteLine(str_info_column_header);
                    //情報一覧
                    if (!GetInfoList(csv_general, _separator, out str_info_list))
                    {
                        return ret;
                    }
                    sw.WriteLine(str_info_list);

                    //データ種別
                    if (!GetDataHeader(out str_data_header))
                    {
                        return ret;
                    }
                    sw.WriteLine(str_data_header);
                    //列ヘッダ（チャンネル数ｘ２項目の列ヘッダが必要）
                    if (!GetDataColumnHeader(csv_general, _separator, out str_data_column_header))
                    {
                        return ret;
                    }
                    sw.WriteLine(str_data_column_header);
                    //データ一覧
                    if (!GetDataList(csv_general, _separator, _decimal, out str_data_list))
                    {
                        return ret;
                    }
                    sw.WriteLine(str_data_list);

                    // GetFooter always succeeds with an empty string, so this WriteLine only adds
                    // one final empty line.
                    if (!GetFooter(common_header, _separator, out str_footer))
                    {
                        return ret;
                    }
                    sw.WriteLine(str_footer);

                    ret = true;
                }
            }
            catch (Exception ex)
            {
                // The using block has already disposed the writer; the caller reads the reason
                // from _message while Save returns false.
                _message = ex.Message;
            }
            return ret;
        }

        /// <summary>
        /// GeneralResult → General_CSVResultに変換する
        /// </summary>
        /// <param name="list_general"></param>
        /// <param name="csv_general"></param>
        private void GetGeneralCSV(List<General.GData> list_general, out GeneralCSV csv_general, out int max_channel)
        {
            //内容を年月日系統からチャンネル→年月日のテーブル系統に変更する
            csv_general = new GeneralCSV();
            // Stays 0 unless at least one value was added to csv_general.
            max_channel = 0;
            int channel = 0;

            //チャンネル順処理
            foreach (General.GData list_data in list_general)
            {
                // channel counts GData entries from 1, so every value under the nth entry in
                // list_general is tagged channel n.
                channel++;

                string date = "";
                string time = "";
                string comment = "";
                // Null text fields become ""; date, time and comment are shared by every value
                // under this entry.
                date = string.IsNullOrEmpty(list_data.Date) ? "" : list_data.Date;
                time = string.IsNullOrEmpty(list_data.Time) ? "" : list_data.Time;
                comment = string.IsNullOrEmpty(list_data.Comment) ? "" : list_data.Comment;

                foreach (General.GData.GResult list_result in list_data.ResultList)
                {
                    string model = "";
                    string instrument = "";
                    string segment = "";
                    long segment_num = 0;
                    List<string> segment_list = new List<string>();
                    bool flag_filter = false;
                    model = string.IsNullOrEmpty(list_result.Model) ? "" : list_result.Model;
                    instrument = string.IsNullOrEmpty(list_result.Instrument) ? "" : list_result.Instrument;
                    segment = string.IsNullOrEmpty(list_result.Segment) ? "" : list_result.Segment;
                    // Segment is parsed as hexadecimal, e.g. "1A" gives 26. An empty or unparsable
                    // string makes TryParse leave segment_num at 0.
                    long.TryParse(segment, System.Globalization.NumberStyles.HexNumber, CultureInfo.InvariantCulture, out segment_num);
                    // Both the filter flag and the segment string list come from the same parsed
                    // number, so they always agree for one result.
                    flag_filter = PGeneralConst.IsFilterEnabled(segment_num);
                    segment_list = PGeneralConst.GetSegmentStringList(segment_num);

                    foreach (General.GData.GResult.GValue list_value in list_result.ValueList)
                    {
                        string value = "";
                        string si = "";
                        string unit = "";
                        string func = "";
                        string mode = "";
                        string status_1 = "";
                        value = string.IsNullOrEmpty(list_value.Value) ? "" : list_value.Value;
                        si = string.IsNullOrEmpty(list_value.Si) ? "" : list_value.Si;
                        unit = string.IsNullOrEmpty(list_value.Unit) ? "" : list_value.Unit;
                        // Function and Mode codes are translated through PGeneralConst only when
                        // present; otherwise they stay "".
                        func = string.IsNullOrEmpty(list_value.Function) ? "" : PGeneralConst.GetFunctionString(list_value.Function);
                        mode = string.IsNullOrEmpty(list_value.Mode) ? "" : PGeneralConst.GetModeString(list_value.Mode);
                        status_1 = string.IsNullOrEmpty(list_value.Status_1) ? "" : list_value.Status_1;

                        // One Add per value; each carries its entry's channel, date, time and
                        // comment plus its result's model, instrument, filter flag and segment
                        // list.
                        csv_general.Add(channel, model, instrument, func, mode, status_1, flag_filter, unit, date, time, si, value, comment, segment_list);
                    }
                }
            }

            // max_channel is the size of the table after Add has grouped the values, not the
            // number of GData entries.
            if(csv_general.Results.Count > 0)
            {
                max_channel = csv_general.Results.Count;
            }
        }

        /// <summary>
        /// Generalのヘッダ部情報を取得する
        /// </summary>
        /// <param name="str_header"></param>
        /// <returns></returns>
        private bool GetHeader(CommonHeader common_header, StandardContent content, string _separator, out string str_header, out List<General.GData> list_general_result)
        {
            bool ret = false;
            str_header = "";
            // The out list is assigned before any check so it is defined even on an early false
            // return.
            list_general_result = new List<General.GData>();

            StringBuilder strbldr = new StringBuilder();

            if (common_header == null) return ret;
            if (content == null) return ret;

            // Any StandardContent that is not a General makes the whole save fail here.
            General General = content as General;
            if (General == null)
            {
                return ret;
            }
            list_general_result = General.DataList;

            // Each template is tag, separator, "=", separator and a quoted placeholder. Example
            // with ",": "#Type,=,\"X\"".
            string strType = "#Type" + _separator + @"=" + _separator + "\"{0}\"";
            string strDate = "#Date" + _separator + @"=" + _separator + "\"{0}\"";
            string strModel = "#Model No." + _separator + @"=" + _separator + "\"{0}\"";
            string strSerial = "#Serial No." + _separator + @"=" + _separator + "\"{0}\"";
            string strAdditional = "#Additional Info." + _separator + @"=" + _separator + "\"{0}\"";
            string strInstrument = "#Instrument" + _separator + @"=" + _separator + "\"{0}\"";
            string strTag = "#Tag" + _separator + @"=" + _separator + "\"{0}\"";
            string strTitle = "#Title" + _separator + @"=" + _separator + "\"{0}\"";
            string strComment = "#Comment" + _separator + @"=" + _separator + "\"{0}\"";

            // Blank serial entries become "" and the others get a "#" prefix, e.g. ["A1", " "]
            // gives ["#A1", ""]. A null Serial list gives an empty list.
            var serials_trail_none = (common_header.Serial == null ? new List<string>() : common_header.Serial.Select(s => string.IsNullOrWhiteSpace(s) ? "" : string.Format("#{0}", s)).ToList());

            strType = string.Format(strType, (string.IsNullOrEmpty(common_header.Type) ? "" : common_header.Type));
            strDate = string.Format(strDate, (string.IsNullOrEmpty(common_header.Datetime) ? "" : common_header.Datetime));
            // List fields are rendered by CommonUtility.SetSplit using only the first character of
            // _separator, which therefore must be non-empty here.
            strModel = string.Format(strModel, (common_header.Model == null ? "" : CommonUtility.SetSplit(common_header.Model, _separator[0])));
            strSerial = string.Format(strSerial, CommonUtility.SetSplit(serials_trail_none, _separator[0]));
            strInstrument = string.Format(strInstrument, (common_header.Instrument == null ? "" : CommonUtility.SetSplit(common_header.Instrument, _separator[0])));
            strAdditional = string.Format(strAdditional, (common_header.Additional == null ? "" : CommonUtility.SetSplit(common_header.Additional, _separator[0])));
            strTag = string.Format(strTag, (common_header.Tag == null ? "" : CommonUtility.SetSplit(common_header.Tag, _separator[0])));
            strTitle = string.Format(strTitle, (string.IsNullOrEmpty(common_header.Title) ? "" : common_header.Title));
            strComment = string.Format(strComment, (string.IsNullOrEmpty(common_header.Comment) ? "" : common_header.Comment));

            // Line order is Type, Date, Model No., Serial No., Instrument, Additional Info., Tag,
            // Title, Comment. Instrument is written before Additional even though its template is
            // filled after it.
            strbldr.Append(strType);
            strbldr.Append(CommonUtility.CrLfStr);
            strbldr.Append(strDate);
            strbldr.Append(CommonUtility.CrLfStr);
            strbldr.Append(strModel);
            strbldr.Append(CommonUtility.CrLfStr);
            strbldr.Append(strSerial);
            strbldr.Append(CommonUtility.CrLfStr);
            strbldr.Append(strInstrument);
            strbldr.Append(CommonUtility.CrLfStr);
            strbldr.Append(strAdditional);
            strbldr.Append(CommonUtility.CrLfStr);
            strbldr.Append(strTag);
            strbldr.Append(CommonUtility.CrLfStr);
            strbldr.Append(strTitle);
            strbldr.Append(CommonUtility.CrLfStr);
            strbldr.Append(strComment);
            strbldr.Append(CommonUtility.CrLfStr);

            str_header = strbldr.ToString();
            ret = true;
            return ret;
        }

        /// <summary>
        /// Infomationの情報を取得する
        /// 　情報の値はDataにありＩｎｆｏにない為、１項目だけの出力を行う
        /// </summary>
        /// <param name="str_info_header"></param>
        private bool GetInfoHeader(out string str_info_header)
        {
            bool ret = false;
            str_info_header = "";
            StringBuilder sb = new StringBuilder();
            // Fixed section marker; this method has no failure path and always returns true.
            sb.Append("#Information");
            sb.Append(CommonUtility.CrLfStr);
            str_info_header = sb.ToString();

            ret = true;
            return ret;
        }

        /// <summary>
        /// Information要素の列ヘッダを取得する
        /// </summary>
        /// <param name="max_channel"></param>
        /// <param name="_separator"></param>
        /// <param name="str_info_column_header"></param>
        /// <returns></returns>
        private bool GetInfoColumnHeader(int max_channel, string _separator, out string str_info_column_header)
        {
            bool ret = false;
            str_info_column_header = "";
            StringBuilder sb = new StringBuilder();
            // No channels means no columns, so Save stops here with false.
            if (max_channel < 1)
            {
                return ret;
            }

            // Empty separators fall back to a comma so _separator[0] can be read.
            if (string.IsNullOrEmpty(_separator))
            {
                _separator = ",";
            }

            // Two leading blanks match the title and blank cells of each info row. Each channel
            // then adds a blank and "Info.N", so Info.N sits in the same column as ValueN in the
            // data header. Example with max_channel 2: ",,,Info.1,,Info.2" puts Info.1 at index 3,
            // like Value1, and Info.2 at index 5, like Value2.
            List<string> list_title = new List<string>();
            list_title.Add("");
            list_title.Add("");
            for (int i=0; i< max_channel; i++)
            {
                list_title.Add("");
                list_title.Add(GetInfoColumnHeader(i+1));
            }

            sb.Append(CommonUtility.SetSplit(list_title, _separator[0]));
            str_info_column_header = sb.ToString();
            ret = true;
            return ret;
        }

        /// <summary>
        /// Information要素の一覧を取得する
        /// </summary>
        /// <param name="csv_general"></param>
        /// <param name="str_info_list"></param>
        /// <returns></returns>
        private bool GetInfoList(GeneralCSV general_csv, string _separator, out string str_info_list)
        {
            bool ret = false;
            str_info_list = "";

            // Unlike the column headers, this builder accepts an empty result list and writes
            // title-only rows.
            if (general_csv == null)
            {
                return ret;
            }

            StringBuilder sb = new StringBuilder();

            // One list per Information row; each follows the same layout as GetInfoColumnHeader.
            List<string> list_term1 = new List<string>();
            List<string> list_term2 = new List<string>();
            List<string> list_term3 = new List<string>();
            List<string> list_term4 = new List<string>();
            List<string> list_term5 = new List<string>();
            List<string> list_term6 = new List<string>();

            if (string.IsNullOrEmpty(_separator))
            {
                _separator = ",";
            }
            // Row layout is title, blank, then a blank and a value per result. Example with models
            // X and Y: "Model,,,X,,Y".
            list_term1.Add(LIST_TITLE_INFO[ETitleInfo.Model]);
            list_term1.Add("");
            foreach (var res in general_csv.Results)
            {
                string model = string.IsNullOrEmpty(res.Model) ? "" : res.Model;
                list_term1.Add("");
                list_term1.Add(model);
            }
            sb.Append(CommonUtility.SetSplit(list_term1, _separator[0]));
            sb.Append(CommonUtility.CrLfStr);

            list_term2.Add(LIST_TITLE_INFO[ETitleInfo.Instrument]);
            list_term2.Add("");
            foreach (var res in general_csv.Results)
            {
                string instrument = string.IsNullOrEmpty(res.Instrument) ? "" : res.Instrument;
                list_term2.Add("");
                list_term2.Add(instrument);
            }
            sb.Append(CommonUtility.SetSplit(list_term2, _separator[0]));
            sb.Append(CommonUtility.CrLfStr);

            list_term3.Add(LIST_TITLE_INFO[ETitleInfo.Func]);
            list_term3.Add("");
            foreach (var res in general_csv.Results)
            {
                string func = string.IsNullOrEmpty(res.Function) ? "" : res.Function;
                list_term3.Add("");
                list_term3.Add(func);
            }
            sb.Append(CommonUtility.SetSplit(list_term3, _separator[0]));
            sb.Append(CommonUtility.CrLfStr);

            list_term4.Add(LIST_TITLE_INFO[ETitleInfo.Mode]);
            list_term4.Add("");
            foreach (var res in general_csv.Results)
            {
                string mode = string.IsNullOrEmpty(res.Mode) ? "" : res.Mode;
                list_term4.Add("");
                list_term4.Add(mode);
            }
            sb.Append(CommonUtility.SetSplit(list_term4, _separator[0]));
            sb.Append(CommonUtility.CrLfStr);

            list_term5.Add(LIST_TITLE_INFO[ETitleInfo.Status]);
            list_term5.Add("");
            foreach (var res in general_csv.Results)
            {
                string status = string.IsNullOrEmpty(res.Status) ? "" : res.Status;
                list_term5.Add("");
                list_term5.Add(status);
            }
            sb.Append(CommonUtility.SetSplit(list_term5, _separator[0]));
            sb.Append(CommonUtility.CrLfStr);

            list_term6.Add(LIST_TITLE_INFO[ETitleInfo.Filter]);
            list_term6.Add("");
            foreach (var res in general_csv.Results)
            {
                // The filter row shows "ON" only for results whose segment number enabled the
                // filter, and is otherwise empty.
                string filter = res.Filter ? "ON" : "";
                list_term6.Add("");
                list_term6.Add(filter);
            }
            sb.Append(CommonUtility.SetSplit(list_term6, _separator[0]));
            sb.Append(CommonUtility.CrLfStr);

            str_info_list = sb.ToString();

            ret = true;
            return ret;
        }

        /// <summary>
        /// DataEList要素のヘッダ部を取得する
        /// </summary>
        /// <param name="str_info_header"></param>
        private bool GetDataHeader(out string str_info_header)
        {
            bool ret = false;
            str_info_header = "";
            StringBuilder sb = new StringBuilder();
            // Fixed section marker written before the data column header; always returns true.
            sb.Append("#Data List");
            sb.Append(CommonUtility.CrLfStr);
            str_info_header = sb.ToString();
            ret = true;
            return ret;
        }

        /// <summary>
        /// DataList要素の列ヘッダを取得する
        /// </summary>
        /// <param name="csv_general"></param>
        /// <param name="str_data_column_header"></param>
        /// <returns></returns>
        private bool GetDataColumnHeader(GeneralCSV general_csv, string _separator, out string str_data_column_header)
        {
            bool ret = false;
            str_data_column_header = "";

            // A null, missing or empty result list fails, so no header without channels is
            // produced.
            if (general_csv == null)
            {
                return ret;
            }
            if(general_csv.Results == null)
            {
                return ret;
            }
            if (general_csv.Results.Count == 0)
            {
                return ret;
            }


            if (string.IsNullOrEmpty(_separator))
            {
                _separator = ",";
            }

            int channel_no = 0;

            // ToList copies the values, so the dictionary is not changed by the additions below.
            // The order No., Date, Time relies on the dictionary enumerating in insertion order.
            List<string> list_data = LIST_COLHEADER_DATA.Values.ToList();
            foreach(var res in general_csv.Results)
            {
                // Numbering uses the position in the sorted Results plus one, not any channel
                // number stored in the result. Example: results with units "V" and "A" give
                // "No.,Date,Time,Value1(V),Misc.1,Value2(A),Misc.2,Comment".
                string str_value = GetDataColumnHeaderValue(channel_no+1, string.IsNullOrEmpty(res.Unit) ? "" : res.Unit);
                string str_misc= GetDataColumnHeaderMisc(channel_no+1);
                list_data.Add(str_value);
                list_data.Add(str_misc);
                channel_no++;
            }

            list_data.Add(LIST_COLHEADER_COMMENT_DATA[EColData.Comment]);
            str_data_column_header = CommonUtility.SetSplit(list_data, _separator[0]);
            ret = true;
            return ret;
        }


        /// <summary>
        /// DataList要素の一覧を取得する
        /// </summary>
        /// <param name="general_csv"></param>
        /// <param name="_separator"></param>
        /// <param name="str_data_list"></param>
        /// <returns></returns>
        private bool GetDataList(GeneralCSV general_csv, string _separator, string _decimal, out string str_data_list)
        {
            // Builds one line per data index. Row n takes the nth stored value of every result, so
            // values from different channels are matched by position, not by timestamp.
            bool ret = false;
            str_data_list = "";

            int num_of_rows = 0;

            if (general_csv == null)
            {
                return ret;
            }
            if (general_csv.Results == null)
            {
                return ret;
            }

            if (string.IsNullOrEmpty(_separator))
            {
                _separator = ",";
            }

            // The row count is the largest per-result data count, so shorter results get blank
            // cells in the trailing rows.
            num_of_rows = general_csv.GetMaxDataCount();

            if (num_of_rows == 0)
            {
                return ret;
            }

            StringBuilder sb = new StringBuilder();

            //行数分のデータを作成する
            for (int rows = 0; rows < num_of_rows; rows++)
            {
                // Data numbers are 1-based.
                string strDataNo = (rows+1).ToString();
                string strDate = "";
                string strTime = "";
                string strComment = "";
                // Exactly one (value, segment) pair is added per result, blank or not, so every
                // row has as many cells as the column header.
                List<Tuple<string, string>> list_value_segment = new List<Tuple<string, string>>();

                //列に対してのチャンネル数の項目を作成する
                //列の項目の数だけ作成が必要
                foreach (var res in general_csv.Results)
                {
                    string strValue = "";
                    string strSegment = "";

                    if(res.DataDictionary.Count > rows)
                    {
                        // ElementAt picks the row-th entry in the order DataDictionary enumerates
                        // its values.
                        var valueOut = res.DataDictionary.Values.ElementAt(rows);
                        DateTime dt = valueOut.Datetime;
                        // Date, time and comment are overwritten by each result that has this row,
                        // so the last such result in Results order decides them. Example: if
                        // channel 1 has 10 values and channel 2 has 3, rows 4 to 10 take these
                        // fields from channel 1.
                        strDate = CommonUtility.GetYYYYMMDD(dt);
                        strTime = CommonUtility.GetHHMMSS(dt);
                        strComment = (valueOut == null) ? "" : (string.IsNullOrEmpty(valueOut.Comment) ? "" : valueOut.Comment);
                        strValue = (valueOut == null) ? "" : (string.IsNullOrEmpty(valueOut.Value) ? "" : valueOut.Value);
                        // The value text is rewritten with the configured decimal symbol; empty
                        // values stay empty.
                        strValue = SwitchDecimalSymbol(_decimal, strValue);
                        // The segment strings are joined into the cell written under the Misc.N
                        // header.
                        strSegment = (valueOut == null) ? "" : CommonUtility.SetSplit_Space(valueOut.SegmentList);
                        list_value_segment.Add(new Tuple<string, string>(strValue, strSegment));
                    }
                    else
                    {
                        strValue = "";
                        strSegment = "";
                        list_value_segment.Add(new Tuple<string, string>(strValue, strSegment));
                    }
                }


                // Cell order is No., Date, Time, then a value/segment pair per result, then
                // Comment. With two results that is 3 + 4 + 1 = 8 cells, matching the header.
                List<string> list_row = new List<string>();
                list_row.Add(strDataNo);
                list_row.Add(strDate);
                list_row.Add(strTime);
                foreach (var table in list_value_segment)
                {
                    list_row.Add(table.Item1);
                    list_row.Add(table.Item2);
                }
                list_row.Add(strComment);

                sb.Append(CommonUtility.SetSplit(list_row, _separator[0]));
                sb.Append(CommonUtility.CrLfStr);
            }

            str_data_list = sb.ToString();

            ret = true;
            return ret;
        }

        /// <summary>
        /// Footerを取得するが、現時点は存在しないため特に何もしない
        /// </summary>
        /// <param name="str_footer"></param>
        /// <returns></returns>
        private bool GetFooter(CommonHeader common_header, string _separator, out string str_footer)
        {
            // Always succeeds with an empty footer; common_header and _separator are not read.
            bool ret = true;
            str_footer = "";
            return ret;
        }

        private void SwitchDecimalSymbol(string _decimal, ref List<string> list_data_row)
        {

            // A null or empty list is left as is; empty elements are skipped and the others are
            // replaced in place.
            if (list_data_row == null) return;
            if (list_data_row.Count == 0) return;

            int count = list_data_row.Count;
            for (int i = 0; i < count; i++)
            {
                if (String.IsNullOrEmpty(list_data_row[i]))
                {
                    continue;
                }
                list_data_row[i] = CommonUtility.GetDoubleString(list_data_row[i], _decimal);
            }
        }
        /// <summary>
        /// Converts one value with CommonUtility.GetDoubleString; null or empty input gives ""
        /// without calling it.
        /// </summary>
        private string  SwitchDecimalSymbol(string _decimal, string target_value)
        {
            string ret = "";

            if (!string.IsNullOrEmpty(target_value))
            {
                ret = CommonUtility.GetDoubleString(target_value, _decimal);
            }
            return ret;
        }
    }

    /// <summary>
    /// GeneralのResultをGridのDisplayに対応させる辞書クラス
    /// </summary>
    public class GResultGrid
    {
        /// <summary>
        /// Settable string properties with no logic; each starts as null until assigned.
        /// </summary>
        public string Model { get; set; }
        public string Instrument { get; set; }
        public string RfStrength { get; set; }
        public string BatteryLevel { get; set; }
        public string BgColor { get; set; }
        public string Segment { get; set; }
        public string Value { get; set; }
        public string Si { get; set; }
        public string Unit { get; set; }
        public string Function { get; set; }
        public string Mode { get; set; }
        public string Status_1 { get; set; }
        public string Status_2 { get; set; }

        public GResultGrid() { }
    }
}
