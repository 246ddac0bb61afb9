/*
 * Converts between the raw integers and strings exchanged with battery-testing instruments and the
 * values, units and texts shown to the user, with a parallel set of `_3554` tables and methods.
 * Static lists are indexed by enum ordinals (ranges, error kinds, judgements, units), so each
 * enum's order must match its list's order. Raw readings go through GetValueR/V/ThV/T: in-range
 * integers are scaled by 10 to the range's decimal count, and listed sentinel codes become error
 * values or texts. GetFormatValue* then appends a range exponent such as "E-03". In the other
 * direction, GetDispValue*, GetDoubleValue* and GetDoubleDispValue* parse those formatted strings
 * with TryParseDoubleInvariant, pass error texts through or turn them into 0 or NaN, and rescale
 * for display. The shown methods only read the static tables, which are built during type
 * initialisation.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using BRILAVEL.GENNECT.CommunicationLib;
using BRILAVEL.GENNECT.One.Common.Item;
using BRILAVEL.GENNECT.One.Common.Extension;
using System.Globalization;
using System.Text.RegularExpressions;
using BRILAVEL.GENNECT.One.Common.Utilities;


namespace PBattery
{
    /// <summary>機器定数</summary>
    public static class BatteryConst
    {
        #region ＜定数定義＞

        /// <summary>送受信で使うハンドシェイクデータ</summary>
        public static byte HANDSHAKE_BYTE = 0xAA;
        /// <summary>通信データ：ハンドシェイクデータサイズ</summary>
        public static int Handshake_Size = 1;

        /// <summary>通信データ：しきい値データサイズ</summary>
        public static int Thresh_Data_Size = 6;
        /// <summary>通信データ：しきい値データサイズ</summary>
        public static int Thresh_Data_Size_3554 = 5;
        /// <summary>通信データ：しきい値データ数</summary>
        public static int Thresh_Data_Count = 200;

        /// <summary>通信データ：登録データサイズ</summary>
        public static int Memory_Data_Size = 16;
        /// <summary>通信データ：登録データサイズ 3554</summary>
        public static int Memory_Data_Size_3554 = 13;

        /// <summary>登録データの単位数</summary>
        public static int Unit_Count = 12;

        /// <summary>通信データ：登録データ数</summary>
        public static int Unit_Data_Count = 500;

        /// <summary>通信データ：登録データ数 3554</summary>
        public static int Unit_Data_Count_3554 = 400;

        /// <summary>通信データ：単位ごとの管理データサイズ</summary>
        public static int Unit_Management_Size = 63;
        /// <summary>通信データ：単位ごとの管理データサイズ 3554</summary>
        public static int Unit_Management_Size_3554 = 50;

        /// <summary>通信データ：全管理データ数</summary>
        public static int Thresh_Management_Size = 25;

        /// <summary>西暦基準年</summary>
        public static int Base_Year = 2016;
        /// <summary>西暦基準年 3554</summary>
        public static int Base_Year_3554 = 2006;

        #region ＜追加 2017/08/08 ＞
        /// <summary>Rレンジ最大最小</summary>
        static BMaxMin R_Maxmin_Disp_3mohm = new BMaxMin(0, 3.1);
        static BMaxMin R_Maxmin_Disp_30mhom = new BMaxMin(0, 31);
        static BMaxMin R_Maxmin_Disp_300mohm = new BMaxMin(0, 310);
        static BMaxMin R_Maxmin_Disp_3ohm = new BMaxMin(0, 3.1);

        /// <summary>表示最大最小に対する価値</summary>
        static BMaxMin R_Maxmin_Actual_3mohm = new BMaxMin(0, 0.0031);
        /// <summary>
        /// Each actual limit pairs with the display limit of the same position in the
        /// R_Maxmin_Disp_* fields. For the milliohm ranges the display limit is 1000 times the
        /// actual ohm limit (31 shown against 0.031 Ω), while the 3 Ω range uses 3.1 in both.
        /// </summary>
        static BMaxMin R_Maxmin_Actual_30mhom = new BMaxMin(0, 0.031);
        static BMaxMin R_Maxmin_Actual_300mohm = new BMaxMin(0, 0.31);
        static BMaxMin R_Maxmin_Actual_3ohm = new BMaxMin(0, 3.1);

        /// <summary>Ｖレンジ最大最小</summary>
        static BMaxMin V_Maxmin_Disp_6V = new BMaxMin(-6, 6);
        /// <summary>
        /// Voltage display limits span negative and positive values, matching GetValueV, which can
        /// yield negatives after subtracting its offset. Display and actual values are equal, so
        /// voltage needs no rescaling between the two.
        /// </summary>
        static BMaxMin V_Maxmin_Disp_60V = new BMaxMin(-60, 60);

        /// <summary>表示最大最小に対する価値</summary>
        static BMaxMin V_Maxmin_Actual_6V = new BMaxMin(-6, 6);
        static BMaxMin V_Maxmin_Actual_60V = new BMaxMin(-60, 60);

        ///// <summary>Ｔ最大最小</summary>
        static BMaxMin T_MaxMin_DegC = new BMaxMin(-10, 60);
        /// <summary>
        /// The Fahrenheit limits are the Celsius limits converted: −10 × 1.8 + 32 = 14 and 60 × 1.8
        /// + 32 = 140. This keeps the two T_MaxMin_List entries consistent with GetDegF_T.
        /// </summary>
        static BMaxMin T_MaxMin_DegF = new BMaxMin(14, 140);

        ///// <summary>Ｔｈにおける電圧レンジかつオン時の最大最小</summary>
        static BMaxMin ThV_Maxmin_Disp_6V = new BMaxMin(0, 6);
        /// <summary>
        /// Threshold voltage limits start at zero, unlike the measured-voltage limits, consistent
        /// with GetValueThV producing only non-negative values because it negates negative raw
        /// values.
        /// </summary>
        static BMaxMin ThV_Maxmin_Disp_60V = new BMaxMin(0, 60);

        ///// <summary>表示最大最小に対する価値</summary>
        static BMaxMin ThV_Maxmin_Actual_6V = new BMaxMin(0, 6);
        static BMaxMin ThV_Maxmin_Actual_60V = new BMaxMin(0, 60);


        #endregion

        #region ＜文字列リソース＞

        /// <summary>
        /// Range names used as dictionary keys below. The GetRangeR(string) overloads and
        /// GetDispValueR match incoming text exactly against these, including the Ω sign, so
        /// changing a literal changes which inputs are recognised.
        /// </summary>
        static string R_Range_3mohm = "3mΩ";
        static string R_Range_30mohm = "30mΩ";
        static string R_Range_300mohm = "300mΩ";
        static string R_Range_3ohm = "3Ω";

        /// <summary>
        /// The `_3554` resistance names drop the Ω sign, for example "30m". A general resistance
        /// range name is therefore not found in R_RangeNameKeyDictionary_3554, and a `_3554` one is
        /// not found in the general map.
        /// </summary>
        static string R_Range_3mohm_3554 = "3m";
        static string R_Range_30mohm_3554 = "30m";
        static string R_Range_300mohm_3554 = "300m";
        static string R_Range_3ohm_3554 = "3";

        static string V_Range_6V = "6V";
        static string V_Range_60V = "60V";

        /// <summary>
        /// Identical to the general voltage names, so "6V" and "60V" parse under both voltage maps.
        /// </summary>
        static string V_Range_6V_3554 = "6V";
        static string V_Range_60V_3554 = "60V";

        /// <summary>
        /// Units reach callers through R_Unit_List, indexed by range ordinal. The three milliohm
        /// ranges share "mΩ" and only the 3 Ω range uses "Ω", matching the ×1000 scaling that
        /// GetDispValueR applies to the milliohm ranges only.
        /// </summary>
        static string R_Unit_3mohm = "mΩ";
        static string R_Unit_30mohm = "mΩ";
        static string R_Unit_300mohm = "mΩ";
        static string R_Unit_3ohm = "Ω";

        /// <summary>
        /// Both voltage ranges show volts; V_Unit_List holds them in the order of EBRangeV.
        /// </summary>
        static string V_Unit_6V = "V";
        static string V_Unit_60V = "V";

        #endregion

        #endregion


        #region ＜対応するタイプ一覧＞
        /// <summary>
        /// Maps each instrument type to the model strings that identify it.
        /// GetBatteryInstrumentType scans it in insertion order and compares with ==, so matching
        /// is exact and case-sensitive.
        /// </summary>
        static Dictionary<EBInstrumentType, List<string>> BatteryInstrumentTypeDictionary = new Dictionary<EBInstrumentType, List<string>>
        {
            {EBInstrumentType._BT3554, new List<string>{"BT3554", "BT3554-01"}},
            {EBInstrumentType._3554, new List<string>{"3554"}},
        };

        #endregion

        /// <summary>機器の型によるEBInstrumentTypeを返す</summary>
        public static EBInstrumentType GetBatteryInstrumentType(string model)
        {

            // Unknown, null or empty models fall back to _BT3554. The return value alone therefore
            // cannot tell an unrecognised model from a listed _BT3554 model.
            EBInstrumentType enum_kind = EBInstrumentType._BT3554;

            foreach (var range in BatteryInstrumentTypeDictionary)
            {
                foreach (var item in range.Value)
                {
                    // Example: "BT3554-01" matches the first entry's second string and returns
                    // _BT3554. "3554" matches only the second entry and returns _3554. "3554-01"
                    // matches nothing and gets the default.
                    if (model == item)
                    {
                        enum_kind = range.Key;
                        return enum_kind;
                    }
                }
            }

            // Reached only when no listed string equals model.
            return enum_kind;
        }

        #region ＜最大最小値＞
        /// <summary>
        /// Indexed by the integer value of EBRangeR, so its four entries must stay in the enum's
        /// order. An ordinal outside 0–3 makes List indexing throw ArgumentOutOfRangeException
        /// rather than fall back to a default.
        /// </summary>
        static List<BMaxMin> R_MaxMin_Disp_List = new List<BMaxMin>
        {R_Maxmin_Disp_3mohm,
        R_Maxmin_Disp_30mhom,
        R_Maxmin_Disp_300mohm,
        R_Maxmin_Disp_3ohm,};
        /// <summary>最大最小値リストを返す</summary>
        public static BMaxMin GetMaxMinDispR(EBRangeR r_range)
        {
            return R_MaxMin_Disp_List[(int)r_range];
        }

        static List<BMaxMin> R_MaxMin_Actual_List = new List<BMaxMin>
        {R_Maxmin_Actual_3mohm,
        R_Maxmin_Actual_30mhom,
        R_Maxmin_Actual_300mohm,
        R_Maxmin_Actual_3ohm,};
        /// <summary>
        /// Returns the actual-value limits for the same ordinal as GetMaxMinDispR. The two together
        /// give the factor between shown and stored resistance: 1000 for the milliohm ranges and 1
        /// for 3 Ω.
        /// </summary>
        public static BMaxMin GetMaxMinActualR(EBRangeR r_range)
        {
            return R_MaxMin_Actual_List[(int)r_range];
        }

        /// <summary>
        /// Indexed by EBRangeV ordinal: V_6 first, V_60 second, the same order as V_Digit_List and
        /// V_Exponent_List.
        /// </summary>
        static List<BMaxMin> V_MaxMin_Disp_List = new List<BMaxMin>
        {V_Maxmin_Disp_6V,
        V_Maxmin_Disp_60V,};
        /// <summary>最大最小値リストを返す</summary>
        public static BMaxMin GetMaxMinDispV(EBRangeV v_range)
        {
            return V_MaxMin_Disp_List[(int)v_range];
        }

        static List<BMaxMin> V_MaxMin_Actual_List = new List<BMaxMin>
        {V_Maxmin_Actual_6V,
        V_Maxmin_Actual_60V,};
        public static BMaxMin GetMaxMinActualV(EBRangeV v_range)
        {
            return V_MaxMin_Actual_List[(int)v_range];
        }

        /// <summary>
        /// Indexed by EBUnitT ordinal. degC comes first and degF second, the same order that
        /// GetUnitT(int) uses for 0 and 1.
        /// </summary>
        static List<BMaxMin> T_MaxMin_List = new List<BMaxMin>
        {T_MaxMin_DegC,
        T_MaxMin_DegF,};
        /// <summary>最大最小値リストを返す</summary>
        public static BMaxMin GetMaxMinT(EBUnitT t_unit)
        {
            return T_MaxMin_List[(int)t_unit];
        }

        /// <summary>
        /// Threshold voltage limits by EBRangeV ordinal, read by GetMaxMinDispThV and
        /// GetMaxMinActualThV.
        /// </summary>
        static List<BMaxMin> ThV_MaxMin_Disp_List = new List<BMaxMin>
        {ThV_Maxmin_Disp_6V,
        ThV_Maxmin_Disp_60V,};
        /// <summary>最大最小値リストを返す</summary>
        public static BMaxMin GetMaxMinDispThV(EBRangeV v_range)
        {
            return ThV_MaxMin_Disp_List[(int)v_range];
        }

        static List<BMaxMin> ThV_MaxMin_Actual_List = new List<BMaxMin>
        {ThV_Maxmin_Actual_6V,
        ThV_Maxmin_Actual_60V,};
        public static BMaxMin GetMaxMinActualThV(EBRangeV v_range)
        {
            return ThV_MaxMin_Actual_List[(int)v_range];
        }

        #endregion

        #region ＜エラー＞

        /// <summary>オーバーフローリスト　数値</summary>
        static List<int> R_Error_Int_List = new List<int>
        {
            32767,
            32766,
            32765,
            32764,
            
        };

        /// <summary>オーバーフローリスト　数値</summary>
        static List<int> R_Error_Int_List_3554 = new List<int>
        {
            4095,
            4094,
            4093,
            4092,
            
        };

        /// <summary>
        /// Three voltage sentinel codes, in the order that GetErrIntV reads them by EErrorV
        /// ordinal. GetValueV tests them only after a raw value falls outside its valid span, and
        /// all three exceed both possible tops of that span (20000 and 32000).
        /// </summary>
        static List<int> V_Error_Int_List = new List<int>
        {
            32767,
            32766,
            32765,
        };

        /// <summary>
        /// The `_3554` voltage codes all lie above 12000, the top of the valid span in the `_3554`
        /// GetValueV overloads, so they cannot be mistaken for a reading.
        /// </summary>
        static List<int> V_Error_Int_List_3554 = new List<int>
        {
            16383,
            16382,
            16381,
        };

        /// <summary>
        /// The temperature codes lie above 1400, the top of GetValueT's valid span, so the range
        /// test is checked first and the codes only in the else branch.
        /// </summary>
        static List<int> T_Error_Int_List = new List<int>
        {
            2047,
            2046,
            2045,
        };

        /// <summary>
        /// The `_3554` temperature codes lie above 700, the top of the `_3554` temperature span.
        /// </summary>
        static List<int> T_Error_Int_List_3554 = new List<int>
        {
            1023,
            1022,
            1021,
        };

        /// <summary>オーバーフローリスト</summary>
        static List<double> R_Error_Double_List = new List<double>
        {
            32767,
            32766,
            32765,
            32764,
            
        };

        /// <summary>オーバーフローリスト</summary>
        static List<double> R_Error_Double_List_3554 = new List<double>
        {
            4095,
            4094,
            4093,
            4092,
            
        };

        /// <summary>
        /// Double copies of the integer codes. GetValue* overloads that return a double put the
        /// code itself into their output, so a caller receives the same number that GetErrIntV
        /// yields instead of a scaled voltage.
        /// </summary>
        static List<double> V_Error_Double_List = new List<double>
        {
            32767,
            32766,
            32765,
        };

        static List<double> V_Error_Double_List_3554 = new List<double>
        {
            16383,
            16382,
            16381,
        };

        static List<double> T_Error_Double_List = new List<double>
        {
            2047,
            2046,
            2045,
        };

        static List<double> T_Error_Double_List_3554 = new List<double>
        {
            1023,
            1022,
            1021,
        };

        /// <summary>機器で使われている判定,表示文字列</summary>
        static List<string> Judge_String_List = new List<string>
        {
            "OFF",
            "PASS",
            "WARNING",
            "FAIL",
        };

        /// <summary>機器で使われている判定,表示文字列</summary>
        static List<string> Judge_String_List_3554 = new List<string>
        {
            "OFF",
            "PASS",
            "FAIL",
            "WARNING",
        };

        /// <summary>不溶判定の文字列</summary>
        static List<List<string>> R_Error_String_List = new List<List<string>>
        {
            new List<string>
            {
                "-.---",
                "--.--",
                "---.-",
                "-.---"
            },
            new List<string>
            {
                "-.---",
                "--.--",
                "---.-",
                "-.---"
            },
            new List<string>
            {
                "-.---",
                "--.--",
                "---.-",
                "-.---"
            },
            new List<string>
            {
                "+OVER"
            },

        };

        /// <summary>
        /// The outer index is the EErrorV ordinal. The first inner list holds one text per EBRangeV
        /// and is indexed by range. The two OVER entries each hold a single text that is read at
        /// index 0 whatever the range.
        /// </summary>
        static List<List<string>> V_Error_String_List = new List<List<string>>
        {
            new List<string>
            {
                "-.---",
                "--.--"
            },
            new List<string>
            {
                "+OVER"
            },
            new List<string>
            {
                "-OVER"
            },
        };


        /// <summary>
        /// Temperature error texts have no range dimension; GetErrStringT indexes this list
        /// directly by EErrorT ordinal.
        /// </summary>
        static List<string> T_Error_String_List = new List<string>
        {
            "",
            "+OVER",
            "-OVER",
        };

        /// <summary>不溶判定の文字列</summary>
        static List<List<string>> R_Error_String_List_3554 = new List<List<string>>
        {
            new List<string>
            {
                "-.---",
                "--.--",
                "---.-",
                "-.---"
            },
            new List<string>
            {
                "-.---",
                "--.--",
                "---.-",
                "-.---"
            },
            new List<string>
            {
                "-.---",
                "--.--",
                "---.-",
                "-.---"
            },
            new List<string>
            {
                "+OVER"
            },

        };

        /// <summary>
        /// Same layout as V_Error_String_List: per-range texts first, then two single-text OVER
        /// entries.
        /// </summary>
        static List<List<string>> V_Error_String_List_3554 = new List<List<string>>
        {
            new List<string>
            {
                "-.---",
                "--.--"
            },
            new List<string>
            {
                "+OVER"
            },
            new List<string>
            {
                "-OVER"
            },
        };

        /// <summary>
        /// One `_3554` temperature error text per EErrorT_3554 ordinal, with no range dimension.
        /// </summary>
        static List<string> T_Error_String_List_3554 = new List<string>
        {
            "",
            "+OVER",
            "-OVER",
        };

        #endregion
        #region ＜取得関数　数値＞
        /// <summary>ＥＲＲ定義リスト取得</summary>
        public static double GetErrDoubleR(EErrorR r_err)
        {
            // Indexes by the enum's integer value. The returned number is the sentinel code
            // itself, not a measured value.
            return R_Error_Double_List[(int)r_err];
        }

        public static double GetErrDoubleR(EErrorR_3554 r_err)
        {
            return R_Error_Double_List_3554[(int)r_err];
        }

        public static double GetErrDoubleV(EErrorV v_err)
        {
            return V_Error_Double_List[(int)v_err];
        }

        public static double GetErrDoubleV(EErrorV_3554 v_err)
        {
            return V_Error_Double_List_3554[(int)v_err];
        }

        public static double GetErrDoubleT(EErrorT t_err)
        {
            return T_Error_Double_List[(int)t_err];
        }

        public static double GetErrDoubleT(EErrorT_3554 t_err)
        {
            return T_Error_Double_List_3554[(int)t_err];
        }

        /// <summary>
        /// Integer counterparts used by GetValueR to recognise sentinel codes in raw data before
        /// any scaling.
        /// </summary>
        public static int GetErrIntR(EErrorR r_err)
        {
            return R_Error_Int_List[(int)r_err];
        }

        public static int GetErrIntR(EErrorR_3554 r_err)
        {
            return R_Error_Int_List_3554[(int)r_err];
        }

        public static int GetErrIntV(EErrorV v_err)
        {
            return V_Error_Int_List[(int)v_err];
        }

        public static int GetErrIntV(EErrorV_3554 v_err)
        {
            return V_Error_Int_List_3554[(int)v_err];
        }

        public static int GetErrIntT(EErrorT t_err)
        {
            return T_Error_Int_List[(int)t_err];
        }

        public static int GetErrIntT(EErrorT_3554 t_err)
        {
            return T_Error_Int_List_3554[(int)t_err];
        }
        #endregion

        #region ＜エラー判定取得　文字列＞
        /// <summary>ＥＲＲ定義リスト取得::文字列</summary>
        public static string GetErrStringR(EErrorR r_err, EBRangeR range_r)
        {
            // Starts empty, so an error kind not named in the switch yields "" instead of an index
            // lookup.
            string errString = "";
            switch (r_err)
            {
                case EErrorR.C:
                case EErrorR.CP:
                case EErrorR.P:
                    // C, CP and P pick the text for the current range; for example, range ordinal
                    // 1 gives the second text of that error's inner list. The outer index is the
                    // EErrorR ordinal, so the enum order and the list order must agree.
                    errString = R_Error_String_List[(int)r_err][(int)range_r];
                    break;
                case EErrorR.P_OVER:
                    // P_OVER's inner list has a single entry, so it is read at index 0 for every
                    // range. Indexing it by range would throw for any range but the first.
                    errString = R_Error_String_List[(int)r_err][0];
                    break;
                default:
                    break;
            }
            return errString;
        }

        public static string GetErrStringV(EErrorV v_err, EBRangeV range_v)
        {
            string errString = "";
            switch (v_err)
            {
                case EErrorV.P:
                    // The per-range text for P; for example, V_60 takes the second entry of the
                    // first inner list.
                    errString = V_Error_String_List[(int)v_err][(int)range_v];
                    break;
                case EErrorV.P_OVER:
                case EErrorV.N_OVER:
                    // The OVER entries hold one text each, so index 0 serves both voltage ranges.
                    errString = V_Error_String_List[(int)v_err][0];
                    break;
                default:
                    break;
            }
            return errString;
        }

        public static string GetErrStringT(EErrorT t_err)
        {
            // No range parameter, because temperature has a single set of error texts.
            return T_Error_String_List[(int)t_err];
        }

        /// <summary>ＥＲＲ定義リスト取得::文字列</summary>
        public static string GetErrStringR_3554(EErrorR_3554 r_err, EBRangeR_3554 range_r)
        {
            string errString = "";
            switch (r_err)
            {
                case EErrorR_3554.C:
                case EErrorR_3554.CP:
                case EErrorR_3554.P:
                    // Same per-range lookup as GetErrStringR, on the `_3554` table and the `_3554`
                    // range ordinal.
                    errString = R_Error_String_List_3554[(int)r_err][(int)range_r];
                    break;
                case EErrorR_3554.P_OVER:
                    errString = R_Error_String_List_3554[(int)r_err][0];
                    break;
                default:
                    break;
            }
            return errString;
        }

        public static string GetErrStringV_3554(EErrorV_3554 v_err, EBRangeV_3554 range_v)
        {
            string errString = "";
            switch (v_err)
            {
                case EErrorV_3554.P:
                    errString = V_Error_String_List[(int)v_err][(int)range_v];
                    break;
                case EErrorV_3554.P_OVER:
                case EErrorV_3554.N_OVER:
                    errString = V_Error_String_List[(int)v_err][0];
                    break;
                default:
                    break;
            }
            return errString;
        }


        public static string GetErrStringT_3554(EErrorT_3554 t_err)
        {
            return T_Error_String_List_3554[(int)t_err];
        }

        #endregion
        #region ＜測定タイプのリストの表示色判定＞

        /// <summary>
        /// Colour strings keyed by parameter. GetDefaultColor uses the dictionary indexer, so a
        /// parameter without an entry raises KeyNotFoundException.
        /// </summary>
        static Dictionary<EBParameter, string> DefaultColorDictionary = new Dictionary<EBParameter, string>
        {
            {EBParameter._R,"649664"},
            {EBParameter._V,"646496"},
            {EBParameter._T,"966464"},
            {EBParameter._WarnR,"FFFF00"},
            {EBParameter._FailR,"FF0000"},
            {EBParameter._WarnV,"FFFF00"},
        };

        public static string GetDefaultColor(EBParameter parameter)
        {
            return DefaultColorDictionary[parameter];
        }
        #endregion

        #region ＜判定取得＞


        /// <summary>
        /// Built during static initialisation from Judge_String_List. This works because static
        /// field initialisers run in textual order and that list is declared earlier in the class;
        /// moving it below would leave it null here.
        /// </summary>
        static Dictionary<EBJudge, string> JudgeEnumKeyDictionary = new Dictionary<EBJudge, string>
        {
            {EBJudge.None, Judge_String_List[0]},
            {EBJudge.Pass, Judge_String_List[1]},
            {EBJudge.Warning, Judge_String_List[2]},
            {EBJudge.Fail, Judge_String_List[3]},
        };                
        /// <summary>
        /// The `_3554` mapping differs: Fail sits at position 2 and Warning at 3 in
        /// Judge_String_List_3554, the reverse of the general list.
        /// </summary>
        static Dictionary<EBJudge_3554, string> JudgeEnumKeyDictionary_3554 = new Dictionary<EBJudge_3554, string>
        {
            {EBJudge_3554.None, Judge_String_List_3554[0]},
            {EBJudge_3554.Pass, Judge_String_List_3554[1]},
            {EBJudge_3554.Fail, Judge_String_List_3554[2]},
            {EBJudge_3554.Warning, Judge_String_List_3554[3]},
        };

        #region ＜enumから判定文字列取得＞

        public static string GetJudgeString(EBJudge judge)
        {
            // Reads the list by ordinal rather than the dictionary. An EBJudge whose value is 2
            // gives "WARNING" here, while an EBJudge_3554 whose value is 2 gives "FAIL" in the
            // next overload.
            return Judge_String_List[(int)judge];
        }

        public static string GetJudgeString(EBJudge_3554 judge)
        {
            return Judge_String_List_3554[(int)judge];
        }

        #endregion

        #region ＜文字列から判定取得＞

        /// <summary>
        /// Reverse map for parsing texts. Keys are case-sensitive, so "pass" is not recognised.
        /// </summary>
        static Dictionary<string, EBJudge> JudgeNameKeyDictionary = new Dictionary<string, EBJudge>
        {
            {Judge_String_List[0],EBJudge.None},
            {Judge_String_List[1],EBJudge.Pass},
            {Judge_String_List[2],EBJudge.Warning},
            {Judge_String_List[3],EBJudge.Fail},
        };

        static Dictionary<string, EBJudge_3554> JudgeNameKeyDictionary_3554 = new Dictionary<string, EBJudge_3554>
        {
            {Judge_String_List_3554[0],EBJudge_3554.None},
            {Judge_String_List_3554[1],EBJudge_3554.Pass},
            {Judge_String_List_3554[2],EBJudge_3554.Fail},
            {Judge_String_List_3554[3],EBJudge_3554.Warning},
        };

        /// <summary>
        /// Reports whether str_judge is one of the four judgement texts. On failure enum_judge is
        /// left as None, so callers must check the return value to tell "OFF" from an unknown text.
        /// </summary>
        public static bool GetJudge(string str_judge, out EBJudge enum_judge)
        {
            bool ret = false;
            enum_judge = EBJudge.None;

            // Null becomes "" so that ContainsKey does not throw on a null key. "" is not a key,
            // so null and empty both return false.
            str_judge = string.IsNullOrEmpty(str_judge) ? "" : str_judge;

            if (!JudgeNameKeyDictionary.ContainsKey(str_judge))
            {
                return ret;
            }

            enum_judge = JudgeNameKeyDictionary[str_judge];

            ret = true;

            return ret;
        }

        /// <summary>
        /// Same contract for the `_3554` texts. Both lists contain the same four strings, so each
        /// text parses under both overloads, only to different positions.
        /// </summary>
        public static bool GetJudge(string str_judge, out EBJudge_3554 enum_judge)
        {
            bool ret = false;
            enum_judge = EBJudge_3554.None;

            str_judge = string.IsNullOrEmpty(str_judge) ? "" : str_judge;

            if (!JudgeNameKeyDictionary_3554.ContainsKey(str_judge))
            {
                return ret;
            }

            enum_judge = JudgeNameKeyDictionary_3554[str_judge];

            ret = true;

            return ret;
        }

        /// <summary>判定が無い場合 false</summary>
        public static bool GetJudgeOnOff(string str_judge)
        {
            bool ret = false;
            EBJudge enum_judge;

            // Returns true only for a recognised judgement other than None. "PASS", "WARNING" and
            // "FAIL" give true, while "OFF", unknown text, null and empty give false.
            if(GetJudge(str_judge,out enum_judge) )
            {
                if(enum_judge == EBJudge.None)
                {
                    return ret;
                }
            }
            else
            {
                return ret;
            }

            ret = true;

            return ret;
        }
        #endregion

        #endregion

        #region ＜測定レンジ取得＞

        #region 最大最小

        #region Range Rän

        #region ＜対応する測定レンジ一覧＞

        /// <summary>
        /// Read by GetUnitR through the EBRangeR ordinal. GetUnitR_3554 reads the same list through
        /// the EBRangeR_3554 ordinal.
        /// </summary>
        static List<string> R_Unit_List = new List<string>
        {
            R_Unit_3mohm,
            R_Unit_30mohm,
            R_Unit_300mohm,
            R_Unit_3ohm,
        };

        #endregion

        #region ＜範囲判定::enum To 文字列,文字列 To Enum＞

        /// <summary>
        /// Text-to-enum map for parsing. Together with R_RangeEnumKeyDictionary it forms a round
        /// trip, which the string overload of GetDispValueR uses by converting the enum to text and
        /// back.
        /// </summary>
        static Dictionary<string, EBRangeR> R_RangeNameKeyDictionary = new Dictionary<string, EBRangeR>
        {
            {R_Range_3mohm,EBRangeR.mohm_3},
            {R_Range_30mohm,EBRangeR.mohm_30},
            {R_Range_300mohm,EBRangeR.mohm_300},
            {R_Range_3ohm,EBRangeR.ohm_3},
        };

        static Dictionary<EBRangeR, string> R_RangeEnumKeyDictionary = new Dictionary<EBRangeR, string>
        {
            {EBRangeR.mohm_3,R_Range_3mohm},
            {EBRangeR.mohm_30,R_Range_30mohm},
            {EBRangeR.mohm_300,R_Range_300mohm},
            {EBRangeR.ohm_3,R_Range_3ohm},
        };

        /// <summary>enumKeyから文字列</summary>
        public static string GetRangeR(EBRangeR r_range)
        {
            // Uses the indexer, so every EBRangeR value needs an entry or KeyNotFoundException is
            // thrown.
            return R_RangeEnumKeyDictionary[r_range];
        }

        /// <summary>
        /// Lenient parse: unknown, null or empty text yields mohm_3, the same result as a genuine
        /// "3mΩ". Use the bool overload when the difference matters.
        /// </summary>
        public static EBRangeR GetRangeR(string r_range)
        {
            EBRangeR ret = EBRangeR.mohm_3;

            // Replacing null with "" keeps ContainsKey from throwing on a null key.
            r_range = string.IsNullOrEmpty(r_range) ? "" : r_range;

            if (R_RangeNameKeyDictionary.ContainsKey(r_range))
            {
                ret = R_RangeNameKeyDictionary[r_range];
            }

            return ret;
        }

        /// <summary>文字列測定範囲から列挙体への変換</summary>
        public static bool GetRangeR(string r_range, out EBRangeR r_range_enum)
        {
            // Strict parse. It returns false and leaves mohm_3 in r_range_enum when the text is
            // not an exact key, for example "3m" (a `_3554` name) or "3 mΩ" with a space.
            bool ret = false;
            r_range_enum = EBRangeR.mohm_3;

            r_range = string.IsNullOrEmpty(r_range) ? "" : r_range;

            if (!R_RangeNameKeyDictionary.ContainsKey(r_range))
            {
                return ret;
            }

            r_range_enum = R_RangeNameKeyDictionary[r_range];

            ret = true;

            return ret;
        }


        #endregion

        #endregion

        #region Range Rän


        #region ＜範囲判定::enum To 文字列,文字列 To Enum＞

        /// <summary>
        /// Keys are the `_3554` names without the Ω sign. "3mΩ" is not found here, so the lenient
        /// overload falls back to mohm_3.
        /// </summary>
        static Dictionary<string, EBRangeR_3554> R_RangeNameKeyDictionary_3554 = new Dictionary<string, EBRangeR_3554>
        {
            {R_Range_3mohm_3554, EBRangeR_3554.mohm_3},
            {R_Range_30mohm_3554, EBRangeR_3554.mohm_30},
            {R_Range_300mohm_3554, EBRangeR_3554.mohm_300},
            {R_Range_3ohm_3554,EBRangeR_3554.ohm_3},
        };

        static Dictionary<EBRangeR_3554, string> R_RangeEnumKeyDictionary_3554 = new Dictionary<EBRangeR_3554, string>
        {
            {EBRangeR_3554.mohm_3, R_Range_3mohm_3554},
            {EBRangeR_3554.mohm_30, R_Range_30mohm_3554},
            {EBRangeR_3554.mohm_300, R_Range_300mohm_3554},
            {EBRangeR_3554.ohm_3, R_Range_3ohm_3554},
        };

        /// <summary>enumKeyから文字列</summary>
        public static string GetRangeR_3554(EBRangeR_3554 r_range)
        {
            // Indexer lookup; every EBRangeR_3554 value needs an entry.
            return R_RangeEnumKeyDictionary_3554[r_range];
        }

        public static EBRangeR_3554 GetRangeR_3554(string r_range)
        {
            // Lenient `_3554` parse defaulting to mohm_3 for unknown, null or empty text.
            EBRangeR_3554 ret = EBRangeR_3554.mohm_3;

            r_range = string.IsNullOrEmpty(r_range) ? "" : r_range;

            if (R_RangeNameKeyDictionary_3554.ContainsKey(r_range))
            {
                ret = R_RangeNameKeyDictionary_3554[r_range];
            }

            return ret;
        }

        /// <summary>文字列測定範囲から列挙体への変換</summary>
        public static bool GetRangeR_3554(string r_range, out EBRangeR_3554 r_range_enum)
        {
            // Strict `_3554` parse; returns false with mohm_3 when the text is not an exact
            // `_3554` name.
            bool ret = false;
            r_range_enum = EBRangeR_3554.mohm_3;

            r_range = string.IsNullOrEmpty(r_range) ? "" : r_range;

            if (!R_RangeNameKeyDictionary_3554.ContainsKey(r_range))
            {
                return ret;
            }

            r_range_enum = R_RangeNameKeyDictionary_3554[r_range];

            ret = true;

            return ret;
        }


        #endregion

        #endregion


        #region Range Vän


        #region ＜対応する測定レンジ一覧＞

        /// <summary>
        /// Both entries are "V". GetUnitV indexes it by EBRangeV ordinal, and GetUnitV_3554 indexes
        /// it by the `_3554` ordinal.
        /// </summary>
        static List<string> V_Unit_List = new List<string>
        {
            V_Unit_6V,
            V_Unit_60V,
        };

        #endregion

        #region ＜範囲判定::enum To 文字列,文字列 To Enum＞

        /// <summary>
        /// Exact-text map for voltage ranges: "6V" gives V_6, "60V" gives V_60, and anything else,
        /// including "6 V" or "6v", fails.
        /// </summary>
        static Dictionary<string, EBRangeV> V_RangeNameKeyDictionary = new Dictionary<string, EBRangeV>
        {
            {V_Range_6V,EBRangeV.V_6},
            {V_Range_60V,EBRangeV.V_60},
        };

        static Dictionary<EBRangeV, string> V_RangeEnumKeyDictionary = new Dictionary<EBRangeV, string>
        {
            {EBRangeV.V_6,V_Range_6V},
            {EBRangeV.V_60,V_Range_60V},
        };

        public static string GetRangeV(EBRangeV v_range)
        {
            // Indexer lookup; an EBRangeV without an entry throws KeyNotFoundException.
            return V_RangeEnumKeyDictionary[v_range];
        }

        public static EBRangeV GetRangeV(string v_range)
        {
            // Lenient parse defaulting to V_6 for unknown, null or empty text.
            EBRangeV ret = EBRangeV.V_6;

            v_range = string.IsNullOrEmpty(v_range) ? "" : v_range;

            if (V_RangeNameKeyDictionary.ContainsKey(v_range))
            {
                ret = V_RangeNameKeyDictionary[v_range];
            }

            return ret;
        }

        public static bool GetRangeV(string v_range, out EBRangeV v_range_enum)
        {
            bool ret = false;
            // Strict parse; returns false and leaves V_6 when the text is not an exact key.
            v_range_enum = EBRangeV.V_6;

            v_range = string.IsNullOrEmpty(v_range) ? "" : v_range;

            if (!V_RangeNameKeyDictionary.ContainsKey(v_range))
            {
                return ret;
            }

            v_range_enum = V_RangeNameKeyDictionary[v_range];

            ret = true;

            return ret;
        }


        #endregion

        #endregion


        #region Range Vän


        #region ＜範囲判定::enum To 文字列,文字列 To Enum＞

        /// <summary>
        /// Same texts as the general voltage map, so a given string resolves under both maps.
        /// </summary>
        static Dictionary<string, EBRangeV_3554> V_RangeNameKeyDictionary_3554 = new Dictionary<string, EBRangeV_3554>
        {
            {V_Range_6V_3554, EBRangeV_3554.V_6},
            {V_Range_60V_3554, EBRangeV_3554.V_60},
        };

        static Dictionary<EBRangeV_3554, string> V_RangeEnumKeyDictionary_3554 = new Dictionary<EBRangeV_3554, string>
        {
            {EBRangeV_3554.V_6,V_Range_6V_3554},
            {EBRangeV_3554.V_60,V_Range_60V_3554},
        };

        public static string GetRangeV_3554(EBRangeV_3554 v_range)
        {
            return V_RangeEnumKeyDictionary_3554[v_range];
        }

        public static EBRangeV_3554 GetRangeV_3554(string v_range)
        {
            // Lenient `_3554` parse defaulting to V_6.
            EBRangeV_3554 ret = EBRangeV_3554.V_6;

            v_range = string.IsNullOrEmpty(v_range) ? "" : v_range;

            if (V_RangeNameKeyDictionary_3554.ContainsKey(v_range))
            {
                ret = V_RangeNameKeyDictionary_3554[v_range];
            }

            return ret;
        }

        public static bool GetRangeV_3554(string v_range, out EBRangeV_3554 v_range_enum)
        {
            bool ret = false;
            v_range_enum = EBRangeV_3554.V_6;

            v_range = string.IsNullOrEmpty(v_range) ? "" : v_range;

            if (!V_RangeNameKeyDictionary_3554.ContainsKey(v_range))
            {
                return ret;
            }

            v_range_enum = V_RangeNameKeyDictionary_3554[v_range];

            ret = true;

            return ret;
        }


        #endregion

        #endregion


        #region ＜単位取得＞

        /// <summary>
        /// Example: mohm_300 gives "mΩ" and ohm_3 gives "Ω".
        /// </summary>
        public static string GetUnitR(EBRangeR r_range)
        {
            return R_Unit_List[(int)r_range];
        }

        public static string GetUnitV(EBRangeV v_range)
        {
            return V_Unit_List[(int)v_range];
        }

        /// <summary>
        /// Reads the general R_Unit_List with the `_3554` range ordinal.
        /// </summary>
        public static string GetUnitR_3554(EBRangeR_3554 r_range)
        {
            return R_Unit_List[(int)r_range];
        }

        public static string GetUnitV_3554(EBRangeV_3554 v_range)
        {
            return V_Unit_List[(int)v_range];
        }
        #endregion

        #region 小数点以下の桁数
        /// <summary>
        /// Decimal places per resistance range, by EBRangeR ordinal. GetValueR divides raw integers
        /// by 10 to this power, so raw 1234 becomes 1.234 in mohm_3, 12.34 in mohm_30, 123.4 in
        /// mohm_300 and 1.234 in ohm_3.
        /// </summary>
        static List<int> R_Digit_List = new List<int>
        {
            3,
            2,
            1,
            3,
        };
        public static int GetDigitR(EBRangeR r_range)
        {
            return R_Digit_List[(int)r_range];
        }

        /// <summary>
        /// Voltage decimal places: 3 for V_6 and 2 for V_60. A raw difference of 1500 therefore
        /// reads as 1.5 in V_6 and 15 in V_60.
        /// </summary>
        static List<int> V_Digit_List = new List<int>
        {
            3,
            2,
        };

        public static int GetDigitV(EBRangeV v_range)
        {
            return V_Digit_List[(int)v_range];
        }
        /// <summary>
        /// Temperature has a single range, read by GetDigitT at index 0.
        /// </summary>
        static List<int> T_Digit_List = new List<int>
        {
            1,
        };
        public static int GetDigitT()
        {
            return T_Digit_List[0];
        }

        /// <summary>
        /// Same values as the general lists; the `_3554` methods read these through their own enum
        /// ordinals.
        /// </summary>
        static List<int> R_Digit_List_3554 = new List<int>
        {
            3,
            2,
            1,
            3,
        };

        static List<int> V_Digit_List_3554 = new List<int>
        {
            3,
            2,
        };

        static List<int> T_Digit_List_3554 = new List<int>
        {
            1,
        };

        public static int GetDigitR_3554(EBRangeR_3554 r_range)
        {
            return R_Digit_List_3554[(int)r_range];
        }

        public static int GetDigitV_3554(EBRangeV_3554 v_range)
        {
            return V_Digit_List_3554[(int)v_range];
        }

        public static int GetDigitT_3554()
        {
            return T_Digit_List_3554[0];
        }
        #endregion
        #region 温度関連
        /// <summary>
        /// 温度計算
        /// （摂氏0度にて200で返却されるので-200）
        /// </summary>
        public static double GetDegC_T(int int_t)
        {
            // Raw counts are twentieths of a degree offset by 200. For example, 200 gives 0.0 °C,
            // 600 gives 20.0 °C, 0 gives −10.0 °C and 1400 gives 60.0 °C, matching T_MaxMin_DegC.
            return (int_t - 200) / 20.0;
        }

        public static double GetDegC_T_3554(int int_t)
        {
            // `_3554` counts are tenths of a degree offset by 100. For example, 100 gives 0.0 °C,
            // 350 gives 25.0 °C, 0 gives −10.0 °C and 700 gives 60.0 °C, the top of the `_3554`
            // temperature span.
            return (int_t - 100) / 10.0;
        }

        public static double GetDegF_T(int int_t)
        {
            // Repeats GetDegC_T's formula and then converts: 600 gives 20 °C, and 20 × 9/5 + 32 =
            // 68 °F.
            double ge_c = (int_t - 200) / 20.0;
            return ge_c * 9.0 / 5.0 + 32;//応用
        }

        public static double GetDegF_T_3554(int int_t)
        {
            // Reuses GetDegC_T_3554 and then applies 1.8, the same factor as 9/5: 350 gives 25 °C,
            // which is 77 °F.
            double ge_c = GetDegC_T_3554(int_t);
            return ge_c * 1.8 + 32;//応用
        }
        #endregion
        #endregion

        #region ＜PC変換関数＞
        #region ＜指数部＞
        /// <summary>
        /// Exponent suffix per resistance range, appended by GetFormatValueR. Milliohm ranges get
        /// "E-03", so the text parses back to ohms. For example, a value text "1.234" becomes
        /// "1.234E-03", which TryParseDoubleInvariant reads as 0.001234.
        /// </summary>
        static List<string> R_Exponent_List = new List<string>
        {
            "E-03",
            "E-03",
            "E-03",
            "E+00",
        };

        /// <summary>
        /// Voltages are sent unscaled, so both voltage ranges use "E+00".
        /// </summary>
        static List<string> V_Exponent_List = new List<string>
        {
            "E+00",
            "E+00",
        };
        /// <summary>
        /// Temperature has one range and one suffix, "E+00".
        /// </summary>
        static List<string> T_Exponent_List = new List<string>
        {
            "E+00",
        };

        static List<string> R_Exponent_List_3554 = new List<string>
        {
            "E-03",
            "E-03",
            "E-03",
            "E+00",
        };

        static List<string> V_Exponent_List_3554 = new List<string>
        {
            "E+00",
            "E+00",
        };

        static List<string> T_Exponent_List_3554 = new List<string>
        {
            "E+00",
        };
        /// <summary>
        /// Exponentの"E+00"から+00の部分を抜き取り、整数値に変換して返します。
        /// </summary>
        public static int GetExponentIntR(EBRangeR r_range)
        {
            // Example: "E-03" loses its first character and becomes "-03", which int.Parse reads
            // as −3; "E+00" gives 0. Every entry must be one letter followed by a signed integer,
            // or int.Parse throws.
            var expStr = R_Exponent_List[(int)r_range];
            expStr = expStr.Remove(0, 1);
            return int.Parse(expStr);
        }

        /// <summary>
        /// Exponentの"E+00"から+00の部分を抜き取り、整数値に変換して返します。
        /// </summary>
        public static int GetExponentIntV(EBRangeV v_range)
        {
            var expStr = V_Exponent_List[(int)v_range];
            expStr = expStr.Remove(0, 1);
            return int.Parse(expStr);
        }

        /// <summary>
        /// Exponentの"E+00"から+00の部分を抜き取り、整数値に変換して返します。
        /// </summary>
        public static int GetExponentIntT()
        {
            var expStr = T_Exponent_List[0];
            expStr = expStr.Remove(0, 1);
            return int.Parse(expStr);
        }

        ///<summary>Exponentのレンジ文字列を返す</summary>
        public static string GetExponentR(EBRangeR r_range)
        {
            // Returns the suffix text itself, which GetFormatValueR appends to the value text.
            return R_Exponent_List[(int)r_range];
        }

        public static string GetExponentV(EBRangeV v_range)
        {
            return V_Exponent_List[(int)v_range];
        }

        public static string GetExponentT()
        {
            return T_Exponent_List[0];
        }

        ///<summary>Exponentのレンジ文字列を返す</summary>
        public static string GetExponentR_3554(EBRangeR_3554 r_range)
        {
            return R_Exponent_List_3554[(int)r_range];
        }

        public static string GetExponentV_3554(EBRangeV_3554 v_range)
        {
            return V_Exponent_List_3554[(int)v_range];
        }

        public static string GetExponentT_3554()
        {
            return T_Exponent_List_3554[0];
        }
        #endregion

        #region ＜温度単位＞

        /// <summary>
        /// Temperature unit texts by EBUnitT ordinal. The `_3554` list below has the letters
        /// without the degree sign.
        /// </summary>
        static List<string> T_Unit_List = new List<string>
        {
            "°C",
            "°F",
        };

        static List<string> T_Unit_List_3554 = new List<string>
        {
            "C",
            "F",
        };

        #endregion

        /// <summary>機器Rで出る値を現実的に表示する
        /// または本当のエラー名称を返す</summary>
        public static bool GetDispValueR(double double_value, string range_r, out string str_disp_value, out string str_unit)
        {
            // Converts a value in ohms to display text for a named range. It fails, leaving both
            // outputs empty, when the range text is unknown or the value is NaN.
            bool ret = false;
            str_disp_value = "";
            str_unit = "";


            EBRangeR enum_range = EBRangeR.mohm_3;

            //範囲指定
            if (!GetRangeR(range_r, out enum_range))
            {
                return ret;
            }

            // NaN is rejected because formatting it would produce the text "NaN" rather than
            // digits.
            if (double.IsNaN(double_value))
            {
                return ret;
            }

            double dValue = 0;
            switch (enum_range)
            {
                case EBRangeR.mohm_3:
                    // Milliohm ranges show the ohm value times 1000 with the range's decimals. For
                    // example, 0.001234 Ω becomes "1.234" in mohm_3, 0.01234 Ω becomes "12.34" in
                    // mohm_30, and 0.1234 Ω becomes "123.4" in mohm_300.
                    dValue = double_value * 1000;
                    // InvariantCulture forces a dot as the decimal separator, so the text parses
                    // again with TryParseDoubleInvariant whatever the machine's culture.
                    str_disp_value = dValue.ToString("F3", CultureInfo.InvariantCulture);
                    break;

                case EBRangeR.mohm_30:
                    dValue = double_value * 1000;
                    str_disp_value = dValue.ToString("F2", CultureInfo.InvariantCulture);
                    break;

                case EBRangeR.mohm_300:
                    dValue = double_value * 1000;
                    str_disp_value = dValue.ToString("F1", CultureInfo.InvariantCulture);
                    break;

                case EBRangeR.ohm_3:
                    dValue = double_value;
                    // The 3 Ω range is already in ohms and is only formatted: 1.2 becomes "1.200".
                    str_disp_value = double_value.ToString("F3", CultureInfo.InvariantCulture);
                    break;

                default:
                    // Reached only for an enum value outside the four listed ranges; both outputs
                    // stay empty.
                    return ret;
            }

            // The unit is set only after a successful format, so on failure callers get an empty
            // unit as well as an empty value.
            str_unit = GetUnitR(enum_range);

            ret = true;

            return ret;
        }


        /// <summary>
        /// Takes the formatted string form, such as "1.234E-03", and produces display text for an
        /// enum range. Empty input and error texts succeed without any parsing.
        /// </summary>
        public static bool GetDispValueR(string strFormattedVal, EBRangeR r_range, out string DispVal, out string Unit)
        {
            bool isSuccessed = false;
            DispVal = "";
            // The unit is filled first, so the early returns keep it. Once the inner GetDispValueR
            // call runs, it overwrites both outputs, leaving them empty if that call fails.
            Unit = GetUnitR(r_range);

            //エラーの場合は文字列ブランクで来る
            if (string.IsNullOrEmpty(strFormattedVal))
            {
                // An error arrives as empty text, so empty input counts as success with an empty
                // display value.
                isSuccessed = true;
                return isSuccessed;
            }

            //不溶判定が入ってきているとき
            if (GetErrStringR(EErrorR.C, r_range) == strFormattedVal
                || GetErrStringR(EErrorR.P, r_range) == strFormattedVal
                || GetErrStringR(EErrorR.CP, r_range) == strFormattedVal
                || GetErrStringR(EErrorR.P_OVER, r_range) == strFormattedVal)
            {
                // Error texts such as "+OVER" are shown unchanged. The C, CP and P texts depend on
                // the range, so the comparison uses the caller's r_range.
                DispVal = strFormattedVal;
                isSuccessed = true;
                return isSuccessed;
            }

            double dValR;
            if (!TryParseDoubleInvariant(strFormattedVal, out dValR))
            {
                return isSuccessed;
            }

            // Converts the enum back to its range text because the double overload takes a name.
            // For example, "1.234E-03" with mohm_3 parses to 0.001234 and displays as "1.234" with
            // unit "mΩ".
            if (!GetDispValueR(dValR, GetRangeR(r_range), out DispVal, out Unit))
            {
                return isSuccessed;
            }


            isSuccessed = true;
            return isSuccessed;
        }

        /// <summary>Ｖの表示値を返す</summary>
        public static bool GetDispValueV(string strFormattedVal, EBRangeV v_range, out string DispVal, out string Unit)
        {
            bool isSuccessed = false;
            DispVal = "";
            // Same steps as the resistance version. Voltages need no scaling, so "1.5E+00" in V_6
            // becomes "1.500" with unit "V".
            Unit = GetUnitV(v_range);

            //エラーの場合は文字列ブランクで来る
            if (string.IsNullOrEmpty(strFormattedVal))
            {
                isSuccessed = true;
                return isSuccessed;
            }

            //不溶判定が入ってきているとき
            if (GetErrStringV(EErrorV.P, v_range) == strFormattedVal
                || GetErrStringV(EErrorV.P_OVER, v_range) == strFormattedVal
                || GetErrStringV(EErrorV.N_OVER, v_range) == strFormattedVal)
            {
                // Voltage error texts pass through unchanged; the P text depends on v_range.
                DispVal = strFormattedVal;
                isSuccessed = true;
                return isSuccessed;
            }

            double dValR;
            if (!TryParseDoubleInvariant(strFormattedVal, out dValR))
            {
                return isSuccessed;
            }

            if (!GetDispValueV(dValR, GetRangeV(v_range), out DispVal, out Unit))
            {
                return isSuccessed;
            }


            isSuccessed = true;
            return isSuccessed;
        }

        /// <summary>Ｔ表示値を返す</summary>
        public static bool GetDispValueT(string strFormattedVal, EBUnitT t_unit, out string DispVal, out string Unit)
        {
            bool isSuccessed = false;
            DispVal = "";
            // The unit comes from the EBUnitT value. The numeric path below passes the enum's
            // integer to the int overload, which accepts only 0 and 1.
            Unit = GetUnitT(t_unit);

            //エラーの場合は文字列ブランクで来る
            if (string.IsNullOrEmpty(strFormattedVal))
            {
                isSuccessed = true;
                return isSuccessed;
            }

            //不溶判定が入ってきているとき
            if (GetErrStringT(EErrorT.NO_SENSOR) == strFormattedVal
                || GetErrStringT(EErrorT.P_OVER) == strFormattedVal
                || GetErrStringT(EErrorT.N_OVER) == strFormattedVal)
            {
                DispVal = strFormattedVal;
                isSuccessed = true;
                return isSuccessed;
            }

            double dValR;
            if (!TryParseDoubleInvariant(strFormattedVal, out dValR))
            {
                return isSuccessed;
            }

            // Casting t_unit to int lets the int overload validate it. A unit value other than 0
            // or 1 makes the call fail and empties both outputs.
            if (!GetDispValueT(dValR, (int)t_unit, out DispVal, out Unit))
            {
                return isSuccessed;
            }


            isSuccessed = true;
            return isSuccessed;
        }

        /// <summary>機器Tで出る値を現実的に表示する</summary>
        public static bool GetDispValueT(double double_value, int int_unit_t, out string str_disp_value, out string str_unit)
        {
            // Formats a temperature already in degrees with one decimal, so 20 becomes "20.0". The
            // int unit must be 0 (°C) or 1 (°F), or the call fails with empty outputs.
            bool ret = false;
            str_disp_value = "";
            str_unit = "";

            EBUnitT enum_unit_t = EBUnitT.degC;

            //単位設定指定
            if (!GetUnitT(int_unit_t, out enum_unit_t))
            {
                return ret;
            }

            // NaN is rejected before formatting, as in the resistance and voltage versions.
            if (double.IsNaN(double_value))
            {
                return ret;
            }

            str_disp_value = double_value.ToString("F1", CultureInfo.InvariantCulture);
            str_unit = GetUnitT(enum_unit_t);

            ret = true;

            return ret;
        }

        /// <summary>表示値を返す</summary>
        public static bool GetDispValueT(string strFormattedVal, out string DispVal)
        {
            // Unit-less variant: it only formats the number, and the caller supplies the unit
            // separately.
            bool isSuccessed = false;
            DispVal = "";


            //エラーの場合は文字列ブランクで来る
            if (string.IsNullOrEmpty(strFormattedVal))
            {
                isSuccessed = true;
                return isSuccessed;
            }

            //不溶判定が入ってきているとき
            //温度の場合は三つ(未設定、OVER(Pn,Nn))
            //それぞれ単位が無い
            if (GetErrStringT(EErrorT.NO_SENSOR) == strFormattedVal
                || GetErrStringT(EErrorT.P_OVER) == strFormattedVal
                || GetErrStringT(EErrorT.N_OVER) == strFormattedVal)
            {
                DispVal = strFormattedVal;
                isSuccessed = true;
                return isSuccessed;
            }

            double dValT;
            if (!TryParseDoubleInvariant(strFormattedVal, out dValT))
            {
                return isSuccessed;
            }


            // Rounds to one decimal, so "23.46" becomes "23.5"; negative temperatures keep their
            // sign.
            DispVal = dValT.ToString("F1", CultureInfo.InvariantCulture);

            isSuccessed = true;
            return isSuccessed;
        }


        /// <summary>
        /// Parses a formatted resistance string to its numeric value, in ohms for the "E-03" texts.
        /// Every failure gives 0.0 rather than NaN, unlike GetDoubleDispValueR: an absent value,
        /// empty text, an error text or unparseable text.
        /// </summary>
        public static double GetDoubleValueR(string str_r, EBRangeR range_r, bool exist = true)
        {
            double double_r = 0.0;

            // When exist is false, the method returns 0.0 before the text is examined.
            if (!exist)
            {
                return double_r;
            }

            //不正条件
            if (string.IsNullOrEmpty(str_r) == true)
            {
                return double_r;
            }

            //範囲エラー
            if (GetErrStringR(EErrorR.C, range_r) == str_r)
            {
                // Error texts are compared using range_r because the C, CP and P texts differ per
                // range. A "+OVER" reading returns 0.0 as well.
                return double_r;
            }

            if (GetErrStringR(EErrorR.P, range_r) == str_r)
            {
                return double_r;
            }

            if (GetErrStringR(EErrorR.CP, range_r) == str_r)
            {
                return double_r;
            }

            if (GetErrStringR(EErrorR.P_OVER, range_r) == str_r)
            {
                return double_r;
            }


            // On a parse failure TryParseDoubleInvariant has already set double_r to 0.0, so both
            // branches return the same value.
            if (!TryParseDoubleInvariant(str_r, out double_r))
            {
                return double_r;
            }

            return double_r;
        }

        /// <summary>機器Vで出る値を現実的に表示する</summary>
        public static bool GetDispValueV(double double_value, string range_v, out string str_disp_value, out string str_unit)
        {
            // Voltage values are formatted without scaling, using the range's decimals: 1.5
            // becomes "1.500" in V_6 and "1.50" in V_60. Negative values keep their sign here.
            bool ret = false;
            str_disp_value = "";
            str_unit = "";


            EBRangeV enum_range = EBRangeV.V_6;

            //範囲指定
            if (!GetRangeV(range_v, out enum_range))
            {
                return ret;
            }

            if (double.IsNaN(double_value))
            {
                return ret;
            }

            switch (enum_range)
            {
                case EBRangeV.V_6:
                    str_disp_value = double_value.ToString("F3", CultureInfo.InvariantCulture);
                    break;

                case EBRangeV.V_60:
                    str_disp_value = double_value.ToString("F2", CultureInfo.InvariantCulture);
                    break;

                default:
                    // Reached only for an EBRangeV value other than V_6 and V_60; both outputs
                    // stay empty.
                    return ret;
            }

            str_unit = GetUnitV(enum_range);

            ret = true;

            return ret;
        }

        /// <summary>
        /// Same parsing as GetDoubleValueR, but the result is made non-negative before it is
        /// returned.
        /// </summary>
        public static double GetDoubleValueV(string str_v, EBRangeV range_v, bool exist = true)
        {
            double double_v = 0.0;

            if (!exist)
            {
                return double_v;
            }

            //不正条件
            if (string.IsNullOrEmpty(str_v) == true)
            {
                return double_v;
            }

            //範囲エラー
            if (GetErrStringV(EErrorV.P, range_v) == str_v)
            {
                return double_v;
            }

            if (GetErrStringV(EErrorV.P_OVER, range_v) == str_v)
            {
                return double_v;
            }

            if (GetErrStringV(EErrorV.N_OVER, range_v) == str_v)
            {
                return double_v;
            }


            if (!TryParseDoubleInvariant(str_v, out double_v))
            {
                return double_v;
            }

            //マイナス値の場合は、プラスに反転させる
            if (double_v < 0)
            {
                // Negatives are mirrored: "-1.5E+00" returns 1.5, so callers receive a magnitude
                // without its sign.
                double_v *= -1;
            }

            return double_v;
        }

        /// <summary>
        /// Returns NaN when judge_on is false, so a disabled threshold differs from a zero
        /// threshold. Otherwise it delegates with mohm_3, so the mohm_3 error texts are the ones
        /// matched.
        /// </summary>
        public static double GetDoubleValueThR(string str_r, bool exist, bool judge_on)
        {
            double double_thr = double.NaN;

            if (!judge_on)
            {
                return double_thr;
            }

            double_thr = GetDoubleValueR(str_r, EBRangeR.mohm_3, exist);

            return double_thr;
        }

        /// <summary>
        /// Voltage counterpart of GetDoubleValueThR. It matches the V_6 error texts and returns a
        /// non-negative value, or NaN when judging is off.
        /// </summary>
        public static double GetDoubleValueThV(string str_v, bool exist, bool judge_on)
        {
            double double_thv = double.NaN;

            if (!judge_on)
            {
                return double_thv;
            }

            double_thv = GetDoubleValueV(str_v, EBRangeV.V_6, exist);

            return double_thv;
        }




        /// <summary>
        /// Temperature parse: absent, empty, error or unparseable text gives 0.0. Negative
        /// temperatures keep their sign, unlike voltages.
        /// </summary>
        public static double GetDoubleValueT(string str_t, bool exist = true)
        {
            double double_t = 0.0;

            if (!exist)
            {
                return double_t;
            }

            //不正条件
            if (string.IsNullOrEmpty(str_t) == true)
            {
                return double_t;
            }

            //範囲エラー
            if (GetErrStringT(EErrorT.NO_SENSOR) == str_t)
            {
                return double_t;
            }

            if (GetErrStringT(EErrorT.P_OVER) == str_t)
            {
                return double_t;
            }

            if (GetErrStringT(EErrorT.N_OVER) == str_t)
            {
                return double_t;
            }


            if (!TryParseDoubleInvariant(str_t, out double_t))
            {
                return double_t;
            }

            return double_t;
        }

        /// <summary>
        /// Display-scale counterpart of GetDoubleValueR. Failure gives NaN, and success returns the
        /// number as shown: "1.234E-03" with mohm_3 gives 1.234 (milliohms) rather than 0.001234.
        /// </summary>
        public static double GetDoubleDispValueR(string str_r, EBRangeR range_r, bool exist = true)
        {
            double double_disp_r = double.NaN;
            string str_disp_r = "";
            string str_unit = "";
            if (!exist)
            {
                return double_disp_r;
            }

            //不正条件
            if (string.IsNullOrEmpty(str_r) == true)
            {
                return double_disp_r;
            }

            //範囲エラー
            if (GetErrStringR(EErrorR.C, range_r) == str_r)
            {
                return double_disp_r;
            }

            if (GetErrStringR(EErrorR.P, range_r) == str_r)
            {
                return double_disp_r;
            }

            if (GetErrStringR(EErrorR.CP, range_r) == str_r)
            {
                return double_disp_r;
            }

            if (GetErrStringR(EErrorR.P_OVER, range_r) == str_r)
            {
                return double_disp_r;
            }


            // Goes through GetDispValueR to get the display text and then parses that text. The
            // result therefore carries the range's display rounding, for example three decimals
            // for mohm_3.
            if (!GetDispValueR(str_r, range_r, out str_disp_r, out str_unit))
            {
                return double_disp_r;
            }

            // On a parse failure TryParseDoubleInvariant sets double_disp_r to 0.0, so this path
            // returns 0.0, not NaN.
            if (!TryParseDoubleInvariant(str_disp_r, out double_disp_r))
            {
                return double_disp_r;
            }

            return double_disp_r;
        }

        /// <summary>
        /// Voltage display value as a non-negative number; absent, empty or error input gives NaN.
        /// </summary>
        public static double GetDoubleDispValueV(string str_v, EBRangeV range_v, bool exist = true)
        {
            double double_disp_v = double.NaN;
            string str_disp_v = "";
            string str_unit = "";
            if (!exist)
            {
                return double_disp_v;
            }

            //不正条件
            if (string.IsNullOrEmpty(str_v) == true)
            {
                return double_disp_v;
            }

            //範囲エラー
            if (GetErrStringV(EErrorV.P, range_v) == str_v)
            {
                return double_disp_v;
            }

            if (GetErrStringV(EErrorV.P_OVER, range_v) == str_v)
            {
                return double_disp_v;
            }

            if (GetErrStringV(EErrorV.N_OVER, range_v) == str_v)
            {
                return double_disp_v;
            }


            if (!GetDispValueV(str_v, range_v, out str_disp_v, out str_unit))
            {
                return double_disp_v;
            }

            if (!TryParseDoubleInvariant(str_disp_v, out double_disp_v))
            {
                return double_disp_v;
            }

            //マイナス値の場合は、プラスに反転させる
            if (double_disp_v < 0)
            {
                // Mirrors negatives, so "-1.5E+00" yields 1.5.
                double_disp_v *= -1;
            }

            return double_disp_v;
        }

        /// <summary>
        /// Returns NaN when judging is off; otherwise the resistance display value for the given
        /// range.
        /// </summary>
        public static double GetDoubleDispValueThR(string str_r, EBRangeR range_r, bool exist, bool judge_on)
        {
            double double_disp_thr = double.NaN;

            if (!judge_on)
            {
                return double_disp_thr;
            }

            double_disp_thr = GetDoubleDispValueR(str_r, range_r, exist);

            return double_disp_thr;
        }

        /// <summary>
        /// Returns NaN when judging is off; otherwise the non-negative voltage display value for
        /// the given range.
        /// </summary>
        public static double GetDoubleDispValueThV(string str_v, EBRangeV range_v, bool exist, bool judge_on)
        {
            double double_disp_thv = double.NaN;

            if (!judge_on)
            {
                return double_disp_thv;
            }

            double_disp_thv = GetDoubleDispValueV(str_v, range_v, exist);

            return double_disp_thv;
        }

        /// <summary>
        /// Temperature needs no display scaling, so the text is parsed directly. Absent, empty or
        /// error text gives NaN.
        /// </summary>
        public static double GetDoubleDispValueT(string str_t, bool exist = true)
        {
            double double_disp_t = double.NaN;

            if (!exist)
            {
                return double_disp_t;
            }

            //不正条件
            if (string.IsNullOrEmpty(str_t) == true)
            {
                return double_disp_t;
            }

            //範囲エラー
            if (GetErrStringT(EErrorT.NO_SENSOR) == str_t)
            {
                return double_disp_t;
            }

            if (GetErrStringT(EErrorT.P_OVER) == str_t)
            {
                return double_disp_t;
            }

            if (GetErrStringT(EErrorT.N_OVER) == str_t)
            {
                return double_disp_t;
            }


            if (!TryParseDoubleInvariant(str_t, out double_disp_t))
            {
                // A parse failure returns the 0.0 set by TryParseDoubleInvariant, not NaN.
                return double_disp_t;
            }

            return double_disp_t;
        }


        /// <summary>前のままだと０も"--.--"になってしまうので</summary>
        public static string GetFormatValueR(double dDispValR, EBRangeR r_range)
        {
            //実データは整数で送られてくるのでfloatにしてまた戻す
            //文字列にして、小数点演算で.{xx}指数を返す

            int nDigit = GetDigitR(r_range);
            // The value text comes from CommonUtility.StringAdjustDown with the range's decimal
            // count, and the range exponent is appended. For mohm_3, a value text of "1.234"
            // becomes "1.234E-03", which parses back to ohms.
            string str_value = CommonUtility.StringAdjustDown(dDispValR, nDigit);
            string str_exp = GetExponentR(r_range);

            return string.Format("{0}{1}", str_value, str_exp);
        }

        public static string GetFormatValueV(double dDispValV, EBRangeV v_range)
        {
            //実データは整数で送られてくるのでfloatにしてまた戻す
            //文字列にして、小数点演算で.{xx}指数を返す

            int nDigit = GetDigitV(v_range);
            // Voltage gets "E+00", so a value text of "1.500" becomes "1.500E+00".
            string str_value = CommonUtility.StringAdjustDown(dDispValV, nDigit);
            string str_exp = GetExponentV(v_range);

            return string.Format("{0}{1}", str_value, str_exp);
        }
   

        //Tはレンジが一つ
        /// <summary>指定桁数の表示形式に変換してください</summary>
        public static string GetFormatValueT(double dDispValT)
        {
            //実データは整数で送られてくるのでfloatにしてまた戻す
            //文字列にして、小数点演算で.{xx}指数を返す

            int nDigit = GetDigitT();
            // Temperature always uses the single digit count and the "E+00" suffix.
            string str_value = CommonUtility.StringAdjustDown(dDispValT, nDigit);
            string str_exp = GetExponentT();

            return string.Format("{0}{1}", str_value, str_exp);
        }

        /// <summary>機器Rで出る値を現実的に表示する
        /// または本当のエラー名称を返す</summary>
        public static string GetFormatValueR_3554(double dDispValR, EBRangeR_3554 r_range)
        {
            //実データは整数で送られてくるのでfloatにしてまた戻す
            //文字列にして、小数点演算で.{xx}指数を返す

            int nDigit = GetDigitR_3554(r_range);
            // Same composition from the `_3554` digit and exponent tables.
            string str_value = CommonUtility.StringAdjustDown(dDispValR, nDigit);
            string str_exp = GetExponentR_3554(r_range);

            return string.Format("{0}{1}", str_value, str_exp);
        }

        public static string GetFormatValueV_3554(double dDispValV, EBRangeV_3554 v_range)
        {
            //実データは整数で送られてくるのでfloatにしてまた戻す
            //文字列にして、小数点演算で.{xx}指数を返す

            int nDigit = GetDigitV_3554(v_range);
            // `_3554` voltage: value text plus "E+00".
            string str_value = CommonUtility.StringAdjustDown(dDispValV, nDigit);
            string str_exp = GetExponentV_3554(v_range);

            return string.Format("{0}{1}", str_value, str_exp);
        }

        /// <summary>機器Tで出る値を現実的に表示する
        /// または本当のエラー名称を返す</summary>
        public static string GetFormatValueT_3554(double dDispValT)
        {
            //実データは整数で送られてくるのでfloatにしてまた戻す
            //文字列にして、小数点演算で.{xx}指数を返す

            int nDigit = GetDigitT_3554();
            // `_3554` temperature: one decimal plus "E+00".
            string str_value = CommonUtility.StringAdjustDown(dDispValT, nDigit);
            string str_exp = GetExponentT_3554();

            return string.Format("{0}{1}", str_value, str_exp);
        }
        #endregion

        /// <summary>機器温度単位を返す</summary>
        public static bool GetUnitT(string str_int_t_unit, out EBUnitT enum_t_unit)
        {
            bool ret = false;
            enum_t_unit = EBUnitT.degC;


            int int_t_unit;
            // int.TryParse uses the current culture and rejects null, empty and non-integer text.
            // In those cases the method returns false with degC.
            if (!int.TryParse(str_int_t_unit, out int_t_unit))
            {
                return ret;
            }

            if (!GetUnitT(int_t_unit, out enum_t_unit))
            {
                return ret;
            }


            ret = true;

            return ret;
        }



        /// <summary>機器温度単位を返す</summary>
        public static bool GetUnitT(int int_t_unit, out EBUnitT enum_t_unit)
        {
            bool ret = false;
            enum_t_unit = EBUnitT.degC;


            // Only 0 (degC) and 1 (degF) are accepted; any other number returns false with degC
            // left in the output.
            if (int_t_unit == 0)
            {
                enum_t_unit = EBUnitT.degC;
                ret = true;
            }
            else if (1 == int_t_unit)
            {
                enum_t_unit = EBUnitT.degF;
                ret = true;
            }
            else
            {
                ret = false;
            }


            return ret;
        }

        public static string GetUnitT(EBUnitT t_unit)
        {
            // Indexes T_Unit_List by ordinal: degC gives "°C" and degF gives "°F".
            return T_Unit_List[(int)t_unit];
        }

        /// <summary>機器温度単位を返す</summary>
        public static string GetUnitT_3554(EBUnitT_3554 t_unit)
        {
            // Indexes the `_3554` unit list: "C" or "F", without a degree sign.
            return T_Unit_List_3554[(int)t_unit];
        }

        #region ＜単位記号＞
        /// <summary>装置単位から登録に使われている列挙を返す</summary>
        public static bool GetUnitKeySys(string unitValue, out EMemUnit unitKey)
        {
            // Turns a single letter into an EMemUnit by its position in Mem_Unit_Sys_List. For
            // example, "b" matches the pattern, becomes "B" and yields the enum with value 1.
            // Letters not in the pattern, such as I, K, M or O, and text longer than one character
            // return false with A.
            bool result = false;
            unitKey = EMemUnit.A;

            //小文字も入力可能のためケース合わせ
            if (Regex.IsMatch(unitValue, "^[ABCDEFGHJLNP]$", RegexOptions.IgnoreCase))
            {
                // Upper-casing is needed because the list holds capitals while the pattern ignores
                // case.
                unitValue = unitValue.ToUpperInvariant();
                // Every letter the pattern accepts is in the list, so once the pattern matches,
                // this check and the search below both succeed.
                if (Mem_Unit_Sys_List.Contains(unitValue))
                {
                    int intUnit = 0;
                    for (int i = 0; i < Mem_Unit_Sys_List.Count; i++)
                    {
                        if (unitValue == Mem_Unit_Sys_List[i])
                        {
                            intUnit = i;
                            result = true;
                            break;
                        }
                    }
                    // The list index becomes the enum value, so position 0 maps to value 0 and
                    // position 11 to value 11.
                    unitKey = (EMemUnit)intUnit;

                }

            }


            return result;
        }

        /// <summary>
        /// Display forms of the twelve units, a count equal to Unit_Count. Three are lower case (b,
        /// d and n) and the rest match Mem_Unit_Sys_List.
        /// </summary>
        static List<string> Mem_Unit_Disp_List = new List<string>
        {
               "A",
               "b",
               "C",
               "d",
               "E",
               "F",
               "G",
               "H",
               "J",
               "L",
               "n",
               "P",
        };

        /// <summary>機器内表示されている登録単位の一覧</summary>
        public static List<string> MEM_UNIT_SYS_LIST
        {
            // Returns Mem_Unit_Disp_List, the mixed-case display forms, not the upper-case
            // Mem_Unit_Sys_List.
            get { return Mem_Unit_Disp_List; }
        }

        /// <summary>機器内表示されている登録単位の一覧</summary>
        static List<string> Mem_Unit_Sys_List = new List<string>
        {
            "A",
            "B",
            "C",
            "D",
            "E",
            "F",
            "G",
            "H",
            "J",
            "L",
            "N",
            "P",
        };

        public static string GetUnitNameDisp(EMemUnit unit)
        {
            // Display form by ordinal: value 1 gives "b".
            return Mem_Unit_Disp_List[(int)unit];
        }

        public static string GetUnitNameSys(EMemUnit unit)
        {
            // Upper-case form by ordinal, the form GetUnitKeySys parses: value 1 gives "B".
            return Mem_Unit_Sys_List[(int)unit];
        }
        #endregion

        /// <summary>機器内表示されている測定周期方式の一覧</summary>
        static List<string> Freq_Shift_String_List = new List<string>
        {
            "OFF",
            "+50Hz",
            "-50Hz",
        };

        #region ＜測定周期方式文字列＞
        public static string GetFreqShiftString(EFreqShift f_shift)
        {
            // Indexed by EFreqShift ordinal: position 0 is "OFF", 1 is "+50Hz" and 2 is "-50Hz".
            return Freq_Shift_String_List[(int)f_shift];
        }
        #endregion

        #region ＜機能文字列＞
        /// <summary>機器ですでに使われている文字列</summary>
        static List<string> Battery_Support_Contents_List = new List<string>
        {
            "battery",
        };

        /// <summary>文字列の対応する機能区分を返す</summary>
        public static bool GetSupportContent(string str_type, out EBSupport enum_type)
        {
            // Only the exact text "battery" succeeds, compared case-sensitively through the
            // enum-to-text overload. Anything else, null included, returns false with Battery in
            // the output.
            bool ret = false;
            enum_type = EBSupport.Battery;

            if (str_type == GetSupportContent(EBSupport.Battery))
            {
                enum_type = EBSupport.Battery;
            }
            else
            {
                return ret;
            }

            ret = true;

            return ret;
        }

        /// <summary>機能文字列を返す</summary>
        public static string GetSupportContent(EBSupport enum_type)
        {
            // Battery_Support_Contents_List has one entry, so only an EBSupport whose value is 0
            // can be looked up.
            return Battery_Support_Contents_List[(int)enum_type];
        }

        #endregion

        /// <summary>装置の固有情報から、各パラメータを抜き出す</summary>
        public static bool GetInstrumentFromIdn(string string_idn,
            out string maker, out string model, out string serial, out string version)
        {
            // Splits an identification reply on commas into maker, model, serial and version.
            // Exactly four fields are required: "a,b,c,d" succeeds, while "a,b,c" or "a,b,c,d,e"
            // return false with all outputs empty.
            bool ret = false;
            maker = "";
            model = "";
            serial = "";
            version = "";

            if (string.IsNullOrEmpty(string_idn))
                return ret;

            // Fields are not trimmed, so spaces after commas remain in the outputs. A comma inside
            // a field adds a field and fails the count check.
            var string_split = string_idn.Split(',');

            if (string_split == null)
                return ret;
            //4パラメータ出ない時は不正
            if (4 != string_split.Count())
                return ret;

            // Empty fields are allowed: "a,,c,d" succeeds with an empty model.
            maker = string_split[0] != null ? string_split[0] : "";
            model = string_split[1] != null ? string_split[1] : "";
            serial = string_split[2] != null ? string_split[2] : "";
            version = string_split[3] != null ? string_split[3] : "";

            ret = true;

            return ret;
        }

        /// <summary>int値からＲの値に変換する</summary>
        public static bool GetValueR(int int_r, EBRangeR r_range, out double double_r)
        {
            // Returns true for a reading in 0–31000, scaled by the range's decimals, or for a
            // listed error code, returned as the code itself in double form. Any other integer,
            // negatives included, returns false with 0.0.
            bool ret = true;
            double_r = 0.0;


            //有効範囲
            if ((int_r >= 0) && (int_r <= 31000))
            {
                //数値変換
                double dDigit = Math.Pow(10, GetDigitR(r_range));
                // Example: 1234 in mohm_30 (2 decimals) gives 12.34. The result is on the display
                // scale, not in ohms.
                double_r = (int_r) / dDigit;
            }
            else
            {
                //オーバー程度
                if (GetErrIntR(EErrorR.C) == int_r)
                {
                    // The output is the sentinel itself, so callers must compare it with
                    // GetErrDoubleR rather than treat it as a resistance.
                    double_r = GetErrDoubleR(EErrorR.C);
                }
                else if (GetErrIntR(EErrorR.CP) == int_r)
                {
                    double_r = GetErrDoubleR(EErrorR.CP);
                }
                else if (GetErrIntR(EErrorR.P) == int_r)
                {
                    double_r = GetErrDoubleR(EErrorR.P);
                }
                else if (GetErrIntR(EErrorR.P_OVER) == int_r)
                {
                    double_r = GetErrDoubleR(EErrorR.P_OVER);
                }
                else
                {
                    ret = false;
                }
            }


            return ret;
        }

        /// <summary>int値からＲの値に変換する</summary>
        public static bool GetValueR(int int_r, EBRangeR_3554 r_range, out double double_r)
        {
            bool ret = true;
            double_r = 0.0;


            //有効範囲
            if ((int_r >= 0) && (int_r <= 3100))
            {
                //数値変換
                double dDigit = Math.Pow(10, GetDigitR_3554(r_range));
                // Example: 3100 in mohm_3 gives 3.1, the display maximum in R_Maxmin_Disp_3mohm.
                double_r = (int_r) / dDigit;
            }
            else
            {
                //オーバー程度
                if (GetErrIntR(EErrorR_3554.C) == int_r)
                {
                    double_r = GetErrDoubleR(EErrorR_3554.C);
                }
                else if (GetErrIntR(EErrorR_3554.CP) == int_r)
                {
                    double_r = GetErrDoubleR(EErrorR_3554.CP);
                }
                else if (GetErrIntR(EErrorR_3554.P) == int_r)
                {
                    double_r = GetErrDoubleR(EErrorR_3554.P);
                }
                else if (GetErrIntR(EErrorR_3554.P_OVER) == int_r)
                {
                    double_r = GetErrDoubleR(EErrorR_3554.P_OVER);
                }
                else
                {
                    ret = false;
                }
            }


            return ret;
        }

        /// <summary>送信するＲ値をint型に変換する</summary>
        /// <remarks>小数は四捨五入せずに切り捨てる</remarks>
        public static bool GetIntValueR(EBRangeR r_range, string str_r, out int int_r)
        {
            // Converts a resistance in ohms to the integer sent to the instrument. Milliohm ranges
            // multiply by 1000 and then by 10 to their decimals, and ohm_3 multiplies by 1000. So
            // 0.001234 Ω in mohm_3, 0.01234 Ω in mohm_30 and 1.234 Ω in ohm_3 all become 1234. The
            // method returns true even when the text does not parse, leaving int_r at 0.
            bool ret = false;
            int_r = 0;

            double dValR = 0.0;
            if (TryParseDoubleInvariant(str_r, out dValR))
            {
                if (r_range == EBRangeR.mohm_3)
                {
                    // The cast truncates toward zero, so fractions beyond the range's resolution
                    // are dropped rather than rounded: 0.0012349 Ω becomes 1234.
                    int_r = (int)(dValR * 1000 * 1000);
                }
                else if (EBRangeR.mohm_30 == r_range)
                {
                    int_r = (int)(dValR * 1000 * 100);
                }
                else if (EBRangeR.mohm_300 == r_range)
                {
                    int_r = (int)(dValR * 1000 * 10);
                }
                else if (EBRangeR.ohm_3 == r_range)
                {
                    int_r = (int)(dValR * 1000);
                }
                else
                {
                    int_r = 0;
                }
            }

            ret = true;

            return ret;
        }

        /// <summary>int値からＶの値に変換する</summary>
        public static bool GetValueV(int int_v, EBRangeV v_range, string str_version, out double double_v)
        {
            // Raw voltages carry an offset, so subtracting it yields negatives. The valid span and
            // offset depend on the version text: exactly "V9.00" uses 0–32000 with offset 16000,
            // and any other text, null included, uses 0–20000 with offset 10000.
            bool ret = true;
            double_v = 0.0;

            int maxRange;
            if (str_version == "V9.00")
                maxRange = 32000; 
            else
                maxRange = 20000;

            //有効範囲
            if ((int_v >= 0) && (int_v <= maxRange))
            {
                //数値変換
                double dDigit = Math.Pow(10, GetDigitV(v_range));
                // Example with V_6 (3 decimals): under "V9.00", raw 17500 gives (17500 − 16000) /
                // 1000 = 1.5. Under another version, raw 8500 gives (8500 − 10000) / 1000 = −1.5.
                double_v = (int_v - (str_version == "V9.00" ? 16000 : 10000)) / dDigit;
            }
            else
            {
                //オーバー程度
                if (GetErrIntV(EErrorV.P) == int_v)
                {
                    double_v = GetErrDoubleV(EErrorV.P);
                }
                else if (GetErrIntV(EErrorV.P_OVER) == int_v)
                {
                    double_v = GetErrDoubleV(EErrorV.P_OVER);
                }
                else if (GetErrIntV(EErrorV.N_OVER) == int_v)
                {
                    double_v = GetErrDoubleV(EErrorV.N_OVER);
                }
                else
                {
                    ret = false;
                }
            }


            return ret;
        }

        /// <summary>int値からＶの値に変換する</summary>
        public static bool GetValueV(int int_v, EBRangeV_3554 v_range, out double double_v)
        {
            bool ret = true;
            double_v = 0.0;


            //有効範囲
            if ((int_v >= 0) && (int_v <= 12000))
            {
                //数値変換
                double dDigit = Math.Pow(10, GetDigitV_3554(v_range));
                // `_3554` uses a fixed span of 0–12000 and an offset of 6000. In V_6, raw 7500
                // gives 1.5, raw 0 gives −6.0 and raw 12000 gives 6.0, the V_6 display limits.
                double_v = (int_v - 6000) / dDigit;
            }
            else
            {
                //オーバー程度
                if (GetErrIntV(EErrorV_3554.P) == int_v)
                {
                    double_v = GetErrDoubleV(EErrorV_3554.P);
                }
                else if (GetErrIntV(EErrorV_3554.P_OVER) == int_v)
                {
                    double_v = GetErrDoubleV(EErrorV_3554.P_OVER);
                }
                else if (GetErrIntV(EErrorV_3554.N_OVER) == int_v)
                {
                    double_v = GetErrDoubleV(EErrorV_3554.N_OVER);
                }
                else
                {
                    ret = false;
                }
            }


            return ret;
        }

        /// <summary>int値からＶの値に変換する</summary>
        public static bool GetValueThV(int int_th_v, EBRangeV v_range, string str_version, out double double_v)
        {
            // Threshold voltages have no offset. Values from 0 to the version's limit (16000 for
            // "V9.00", 10000 otherwise) are divided by 10 to the decimals. Values from −1000 to −1
            // are negated first. Anything else returns false.
            bool ret = true;
            double_v = 0.0;

            int maxRange;
            if (str_version == "V9.00")
                maxRange = 16000;
            else
                maxRange = 10000;

            //0より大きい　指定された値
            if ((int_th_v >= 0) && (int_th_v <= maxRange))
            {
                //数値変換
                double dDigit = Math.Pow(10, GetDigitV(v_range));
                double_v = (int_th_v) / dDigit;
            }
            //標準-1000しかないので問題ない
            else if ((int_th_v >= -1000) && (int_th_v < 0))
            {
                //数値変換
                double dDigit = Math.Pow(10, GetDigitV(v_range));
                // Example: raw −500 in V_6 gives 500 / 1000 = 0.5, so a negative raw threshold
                // reads as a positive voltage.
                double_v = -1 * (int_th_v) / dDigit;
            }
            else
            {
                ret = false;
            }


            return ret;
        }

        /// <summary>int値からＶの値に変換する</summary>
        public static bool GetValueThV(int int_th_v, EBRangeV_3554 v_range, out double double_v)
        {
            bool ret = true;
            double_v = 0.0;


            //0より大きい　指定された値
            if ((int_th_v >= 0) && (int_th_v <= 6000))
            {
                //数値変換
                double dDigit = Math.Pow(10, GetDigitV_3554(v_range));
                // The `_3554` variant accepts 0–6000, so raw 6000 in V_6 gives 6.0, the ThV
                // display maximum.
                double_v = (int_th_v) / dDigit;
            }
            //標準-1000しかないので問題ない
            else if ((int_th_v >= -1000) && (int_th_v < 0))
            {
                //数値変換
                double dDigit = Math.Pow(10, GetDigitV_3554(v_range));
                double_v = -1 * (int_th_v) / dDigit;
            }
            else
            {
                ret = false;
            }


            return ret;
        }

        /// <summary>送信するＶ値をint型に変換する</summary>
        /// <remarks>小数は四捨五入せずに切り捨てる</remarks>
        public static bool GetIntValueThV(EBRangeV v_range, string str_th_v, out int int_th_v)
        {
            // Converts a threshold voltage text to the integer sent. V_6 multiplies by 1000 and
            // V_60 by 100 before truncation, so "1.5" and "15" both become 1500. The method
            // returns true even when parsing fails, with int_th_v left at 0.
            bool ret = false;
            int_th_v = 0;

            double dValV = 0.0;
            if (TryParseDoubleInvariant(str_th_v, out dValV))
            {
                if (v_range == EBRangeV.V_6)
                {
                    int_th_v = (int)(dValV * 1000);
                }
                else if (EBRangeV.V_60 == v_range)
                {
                    int_th_v = (int)(dValV * 100);
                }
                else
                {
                    int_th_v = 0;
                }
            }

            ret = true;

            return ret;
        }

        /// <summary>int値からＴの値に変換する</summary>
        public static bool GetValueT(int int_t, EBUnitT unit_t, out double double_t)
        {
            bool ret = true;
            double_t = 0.0;

            // The valid raw span is 0–1400, which is −10 to 60 °C. Listed codes outside it return
            // the code itself. If unit_t is neither degC nor degF, a valid raw value still returns
            // true with 0.0.
            if ((int_t >= 0) && (int_t <= 1400))
            {
                if (unit_t == EBUnitT.degC)
                {
                    // Example: raw 700 gives 25.0 °C, or 77.0 °F through GetDegF_T.
                    double_t = GetDegC_T(int_t);
                }
                else if (EBUnitT.degF == unit_t)
                {
                    double_t = GetDegF_T(int_t);
                }
            }
            else
            {
                if (GetErrIntT(EErrorT.NO_SENSOR) == int_t)
                {
                    double_t = GetErrDoubleT(EErrorT.NO_SENSOR);
                }
                else if (GetErrIntT(EErrorT.P_OVER) == int_t)
                {
                    double_t = GetErrDoubleT(EErrorT.P_OVER);
                }
                else if (GetErrIntT(EErrorT.N_OVER) == int_t)
                {
                    double_t = GetErrDoubleT(EErrorT.N_OVER);
                }
                else
                {
                    ret = false;
                }
            }


            return ret;
        }

        /// <summary>int値からＴの値に変換する</summary>
        public static bool GetValueT_3554(int int_t, EBUnitT_3554 unit_t, out double double_t)
        {
            bool ret = true;
            double_t = 0.0;

            // The `_3554` span is 0–700; raw 350 gives 25.0 °C, or 77.0 °F.
            if ((int_t >= 0) && (int_t <= 700))
            {
                if (unit_t == EBUnitT_3554.degC)
                {
                    double_t = GetDegC_T_3554(int_t);
                }
                else if (EBUnitT_3554.degF == unit_t)
                {
                    double_t = GetDegF_T_3554(int_t);
                }
            }
            else
            {
                if (GetErrIntT(EErrorT_3554.NO_SENSOR) == int_t)
                {
                    double_t = GetErrDoubleT(EErrorT_3554.NO_SENSOR);
                }
                else if (GetErrIntT(EErrorT_3554.P_OVER) == int_t)
                {
                    double_t = GetErrDoubleT(EErrorT_3554.P_OVER);
                }
                else if (GetErrIntT(EErrorT_3554.N_OVER) == int_t)
                {
                    double_t = GetErrDoubleT(EErrorT_3554.N_OVER);
                }
                else
                {
                    ret = false;
                }
            }


            return ret;
        }



        /// <summary>int値からＲの値に変換する</summary>
        public static bool GetValueR(int int_r, EBRangeR r_range, out string string_r)
        {
            // String counterpart of the double overload. Valid readings are scaled the same way
            // and passed to GetFormatValueR, which appends the range exponent. Listed codes give
            // the range's error text, such as "+OVER" for P_OVER. Other values return false with
            // "".
            bool ret = true;
            double double_r = 0;
            string_r = "";


            if ((int_r >= 0) && (int_r <= 31000))
            {
                //数値変換
                double dDigit = Math.Pow(10, GetDigitR(r_range));
                double_r = (int_r) / dDigit;
                string_r = GetFormatValueR(double_r, r_range);
            }
            else
            {
                //オーバー程度
                if (GetErrIntR(EErrorR.C) == int_r)
                {
                    string_r = GetErrStringR(EErrorR.C, r_range);
                }
                else if (GetErrIntR(EErrorR.CP) == int_r)
                {
                    string_r = GetErrStringR(EErrorR.CP, r_range);
                }
                else if (GetErrIntR(EErrorR.P) == int_r)
                {
                    string_r = GetErrStringR(EErrorR.P, r_range);
                }
                else if (GetErrIntR(EErrorR.P_OVER) == int_r)
                {
                    string_r = GetErrStringR(EErrorR.P_OVER, r_range);
                }
                else
                {
                    ret = false;
                }
            }


            return ret;
        }

        /// <summary>int値からＲの値に変換する</summary>
        public static bool GetValueR(int int_r, EBRangeR_3554 r_range, out string string_r)
        {
            // `_3554` variant: span 0–3100, `_3554` digits and exponents, and `_3554` error texts.
            bool ret = true;
            double double_r = 0;
            string_r = "";


            if ((int_r >= 0) && (int_r <= 3100))
            {
                //数値変換
                double dDigit = Math.Pow(10, GetDigitR_3554(r_range));
                double_r = (int_r) / dDigit;
                string_r = GetFormatValueR_3554(double_r, r_range);
            }
            else
            {
                //オーバー程度
                if (GetErrIntR(EErrorR_3554.C) == int_r)
                {
                    string_r = GetErrStringR_3554(EErrorR_3554.C, r_range);
                }
                else if (GetErrIntR(EErrorR_3554.CP) == int_r)
                {
                    string_r = GetErrStringR_3554(EErrorR_3554.CP, r_range);
                }
                else if (GetErrIntR(EErrorR_3554.P) == int_r)
                {
                    string_r = GetErrStringR_3554(EErrorR_3554.P, r_range);
                }
                else if (GetErrIntR(EErrorR_3554.P_OVER) == int_r)
                {
                    string_r = GetErrStringR_3554(EErrorR_3554.P_OVER, r_range);
                }
                else
                {
                    ret = false;
                }
            }


            return ret;
        }

        /// <summary>int値からＶの値に変換する</summary>
        public static bool GetValueV(int int_v, EBRangeV v_range, string str_version, out string string_v)
        {
            bool ret = true;

            double double_v = 0;
            string_v = "";

            int maxRange;
            int minRange;
            // minRange holds the offset, not a lower bound. Under "V9.00" a raw 16000 reads as
            // zero; under other versions a raw 10000 does.
            if (str_version == "V9.00")
            {
                maxRange = 32000;
                minRange = 16000;
            }
            else
            {
                maxRange = 20000;
                minRange = 10000;
            }

            if ((int_v >= 0) && (int_v <= maxRange))
            {
                // Example: raw 11500 under a version other than "V9.00" in V_60 (2 decimals) gives
                // 1500 / 100 = 15 V before formatting with "E+00".
                int temp_v = int_v - minRange;

                //数値変換
                double dDigit = Math.Pow(10, GetDigitV(v_range));
                double_v = (temp_v) / dDigit;
                string_v = GetFormatValueV(double_v, v_range);
            }
            else
            {
                //オーバー程度
                if (GetErrIntV(EErrorV.P) == int_v)
                {
                    string_v = GetErrStringV(EErrorV.P, v_range);
                }
                else if (GetErrIntV(EErrorV.P_OVER) == int_v)
                {
                    string_v = GetErrStringV(EErrorV.P_OVER, v_range);
                }
                else if (GetErrIntV(EErrorV.N_OVER) == int_v)
                {
                    string_v = GetErrStringV(EErrorV.N_OVER, v_range);
                }
                else
                {
                    ret = false;
                }
            }


            return ret;
        }

        /// <summary>int値からＶの値に変換する</summary>
        public static bool GetValueV(int int_v, EBRangeV_3554 v_range, out string string_v)
        {
            bool ret = true;

            double double_v = 0;
            string_v = "";

            if ((int_v >= 0) && (int_v <= 12000))
            {
                // Example: raw 4500 in V_6 gives −1500 / 1000 = −1.5, formatted with "E+00".
                int temp_v = int_v - 6000;

                //数値変換
                double dDigit = Math.Pow(10, GetDigitV_3554(v_range));
                double_v = (temp_v) / dDigit;
                string_v = GetFormatValueV_3554(double_v, v_range);
            }
            else
            {
                //オーバー程度
                if (GetErrIntV(EErrorV_3554.P) == int_v)
                {
                    string_v = GetErrStringV_3554(EErrorV_3554.P, v_range);
                }
                else if (GetErrIntV(EErrorV_3554.P_OVER) == int_v)
                {
                    string_v = GetErrStringV_3554(EErrorV_3554.P_OVER, v_range);
                }
                else if (GetErrIntV(EErrorV_3554.N_OVER) == int_v)
                {
                    string_v = GetErrStringV_3554(EErrorV_3554.N_OVER, v_range);
                }
                else
                {
                    ret = false;
                }
            }


            return ret;
        }

        /// <summary>int値からＶの値に変換する</summary>
        public static bool GetValueThV(int int_th_v, EBRangeV v_range, string str_version, out string string_v)
        {
            bool ret = true;

            double double_v = 0;
            //“0.000E-03”は仕様による初期値であり、
            //実際は不正な値(機器の仕様として）
            //対応はしておき直します。
            string_v = "0.000E-03";

            int maxRange;
            if (str_version == "V9.00")
                maxRange = 16000;
            else
                maxRange = 10000;

            //0より大きい　指定された値
            if ((int_th_v >= 0) && (int_th_v <= maxRange))
            {
                //数値変換
                double dDigit = Math.Pow(10, GetDigitV(v_range));
                double_v = (int_th_v) / dDigit;
                string_v = GetFormatValueV(double_v, v_range);
            }
            //標準-1000しかないので問題ない
            else if ((int_th_v >= -1000) && (int_th_v < 0))
            {
                //数値変換
                double dDigit = Math.Pow(10, GetDigitV(v_range));
                // Negative raw thresholds are negated as in the double overload, so −500 in V_6 is
                // formatted from 0.5.
                double_v = -1 * (int_th_v) / dDigit;
                string_v = GetFormatValueV(double_v, v_range);
            }
            else
            {
                ret = false;
            }


            return ret;
        }

        /// <summary>int値からＶの値に変換する</summary>
        public static bool GetValueThV(int int_th_v, EBRangeV_3554 v_range, out string string_v)
        {
            bool ret = true;

            double double_v = 0;
            //“0.000E-03”は仕様による初期値であり、
            //実際は不正な値(機器の仕様として）
            //対応はしておき直します。
            string_v = "0.000E-03";

            //0より大きい　指定された値
            if ((int_th_v >= 0) && (int_th_v <= 6000))
            {
                //数値変換
                double dDigit = Math.Pow(10, GetDigitV_3554(v_range));
                double_v = (int_th_v) / dDigit;
                string_v = GetFormatValueV_3554(double_v, v_range);
            }
            //標準-1000しかないので問題ない
            else if ((int_th_v >= -1000) && (int_th_v < 0))
            {
                //数値変換
                double dDigit = Math.Pow(10, GetDigitV_3554(v_range));
                double_v = -1 * (int_th_v) / dDigit;
                string_v = GetFormatValueV_3554(double_v, v_range);
            }
            else
            {
                ret = false;
            }


            return ret;
        }

        /// <summary>int値からＴの値に変換する</summary>
        public static bool GetValueT(int int_t, EBUnitT unit_t, out string string_t)
        {
            bool ret = true;

            double double_t = 0;
            string_t = "";

            // For a unit other than degC or degF, valid raw values return true with an empty
            // string_t.
            if ((int_t >= 0) && (int_t <= 1400))
            {
                if (unit_t == EBUnitT.degC)
                {
                    double_t = GetDegC_T(int_t);
                    string_t = GetFormatValueT(double_t);
                }
                else if (EBUnitT.degF == unit_t)
                {
                    double_t = GetDegF_T(int_t);
                    string_t = GetFormatValueT(double_t);
                }
            }
            else
            {
                if (GetErrIntT(EErrorT.NO_SENSOR) == int_t)
                {
                    string_t = GetErrStringT(EErrorT.NO_SENSOR);
                }
                else if (GetErrIntT(EErrorT.P_OVER) == int_t)
                {
                    string_t = GetErrStringT(EErrorT.P_OVER);
                }
                else if (GetErrIntT(EErrorT.N_OVER) == int_t)
                {
                    string_t = GetErrStringT(EErrorT.N_OVER);
                }
                else
                {
                    ret = false;
                }
            }


            return ret;
        }

        /// <summary>int値からＴの値に変換する</summary>
        public static bool GetValueT(int int_t, EBUnitT_3554 unit_t, out string string_t)
        {
            bool ret = true;

            double double_t = 0;
            string_t = "";

            // `_3554` span 0–700, formatted with GetFormatValueT_3554; codes give the `_3554`
            // error texts.
            if ((int_t >= 0) && (int_t <= 700))
            {
                if (unit_t == EBUnitT_3554.degC)
                {
                    double_t = GetDegC_T_3554(int_t);
                    string_t = GetFormatValueT_3554(double_t);
                }
                else if (EBUnitT_3554.degF == unit_t)
                {
                    double_t = GetDegF_T_3554(int_t);
                    string_t = GetFormatValueT_3554(double_t);
                }
            }
            else
            {
                if (GetErrIntT(EErrorT_3554.NO_SENSOR) == int_t)
                {
                    string_t = GetErrStringT_3554(EErrorT_3554.NO_SENSOR);
                }
                else if (GetErrIntT(EErrorT_3554.P_OVER) == int_t)
                {
                    string_t = GetErrStringT_3554(EErrorT_3554.P_OVER);
                }
                else if (GetErrIntT(EErrorT_3554.N_OVER) == int_t)
                {
                    string_t = GetErrStringT_3554(EErrorT_3554.N_OVER);
                }
                else
                {
                    ret = false;
                }
            }


            return ret;
        }

        /// <summary>日付数値から文字列に変換</summary>
        public static bool GetDateString(int int_base_year, int int_year, int int_month, int int_day, out string string_date)
        {
            // Builds "yyyy-MM-dd" text from a base year plus a year offset of 0–31, zero-padding
            // each part; Base_Year and Base_Year_3554 supply the bases. Month 0 and day 0 pass the
            // checks, and day 31 is accepted for every month, so the result need not be a calendar
            // date.
            bool ret = false;
            string_date = "";

            //数値の範囲チェック
            if (int_year < 0 || int_year > 31)
            {
                return ret;
            }

            if (int_month < 0 || int_month > 12)
            {
                return ret;
            }

            if (int_day < 0 || int_day > 31)
            {
                return ret;
            }


            // The "0000" and "00" formats pad to four and two digits. A negative base year would
            // also format, because only the offset is checked.
            string yyyy = (int_base_year + int_year).ToString("0000");
            string MM = int_month.ToString("00");
            string dd = int_day.ToString("00");

            string_date = string.Format("{0}-{1}-{2}", yyyy, MM, dd);

            ret = true;
            return ret;
        }

        /// <summary>日付数値から文字列に変換</summary>
        public static bool GetTimeString(int int_hour, int int_minute, int int_second, out string string_time)
        {
            // Formats "HH:mm:ss" with two-digit padding. The checks allow hour 24 and minute or
            // second 60, which are written as "24" and "60".
            bool ret = false;
            string_time = "";

            //数値の範囲チェック
            if (int_hour < 0 || int_hour > 24)
            {
                return ret;
            }

            if (int_minute < 0 || int_minute > 60)
            {
                return ret;
            }

            if (int_second < 0 || int_second > 60)
            {
                return ret;
            }


            // Example: 9, 5 and 7 give "09:05:07".
            string HH = int_hour.ToString("00");
            string mm = int_minute.ToString("00");
            string ss = int_second.ToString("00");

            string_time = string.Format("{0}:{1}:{2}", HH, mm, ss);

            ret = true;
            return ret;
        }

        /// <summary>日付数値から文字列に変換</summary>
        public static bool GetTimeString(int int_hour, int int_minute, out string string_time)
        {
            // Two-part "HH:mm" form with the same bounds as the three-part overload, so 24 and 60
            // also pass here.
            bool ret = false;
            string_time = "";

            //数値の範囲チェック
            if (int_hour < 0 || int_hour > 24)
            {
                return ret;
            }

            if (int_minute < 0 || int_minute > 60)
            {
                return ret;
            }


            string HH = int_hour.ToString("00");
            string mm = int_minute.ToString("00");

            string_time = string.Format("{0}:{1}", HH, mm);

            ret = true;
            return ret;
        }

        /// <summary>int値から判定の文字列に変換</summary>
        public static bool GetJudgeString(int int_judge, out string string_judge)
        {
            // Accepts 0–3 and maps through EBJudge to Judge_String_List, so 0 gives "OFF", 2 gives
            // "WARNING" and 3 gives "FAIL". Values outside that range return false with "".
            bool ret = false;
            string_judge = "";

            //数値の範囲チェック
            if (int_judge < 0 || int_judge > 3)
            {
                return ret;
            }

            string_judge = GetJudgeString((EBJudge)int_judge);

            ret = true;
            return ret;
        }

        /// <summary>int値から判定の文字列に変換</summary>
        public static bool GetJudgeString_3554(int int_judge, out string string_judge)
        {
            // Same range check, but Judge_String_List_3554 swaps the last two entries, so 2 gives
            // "FAIL" and 3 gives "WARNING".
            bool ret = false;
            string_judge = "";

            //数値の範囲チェック
            if (int_judge < 0 || int_judge > 3)
            {
                return ret;
            }

            // The cast selects the GetJudgeString overload for EBJudge_3554, which reads the
            // `_3554` list.
            string_judge = GetJudgeString((EBJudge_3554)int_judge);

            ret = true;
            return ret;
        }

        /// <summary>閾値が有効か</summary>
        /// <remarks>以前の雛形に同じ処理があったので取っておきます</remarks>
        public static bool CheckExistThreshold(EBRangeR r_range, EBRangeV v_range, double dValWR, double dValFR, double dValWV)
        {
            // Returns false only when both ranges are the lowest (mohm_3 and V_6) and all three
            // thresholds are exactly 0. Any other range pair, or any non-zero threshold, returns
            // true.
            bool ret = true;

            if ((EBRangeR.mohm_3 == r_range)
                && (EBRangeV.V_6 == v_range))
            {
                // The comparison with 0 is exact, so a tiny non-zero value such as 1e-12 counts as
                // present.
                if ((0 == dValWR)
                    && (0 == dValFR)
                    && (0 == dValWV))
                {
                    ret = false;
                }
            }

            return ret;
        }
        #endregion


        /// <summary>様々な文字列からDouble値に変換を行う</summary>
        public static bool TryParseDoubleInvariant(string str, out double result)
        {

            //nullだったらfalse
            bool ret = false;
            // result is 0.0 on every failure, null and empty included. GetDoubleValue* return that
            // 0.0 directly for unparseable text.
            result = 0.0;

            // Null and empty fail at once. Otherwise every comma becomes a dot before an
            // invariant-culture parse with NumberStyles.Float, which allows sign, decimal point,
            // exponent and surrounding whitespace but no thousands separators. So "1,5" gives 1.5
            // and "1.234E-03" gives 0.001234, but "1,234.5" becomes "1.234.5" and fails.
            if (string.IsNullOrEmpty(str))
            {
                return ret;
            }

            //変換が指定カルチャーを参照するため
            //絶対カルチャーで変更
            ret = double.TryParse(str.Replace(',', '.'),
                 NumberStyles.Float,
                 CultureInfo.InvariantCulture,
                 out result);



            return ret;
        }




    }
}
