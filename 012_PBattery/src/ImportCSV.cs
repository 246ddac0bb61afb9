/*
 * Parses a battery-tester CSV export into per-memory header records, per-memory measurement lists
 * and error messages, for two file layouts identified as TYPE_3554 and TYPE_BT3554. Analyze reads
 * the file one line at a time through a state machine held in mState, which moves Header → Unit →
 * ColumnHeader → Data and then back, with End as the stop state. Header lines fix the layout, the
 * separator and the instrument fields. A memory line creates a CommonHeader keyed by EMemUnit, a
 * column-header row maps column positions to fields, and each data row becomes a Battery.BData
 * appended under the memory whose header was stored last. The private helpers detect the layout
 * and separator, recognise separator-only lines, and normalise dates, times and memory letters;
 * callers read CommonHeaderDictionary, BatteryDictionary and Message after Analyze returns.
 */
using BRILAVEL.GENNECT.Communication;
using BRILAVEL.GENNECT.One.Common.Model;
using BRILAVEL.GENNECT.One.Common.Utilities;
using System;
using System.Collections.Generic;
using System.Linq;
using System.IO;
using System.Text;
using System.Text.RegularExpressions;

namespace PBattery
{
    /// <summary>
    /// Importer class for reading CSV files
    /// </summary>
    public class ImportCSV
    {
        #region プロパティ ----------
        /// <summary>
        /// Property for Common Header
        /// </summary>
        public Dictionary<EMemUnit, BRILAVEL.GENNECT.One.Common.Model.CommonHeader> CommonHeaderDictionary
        {
            // Analyze fills this with one CommonHeader for each memory line whose letter resolves
            // to an EMemUnit key. A later memory line with the same key replaces the earlier
            // header. The Data and ColumnHeader states take the key of the last entry in this
            // dictionary as the memory that the current table belongs to.
            get { return mCommonHeaderDictionary; }
            set { mCommonHeaderDictionary = value; }
        }
        /// <summary>
        /// Property or
        /// data from Battery
        /// </summary>
        public Dictionary<EMemUnit, Battery> BatteryDictionary
        {
            // A memory gets a new, empty Battery each time its column-header row is accepted, and
            // data rows are then appended to that Battery's DataList. Analyze reports success only
            // when this dictionary holds at least one entry, even an entry without rows.
            get { return mBatteryDictionary; }
            set { mBatteryDictionary = value; }
        }
        /// <summary>
        /// Property for Message to Frame
        /// </summary>
        public List<PluginContract.PMessagePlugin> Message
        {
            // Analyze adds an Error message here each time it catches an exception and never
            // clears the list, so messages from several calls on one instance accumulate.
            get { return mMessage; }
            set { mMessage = value; }
        }
        #endregion

        #region for CSV code
        /// <summary>
        /// Constant Dictionary for Splitter
        /// </summary>
        private Dictionary<CsvSplitter, char> mSplitterTypeValueDictionary = new Dictionary<CsvSplitter, char>()
        {
            {CsvSplitter.Unknown, (char)0},
            {CsvSplitter.Comma, ','},
            {CsvSplitter.SemiColon, ';'},
        };

        /// <summary>
        /// Constant Dictionary for Splitter
        /// </summary>
        private Dictionary<char, CsvSplitter> mSplitterValueTypeDictionary = new Dictionary<char, CsvSplitter>()
        {       
            { (char)0, CsvSplitter.Unknown},
            {',', CsvSplitter.Comma},
            {';', CsvSplitter.SemiColon},
        };

        /// <summary>
        /// Constant Dictionary for Header
        /// </summary>
        private Dictionary<CsvHeader_3554, string> mHeaderDictionary_3554 = new Dictionary<CsvHeader_3554, string>()
        {
            {CsvHeader_3554.Model, "Model"},
            {CsvHeader_3554.Serial, "Serial"},
            {CsvHeader_3554.Date, "Date"},
            {CsvHeader_3554.Version, "Version"},
        };

        /// <summary>
        /// Constant Dictionary for Header
        /// </summary>
        private Dictionary<CsvHeader_BT3554, string> mHeaderDictionary_BT3554 = new Dictionary<CsvHeader_BT3554, string>()
        {       
            {CsvHeader_BT3554.Type, "#Type"},
            {CsvHeader_BT3554.Date, "#Date"},
            {CsvHeader_BT3554.Model, "#Model No."},
            {CsvHeader_BT3554.Serial, "#Serial No."},
            {CsvHeader_BT3554.Instrument, "#Instrument"},
            {CsvHeader_BT3554.Tag, "#Tag"},
            {CsvHeader_BT3554.Title, "#Title"},
            {CsvHeader_BT3554.Additional, "#Additional Info."},
            {CsvHeader_BT3554.Comment, "#Comment"},
        };

        /// <summary>
        /// Constant Dictionary for Memory
        /// </summary>
        private Dictionary<CsvMemory_3554, string> mMemoryDictionary_3554 = new Dictionary<CsvMemory_3554, string>()
        {
            {CsvMemory_3554.Memory, "UNIT"},

        };

        /// <summary>
        /// Constant Dictionary for Memory
        /// </summary>
        private Dictionary<CsvMemory_BT3554, string> mMemoryDictionary_BT3554 = new Dictionary<CsvMemory_BT3554, string>()
        {
            {CsvMemory_BT3554.Memory, "#Memory"},

        };

        /// <summary>
        /// Constant Dictionary for Column header
        /// </summary>
        private Dictionary<CsvColumnHeader_3554, string> mColumnHeaderDictionary_3554 = new Dictionary<CsvColumnHeader_3554, string>()
        {
            {CsvColumnHeader_3554.No, "No"},
            {CsvColumnHeader_3554.Range_R, "R-Range"},
            {CsvColumnHeader_3554.R, "Resistance[mohm]"},
            {CsvColumnHeader_3554.Warn_R, "R-Lim1[mohm]"},
            {CsvColumnHeader_3554.Fail_R, "R-Lim2[mohm]"},
            {CsvColumnHeader_3554.Range_V, "V-Range"},
            {CsvColumnHeader_3554.V, "Voltage[volt]"},
            {CsvColumnHeader_3554.Warn_V, "V-Lim[volt]"},
            {CsvColumnHeader_3554.T, "Temperature"},
            {CsvColumnHeader_3554.Result, "Result"},
            {CsvColumnHeader_3554.Date, "Date"},
            {CsvColumnHeader_3554.Time, "Time"},
        };

        /// <summary>
        /// Constant Dictionary for Column header
        /// </summary>
        private Dictionary<CsvColumnHeader_BT3554, string> mColumnHeaderDictionary_BT3554 = new Dictionary<CsvColumnHeader_BT3554, string>()
        {
            {CsvColumnHeader_BT3554.No, "No."},
            {CsvColumnHeader_BT3554.Date, "Date"},
            {CsvColumnHeader_BT3554.Time, "Time"},
            {CsvColumnHeader_BT3554.Range_R, "R-Range"},
            {CsvColumnHeader_BT3554.R, "Resistance"},
            {CsvColumnHeader_BT3554.Unit_R, ""},
            {CsvColumnHeader_BT3554.Warn_R, "R-Threshold(WARNING)"},
            {CsvColumnHeader_BT3554.Unit_Warn_R, ""},
            {CsvColumnHeader_BT3554.Fail_R, "R-Threshold(FAIL)"},
            {CsvColumnHeader_BT3554.Unit_Fail_R, ""},
            {CsvColumnHeader_BT3554.Range_V, "V-Range"},
            {CsvColumnHeader_BT3554.V, "Voltage"},
            {CsvColumnHeader_BT3554.Unit_V, ""},
            {CsvColumnHeader_BT3554.Warn_V, "V-Threshold(WARNING)"},
            {CsvColumnHeader_BT3554.Unit_Warn_V, ""},
            {CsvColumnHeader_BT3554.T, "Temperature"},
            {CsvColumnHeader_BT3554.Unit_T, ""},
            {CsvColumnHeader_BT3554.Result, "Result"},
            {CsvColumnHeader_BT3554.Comment, "Comment"},
        };
        #endregion

        #region for CSV analyze
        /// <summary>
        /// Const for seeking header
        /// </summary>
        private int SEEK_LIMIT_HEADER = 800;

        /// <summary>
        /// Const for seeking Memory
        /// </summary>
        private int SEEK_LIMIT_MEMORY = 800;

        /// <summary>
        /// Const for seeking Column header
        /// </summary>
        private int SEEK_LIMIT_COLUMN_HEADER = 800;

        /// <summary>
        /// Const for seeking data each memory
        /// </summary>
        private int SEEK_LIMIT_DATA = 1500;
        #endregion

        #region メンバ変数 ----------

        /// <summary>
        /// Member for seeking header
        /// </summary>
        private int mSeekHeaderLoop = 0;
        /// <summary>
        /// Member for seeking Memory
        /// </summary>
        private int mSeekMemoryLoop = 0;
        /// <summary>
        /// Member for seeking Column header
        /// </summary>
        private int mSeekColumnHeaderLoop = 0;
        /// <summary>
        /// Member for seeking data each memory
        /// </summary>
        private int mSeekDataLoop = 0;
        /// <summary>
        /// Member for 機種
        /// </summary>
        private ModelType mModel = ModelType.Unknown;

        /// <summary>
        /// Member for CSV Type
        /// </summary>
        private CsvType mType = CsvType.Unknown;

        /// <summary>
        /// Member for Parser state
        /// </summary>
        private CsvState mState = CsvState.None;

        /// <summary>
        /// Member for Splitter
        /// </summary>
        private CsvSplitter mSplitter = CsvSplitter.Unknown;

        /// <summary>
        /// Member for data to Common Header
        /// </summary>
        private Dictionary<EMemUnit, BRILAVEL.GENNECT.One.Common.Model.CommonHeader> mCommonHeaderDictionary = new Dictionary<EMemUnit, BRILAVEL.GENNECT.One.Common.Model.CommonHeader>();

        /// <summary>
        /// Member for data from Battery
        /// </summary>
        private Dictionary<EMemUnit, Battery> mBatteryDictionary = new Dictionary<EMemUnit, Battery>();

        /// <summary>
        /// Member for Message
        /// </summary>
        private List<PluginContract.PMessagePlugin> mMessage = new List<PluginContract.PMessagePlugin>();

        #endregion

        #region 列拳型 ----------

        /// <summary>
        /// 機種
        /// </summary>
        private enum ModelType
        {
            /// <summary>
            /// 不明
            /// </summary>
            Unknown = 0,

            /// <summary>
            /// 3554
            /// </summary>
            TYPE_3554 = 1,

            /// <summary>
            /// BT3554
            /// </summary>
            TYPE_BT3554,

        };

        /// <summary>
        /// 小数点記号
        /// </summary>
        private enum DecimalSymbol
        {
            /// <summary>
            /// 不明
            /// </summary>
            Unknown = 0,

            /// <summary>
            /// ピリオド
            /// </summary>
            Period = 1,

            /// <summary>
            /// カンマ
            /// </summary>
            Comma,

        };

        /// <summary>
        /// データ個数上限
        /// </summary>
        private enum DataMaxCount
        {
            /// <summary>
            /// 3554用
            /// </summary>
            MAX_3554 = 400,

            /// <summary>
            /// BT3554用
            /// </summary>
            MAX_BT3554 = 500
        }

        /// <summary>
        /// CSV区切り記号
        /// </summary>
        private enum CsvSplitter
        {
            /// <summary>
            /// 不明
            /// </summary>
            Unknown = 0,

            /// <summary>
            /// カンマ
            /// </summary>
            Comma = 1,

            /// <summary>
            /// セミコロン
            /// </summary>
            SemiColon,
        }

        /// <summary>
        /// CSVの状態
        /// </summary>
        private enum CsvState
        {
            /// <summary>
            /// デフォルト
            /// </summary>
            None = 0,

            /// <summary>
            /// ヘッダ行
            /// </summary>
            Header = 1,

            /// <summary>
            /// Unit行
            /// </summary>
            Unit = 2,

            /// <summary>
            /// カラムヘッダ行
            /// </summary>
            ColumnHeader = 3,

            /// <summary>
            /// データ行
            /// </summary>
            Data,

            /// <summary>
            /// 解析終了
            /// </summary>
            End,
        }

        /// <summary>
        /// ヘッダ
        /// </summary>
        private enum CsvHeader_3554
        {
            /// <summary>
            /// 機種
            /// </summary>
            Model = 0,

            /// <summary>
            /// シリアル
            /// </summary>
            Serial,

            /// <summary>
            /// 日時
            /// </summary>
            Date,

            /// <summary>
            /// バージョン
            /// </summary>
            Version,
        }

        /// <summary>
        /// Header内の#行
        /// </summary>
        private enum CsvHeader_BT3554
        {
            /// <summary>
            /// 機種名の入った行"#Type",ファイル形式"battery"
            /// </summary>
            Type = 0,

            /// <summary>
            /// 日時
            /// </summary>
            Date,

            /// <summary>
            /// 機種名
            /// </summary>
            Model,

            /// <summary>
            /// シリアル
            /// </summary>
            Serial,

            /// <summary>
            /// 計測器
            /// </summary>
            Instrument,

            /// <summary>
            /// 追加情報
            /// </summary>
            Additional,

            /// <summary>
            /// タグ
            /// </summary>
            Tag,

            /// <summary>
            /// タイトル
            /// </summary>
            Title,

            /// <summary>
            /// コメント
            /// </summary>
            Comment,
        }

        /// <summary>
        /// Memory
        /// </summary>
        private enum CsvMemory_3554
        {
            /// <summary>
            /// メモリ
            /// </summary>
            Memory = 0,

        }

        /// <summary>
        /// Memory
        /// </summary>
        private enum CsvMemory_BT3554
        {
            /// <summary>
            /// メモリ
            /// </summary>
            Memory = 0,

        }

        /// <summary>
        /// Column Header
        /// </summary>
        private enum CsvColumnHeader_3554
        {
            /// <summary>
            /// No
            /// </summary>
            No = 0,

            /// <summary>
            /// 抵抗値レンジ
            /// </summary>
            Range_R,

            /// <summary>
            /// 抵抗値
            /// </summary>
            R,

            /// <summary>
            /// 抵抗値上限
            /// </summary>
            Warn_R,

            /// <summary>
            /// 抵抗値下限
            /// </summary>
            Fail_R,

            /// <summary>
            /// 電圧値レンジ
            /// </summary>
            Range_V,

            /// <summary>
            /// 電圧値
            /// </summary>
            V,

            /// <summary>
            /// 電圧値判定規格
            /// </summary>
            Warn_V,

            /// <summary>
            /// 温度値
            /// </summary>
            T,

            /// <summary>
            /// 判定結果
            /// </summary>
            Result,

            /// <summary>
            /// 日日付
            /// </summary>
            Date,

            /// <summary>
            /// 時刻
            /// </summary>
            Time,


        }

        /// <summary>
        /// Column Header"#"付き
        /// </summary>
        private enum CsvColumnHeader_BT3554
        {
            /// <summary>
            /// No
            /// </summary>
            No = 0,

            /// <summary>
            /// 日付
            /// </summary>
            Date,

            /// <summary>
            /// 時刻
            /// </summary>
            Time,

            /// <summary>
            /// 抵抗値レンジ
            /// </summary>
            Range_R,

            /// <summary>
            /// 抵抗値
            /// </summary>
            R,

            /// <summary>
            /// 抵抗値単位
            /// </summary>
            Unit_R,

            /// <summary>
            /// 抵抗値-上限
            /// </summary>
            Warn_R,

            /// <summary>
            /// 抵抗値単位-上限
            /// </summary>
            Unit_Warn_R,

            /// <summary>
            /// 抵抗値-下限
            /// </summary>
            Fail_R,

            /// <summary>
            /// 抵抗値単位-下限
            /// </summary>
            Unit_Fail_R,

            /// <summary>
            /// 電圧値レンジ
            /// </summary>
            Range_V,

            /// <summary>
            /// 電圧値
            /// </summary>
            V,

            /// <summary>
            /// 電圧値単位
            /// </summary>
            Unit_V,

            /// <summary>
            /// 電圧値-上限
            /// </summary>
            Warn_V,

            /// <summary>
            /// 電圧値単位-上限
            /// </summary>
            Unit_Warn_V,

            /// <summary>
            /// 温度値
            /// </summary>
            T,

            /// <summary>
            /// 温度値単位
            /// </summary>
            Unit_T,

            /// <summary>
            /// 判定結果
            /// </summary>
            Result,

            /// <summary>
            /// コメント
            /// </summary>
            Comment,

        }

        /// <summary>
        /// CSV種別
        /// </summary>
        private enum CsvType
        {
            /// <summary>
            /// 不明
            /// </summary>
            Unknown = 0,

            /// <summary>
            /// 3554
            /// </summary>
            TYPE_3554 = 1,

            /// <summary>
            /// BT3554
            /// </summary>
            TYPE_BT3554,
        }


        #endregion

        /// <summary>
        /// CSVファイルの解析
        /// </summary>
        /// <param name="_file">CSVファイルパス</param>
        /// <returns>解析成功$失敗フラグ</returns>
        public bool Analyze(string _file)
        {
            // Stays false until the End state or the end of the file finds at least one Battery
            // entry. Every early return before that point, including the limit and unknown-layout
            // exits, therefore reports failure.
            bool ret = false;

            try
            {
                // strMemory holds the temperature unit letter taken from a 3554 column header such
                // as Temperature[F]. useComment marks that the current 3554 memory's header
                // Datetime has already been replaced from its first dated row. kRangeV carries the
                // last voltage range seen across BT3554 rows. number is the last accepted row
                // number, so the next row must carry number + 1.
                string strMemory = "";
                bool useComment = false;
                EBRangeV kRangeV = EBRangeV.V_6;
                int number = 0;

                // These maps live only for this call: header text per key, BT3554 memory text, and
                // the mapping from column position to field for each layout. The parsed memories
                // and rows go into the instance dictionaries instead.
                Dictionary<CsvHeader_3554, string> csvHeaderDictionary_3554 = new Dictionary<CsvHeader_3554, string>();
                Dictionary<CsvHeader_BT3554, string> csvHeaderDictionary_BT3554 = new Dictionary<CsvHeader_BT3554, string>();
                Dictionary<CsvMemory_BT3554, string> csvMemoryDictionary_BT3554 = new Dictionary<CsvMemory_BT3554, string>();
                Dictionary<int, CsvColumnHeader_3554> csvColumnHeaderDictionary_3554 = new Dictionary<int, CsvColumnHeader_3554>();
                Dictionary<int, CsvColumnHeader_BT3554> csvColumnHeaderDictionary_BT3554 = new Dictionary<int, CsvColumnHeader_BT3554>();

                // Parsing always starts in Header with all four line counters at zero. mType,
                // mSplitter and mModel are not reset here, so a layout detected in an earlier call
                // on the same instance is reused.
                this.mState = CsvState.Header;
                mSeekHeaderLoop = 0;
                mSeekMemoryLoop = 0;
                mSeekColumnHeaderLoop = 0;
                mSeekDataLoop = 0;

                // The reader decodes the file as UTF-8. The using block closes it on every exit,
                // including the returns from inside the state machine.
                using (var sr = new StreamReader(_file, Encoding.UTF8))
                {
                    // Peek returns -1 at end of stream, so the loop runs once per remaining line.
                    // Each pass handles exactly one line in the current state, and a state set
                    // while handling a line takes effect on the next line.
                    while (sr.Peek() >= 0)
                    {
                        string strLine = sr.ReadLine();

                        switch (this.mState)
                        {
                            // Header state: looks for the lines that identify the layout, then
                            // collects header fields until the field that closes the header moves
                            // parsing to Unit. For BT3554 that field is #Comment; for 3554 it is
                            // Date.
                            case CsvState.Header:
                                // The finally block runs on every exit from this try, including
                                // each break that skips a line and the return. Every line seen in
                                // this state, blank or not, therefore counts toward
                                // SEEK_LIMIT_HEADER.
                                try
                                {
                                    if (string.IsNullOrWhiteSpace(strLine))
                                    {
                                        break;
                                    }

                                    // A line made only of commas, semicolons and whitespace, such
                                    // as " , ; ", is treated like a blank line and skipped before
                                    // any counter is reset.
                                    if (IsSplitterAndWhiteSpace(strLine, new char[] { ',', ';' }))
                                    {
                                        break;
                                    }

                                    // A meaningful header line restarts the counters of the later
                                    // states, so each of their limits counts only the lines since
                                    // the most recent header line.
                                    mSeekMemoryLoop = 0;
                                    mSeekColumnHeaderLoop = 0;
                                    mSeekDataLoop = 0;

                                    // More than SEEK_LIMIT_HEADER lines in this state ends the
                                    // parse at once. ret is still false here, so the call reports
                                    // failure even if memories were stored earlier in the file.
                                    if (mSeekHeaderLoop > SEEK_LIMIT_HEADER)
                                    {
                                        mState = CsvState.End;
                                        return ret;
                                    }

                                    // Detection runs until it succeeds. For 3554, CheckCsvType
                                    // needs two lines: the model line only sets mModel and still
                                    // returns Unknown, and a following Serial line then yields
                                    // TYPE_3554. Once the layout is known, the separator is
                                    // derived from that same line.
                                    if (mType == CsvType.Unknown)
                                    {
                                        mType = CheckCsvType(strLine);

                                        if (mType != CsvType.Unknown)
                                        {
                                            if (mType == CsvType.TYPE_3554)
                                            {
                                                // The 3554 model is always stored as this fixed text
                                                // rather than read from the file. The model line
                                                // itself was consumed during detection, before any
                                                // separator was known.
                                                csvHeaderDictionary_3554[CsvHeader_3554.Model] = "3554";
                                            }

                                            mSplitter = GetSplitter(mType, strLine);
                                        }
                                    }

                                    // No header field can be split until a separator is known, so
                                    // the line is skipped. For 3554 this is what happens to the
                                    // model line described above.
                                    if (mSplitter == CsvSplitter.Unknown)
                                    {
                                        break;
                                    }
                                    if (mType == CsvType.TYPE_BT3554)
                                    {
                                        // BT3554
                                        string[] strArray = CommonUtil.SplitTrim(strLine, new char[] { mSplitterTypeValueDictionary[mSplitter] }, StringSplitOptions.None);
                                        if (strArray == null)
                                        {
                                            break;
                                        }

                                        // With fewer than three fields there is no value position,
                                        // so the line cannot be a BT3554 header entry and is
                                        // skipped. It still counts toward the header limit.
                                        if (strArray.Length < 3)
                                        {
                                            break;
                                        }

                                        // Only lines whose first field exactly matches one of the
                                        // known # keys are recorded. A repeated key overwrites the
                                        // earlier value, and unknown # lines are ignored.
                                        if (mHeaderDictionary_BT3554.ContainsValue(strArray[0]))
                                        {
                                            var key = mHeaderDictionary_BT3554.FirstOrDefault(x => x.Value == strArray[0]).Key;
                                            // Surrounding double quotes are trimmed from the
                                            // stored value. For example, a third field "Run 1" in
                                            // quotes is stored as Run 1; an empty third field is
                                            // stored as an empty string.
                                            string value = string.IsNullOrEmpty(strArray[2]) ? "" : strArray[2].Trim(new char[] { '"' });
                                            csvHeaderDictionary_BT3554[key] = value;

                                            // The Model check reads strArray[2] before the quotes
                                            // are stripped, so both prefixes include the opening
                                            // quote. mModel later decides whether BT3554 data
                                            // times are cut to five characters.
                                            if (key == CsvHeader_BT3554.Model)
                                            {
                                                if (strArray[2].StartsWith("\"BT3554"))
                                                {
                                                    mModel = ModelType.TYPE_BT3554;
                                                }
                                                else if (strArray[2].StartsWith("\"3554"))
                                                {
                                                    mModel = ModelType.TYPE_3554;
                                                }
                                            }
                                            // #Comment is taken as the last header entry. After
                                            // it, the next meaningful line is expected to be the
                                            // #Memory line, and the voltage range and row counter
                                            // restart for that memory.
                                            if (key == CsvHeader_BT3554.Comment)
                                            {
                                                kRangeV = EBRangeV.V_6;
                                                number = 0;
                                                mState = CsvState.Unit;
                                            }
                                        }
                                    }

                                    // 3554 header lines are a key and a value in two fields. The
                                    // Model key is always stored as the fixed 3554 text, whatever
                                    // the file's second field holds.
                                    if (mType == CsvType.TYPE_3554)
                                    {
                                        // 3554
                                        string[] strArray = CommonUtil.SplitTrim(strLine, new char[] { mSplitterTypeValueDictionary[mSplitter] }, StringSplitOptions.None);
                                        if (strArray == null)
                                        {
                                            break;
                                        }

                                        if (strArray.Length < 2)
                                        {
                                            break;
                                        }

                                        if (mHeaderDictionary_3554.ContainsValue(strArray[0]))
                                        {
                                            var key = mHeaderDictionary_3554.FirstOrDefault(x => x.Value == strArray[0]).Key;
                                            // Keys other than Model take the second field as it
                                            // is. For example, a Serial line stores its serial
                                            // text for the instrument and serial lists built in
                                            // the Unit state.
                                            csvHeaderDictionary_3554[key] = key == CsvHeader_3554.Model ? "3554" : strArray[1];

                                            // The Date line closes the 3554 header. The
                                            // temperature unit letter, the Datetime flag and the
                                            // row counter are cleared so that the memory which
                                            // follows starts clean.
                                            if (key == CsvHeader_3554.Date)
                                            {
                                                strMemory = "";
                                                useComment = false;
                                                number = 0;
                                                mState = CsvState.Unit;
                                            }
                                        }
                                    }
                                }
                                finally
                                {
                                    this.mSeekHeaderLoop++;
                                }
                                break;

                            // Unit state: waits for a memory line, builds that memory's
                            // CommonHeader from the header fields gathered so far, and moves to
                            // ColumnHeader. BT3554 files come back here through Header after each
                            // memory, while 3554 files come back directly from Data.
                            case CsvState.Unit:
                                try
                                {
                                    // Blank and separator-only lines are skipped here too, and
                                    // they still count toward SEEK_LIMIT_MEMORY through the
                                    // finally block.
                                    if (string.IsNullOrWhiteSpace(strLine))
                                    {
                                        break;
                                    }

                                    if (IsSplitterAndWhiteSpace(strLine, new char[] { ',', ';' }))
                                    {
                                        break;
                                    }

                                    // Only the 3554 column map is cleared when a meaningful line
                                    // arrives in this state. The column-header and data counters
                                    // restart because a new table search begins after the memory
                                    // line.
                                    mSeekColumnHeaderLoop = 0;
                                    mSeekDataLoop = 0;
                                    csvColumnHeaderDictionary_3554.Clear();

                                    // Exceeding SEEK_LIMIT_MEMORY ends the parse with ret still
                                    // false.
                                    if (mSeekMemoryLoop > SEEK_LIMIT_MEMORY)
                                    {
                                        mState = CsvState.End;
                                        return ret;
                                    }

                                    // Reaching this state without a known layout or separator
                                    // cannot be recovered from, so the call returns false
                                    // immediately.
                                    if (mType == CsvType.Unknown)
                                    {
                                        return ret;
                                    }

                                    if (mSplitter == CsvSplitter.Unknown)
                                    {
                                        return ret;
                                    }
                                    if (mType == CsvType.TYPE_BT3554)
                                    {
                                        // BT3554
                                        string[] strArray = CommonUtil.SplitTrim(strLine, new char[] { mSplitterTypeValueDictionary[mSplitter] }, StringSplitOptions.None);
                                        if (strArray == null)
                                        {
                                            break;
                                        }

                                        if (strArray.Length < 3)
                                        {
                                            break;
                                        }

                                        // The #Memory line has the same key, ignored field, quoted
                                        // value shape as header lines. GetMemoryUnit then reduces
                                        // its value to one letter; for example, UNIT B and a bare
                                        // B both give B.
                                        if (mMemoryDictionary_BT3554.ContainsValue(strArray[0]))
                                        {
                                            var key = mMemoryDictionary_BT3554.FirstOrDefault(x => x.Value == strArray[0]).Key;
                                            string value = string.IsNullOrEmpty(strArray[2]) ? "" : strArray[2].Trim(new char[] { '"' });
                                            csvMemoryDictionary_BT3554[key] = value;

                                            if (key == CsvMemory_BT3554.Memory)
                                            {
                                                // Fields with no source in this layout are left
                                                // empty, Check is false, and Type is always
                                                // "battery". Uuid, Folder, GroupPath, CoFolders and
                                                // Gps stay empty.
                                                var commonHeader = new CommonHeader();
                                                var ck = false;
                                                var kt = "battery";
                                                var uuid = "";
                                                var title = "";
                                                var comment = "";
                                                var folder = "";
                                                var date = "";
                                                var tim = "";
                                                var gpath = "";
                                                List<string> coFolders = new List<string>();
                                                List<string> tag = new List<string>();
                                                List<string> instrument = new List<string>();
                                                List<string> model = new List<string>();
                                                List<string> serial = new List<string>();
                                                List<string> additional = new List<string>();
                                                string wModel = "";
                                                string wSerial = "";
                                                string strUnitMemory;

                                                string wInstrument = "";
                                                string wTag = "";
                                                // Date and time both come from the single #Date
                                                // header value. Each is empty when DateTime.TryParse
                                                // fails on that value under the current culture.
                                                date = csvHeaderDictionary_BT3554.ContainsKey(CsvHeader_BT3554.Date) ? GetDateString(csvHeaderDictionary_BT3554[CsvHeader_BT3554.Date]) : "";
                                                tim = csvHeaderDictionary_BT3554.ContainsKey(CsvHeader_BT3554.Date) ? GetTimeString(csvHeaderDictionary_BT3554[CsvHeader_BT3554.Date]) : "";
                                                wModel = csvHeaderDictionary_BT3554.ContainsKey(CsvHeader_BT3554.Model) ? csvHeaderDictionary_BT3554[CsvHeader_BT3554.Model] ?? "" : "";
                                                wSerial = csvHeaderDictionary_BT3554.ContainsKey(CsvHeader_BT3554.Serial) ? csvHeaderDictionary_BT3554[CsvHeader_BT3554.Serial] ?? "" : "";
                                                wInstrument = csvHeaderDictionary_BT3554.ContainsKey(CsvHeader_BT3554.Instrument) ? csvHeaderDictionary_BT3554[CsvHeader_BT3554.Instrument] ?? "" : "";
                                                // When no #Instrument value is present, the
                                                // instrument is composed as model#serial. For
                                                // example, model M1 and serial 42 give "M1#42".
                                                if (string.IsNullOrEmpty(wInstrument))
                                                {
                                                    wInstrument = string.Format("{0}#{1}", wModel, wSerial);
                                                }
                                                wTag = csvHeaderDictionary_BT3554.ContainsKey(CsvHeader_BT3554.Tag) ? csvHeaderDictionary_BT3554[CsvHeader_BT3554.Tag] ?? "" : "";
                                                title = csvHeaderDictionary_BT3554.ContainsKey(CsvHeader_BT3554.Title) ? csvHeaderDictionary_BT3554[CsvHeader_BT3554.Title] ?? "" : "";
                                                comment = csvHeaderDictionary_BT3554.ContainsKey(CsvHeader_BT3554.Comment) ? csvHeaderDictionary_BT3554[CsvHeader_BT3554.Comment] ?? "" : "";
                                                strUnitMemory = csvMemoryDictionary_BT3554.ContainsKey(CsvMemory_BT3554.Memory) ? GetMemoryUnit(csvMemoryDictionary_BT3554[CsvMemory_BT3554.Memory], mType) : "";
                                                // Each list field is split on the file's own
                                                // separator with empty entries removed, so a header
                                                // value holding several separated items becomes
                                                // several list entries. Additional holds only the
                                                // memory letter.
                                                tag = CommonUtility.GetSplit(wTag, mSplitterTypeValueDictionary[mSplitter], StringSplitOptions.RemoveEmptyEntries);
                                                model = CommonUtility.GetSplit(wModel, mSplitterTypeValueDictionary[mSplitter], StringSplitOptions.RemoveEmptyEntries);
                                                serial = CommonUtility.GetSplit(wSerial, mSplitterTypeValueDictionary[mSplitter], StringSplitOptions.RemoveEmptyEntries);
                                                instrument = CommonUtility.GetSplit(wInstrument, mSplitterTypeValueDictionary[mSplitter], StringSplitOptions.RemoveEmptyEntries);
                                                additional = CommonUtility.GetSplit(strUnitMemory, mSplitterTypeValueDictionary[mSplitter], StringSplitOptions.RemoveEmptyEntries);
                                                commonHeader.Check = ck;
                                                commonHeader.Type = kt;
                                                commonHeader.Uuid = uuid;
                                                commonHeader.Title = title;
                                                commonHeader.Comment = comment;
                                                commonHeader.Folder = folder;
                                                commonHeader.Date = date;
                                                commonHeader.Time = tim;
                                                // Datetime joins date and time with one space. If
                                                // both are empty, it is a single space.
                                                commonHeader.Datetime = string.Format("{0} {1}", date, tim);
                                                commonHeader.Additional = additional;
                                                commonHeader.CoFolders = coFolders;
                                                commonHeader.Gps = new List<string>();
                                                commonHeader.GroupPath = gpath;
                                                commonHeader.Instrument = instrument;
                                                commonHeader.Model = model;
                                                commonHeader.Serial = serial;
                                                commonHeader.Tag = tag;

                                                // GetUnitKeySys turns the memory letter into the
                                                // EMemUnit key. On success the header is stored
                                                // under that key, replacing any earlier header for
                                                // the same memory, and the voltage range and row
                                                // counter restart.
                                                if (BatteryConst.GetUnitKeySys(strUnitMemory,out EMemUnit memory))
                                                {
                                                    kRangeV = EBRangeV.V_6;
                                                    number = 0;


                                                    mCommonHeaderDictionary[memory] = commonHeader;
                                                }
                                                else //ありえないけど無限ループ防止
                                                {
                                                    // Going back to Header means a BT3554 memory can
                                                    // only be found again after another #Comment line.
                                                    mState = CsvState.Header;
                                                    break;
                                                }

                                                // Reached only when the memory key resolved. The
                                                // next meaningful line is then expected to be the
                                                // column-header row.
                                                mState = CsvState.ColumnHeader;
                                            }
                                        }
                                    }

                                    // A 3554 memory line is matched as whole trimmed text
                                    // beginning with UNIT, not as separated fields.
                                    if (mType == CsvType.TYPE_3554)
                                    {
                                        // 3554
                                        string strStripUnit = strLine.Trim();
                                        if (string.IsNullOrEmpty(strStripUnit))
                                        {
                                            break;
                                        }

                                        // StartsWith ignores case, but GetMemoryUnit still
                                        // requires the whole text to be UNIT followed by one
                                        // allowed letter. A line such as UNIT A followed by more
                                        // text passes this check and then yields an empty letter.
                                        if (strStripUnit.StartsWith(mMemoryDictionary_3554[CsvMemory_3554.Memory], StringComparison.InvariantCultureIgnoreCase))
                                        {
                                            var commonHeader = new CommonHeader();
                                            var ck = false;
                                            var kt = "battery";
                                            var uuid = "";
                                            var title = "";
                                            var comment = "";
                                            var folder = "";
                                            var date = "";
                                            var tim = "";
                                            var gpath = "";
                                            List<string> coFolders = new List<string>();
                                            List<string> tag = new List<string>();
                                            List<string> instrument = new List<string>();
                                            List<string> model = new List<string>();
                                            List<string> serial = new List<string>();
                                            List<string> additional = new List<string>();
                                            string wModel;
                                            string wSerial;
                                            string strMemoryUnit;
                                            string wAdditional = "";
                                            string wTag = "";
                                            // Date, time, model and serial come from the 3554
                                            // header map. Model is the fixed text stored during
                                            // header parsing, and Date may be missing if no Date
                                            // line was ever read.
                                            date = csvHeaderDictionary_3554.ContainsKey(CsvHeader_3554.Date) ? GetDateString(csvHeaderDictionary_3554[CsvHeader_3554.Date]) : "";
                                            tim = csvHeaderDictionary_3554.ContainsKey(CsvHeader_3554.Date) ? GetTimeString(csvHeaderDictionary_3554[CsvHeader_3554.Date]) : "";
                                            wModel = csvHeaderDictionary_3554.ContainsKey(CsvHeader_3554.Model) ? csvHeaderDictionary_3554[CsvHeader_3554.Model] ?? "" : "";
                                            wSerial = csvHeaderDictionary_3554.ContainsKey(CsvHeader_3554.Serial) ? csvHeaderDictionary_3554[CsvHeader_3554.Serial] ?? "" : "";
                                            strMemoryUnit = GetMemoryUnit(strStripUnit, mType);
                                            // The instrument list is built from model#serial.
                                            // Title, comment and tag have no source in this
                                            // layout, so tag is split from an empty string.
                                            wAdditional = string.Format("{0}#{1}", wModel, wSerial);
                                            tag = CommonUtility.GetSplit(wTag, mSplitterTypeValueDictionary[mSplitter], StringSplitOptions.RemoveEmptyEntries);
                                            model = CommonUtility.GetSplit(wModel, mSplitterTypeValueDictionary[mSplitter], StringSplitOptions.RemoveEmptyEntries);
                                            serial = CommonUtility.GetSplit(wSerial, mSplitterTypeValueDictionary[mSplitter], StringSplitOptions.RemoveEmptyEntries);
                                            instrument = CommonUtility.GetSplit(wAdditional, mSplitterTypeValueDictionary[mSplitter], StringSplitOptions.RemoveEmptyEntries);
                                            additional = CommonUtility.GetSplit(strMemoryUnit, mSplitterTypeValueDictionary[mSplitter], StringSplitOptions.RemoveEmptyEntries);
                                            commonHeader.Check = ck;
                                            commonHeader.Type = kt;
                                            commonHeader.Uuid = uuid;
                                            commonHeader.Title = title;
                                            commonHeader.Comment = comment;
                                            commonHeader.Folder = folder;
                                            commonHeader.Date = date;
                                            commonHeader.Time = tim;
                                            commonHeader.Datetime = string.Format("{0} {1}", date, tim);
                                            commonHeader.Additional = additional;
                                            commonHeader.CoFolders = coFolders;
                                            commonHeader.Gps = new List<string>();
                                            commonHeader.GroupPath = gpath;
                                            commonHeader.Instrument = instrument;
                                            commonHeader.Model = model;
                                            commonHeader.Serial = serial;
                                            commonHeader.Tag = tag;

                                            // On success the per-memory 3554 state is cleared and
                                            // the header is stored under its memory key. On
                                            // failure this branch stays in Unit, so the next UNIT
                                            // line gets another chance.
                                            if (BatteryConst.GetUnitKeySys(strMemoryUnit,out EMemUnit memory))
                                            {
                                                strMemory = "";
                                                useComment = false;
                                                number = 0;
                                                mCommonHeaderDictionary[memory] = commonHeader;
                                            }
                                            else //ありえないけど無限ループ防止
                                            {
                                                mState = CsvState.Unit;
                                                break;
                                            }

                                            mState = CsvState.ColumnHeader;
                                        }
                                    }
                                }
                                finally
                                {
                                    this.mSeekMemoryLoop++;
                                }
                                break;



                            // ColumnHeader state: finds the row that names the data columns and
                            // records which field each column position holds. Data rows are later
                            // read by position through this map, so columns in another order still
                            // parse as long as their names match exactly.
                            case CsvState.ColumnHeader:
                                try
                                {
                                    if (string.IsNullOrWhiteSpace(strLine))
                                    {
                                        break;
                                    }

                                    if (IsSplitterAndWhiteSpace(strLine, new char[] { ',', ';' }))
                                    {
                                        break;
                                    }

                                    // Only the data counter restarts here. Exceeding the
                                    // column-header limit moves to End, and the next line then
                                    // returns true if any Battery entry already exists.
                                    mSeekDataLoop = 0;

                                    if (mSeekColumnHeaderLoop > SEEK_LIMIT_COLUMN_HEADER)
                                    {
                                        this.mState = CsvState.End;
                                        break;
                                    }

                                    if (mType == CsvType.Unknown)
                                    {
                                        break;
                                    }

                                    if (mSplitter == CsvSplitter.Unknown)
                                    {
                                        break;
                                    }
                                    if (mType == CsvType.TYPE_BT3554)
                                    {
                                        // BT3554
                                        string[] strArray = CommonUtil.SplitTrim(strLine, new char[] { mSplitterTypeValueDictionary[mSplitter] }, StringSplitOptions.None);
                                        if (strArray == null)
                                        {
                                            break;
                                        }

                                        if (strArray.Length == 0)
                                        {
                                            break;
                                        }

                                        // The first field must be exactly "No.". Any other row
                                        // before the table, such as stray text after the memory
                                        // line, is skipped and counts toward
                                        // SEEK_LIMIT_COLUMN_HEADER.
                                        if (strArray[0] != mColumnHeaderDictionary_BT3554[CsvColumnHeader_BT3554.No])
                                        {
                                            break;
                                        }
                                        {
                                            // Each field whose text matches a known column name is
                                            // mapped by its position; unknown names are left out,
                                            // so their data fields are ignored. Blank header cells
                                            // match the entries with empty text, and
                                            // FirstOrDefault resolves them to Unit_R, the first
                                            // such key in the dictionary's order.
                                            for (int i = 0; i < strArray.Length; i++)
                                            {
                                                if (mColumnHeaderDictionary_BT3554.ContainsValue(strArray[i]))
                                                {
                                                    var key = mColumnHeaderDictionary_BT3554.FirstOrDefault(x => x.Value == strArray[i]).Key;
                                                    // A blank cell directly after Temperature is
                                                    // relabelled Unit_T so the unit text after each
                                                    // temperature value can be read. Every other blank
                                                    // cell stays Unit_R, which the data parser has no
                                                    // branch for.
                                                    if (key == CsvColumnHeader_BT3554.Unit_R && i > 0 && csvColumnHeaderDictionary_BT3554.ContainsKey(i - 1) && csvColumnHeaderDictionary_BT3554[i - 1] == CsvColumnHeader_BT3554.T)
                                                    {
                                                        key = CsvColumnHeader_BT3554.Unit_T;
                                                    }
                                                    csvColumnHeaderDictionary_BT3554[i] = key;
                                                }
                                            }
                                        }

                                        // Any recognised column makes the row acceptable. A new
                                        // Battery replaces whatever was stored for the memory key,
                                        // and parsing switches to Data.
                                        if (csvColumnHeaderDictionary_BT3554.Count > 0)
                                        {
                                            kRangeV = EBRangeV.V_6;
                                            number = 0;

                                            // The memory is the key of the last entry enumerated
                                            // from mCommonHeaderDictionary. The Data state uses
                                            // the same lookup, so rows and Battery always use the
                                            // same key.
                                            var lastHeader = mCommonHeaderDictionary.Last();
                                            var memory = lastHeader.Key;
                                            mBatteryDictionary[memory] = new Battery();
                                            mState = CsvState.Data;
                                        }
                                    }

                                    // 3554 column names are matched the same way, except that the
                                    // first field must be exactly "No" and the temperature column
                                    // carries its unit in brackets.
                                    if (mType == CsvType.TYPE_3554)
                                    {
                                        // 3554
                                        string[] strArray = CommonUtil.SplitTrim(strLine, new char[] { mSplitterTypeValueDictionary[mSplitter] }, StringSplitOptions.None);
                                        if (strArray == null)
                                        {
                                            break;
                                        }

                                        if (strArray.Length == 0)
                                        {
                                            break;
                                        }

                                        if (strArray[0] != mColumnHeaderDictionary_3554[CsvColumnHeader_3554.No])
                                        {
                                            break;
                                        }

                                        for (int i = 0; i < strArray.Length; i++)
                                        {
                                            // Temperature[C] and Temperature[F] are accepted as a
                                            // temperature column. Any other bracketed name must
                                            // still match the dictionary exactly.
                                            bool IsMatch = System.Text.RegularExpressions.Regex.IsMatch(strArray[i], @"^Temperature\[[CF]\]$");

                                            if (mColumnHeaderDictionary_3554.ContainsValue(strArray[i]) | IsMatch)
                                            {
                                                // For a temperature match, the bracketed part is
                                                // removed before lookup so both spellings map to T.
                                                // For example, Temperature[F] becomes Temperature.
                                                string wStrArray = IsMatch ? string.IsNullOrEmpty(strArray[i]) ? "" : Regex.Replace(strArray[i], @"\[[A-Z]{1,5}\]", "", RegexOptions.IgnoreCase) : strArray[i];
                                                var key = mColumnHeaderDictionary_3554.FirstOrDefault(x => x.Value == wStrArray).Key;

                                                if (key == CsvColumnHeader_3554.T)
                                                {
                                                    //注意:列名定義としては"T"なので連続"CsvColumnHeader_3554.T"である前提
                                                    if (IsMatch)
                                                    {
                                                        // Removing "Temperature[" and "]" leaves the unit
                                                        // letter, for example F. It is kept in strMemory and
                                                        // later sets TempUnit for every row of this memory.
                                                        var unit = strArray[i].Replace("Temperature[", "");
                                                        unit = unit.Replace("]", "");
                                                        strMemory = unit;
                                                    }
                                                }

                                                // Positions not stored in the map are ignored when
                                                // data rows are read.
                                                csvColumnHeaderDictionary_3554[i] = key;
                                            }
                                        }

                                        // As for BT3554, at least one recognised column switches
                                        // to Data with a fresh Battery for the last header's
                                        // memory. The Datetime flag and row counter restart.
                                        if (csvColumnHeaderDictionary_3554.Count > 0)
                                        {
                                            useComment = false;
                                            number = 0;

                                            var lastHeader = mCommonHeaderDictionary.Last();
                                            var memory = lastHeader.Key;
                                            mBatteryDictionary[memory] = new Battery();
                                            mState = CsvState.Data;
                                        }
                                    }
                                }
                                finally
                                {
                                    this.mSeekColumnHeaderLoop++;
                                }
                                break;



                            // Data state: each line is one table row for the current memory until
                            // a blank, separator-only or unnumbered row closes the table. Once
                            // more than SEEK_LIMIT_DATA lines have been counted in this state,
                            // each further line is skipped.
                            case CsvState.Data:
                                try
                                {
                                    if (mSeekDataLoop > SEEK_LIMIT_DATA)
                                    {
                                        break;
                                    }
                                    if (mType == CsvType.Unknown)
                                    {
                                        break;
                                    }
                                    if (mSplitter == CsvSplitter.Unknown)
                                    {
                                        break;
                                    }
                                    // Without any header there is no memory to attach rows to.
                                    // Otherwise the current memory is the key of the last header
                                    // entry.
                                    if (mCommonHeaderDictionary.Count == 0)
                                    {
                                        break;
                                    }
                                    var lastHeader = mCommonHeaderDictionary.Last();
                                    var memory = lastHeader.Key;
                                    // For BT3554, a blank line closes the table and returns to
                                    // Header only if this memory already has rows. A blank line
                                    // before the first row is skipped and parsing stays in Data.
                                    // The next state is Header because each BT3554 memory has its
                                    // own header block.
                                    if (mType == CsvType.TYPE_BT3554)
                                    {
                                        // BT3554
                                        if (string.IsNullOrWhiteSpace(strLine))
                                        {
                                            if (mBatteryDictionary.ContainsKey(memory))
                                            {
                                                if (mBatteryDictionary[memory].DataList.Count > 0)
                                                {
                                                    mState = CsvState.Header;
                                                }
                                            }
                                            break;
                                        }

                                        if (IsSplitterAndWhiteSpace(strLine, new char[] { ',', ';' }))
                                        {
                                            if (mBatteryDictionary.ContainsKey(memory))
                                            {
                                                if (mBatteryDictionary[memory].DataList.Count > 0)
                                                {
                                                    mState = CsvState.Header;
                                                }
                                            }
                                            break;
                                        }

                                        // A split that yields null or no fields is treated like a
                                        // blank line: it closes the table only once the table
                                        // holds rows.
                                        string[] strArray = CommonUtil.SplitTrim(strLine, new char[] { mSplitterTypeValueDictionary[mSplitter] }, StringSplitOptions.None);
                                        if (strArray == null)
                                        {
                                            if (mBatteryDictionary.ContainsKey(memory))
                                            {
                                                if (mBatteryDictionary[memory].DataList.Count > 0)
                                                {
                                                    mState = CsvState.Header;
                                                }
                                            }
                                            break;
                                        }

                                        if (strArray.Length == 0)
                                        {
                                            if (mBatteryDictionary.ContainsKey(memory))
                                            {
                                                if (mBatteryDictionary[memory].DataList.Count > 0)
                                                {
                                                    mState = CsvState.Header;
                                                }
                                            }
                                            break;
                                        }

                                        // Every field starts empty for each row. A field stays
                                        // empty when its column is missing from the map or its
                                        // text does not parse.
                                        var data = false;
                                        var no = "";
                                        var date = "";
                                        var time = "";
                                        var range_r = "";
                                        var r = "";
                                        var unit_r = "";
                                        var warn_r = "";
                                        var fail_r = "";
                                        var range_v = "";
                                        var v = "";
                                        var unit_v = "";
                                        var warn_v = "";
                                        var strT = "";
                                        var unit_T = "";
                                        var strResult = "";
                                        var comment = "";
                                        Battery.BColor color;
                                        Battery.BData textData;

                                        {
                                            // Fields are handled left to right, so a value column
                                            // only sees ranges set by columns to its left in the
                                            // same row. In the BT3554 column order, Range_R comes
                                            // before R and its thresholds, and Range_V comes
                                            // before V.
                                            for (int i = 0; i < strArray.Length; i++)
                                            {
                                                if (csvColumnHeaderDictionary_BT3554.ContainsKey(i))
                                                {  
                                                    if (csvColumnHeaderDictionary_BT3554[i] == CsvColumnHeader_BT3554.No)
                                                    {
                                                        // A row number is accepted only if it parses, does
                                                        // not exceed BatteryConst.Unit_Data_Count, and is
                                                        // exactly one more than the last accepted number.
                                                        // For example, after rows 1 and 2, a row numbered 4
                                                        // leaves no empty, which closes the table below and
                                                        // drops that row.
                                                        if(int.TryParse(strArray[i] ,out int num))
                                                        {                                                          
                                                            if (num <= BatteryConst.Unit_Data_Count)
                                                            {
                                                                if (num == number + 1)
                                                                {
                                                                    number = num;
                                                                    no = num.ToString();
                                                                }
                                                            }
                                                        }
                                                    }

                                                    // Dates and times are parsed with DateTime.TryParse
                                                    // under the current culture and reformatted through
                                                    // CommonUtility. Unparseable text leaves the field
                                                    // empty, which later makes the row a placeholder.
                                                    if (csvColumnHeaderDictionary_BT3554[i] == CsvColumnHeader_BT3554.Date)
                                                    {
                                                        if (DateTime.TryParse(strArray[i], out DateTime dt))
                                                        {
                                                            date = CommonUtility.GetYYYYMMDD(dt);
                                                        }
                                                    }

                                                    if (csvColumnHeaderDictionary_BT3554[i] == CsvColumnHeader_BT3554.Time)
                                                    {
                                                        if (DateTime.TryParse(strArray[i], out DateTime dt))
                                                        {
                                                            time = CommonUtility.GetHHMMSS(dt);
                                                            // When the #Model header started with 3554, the
                                                            // formatted time is cut to its first five
                                                            // characters, as the 3554 branch always does.
                                                            if (mModel == ModelType.TYPE_3554)
                                                            {
                                                                time = time.Substring(0, 5);
                                                            }
                                                        }
                                                    }

                                                    // The range text is normalised through its EBRangeR
                                                    // value, and the resistance unit is taken from the
                                                    // same range.
                                                    if (csvColumnHeaderDictionary_BT3554[i] == CsvColumnHeader_BT3554.Range_R)
                                                    {
                                                        if (BatteryConst.GetRangeR(strArray[i], out EBRangeR eRangeR))
                                                        {
                                                            range_r = BatteryConst.GetRangeR(eRangeR);
                                                            unit_r = BatteryConst.GetUnitR(eRangeR);
                                                        }
                                                    }

                                                    // R is formatted for the row's resistance range and
                                                    // needs range_r from a column to its left.
                                                    // Non-numeric text is compared with each EErrorR
                                                    // string for that range. The loop does not stop at a
                                                    // match, so the last contained match in enum order
                                                    // is kept.
                                                    if (csvColumnHeaderDictionary_BT3554[i] == CsvColumnHeader_BT3554.R)
                                                    {
                                                        if (!string.IsNullOrEmpty(range_r))
                                                        {
                                                            if (BatteryConst.GetRangeR(range_r, out EBRangeR eRangeR))
                                                            {
                                                                if (BatteryConst.TryParseDoubleInvariant(strArray[i], out double value))
                                                                {
                                                                    r = BatteryConst.GetFormatValueR(value, eRangeR);
                                                                }
                                                                else
                                                                {
                                                                    foreach (EErrorR eErrorR in typeof(EErrorR).GetEnumValues())
                                                                    {
                                                                        string str = BatteryConst.GetErrStringR(eErrorR, eRangeR);
                                                                        if (strArray[i].Contains(str))
                                                                        {
                                                                            r = str;
                                                                        }
                                                                    }
                                                                }
                                                            }
                                                        }
                                                    }

                                                    // The warning and fail thresholds are formatted only
                                                    // when they are numeric. Error text in these columns
                                                    // leaves them empty.
                                                    if (csvColumnHeaderDictionary_BT3554[i] == CsvColumnHeader_BT3554.Warn_R)
                                                    {
                                                        if (!string.IsNullOrEmpty(range_r))
                                                        {
                                                            if (BatteryConst.GetRangeR(range_r, out EBRangeR eRangeR))
                                                            {
                                                                if (BatteryConst.TryParseDoubleInvariant(strArray[i], out double value))
                                                                {
                                                                    warn_r = BatteryConst.GetFormatValueR(value, eRangeR);
                                                                }
                                                            }
                                                        }
                                                    }

                                                    if (csvColumnHeaderDictionary_BT3554[i] == CsvColumnHeader_BT3554.Fail_R)
                                                    {
                                                        if (!string.IsNullOrEmpty(range_r))
                                                        {
                                                            if (BatteryConst.GetRangeR(range_r, out EBRangeR eRangeR))
                                                            {
                                                                if (BatteryConst.TryParseDoubleInvariant(strArray[i], out double value))
                                                                {
                                                                    fail_r = BatteryConst.GetFormatValueR(value, eRangeR);
                                                                }
                                                            }
                                                        }
                                                    }

                                                    // A valid Range_V sets range_v and unit_v for this
                                                    // row and also updates kRangeV. Later rows without
                                                    // their own range fall back on kRangeV.
                                                    if (csvColumnHeaderDictionary_BT3554[i] == CsvColumnHeader_BT3554.Range_V)
                                                    {
                                                        if (BatteryConst.GetRangeV(strArray[i], out EBRangeV eRanveV))
                                                        {
                                                            range_v = BatteryConst.GetRangeV(eRanveV);
                                                            unit_v = BatteryConst.GetUnitV(eRanveV);
                                                            kRangeV = eRanveV;
                                                        }
                                                    }

                                                    // When no range is known yet, the range is guessed
                                                    // from the trailing digits: three trailing digits
                                                    // give V_6 and two give V_60. For example, 4.123
                                                    // selects V_6 and 12.34 selects V_60. 12.3 matches
                                                    // neither, so it is formatted as V_6 but range_v
                                                    // stays empty until the fallback after the loop.
                                                    if (csvColumnHeaderDictionary_BT3554[i] == CsvColumnHeader_BT3554.V)
                                                    {
                                                        if (!string.IsNullOrEmpty(strArray[i]))
                                                        {
                                                            if (string.IsNullOrEmpty(range_v))
                                                            {
                                                                if (BatteryConst.TryParseDoubleInvariant(strArray[i], out double value))
                                                                {
                                                                    EBRangeV ev = EBRangeV.V_6;
                                                                    if (Regex.IsMatch(strArray[i],@"^[+-]?[0-9]*[.,]*[0-9]{3}$"))
                                                                    {
                                                                        ev = EBRangeV.V_6;
                                                                        range_v = BatteryConst.GetRangeV(ev);
                                                                        unit_v = BatteryConst.GetUnitV(ev);
                                                                        kRangeV = ev;
                                                                    }
                                                                    else if (Regex.IsMatch(strArray[i], @"^[+-]?[0-9]*[.,]*[0-9]{2}$"))
                                                                    {
                                                                        ev = EBRangeV.V_60;
                                                                        range_v = BatteryConst.GetRangeV(ev);
                                                                        unit_v = BatteryConst.GetUnitV(ev);
                                                                        kRangeV = ev;
                                                                    }
                                                                    else
                                                                    {
                                                                        ev = EBRangeV.V_6;
                                                                    }
                                                                    v = BatteryConst.GetFormatValueV( value, ev);
                                                                }
                                                                else
                                                                {
                                                                    //range未決定時は先に探す
                                                                    foreach (EErrorV eErrorV in typeof(EErrorV).GetEnumValues())
                                                                    {
                                                                        // The V_6 error strings are used because no range is
                                                                        // known yet. The loop takes the first contained
                                                                        // match and stops.
                                                                        string err = BatteryConst.GetErrStringV(eErrorV, EBRangeV.V_6);
                                                                        if (strArray[i].Contains(err))
                                                                        {
                                                                            v = err;
                                                                            break;
                                                                        }
                                                                    }
                                                                }
                                                            }
                                                            else
                                                            {
                                                                // Once a range is known, numbers are formatted for
                                                                // it, and error text is matched against that range's
                                                                // strings with the last match kept.
                                                                if (BatteryConst.TryParseDoubleInvariant(strArray[i], out double value))
                                                                {
                                                                    if (BatteryConst.GetRangeV(range_v, out EBRangeV eRangeV))
                                                                    {
                                                                        v = BatteryConst.GetFormatValueV(value, eRangeV);
                                                                    }
                                                                }
                                                                else
                                                                {
                                                                    //range決定時のerr
                                                                    foreach (EErrorV eErrorV in typeof(EErrorV).GetEnumValues())
                                                                    {
                                                                        if (BatteryConst.GetRangeV(range_v, out EBRangeV eRangeV))
                                                                        {
                                                                            string str = BatteryConst.GetErrStringV(eErrorV, eRangeV);
                                                                            if (strArray[i].Contains(str))
                                                                            {
                                                                                v = str;
                                                                            }
                                                                        }
                                                                    }
                                                                }
                                                            }

                                                        }
                                                    }

                                                    // Warn_V follows the same steps as V. When it is
                                                    // seen first, it can also infer and set range_v,
                                                    // unit_v and kRangeV.
                                                    if (csvColumnHeaderDictionary_BT3554[i] == CsvColumnHeader_BT3554.Warn_V)
                                                    {
                                                        if (!string.IsNullOrEmpty(strArray[i]))
                                                        {
                                                            if (string.IsNullOrEmpty(range_v))
                                                            {
                                                                if (BatteryConst.TryParseDoubleInvariant(strArray[i], out double value))
                                                                {
                                                                    EBRangeV ev = EBRangeV.V_6;
                                                                    if (Regex.IsMatch(strArray[i], @"^[+-]?[0-9]*[.,]*[0-9]{3}$"))
                                                                    {
                                                                        ev = EBRangeV.V_6;
                                                                        range_v = BatteryConst.GetRangeV(ev);
                                                                        unit_v = BatteryConst.GetUnitV(ev);
                                                                        kRangeV = ev;
                                                                    }
                                                                    else if (Regex.IsMatch(strArray[i], @"^[+-]?[0-9]*[.,]*[0-9]{2}$"))
                                                                    {
                                                                        ev = EBRangeV.V_60;
                                                                        range_v = BatteryConst.GetRangeV(ev);
                                                                        unit_v = BatteryConst.GetUnitV(ev);
                                                                        kRangeV = ev;
                                                                    }
                                                                    else
                                                                    {
                                                                        ev = EBRangeV.V_6;
                                                                    }
                                                                    warn_v = BatteryConst.GetFormatValueV( value, ev);
                                                                }
                                                                else
                                                                {
                                                                    //range未決定時は先に探す
                                                                    foreach (EErrorV eErrorV in typeof(EErrorV).GetEnumValues())
                                                                    {
                                                                        string err = BatteryConst.GetErrStringV(eErrorV, EBRangeV.V_6);
                                                                        if (strArray[i].Contains(err))
                                                                        {
                                                                            warn_v = err;
                                                                            break;
                                                                        }
                                                                    }
                                                                }
                                                            }
                                                            else
                                                            {
                                                                if (BatteryConst.TryParseDoubleInvariant(strArray[i], out double value))
                                                                {
                                                                    if (BatteryConst.GetRangeV(range_v, out EBRangeV eRangeV))
                                                                    {
                                                                        warn_v = BatteryConst.GetFormatValueV(value, eRangeV);
                                                                    }
                                                                }
                                                                else
                                                                {
                                                                    //range決定時のerr
                                                                    foreach (EErrorV eErrorV in typeof(EErrorV).GetEnumValues())
                                                                    {
                                                                        if (BatteryConst.GetRangeV(range_v, out EBRangeV eRangeV))
                                                                        {
                                                                            string str = BatteryConst.GetErrStringV(eErrorV, eRangeV);
                                                                            if (strArray[i].Contains(str))
                                                                            {
                                                                                warn_v = str;
                                                                            }
                                                                        }
                                                                    }
                                                                }
                                                            }
                                                            
                                                        }
                                                    }

                                                    // Temperature is formatted when numeric. Otherwise
                                                    // each EErrorT string is checked, and the last
                                                    // contained match is kept.
                                                    if (csvColumnHeaderDictionary_BT3554[i] == CsvColumnHeader_BT3554.T)
                                                    {
                                                        if (BatteryConst.TryParseDoubleInvariant(strArray[i], out double value))
                                                        {
                                                            strT = BatteryConst.GetFormatValueT(value);
                                                        }
                                                        else
                                                        {
                                                            foreach (EErrorT eErrorT in typeof(EErrorT).GetEnumValues())
                                                            {
                                                                string str = BatteryConst.GetErrStringT(eErrorT);
                                                                if (strArray[i].Contains(str))
                                                                {
                                                                    strT = str;
                                                                }
                                                            }
                                                        }
                                                    }

                                                    // Two different degree-like characters are accepted
                                                    // before C or F. Any other text leaves unit_T empty,
                                                    // which later counts as not Fahrenheit.
                                                    if (csvColumnHeaderDictionary_BT3554[i] == CsvColumnHeader_BT3554.Unit_T)
                                                    {
                                                        if (strArray[i] == "°C" || strArray[i] == "゜C")
                                                        {
                                                            unit_T = BatteryConst.GetUnitT(EBUnitT.degC);
                                                        }
                                                        if (strArray[i] == "°F" || strArray[i] == "゜F")
                                                        {
                                                            unit_T = BatteryConst.GetUnitT(EBUnitT.degF);
                                                        }
                                                    }

                                                    if (csvColumnHeaderDictionary_BT3554[i] == CsvColumnHeader_BT3554.Result)
                                                    {
                                                        // The judgement text is normalised by converting it
                                                        // to an EBJudge and back to its string form.
                                                        BatteryConst.GetJudge(strArray[i], out EBJudge eJudge);
                                                        strResult = BatteryConst.GetJudgeString(eJudge);
                                                    }

                                                    if (csvColumnHeaderDictionary_BT3554[i] == CsvColumnHeader_BT3554.Comment)
                                                    {
                                                        comment = string.IsNullOrEmpty(strArray[i]) ? "" : strArray[i];
                                                    }
                                                }
                                            }
                                        }

                                        // A row without an accepted number closes the table once
                                        // it has rows and sends parsing back to Header. Before the
                                        // first row, such a line is simply skipped.
                                        if (string.IsNullOrEmpty(no))
                                        {
                                            if (mBatteryDictionary.ContainsKey(memory))
                                            {
                                                if (mBatteryDictionary[memory].DataList.Count > 0)
                                                {
                                                    mState = CsvState.Header;
                                                }
                                            }
                                            break;
                                        }

                                        // A row counts as a real measurement only if date, time
                                        // and resistance range all parsed. Otherwise a placeholder
                                        // with Exist false and only the row number is stored, so
                                        // the numbering stays continuous.
                                        if (!string.IsNullOrEmpty(date) && !string.IsNullOrEmpty(time) && !string.IsNullOrEmpty(range_r))
                                        {
                                            data = true;
                                        }
                                        else
                                        {
                                            data = false;
                                        }

                                        // A row with no voltage range of its own takes kRangeV,
                                        // the last range seen in this memory (V_6 after a reset),
                                        // and its numeric voltage and warning values are
                                        // reformatted for that range. Error strings fail the parse
                                        // and are kept unchanged.
                                        if (string.IsNullOrEmpty(range_v))
                                        {
                                            range_v = BatteryConst.GetRangeV(kRangeV);
                                            unit_v = BatteryConst.GetUnitV(kRangeV);
                                            if (BatteryConst.TryParseDoubleInvariant(v, out double value))
                                            {
                                                v = BatteryConst.GetFormatValueV(value, kRangeV);
                                            }

                                            if (BatteryConst.TryParseDoubleInvariant(warn_v, out value))
                                            {
                                                warn_v = BatteryConst.GetFormatValueV(value, kRangeV);
                                            }
                                        }

                                        // BColor is created empty for each row and stored as the
                                        // memory's colour, so the instance from the last row is
                                        // the one that remains.
                                        color = new Battery.BColor();
                                        textData = new Battery.BData();
                                        if (data)
                                        {
                                            int index = 0;
                                            textData.Exist = true;
                                            // D_Num is the accepted row number. Because no is
                                            // non-empty on this path, the parse always succeeds
                                            // here.
                                            textData.D_Num = int.TryParse(no, out index) ? index : 0;
                                            textData.Date = date;
                                            textData.Time = time;
                                            textData.Rrange = range_r;
                                            textData.Resistance = r;
                                            textData.C_resistance_w = warn_r;
                                            textData.C_resistance_f = fail_r;
                                            textData.Vrange = range_v;
                                            textData.Voltage = v;
                                            textData.C_voltage_w = warn_v;
                                            textData.Temperature = strT;
                                            // TempUnit is 1 only when the unit text equals the
                                            // Fahrenheit unit string from BatteryConst; otherwise
                                            // it is 0.
                                            textData.TempUnit = unit_T == BatteryConst.GetUnitT(EBUnitT.degF) ? 1 : 0;
                                            textData.C_judge = strResult;
                                            textData.FreqShift = 0;
                                            textData.Comment = comment;
                                        }
                                        else
                                        {
                                            int index = 0;
                                            textData.Exist = false;
                                            textData.D_Num = int.TryParse(no, out index) ? index : 0;
                                            textData.Date = "";
                                            textData.Time = "";
                                            textData.Rrange = "";
                                            textData.Resistance = "";
                                            textData.C_resistance_w = "";
                                            textData.C_resistance_f = "";
                                            textData.Vrange = "";
                                            textData.C_voltage_w = "";
                                            textData.Temperature = "";
                                            textData.TempUnit = 0;
                                            textData.C_judge = "";
                                            textData.FreqShift = 0;
                                            textData.Comment = "";
                                        }

                                        // The memory name and colour are rewritten on every row,
                                        // and the row is appended, so DataList order follows file
                                        // order.
                                        mBatteryDictionary[memory].Memory = BatteryConst.GetUnitNameSys(memory);
                                        mBatteryDictionary[memory].Color = color;
                                        mBatteryDictionary[memory].DataList.Add(textData);
                                    }

                                    // 3554 tables close on the same conditions as BT3554, but the
                                    // next state is Unit, because a 3554 file lists its memories
                                    // one after another under a single header.
                                    if (mType == CsvType.TYPE_3554)
                                    {
                                        // 3554
                                        if (string.IsNullOrWhiteSpace(strLine))
                                        {
                                            if (mBatteryDictionary.ContainsKey(memory))
                                            {
                                                if (mBatteryDictionary[memory].DataList.Count > 0)
                                                {
                                                    mState = CsvState.Unit;
                                                }
                                            }
                                            break;
                                        }

                                        if (IsSplitterAndWhiteSpace(strLine, new char[] { ',', ';' }))
                                        {
                                            if (mBatteryDictionary.ContainsKey(memory))
                                            {
                                                if (mBatteryDictionary[memory].DataList.Count > 0)
                                                {
                                                    mState = CsvState.Unit;
                                                }
                                            }
                                            break;
                                        }

                                        string[] strArray = CommonUtil.SplitTrim(strLine, new char[] { mSplitterTypeValueDictionary[mSplitter] }, StringSplitOptions.None);
                                        if (strArray == null)
                                        {
                                            if (mBatteryDictionary.ContainsKey(memory))
                                            {
                                                if (mBatteryDictionary[memory].DataList.Count > 0)
                                                {
                                                    mState = CsvState.Unit;
                                                }
                                            }
                                            break;
                                        }
                                        if (strArray.Length == 0)
                                        {
                                            if (mBatteryDictionary.ContainsKey(memory))
                                            {
                                                if (mBatteryDictionary[memory].DataList.Count > 0)
                                                {
                                                    mState = CsvState.Unit;
                                                }
                                            }
                                            break;
                                        }

                                        var data = false;
                                        var no = "";
                                        var date = "";
                                        var time = "";
                                        var range_r = "";
                                        var r = "";
                                        var unit_r = "";
                                        var warn_r = "";
                                        var fail_r = "";
                                        var range_v = "";
                                        var v = "";
                                        var unit_v = "";
                                        var warn_v = "";
                                        var strT = "";
                                        var strResult = "";
                                        var comment = "";
                                        Battery.BColor color;
                                        Battery.BData textData;


                                        for (int i = 0; i < strArray.Length; i++)
                                        {
                                            if (csvColumnHeaderDictionary_3554.ContainsKey(i))
                                            {
                                                {
                                                    if (csvColumnHeaderDictionary_3554[i] == CsvColumnHeader_3554.No)
                                                    {
                                                        if (int.TryParse(strArray[i], out int num))
                                                        {
                                                            // Same numbering rule as BT3554, but bounded by
                                                            // BatteryConst.Unit_Data_Count_3554 instead.
                                                            if (num <= BatteryConst.Unit_Data_Count_3554)
                                                            {
                                                                if (num == number + 1)
                                                                {
                                                                    number = num;
                                                                    no = num.ToString();
                                                                }
                                                            }
                                                        }
                                                    }
                                                    if (csvColumnHeaderDictionary_3554[i] == CsvColumnHeader_3554.Date)
                                                    {
                                                        if (DateTime.TryParse(strArray[i], out DateTime dt))
                                                        {
                                                            date = CommonUtility.GetYYYYMMDD(dt);
                                                        }
                                                    }
                                                    // 3554 times are always cut to the first five
                                                    // characters of the formatted time.
                                                    if (csvColumnHeaderDictionary_3554[i] == CsvColumnHeader_3554.Time)
                                                    {
                                                        if (DateTime.TryParse(strArray[i], out DateTime dt))
                                                        {
                                                            time = CommonUtility.GetHHMMSS(dt);

                                                            time = time.Substring(0, 5);
                                                        }
                                                    }
                                                    // The 3554 range text is parsed into its own enum
                                                    // and cast to EBRangeR. The cast maps by numeric
                                                    // value, and all later R handling uses the EBRangeR
                                                    // form.
                                                    if (csvColumnHeaderDictionary_3554[i] == CsvColumnHeader_3554.Range_R)
                                                    {
                                                        if (BatteryConst.GetRangeR_3554(strArray[i], out EBRangeR_3554 eRangeR))
                                                        {
                                                            range_r = BatteryConst.GetRangeR((EBRangeR)eRangeR);
                                                            unit_r = BatteryConst.GetUnitR((EBRangeR)eRangeR);
                                                        }
                                                    }
                                                    if (csvColumnHeaderDictionary_3554[i] == CsvColumnHeader_3554.R)
                                                    {
                                                        if (!string.IsNullOrEmpty(range_r))
                                                        {
                                                            if (BatteryConst.GetRangeR(range_r, out EBRangeR eRangeR))
                                                            {
                                                                if (BatteryConst.TryParseDoubleInvariant(strArray[i], out double value))
                                                                {
                                                                    // A reading of exactly 9999.0 is stored as the
                                                                    // P_OVER error string for the range instead of a
                                                                    // number. In the ohm_3 range, values are multiplied
                                                                    // by 0.001 before formatting; for example, 1234
                                                                    // becomes 1.234.
                                                                    if (value == 9999.0)
                                                                    {
                                                                        r = BatteryConst.GetErrStringR(EErrorR.P_OVER, eRangeR);
                                                                    }
                                                                    else
                                                                    {
                                                                        if (eRangeR == EBRangeR.ohm_3)
                                                                        {
                                                                            value = value * 0.001;
                                                                        }
                                                                        r = BatteryConst.GetFormatValueR(value, eRangeR);
                                                                    }
                                                                }
                                                                else
                                                                {
                                                                    // Non-numeric text is matched against the 3554
                                                                    // resistance error strings for the range, cast to
                                                                    // EBRangeR_3554. The matched string itself is what
                                                                    // ends up in r, and the last match in enum order
                                                                    // wins.
                                                                    foreach (EErrorR_3554 eErrorR in typeof(EErrorR_3554).GetEnumValues())
                                                                    {
                                                                        string str = BatteryConst.GetErrStringR_3554(eErrorR, (EBRangeR_3554)eRangeR);
                                                                        if (strArray[i].Contains(str))
                                                                        {
                                                                            if(eErrorR == EErrorR_3554.P_OVER)
                                                                            r = "+" + str;
                                                                            r = str;
                                                                        }
                                                                    }
                                                                }
                                                            }
                                                        }
                                                    }
                                                    // Thresholds get the same ohm_3 scaling as the
                                                    // reading but no 9999.0 check.
                                                    if (csvColumnHeaderDictionary_3554[i] == CsvColumnHeader_3554.Warn_R)
                                                    {
                                                        if (!string.IsNullOrEmpty(range_r))
                                                        {
                                                            if (BatteryConst.GetRangeR(range_r, out EBRangeR eRangeR))
                                                            {
                                                                if (BatteryConst.TryParseDoubleInvariant(strArray[i], out double value))
                                                                {
                                                                    if (eRangeR == EBRangeR.ohm_3)
                                                                    {
                                                                        value = value * 0.001;
                                                                    }
                                                                    warn_r = BatteryConst.GetFormatValueR(value, eRangeR);
                                                                }
                                                            }
                                                        }
                                                    }
                                                    if (csvColumnHeaderDictionary_3554[i] == CsvColumnHeader_3554.Fail_R)
                                                    {
                                                        if (!string.IsNullOrEmpty(range_r))
                                                        {
                                                            if (BatteryConst.GetRangeR(range_r, out EBRangeR eRangeR))
                                                            {
                                                                if (BatteryConst.TryParseDoubleInvariant(strArray[i], out double value))
                                                                {
                                                                    if (eRangeR == EBRangeR.ohm_3)
                                                                    {
                                                                        value = value * 0.001;
                                                                    }
                                                                    fail_r = BatteryConst.GetFormatValueR(value, eRangeR);
                                                                }
                                                            }
                                                        }
                                                    }
                                                    // Range_V here sets only range_v and unit_v; the
                                                    // 3554 branch never updates kRangeV. V and Warn_V
                                                    // need GetRangeV to succeed on range_v, so a row
                                                    // without a valid voltage range leaves them
                                                    // unparsed.
                                                    if (csvColumnHeaderDictionary_3554[i] == CsvColumnHeader_3554.Range_V)
                                                    {
                                                        if (BatteryConst.GetRangeV_3554(strArray[i], out EBRangeV_3554 eRanveV))
                                                        {
                                                            range_v = BatteryConst.GetRangeV((EBRangeV)eRanveV);
                                                            unit_v = BatteryConst.GetUnitV((EBRangeV)eRanveV);
                                                        }
                                                    }
                                                    if (csvColumnHeaderDictionary_3554[i] == CsvColumnHeader_3554.V)
                                                    {
                                                        if (!string.IsNullOrEmpty(strArray[i]))
                                                        {
                                                            if (BatteryConst.GetRangeV(range_v, out EBRangeV eRangeV))
                                                            {
                                                                if (BatteryConst.TryParseDoubleInvariant(strArray[i], out double value))
                                                                {
                                                                    // 9999.0 becomes the P_OVER voltage error string,
                                                                    // and other numbers are formatted for the range.
                                                                    // Error text is matched against the 3554 voltage
                                                                    // error strings, and the matched string is what
                                                                    // remains in v.
                                                                    if (value == 9999.0)
                                                                    {
                                                                        v = BatteryConst.GetErrStringV(EErrorV.P_OVER, eRangeV);
                                                                    }
                                                                    else
                                                                    {
                                                                        v = BatteryConst.GetFormatValueV(value, eRangeV);
                                                                    }
                                                                }
                                                                else
                                                                {
                                                                    foreach (EErrorV_3554 eErrorV in typeof(EErrorV_3554).GetEnumValues())
                                                                    {
                                                                        string str = BatteryConst.GetErrStringV_3554(eErrorV, (EBRangeV_3554)eRangeV);
                                                                        if (strArray[i].Contains(str))
                                                                        {
                                                                            if (eErrorV == EErrorV_3554.P_OVER || eErrorV == EErrorV_3554.N_OVER)
                                                                                v = "+"+ str;
                                                                                v = str;
                                                                        }
                                                                    }
                                                                }
                                                            }
                                                        }
                                                    }
                                                    if (csvColumnHeaderDictionary_3554[i] == CsvColumnHeader_3554.Warn_V)
                                                    {
                                                        if (!string.IsNullOrEmpty(strArray[i]))
                                                        {
                                                            if (BatteryConst.GetRangeV(range_v, out EBRangeV eRangeV))
                                                            {
                                                                if (BatteryConst.TryParseDoubleInvariant(strArray[i], out double value))
                                                                {
                                                                    warn_v = BatteryConst.GetFormatValueV(value,eRangeV);
                                                                }
                                                            }
                                                        }
                                                    }
                                                    // Numeric temperatures use the 3554 formatter. For
                                                    // error text, only the N_OVER and P_OVER strings are
                                                    // recorded; any other match leaves strT empty.
                                                    if (csvColumnHeaderDictionary_3554[i] == CsvColumnHeader_3554.T)
                                                    {
                                                        if (BatteryConst.TryParseDoubleInvariant(strArray[i], out double value))
                                                        {
                                                            strT = BatteryConst.GetFormatValueT_3554(value);
                                                        }
                                                        else
                                                        {
                                                            foreach (EErrorT_3554 eErrorT in typeof(EErrorT_3554).GetEnumValues())
                                                            {
                                                                string str = BatteryConst.GetErrStringT_3554(eErrorT);
                                                                if (strArray[i].Contains(str))
                                                                {
                                                                    if (eErrorT == EErrorT_3554.N_OVER || eErrorT == EErrorT_3554.P_OVER)
                                                                        strT = str;
                                                                }
                                                            }
                                                        }
                                                    }

                                                    if (csvColumnHeaderDictionary_3554[i] == CsvColumnHeader_3554.Result)
                                                    {
                                                        BatteryConst.GetJudge(strArray[i], out EBJudge eJudge);
                                                        strResult = BatteryConst.GetJudgeString(eJudge);
                                                    }
                                                }
                                            }
                                        }

                                        // Same closing rule as BT3554: an unnumbered row closes
                                        // the table once it has rows, and parsing returns to Unit
                                        // for the next memory.
                                        if (string.IsNullOrEmpty(no))
                                        {
                                            if (string.IsNullOrEmpty(no))
                                            {
                                                if (mBatteryDictionary.ContainsKey(memory))
                                                {
                                                    if (mBatteryDictionary[memory].DataList.Count > 0)
                                                    {
                                                        mState = CsvState.Unit;
                                                    }
                                                }
                                                break;
                                            }
                                        }

                                        if (!string.IsNullOrEmpty(date) && !string.IsNullOrEmpty(time) && !string.IsNullOrEmpty(range_r))
                                        {
                                            data = true;
                                        }
                                        else
                                        {
                                            data = false;
                                        }

                                        // Every 3554 memory shares the single file-header Date. So
                                        // the first row with a parseable date and time replaces
                                        // the memory header's Datetime, and useComment stops later
                                        // rows from changing it until the next memory clears the
                                        // flag.
                                        if (!useComment)
                                        {
                                            if (!string.IsNullOrEmpty(date))
                                            {
                                                if (!string.IsNullOrEmpty(time))
                                                {
                                                    string datetime = string.Format("{0} {1}", date, time);
                                                    if (DateTime.TryParse(datetime, out DateTime day))
                                                    {
                                                        var lastHeadert = mCommonHeaderDictionary.Last();
                                                        var memoryt = lastHeadert.Key;
                                                        // Only Datetime is replaced. The header's separate
                                                        // Date and Time fields keep the values taken from
                                                        // the file header.
                                                        mCommonHeaderDictionary[memoryt].Datetime = string.Format("{0} {1}", CommonUtility.GetYYYYMMDD(day), CommonUtility.GetHHMMSS(day));
                                                        useComment = true;
                                                    }
                                                }
                                            }
                                        }

                                        color = new Battery.BColor();
                                        textData = new Battery.BData();
                                        if (data)
                                        {
                                            int index = 0;
                                            textData.Exist = true;
                                            textData.D_Num = int.TryParse(no, out index) ? index : 0;
                                            textData.Date = date;
                                            textData.Time = time;
                                            textData.Rrange = range_r;
                                            textData.Resistance = r;
                                            textData.C_resistance_w = warn_r;
                                            textData.C_resistance_f = fail_r;
                                            textData.Vrange = range_v;
                                            textData.Voltage = v;
                                            textData.C_voltage_w = warn_v;
                                            textData.Temperature = strT;
                                            // TempUnit comes from the unit letter in the column
                                            // header compared with the 3554 Fahrenheit unit
                                            // string, so every row of the memory gets the same
                                            // unit.
                                            textData.TempUnit = strMemory == BatteryConst.GetUnitT_3554(EBUnitT_3554.degF) ? 1 : 0;
                                            textData.C_judge = strResult;
                                            textData.FreqShift = 0;
                                            textData.Comment = comment;
                                        }
                                        else
                                        {
                                            int index = 0;
                                            textData.Exist = false;
                                            textData.D_Num = int.TryParse(no, out index) ? index : 0;
                                            textData.Date = "";
                                            textData.Time = "";
                                            textData.Rrange = "";
                                            textData.Resistance = "";
                                            textData.C_resistance_w = "";
                                            textData.C_resistance_f = "";
                                            textData.Vrange = "";
                                            textData.C_voltage_w = "";
                                            textData.Temperature = "";
                                            textData.TempUnit = 0;
                                            textData.C_judge = "";
                                            textData.FreqShift = 0;
                                            textData.Comment = "";
                                        }

                                        mBatteryDictionary[memory].Memory = BatteryConst.GetUnitNameSys(memory);
                                        // As in BT3554, the memory name and colour are rewritten
                                        // per row and the row is appended in file order.
                                        mBatteryDictionary[memory].Color = color;
                                        mBatteryDictionary[memory].DataList.Add(textData);
                                    }
                                }
                                finally
                                {
                                    this.mSeekDataLoop++;
                                }
                                break;

                            // End state: the first line read after entering End returns true if
                            // BatteryDictionary holds any entry. Otherwise the remaining lines are
                            // read and ignored, and the result is decided after the loop.
                            case CsvState.End:
                                if (BatteryDictionary.Count > 0)
                                {
                                    ret = true;
                                    return ret;
                                }
                                break;



                        }
                    }
                    // At end of file in any state, the call succeeds if at least one Battery was
                    // created. A table that runs to the last line without a trailing blank line
                    // still counts.
                    if (BatteryDictionary.Count > 0)
                    {
                        ret = true;
                    }
                }
            }
            catch (Exception ex)
            {
                // Any exception, such as a missing or unreadable file, is recorded as an Error
                // message tagged "battery" with the exception text. The current result is then
                // returned.
                PluginContract.PMessagePlugin msg = new PluginContract.PMessagePlugin(PluginContract.EPMessageType.Error, "battery", ex.Message, new List<string>());
                this.mMessage.Add(msg);
                return ret;
            }


            return ret;
        }

        /// <summary>
        /// 指定された文字列がセパレータ、もしくはスペースのみかどうか判定する
        /// </summary>
        /// <param name="str">判定したい文字列</param>
        /// <param name="splitters">使用されているセパレータのリスト</param>
        /// <returns>セパレータ、もしくはスペースのみなら真、それ以外は偽を返す</returns>
        private static bool IsSplitterAndWhiteSpace(string str, char[] splitters)
        {
            // Returns true only when the text splits into at least one field and every field is
            // empty or whitespace. For example, " , ; " gives true and "a,," gives false. A null
            // or empty split result gives false, so callers test blank lines separately first.
            bool ret = false;

            // The split uses CommonUtil.SplitTrim's default options for the given separators;
            // Analyze always passes both comma and semicolon.
            string[] strArray = CommonUtil.SplitTrim(str, splitters);

            if (strArray == null)
            {
                return ret;
            }

            if (strArray.Length == 0)
            {
                return ret;
            }

            bool onlySplitters = true;
            for (int i = 0; i < strArray.Length; i++)
            {
                if (!string.IsNullOrWhiteSpace(strArray[i]))
                {
                    onlySplitters = false;
                    break;
                }
            }

            if (onlySplitters)
            {
                ret = true;
                return ret;
            }

            return ret;
        }

        /// <summary>
        /// 指定された文字列からCSVの種類を判定する
        /// </summary>
        /// <param name="strHeaderLine">ヘッダ行文字列</param>
        /// <returns>CSV種別</returns>
        private CsvType CheckCsvType(string strHeaderLine)
        {
            // Splits on both commas and semicolons with empty fields dropped, so the field count
            // picks the candidate layout: two fields for 3554, exactly three for BT3554, and
            // anything else gives Unknown.
            CsvType ret = CsvType.Unknown;

            string[] strArray = CommonUtil.SplitTrim(strHeaderLine, new char[] { mSplitterTypeValueDictionary[CsvSplitter.Comma], mSplitterTypeValueDictionary[CsvSplitter.SemiColon] }, StringSplitOptions.RemoveEmptyEntries);
            if (strArray == null)
            {
                return ret;
            }

            if (strArray.Length < 2)
            {
                return ret;
            }

            // 3554 detection happens in two steps and depends on state. A Model line with the
            // fixed 3554 model text sets mModel, and only a later Serial line, checked while
            // mModel is TYPE_3554, returns TYPE_3554. A Serial line that comes first returns
            // Unknown.
            if (strArray.Length == 2)
            {
                if (strArray[0] == mHeaderDictionary_3554[CsvHeader_3554.Model] && strArray[1] == "3554 BATTERY HiTESTER")
                {
                    mModel = ModelType.TYPE_3554;
                }
                else if (mModel == ModelType.TYPE_3554)
                {
                    if (strArray[0] == mHeaderDictionary_3554[CsvHeader_3554.Serial])
                    {
                        ret = CsvType.TYPE_3554;
                    }
                }
            }
            else if (strArray.Length == 3)
            {
                // BT3554 is recognised from a #Type line whose third non-empty field is the text
                // battery, with its quotes included in the comparison.
                if (strArray[0] == mHeaderDictionary_BT3554[CsvHeader_BT3554.Type] && strArray[2] == "\"battery\"")
                {
                    ret = CsvType.TYPE_BT3554;
                }
            }
            else
            {
                ret = CsvType.Unknown;
            }

            return ret;
        }

        /// <summary>
        /// 指定された文字列からCSVのSplitterを判定する
        /// </summary>
        /// <param name="csvType">CSV種別</param>
        /// <param name="strHeaderLine">ヘッダ行文字列</param>
        /// <returns>Splitter</returns>
        private CsvSplitter GetSplitter(CsvType csvType, string strHeaderLine)
        {
            // 3554 files are always comma-separated. For BT3554, the #Type line is split on each
            // separator in turn and checked as in CheckCsvType. When both checks pass, the
            // semicolon result is kept because it is tested last; when neither does, Unknown is
            // returned.
            CsvSplitter ret = CsvSplitter.Unknown;

            if (csvType == CsvType.TYPE_3554)
            {
                ret = CsvSplitter.Comma;
            }
            else if (csvType == CsvType.TYPE_BT3554)
            {
                string[] strChkComma = CommonUtil.SplitTrim(strHeaderLine, new char[] { mSplitterTypeValueDictionary[CsvSplitter.Comma] }, StringSplitOptions.RemoveEmptyEntries);
                string[] strChkSemiColon = CommonUtil.SplitTrim(strHeaderLine, new char[] { mSplitterTypeValueDictionary[CsvSplitter.SemiColon] }, StringSplitOptions.RemoveEmptyEntries);

                if (strChkComma != null)
                {
                    if (strChkComma.Length >= 3)
                    {
                        if (strChkComma[0] == mHeaderDictionary_BT3554[CsvHeader_BT3554.Type] && strChkComma[2] == "\"battery\"")
                        {
                            ret = CsvSplitter.Comma;
                        }
                    }
                }
                if (strChkSemiColon != null)
                {
                    if (strChkSemiColon.Length >= 3)
                    {
                        if (strChkSemiColon[0] == mHeaderDictionary_BT3554[CsvHeader_BT3554.Type] && strChkSemiColon[2] == "\"battery\"")
                        {
                            ret = CsvSplitter.SemiColon;
                        }
                    }
                }
            }

            return ret;
        }

        /// <summary>
        /// Convert into 'String type Date' from 'String type DateTime'
        /// </summary>
        /// <param name="strDateTime"></param>
        /// <returns>'String type Date'</returns>
        private string GetDateString(string strDateTime)
        {
            string ret = "";

            DateTime dt = new DateTime();
            // Parses the combined header date-time under the current culture and keeps only the
            // date part, formatted by CommonUtility.GetYYYYMMDD. Empty or unparseable text gives
            // an empty string, which leaves the header Date empty.
            if (DateTime.TryParse(strDateTime, out dt))
            {
                ret = CommonUtility.GetYYYYMMDD(dt);
            }

            return ret;
        }

        /// <summary>
        /// Convert into 'String type Time' from 'String type DateTime'
        /// </summary>
        /// <param name="strDateTime"></param>
        /// <returns>'String type Time'</returns>
        private string GetTimeString(string strDateTime)
        {
            string ret = "";

            DateTime dt = new DateTime();
            // Counterpart of GetDateString for the time part, using CommonUtility.GetHHMMSS. A
            // value holding only a date parses to midnight, so the result is the formatted
            // midnight rather than empty.
            if (DateTime.TryParse(strDateTime, out dt))
            {
                ret = CommonUtility.GetHHMMSS(dt);
            }

            return ret;
        }

        /// <summary>
        /// Get Unit character from Battery's memory
        /// </summary>
        /// <param name="strMemory">Memory string from 'Battery'</param>
        /// <param name="csvType">'CsvType.TYPE_3554' or 'CsvType.TYPE_BT3554'</param>
        /// <returns>'A/B/C/D/E/F/G/H/J/L/N/P' or empty</returns>
        private string GetMemoryUnit(string strMemory, CsvType csvType)
        {
            // Reduces a memory label to one letter from the set A–H, J, L, N, P and returns an
            // empty string for anything else, including null or whitespace.
            string ret = "";

            if (string.IsNullOrWhiteSpace(strMemory))
            {
                return ret;
            }

            if (csvType == CsvType.TYPE_BT3554)
            {
                // BT3554 accepts UNIT followed by the letter in any case and spacing, or a bare
                // letter in upper case only, since the second pattern is case-sensitive.
                if (Regex.IsMatch(strMemory, @"^\s*UNIT\s*[ABCDEFGHJLNP]\s*$", RegexOptions.IgnoreCase) || Regex.IsMatch(strMemory, @"^\s*[ABCDEFGHJLNP]\s*$"))
                {
                    strMemory = Regex.Replace(strMemory, "UNIT", "", RegexOptions.IgnoreCase);
                    strMemory = Regex.Replace(strMemory, @"\s*", "");
                    if (Regex.IsMatch(strMemory, @"^[ABCDEFGHJLNP]$", RegexOptions.IgnoreCase))
                    {
                        ret = strMemory.ToUpperInvariant();
                    }
                }
            }
            else if (csvType == CsvType.TYPE_3554)
            {
                // 3554 accepts only the UNIT form, so a bare letter yields an empty string and the
                // memory line is not used.
                if (Regex.IsMatch(strMemory, @"^\s*UNIT\s*[ABCDEFGHJLNP]\s*$", RegexOptions.IgnoreCase))
                {
                    strMemory = Regex.Replace(strMemory, "UNIT", "", RegexOptions.IgnoreCase);
                    strMemory = Regex.Replace(strMemory, @"\s*", "");
                    if (Regex.IsMatch(strMemory, @"^[ABCDEFGHJLNP]$", RegexOptions.IgnoreCase))
                    {
                        ret = strMemory.ToUpperInvariant();
                    }
                }
            }
            else
            {
                ret = "";
            }


            return ret;
        }

    }
}
