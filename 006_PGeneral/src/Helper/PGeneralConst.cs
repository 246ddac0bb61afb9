/*
 * Holds the lookup tables that turn coded measurement values into display text and numbers: SI
 * prefixes to symbols, multipliers and exponent strings, segment bit flags to labels, and function
 * and mode codes to names. Each table is a static dictionary filled once when the type is first
 * used, and it is read only through the methods beside it. Those lookups fall back to an empty
 * string, NONE or 0 when a key is missing. GetDoubleValueString chains the SI lookups: symbol to
 * enum, enum to multiplier, then the scaled value to a fixed scientific string.
 */
using System;
using System.Collections.Generic;

namespace PGeneral.Helper
{
    public static class PGeneralConst
    {
        /// <summary>
        /// SI接頭辞 列挙型
        /// </summary>
        public enum ESiPrefix
        {
            /// <summary>
            /// NONE has no entry in any SI table, so it is what the symbol lookup returns for
            /// unknown text, and it maps to an empty string and to 0.
            /// </summary>
            NONE,
            Atto,
            Femto,
            Pico,
            Nano,
            Micro,
            Milli,
            Centi,
            Deci,
            Deca,
            Hecto,
            Kilo,
            Mega,
            Giga,
            Tera
        }

        /// <summary>
        /// セグメント 列挙型
        /// </summary>
        [FlagsAttribute]
        public enum ESegment : long
        {
            /// <summary>
            /// Each flag is a distinct power of two, so several segments can be OR-ed into one long
            /// mask, e.g. Hold|Filter = 1|4 = 5. NONE = 0 has no label and never passes a mask
            /// test.
            /// </summary>
            NONE = 0,
            Hold = 1,
            AutoHold = 2,
            Filter = 4,
            AutoMemory = 8,
            ZeroAdj = 16,
            AVG = 32,
            Comp = 64,
            Pass = 128,
            Warning = 256,
            Fail = 512,
            Over = 1024
        }

        /// <summary>
        /// Symbols are case-sensitive: "m" is Milli and "M" is Mega, and Micro is written as a
        /// plain "u". Every value is unique, which the reverse lookup in GetSiPrefix(string) relies
        /// on.
        /// </summary>
        private static Dictionary<ESiPrefix, string> mDicSiPrefixString = new Dictionary<ESiPrefix, string>()
        {
            { ESiPrefix.Atto, "a" },
            { ESiPrefix.Femto, "f" },
            { ESiPrefix.Pico, "p" },
            { ESiPrefix.Nano, "n" },
            { ESiPrefix.Micro, "u" },
            { ESiPrefix.Milli, "m" },
            { ESiPrefix.Centi, "c" },
            { ESiPrefix.Deci, "d" },
            { ESiPrefix.Deca, "da" },
            { ESiPrefix.Hecto, "h" },
            { ESiPrefix.Kilo, "k" },
            { ESiPrefix.Mega, "M" },
            { ESiPrefix.Giga, "G" },
            { ESiPrefix.Tera, "T" },
        };

        /// <summary>
        /// Returns the symbol for a prefix, or an empty string for NONE, since NONE has no entry.
        /// </summary>
        public static string GetSiPrefix(ESiPrefix si_prefix)
        {
            string str_result = "";

            if (!mDicSiPrefixString.ContainsKey(si_prefix))
            {
                return str_result;
            }
            str_result = mDicSiPrefixString[si_prefix];

            return str_result;

        }

        /// <summary>
        /// Reverse lookup by symbol. ContainsValue rejects unknown text first, then a linear scan
        /// returns the matching key; because symbols are unique, the first match is the only one.
        /// Matching is exact, so "K" or " k" give NONE, as do null and empty input.
        /// </summary>
        public static ESiPrefix GetSiPrefix(string si_prefix)
        {
            ESiPrefix result = ESiPrefix.NONE;
            if (string.IsNullOrEmpty(si_prefix))
            {
                return result;
            }

            if (!mDicSiPrefixString.ContainsValue(si_prefix))
            {
                return result;
            }

            foreach (KeyValuePair<ESiPrefix, string> item in mDicSiPrefixString)
            {
                if (si_prefix == item.Value)
                {
                    result = item.Key;
                    break;
                }
            }

            return result;
        }

        /// <summary>
        /// Keys mirror mDicSiPrefixString; a prefix present in that table but missing here would
        /// scale values by 0 in GetDoubleValueString.
        /// </summary>
        private static Dictionary<ESiPrefix, double> mDicSiPrefixDouble = new Dictionary<ESiPrefix, double>()
        {
            { ESiPrefix.Atto, 1E-18 },
            { ESiPrefix.Femto, 1E-15 },
            { ESiPrefix.Pico, 1E-12 },
            { ESiPrefix.Nano, 1E-9 },
            { ESiPrefix.Micro, 1E-6 },
            { ESiPrefix.Milli, 1E-3 },
            { ESiPrefix.Centi, 1E-2 },
            { ESiPrefix.Deci, 1E-1 },
            { ESiPrefix.Deca, 1E+1 },
            { ESiPrefix.Hecto, 1E+2 },
            { ESiPrefix.Kilo, 1E+3 },
            { ESiPrefix.Mega, 1E+6 },
            { ESiPrefix.Giga, 1E+9 },
            { ESiPrefix.Tera, 1E+12 }
        };

        public static double GetSiDouble(ESiPrefix si_prefix)
        {
            // NONE and any value not in the table return 0, not 1, so a caller must exclude NONE
            // before multiplying by this result, as GetDoubleValueString does.
            double d_result = 0;

            if (!mDicSiPrefixDouble.ContainsKey(si_prefix))
            {
                return d_result;
            }
            d_result = mDicSiPrefixDouble[si_prefix];

            return d_result;
        }

        /// <summary>
        /// Exponents are padded to two digits, e.g. Nano is "E-09" rather than "E-9", matching the
        /// E+00 part of the format used in GetDoubleValueString.
        /// </summary>
        private static Dictionary<ESiPrefix, string> mDicSiPrefixExpString = new Dictionary<ESiPrefix, string>()
        {
            { ESiPrefix.Atto, "E-18" },
            { ESiPrefix.Femto, "E-15" },
            { ESiPrefix.Pico, "E-12" },
            { ESiPrefix.Nano, "E-09" },
            { ESiPrefix.Micro, "E-06" },
            { ESiPrefix.Milli, "E-03" },
            { ESiPrefix.Centi, "E-02" },
            { ESiPrefix.Deci, "E-01" },
            { ESiPrefix.Deca, "E+01" },
            { ESiPrefix.Hecto, "E+02" },
            { ESiPrefix.Kilo, "E+03" },
            { ESiPrefix.Mega, "E+06" },
            { ESiPrefix.Giga, "E+09" },
            { ESiPrefix.Tera, "E+12" }
        };

        /// <summary>
        /// Returns the exponent suffix for a prefix, or an empty string for NONE.
        /// </summary>
        public static string GetSiDoubleString(ESiPrefix si_prefix)
        {
            string str_result = "";

            if (!mDicSiPrefixExpString.ContainsKey(si_prefix))
            {
                return str_result;
            }
            str_result = mDicSiPrefixExpString[si_prefix];

            return str_result;
        }

        /// <summary>
        /// Turns a displayed number plus its prefix symbol into a scientific string. The symbol is
        /// resolved with GetSiPrefix(string), the number is scaled by GetSiDouble, and the result
        /// is formatted with at least three and at most eleven decimals. For example, "1.5" with
        /// "k" gives 1500, written "1.500E+03", and "2" with "m" gives "2.000E-03". An unknown or
        /// empty symbol leaves the value unscaled, and text that does not parse is returned
        /// unchanged.
        /// </summary>
        public static string GetDoubleValueString(string str_disp_value, string str_si_prefix)
        {
            string str_result = "";
            double dValue = 0;

            ESiPrefix si_prefix = GetSiPrefix(str_si_prefix);
            if (si_prefix == ESiPrefix.NONE)
            {
                // TryParse here uses the current culture, while the output is written with the
                // invariant culture, so the decimal separator in the result is always a period.
                if (double.TryParse(str_disp_value, out dValue))
                {
                    str_result = dValue.ToString("0.000########E+00", System.Globalization.CultureInfo.InvariantCulture);
                }
                else
                {
                    str_result = str_disp_value;
                }
            }
            else
            {
                if (double.TryParse(str_disp_value, out dValue))
                {
                    double d = GetSiDouble(si_prefix);
                    dValue = dValue * d;
                    str_result = dValue.ToString("0.000########E+00", System.Globalization.CultureInfo.InvariantCulture);
                }
                else
                {
                    str_result = str_disp_value;
                }
            }

            return str_result;

        }

        /// <summary>
        /// Every ESegment flag except NONE has a label here; GetSegmentStringList indexes this
        /// table directly, so a new flag needs a label here as well.
        /// </summary>
        private static Dictionary<ESegment, string> mDicSegmentString = new Dictionary<ESegment, string>()
        {
            { ESegment.Hold, "HOLD" },
            { ESegment.AutoHold, "A.HOLD" },
            { ESegment.Filter, "FILTER" },
            { ESegment.AutoMemory, "A.MEMO" },
            { ESegment.ZeroAdj, "0ADJ" },
            { ESegment.AVG, "AVG" },
            { ESegment.Comp, "COMP" },
            { ESegment.Pass, "PASS" },
            { ESegment.Warning, "WARNING" },
            { ESegment.Fail, "FAIL" },
            { ESegment.Over, "OVER" }
        };

        /// <summary>
        /// セグメントのリストを返す
        /// </summary>
        /// <param name="l_total_segment"></param>
        /// <returns></returns>
        public static List<string> GetSegmentStringList(long l_total_segment)
        {
            List<string> list_result = new List<string>();

            // Enum.GetValues yields the flags in ascending order, so labels come out lowest bit
            // first: mask 5 yields "HOLD" then "FILTER". NONE is never added because x & 0 is 0,
            // and set bits that match no flag are ignored.
            foreach (long i in Enum.GetValues(typeof(ESegment)))
            {
                if ((l_total_segment & i) > 0)
                {
                    list_result.Add(mDicSegmentString[(ESegment)i]);
                }
            }

            return list_result;
        }

        /// <summary>
        /// セグメントに対応する文字列を返す
        /// </summary>
        /// <param name="e_segment"></param>
        /// <returns></returns>
        public static string GetSegmentString(ESegment e_segment)
        {
            string str_result = "";

            // Only single flags are keys, so a combined value such as Hold|Filter, or NONE,
            // returns an empty string.
            if (!mDicSegmentString.ContainsKey(e_segment))
            {
                return str_result;
            }

            str_result = mDicSegmentString[e_segment];

            return str_result;

        }

        /// <summary>
        /// フィルタ有無を判定
        /// </summary>
        /// <param name="l_total_segment"></param>
        /// <returns></returns>
        public static bool IsFilterEnabled(long l_total_segment)
        {
            bool bResult = false;
            // Tests bit 4 alone; any other segments set alongside it do not change the answer.
            if ((l_total_segment & (long)ESegment.Filter) > 0)
            {
                bResult = true;
            }
            return bResult;
        }

        /// <summary>
        /// 機能 列挙型
        /// </summary>
        public enum EFunction
        {
            /// <summary>
            /// The values run contiguously from 0 to 9, and that is the range Enum.IsDefined
            /// accepts in GetFunctionString(int).
            /// </summary>
            OFF = 0,
            AUTO_AC = 1,
            AUTO_DC = 2,
            AUTO_AC_DC = 3,
            AC = 4,
            DC = 5,
            AC_DC = 6,
            CONT = 7,
            DIODE = 8,
            PV = 9,
        }

        /// <summary>
        /// OFF maps to an empty string, so a caller cannot tell OFF from an unknown code by the
        /// result alone.
        /// </summary>
        private static Dictionary<EFunction, string> mDicFunctionString = new Dictionary<EFunction, string>()
        {
            { EFunction.OFF, "" },
            { EFunction.AUTO_AC, "AUTO AC" },
            { EFunction.AUTO_DC, "AUTO DC" },
            { EFunction.AUTO_AC_DC, "AUTO AC DC" },
            { EFunction.AC, "AC" },
            { EFunction.DC, "DC" },
            { EFunction.AC_DC, "AC DC" },
            { EFunction.CONT, "CONT" },
            { EFunction.DIODE, "DIODE" },
            { EFunction.PV, "PV" },
        };

        /// <summary>
        /// 機能の列挙型で対応する文字列を返す
        /// </summary>
        /// <param name="e_function"></param>
        /// <returns></returns>
        public static string GetFunctionString(EFunction e_function)
        {
            string str_result = "";

            if (!mDicFunctionString.ContainsKey(e_function))
            {
                return str_result;
            }

            str_result = mDicFunctionString[e_function];

            return str_result;
        }

        /// <summary>
        /// 機能の整数値で対応する文字列を返す
        /// </summary>
        /// <param name="i_function"></param>
        /// <returns></returns>
        public static string GetFunctionString(int i_function)
        {
            string str_result = "";
            // Rejects codes outside the enum, e.g. 10 or -1, before the cast, because casting an
            // int to an enum never fails on its own.
            if (Enum.IsDefined(typeof(EFunction), i_function))
            {
                EFunction element = (EFunction)i_function;
                if (!mDicFunctionString.ContainsKey(element))
                {
                    return str_result;
                }
                str_result = mDicFunctionString[element];
            }
            return str_result;
        }

        /// <summary>
        /// 機能の整数値を示した文字列で対応する文字列を返す
        /// </summary>
        /// <param name="str_i_function"></param>
        /// <returns></returns>
        public static string GetFunctionString(string str_i_function)
        {
            string str_result = "";
            int i_function = 0;

            // Non-numeric text such as "AC" returns an empty string, while "3" parses to 3 and
            // resolves to "AUTO AC DC".
            if (!int.TryParse(str_i_function, out i_function))
            {
                return str_result;
            }

            str_result = GetFunctionString(i_function);

            return str_result;
        }

        /// <summary>
        /// モード 列挙型
        /// </summary>
        public enum EMode
        {
            OFF = 0,
            MAX = 1,
            MIN = 2,
            AVG = 3,
            PEAK_MAX = 4,
            PEAK_MIN = 5,
            INRUSH = 6,
            PEAK = 7,
            RE = 8,
            RS = 9,
            RH = 10,
        }

        /// <summary>
        /// As with functions, OFF gives an empty string; the other labels are the enum names with
        /// underscores turned into spaces.
        /// </summary>
        private static Dictionary<EMode, string> mDicModeString = new Dictionary<EMode, string>()
        {
            { EMode.OFF, "" },
            { EMode.MAX, "MAX" },
            { EMode.MIN, "MIN" },
            { EMode.AVG, "AVG" },
            { EMode.PEAK_MAX, "PEAK MAX" },
            { EMode.PEAK_MIN, "PEAK MIN" },
            { EMode.INRUSH, "INRUSH" },
            { EMode.PEAK, "PEAK" },
            { EMode.RE, "RE" },
            { EMode.RS, "RS" },
            { EMode.RH, "RH" }
        };

        /// <summary>
        /// モードの列挙型で対応する文字列を返す
        /// </summary>
        /// <param name="e_mode"></param>
        /// <returns></returns>
        public static string GetModeString(EMode e_mode)
        {
            string str_result = "";

            if (!mDicModeString.ContainsKey(e_mode))
            {
                return str_result;
            }

            str_result = mDicModeString[e_mode];

            return str_result;
        }

        /// <summary>
        /// モードの整数値で対応する文字列を返す
        /// </summary>
        /// <param name="i_mode"></param>
        /// <returns></returns>
        public static string GetModeString(int i_mode)
        {
            string str_result = "";
            // Codes outside 0 to 10 fail IsDefined and give an empty string.
            if (Enum.IsDefined(typeof(EMode), i_mode))
            {
                EMode element = (EMode)i_mode;
                if (!mDicModeString.ContainsKey(element))
                {
                    return str_result;
                }
                str_result = mDicModeString[element];
            }
            return str_result;
        }

        /// <summary>
        /// モードの整数値を示した文字列で対応する文字列を返す
        /// </summary>
        /// <param name="str_i_mode"></param>
        /// <returns></returns>
        public static string GetModeString(string str_i_mode)
        {
            string str_result = "";
            int i_mode = 0;

            // For example, "4" resolves to "PEAK MAX", and unparsable text gives an empty string.
            if (!int.TryParse(str_i_mode, out i_mode))
            {
                return str_result;
            }

            str_result = GetModeString(i_mode);

            return str_result;
        }
    }
}
