/*
 * Turns stored battery measurement records into plot-ready and threshold records, and summarises a
 * whole data set. GetBatteryPlotData and GetBatteryThreshData each handle one DataList index.
 * AnalyzeBattery walks every record to find range usage, value extents and judge counts, which it
 * returns through ref parameters. When a table threshold is passed in, its limits replace the
 * per-record limits, and judgement is treated as switched on for every record.
 */
using System;
using System.Collections.Generic;
using OxyPlot;
using BRILAVEL.GENNECT.One.Common.Utilities;

namespace PBattery
{
    public static class BatteryHelper
    {
        #region プロットヘルパメソッド

        /// <summary>
        /// battery_plot.Color is written in place, so the BColor object it already points to must
        /// be non-null.
        /// </summary>
        public static void GetBatteryPlotColor(Battery battery, ref BatteryPlot battery_plot)
        {
            battery_plot.Color.Color_R = battery.Color.Color_R;
            battery_plot.Color.Color_R_F = battery.Color.Color_R_F;
            battery_plot.Color.Color_R_W = battery.Color.Color_R_W;
            battery_plot.Color.Color_T = battery.Color.Color_T;
            battery_plot.Color.Color_V = battery.Color.Color_V;
            battery_plot.Color.Color_V_W = battery.Color.Color_V_W;
        }

        /// <summary>
        /// index must be valid for battery.DataList. A non-null threshold makes b_on_off true, so
        /// its limits are parsed as checked and existing, whatever the record's own judge string
        /// and Exist flag say.
        /// </summary>
        public static BDataPlot GetBatteryPlotData(int index, Battery battery, BatteryThreshTable.BThreshold threshold)
        {
            //返却用構造体
            BDataPlot plot = new BDataPlot(index);

            //存在状態
            bool b_exist = battery.DataList[index].Exist;

            //判定文字列
            string judge = battery.DataList[index].C_judge;
            // C# requires the callee to assign every out argument, so these initial values and the
            // range defaults below are always overwritten by the Get calls.
            EBJudge ebjudge = EBJudge.None;
            BatteryConst.GetJudge(judge, out ebjudge);
            //有効判定取得
            bool b_on_off = threshold != null || BatteryConst.GetJudgeOnOff(judge);

            //Rレンジ
            string rrange = battery.DataList[index].Rrange;
            //Vレンジ
            string vrange = battery.DataList[index].Vrange;
            EBRangeR ebrrange = EBRangeR.mohm_3;
            EBRangeV ebvrange = EBRangeV.V_6;
            BatteryConst.GetRangeR(rrange, out ebrrange);
            BatteryConst.GetRangeV(vrange, out ebvrange);

            //抵抗表示文字列
            string r_str = "";
            //電圧表示文字列
            string v_str = "";
            //温度表示文字列
            string t_str = "";
            // The unit strings come back from the GetDisp* calls together with the formatted
            // numbers, and the plot stores them separately from the display text.
            string r_unit_str = "";
            string v_unit_str = "";
            string t_unit_str = "";
            //抵抗(数値)
            BatteryConst.GetDispValueR(battery.DataList[index].Resistance, ebrrange, out r_str, out r_unit_str);
            //電圧(数値)
            BatteryConst.GetDispValueV(battery.DataList[index].Voltage, ebvrange, out v_str, out v_unit_str);
            //温度(数値)
            BatteryConst.GetDispValueT(battery.DataList[index].Temperature, (EBUnitT)battery.DataList[index].TempUnit, out t_str, out t_unit_str);
            //抵抗(数値)
            double r_val = BatteryConst.GetDoubleValueR(battery.DataList[index].Resistance, ebrrange, b_exist);
            //電圧(数値)
            double v_val = BatteryConst.GetDoubleValueV(battery.DataList[index].Voltage, ebvrange, b_exist);
            //温度(数値)
            double t_val = BatteryConst.GetDoubleValueT(battery.DataList[index].Temperature, b_exist);
            //抵抗閾値(fail)
            //Checkが入っていない場合はNanを初期値としてセットする
            double r_th_f = threshold != null ? BatteryConst.GetDoubleValueThR(threshold.C_resistance_f, true, true) : BatteryConst.GetDoubleValueThR(battery.DataList[index].C_resistance_f, b_exist, b_on_off);
            //抵抗閾値(warning)
            //Checkが入っていない場合はNanを初期値としてセットする
            double r_th_w = threshold != null ? BatteryConst.GetDoubleValueThR(threshold.C_resistance_w, true, true) : BatteryConst.GetDoubleValueThR(battery.DataList[index].C_resistance_w, b_exist, b_on_off);
            //電圧閾値(warning)
            //Checkが入っていない場合はNanを初期値としてセットする
            double v_th_w = threshold != null ? BatteryConst.GetDoubleValueThV(threshold.C_voltage_w, true, true) : BatteryConst.GetDoubleValueThV(battery.DataList[index].C_voltage_w, b_exist, b_on_off);

            // The plot keeps the original range and unit strings next to the parsed doubles, so
            // the display strings and numeric values can still be matched to their range.
            plot.Exist = b_exist;
            plot.C_judge = judge;
            plot.Comment = battery.DataList[index].Comment;
            plot.D_Num = battery.DataList[index].D_Num;
            plot.Date = battery.DataList[index].Date;
            plot.FreqShift = battery.DataList[index].FreqShift;
            plot.Rrange = rrange;
            plot.TempUnit = battery.DataList[index].TempUnit;
            plot.Time = battery.DataList[index].Time;
            plot.Vrange = vrange;
            plot.Resistance_Disp = r_str;
            plot.Voltage_Disp = v_str;
            plot.Temperature_Disp = t_str;
            plot.Resistance_Unit = r_unit_str;
            plot.Voltage_Unit = v_unit_str;
            plot.Temperature_Unit = t_unit_str;
            plot.Resistance = r_val;
            plot.Voltage = v_val;
            plot.Temperature = t_val; ;
            plot.C_resistance_f = r_th_f;
            plot.C_resistance_w = r_th_w;
            plot.C_voltage_w = v_th_w;

            // Resistance colour depends on existence, judgement, the display string and where
            // r_val falls against the warning and fail limits. Those limits may be NaN when
            // judgement is off. Voltage uses only the warning limit, and temperature always gets
            // its base colour.
            string argb_r = BatteryColorHelper.GetArgbColorR(b_exist, ebjudge, r_str, r_val, r_th_w, r_th_f, battery.Color.Color_R, battery.Color.Color_R_W, battery.Color.Color_R_F);
            string argb_v = BatteryColorHelper.GetArgbColorV(b_exist, ebjudge, v_str, v_val, v_th_w, battery.Color.Color_V, battery.Color.Color_V_W);
            string argb_t = BatteryColorHelper.GetArgbColorT(battery.Color.Color_T);
            // The ARGB strings are converted to OxyPlot colours for the series.
            plot.ColorR = BatteryColorHelper.GetOxyColor(argb_r);
            plot.ColorV = BatteryColorHelper.GetOxyColor(argb_v);
            plot.ColorT = BatteryColorHelper.GetOxyColor(argb_t);

            //返却
            return plot;
        }

        /// <summary>
        /// Copies the per-point threshold strings without parsing them. Exist, number, judge and
        /// the range strings always come from the record, even when a table threshold is supplied.
        /// </summary>
        public static BatteryThresh.BData GetBatteryThreshData(int index, Battery battery, BatteryThreshTable.BThreshold threshold)
        {
            //返却用構造体
            BatteryThresh.BData thresh = new BatteryThresh.BData(index);

            //各パラメータを転記
            thresh.Exist = battery.DataList[index].Exist;
            thresh.D_Num = battery.DataList[index].D_Num;
            thresh.C_judge = battery.DataList[index].C_judge;
            thresh.Rrange = battery.DataList[index].Rrange;
            thresh.Vrange = battery.DataList[index].Vrange;
            // Only the three limit strings switch source. The table threshold's own Rrange and
            // Vrange are not used here.
            if (threshold == null)
            {
                thresh.C_resistance_f = battery.DataList[index].C_resistance_f;
                thresh.C_resistance_w = battery.DataList[index].C_resistance_w;
                thresh.C_voltage_w = battery.DataList[index].C_voltage_w;
            }
            else
            {
                thresh.C_resistance_f = threshold.C_resistance_f;
                thresh.C_resistance_w = threshold.C_resistance_w;
                thresh.C_voltage_w = threshold.C_voltage_w;
            }

            return thresh;
        }

        #endregion

        #region プロパティ解析ヘルパメソッド

        /// <summary>
        /// Batteryオブジェクトの情報を解析し、プロパティの情報セットメソッドへ引き渡す。
        /// </summary>
        /// <param name="battery"></param>
        /// <param name="threshold"></param>
        /// <param name="max_range_r"></param>
        /// <param name="max_range_v"></param>
        /// <param name="unit_t"></param>
        /// <param name="b_mix_range_r"></param>
        /// <param name="b_mix_range_v"></param>
        /// <param name="b_mix_unit_t"></param>
        /// <param name="maxmin_r"></param>
        /// <param name="maxmin_v"></param>
        /// <param name="maxmin_t"></param>
        /// <param name="judge_count"></param>
        public static void AnalyzeBattery(Battery battery, BatteryThreshTable.BThreshold threshold, ref EBRangeR max_range_r, ref EBRangeV max_range_v, ref EBUnitT unit_t,
                    ref bool b_mix_range_r, ref bool b_mix_range_v, ref bool b_mix_unit_t, ref BMaxMin maxmin_r, ref BMaxMin maxmin_v, ref BMaxMin maxmin_t, ref BatteryJudgeCount judge_count)
        {
            //抵抗・電圧・気温の値範囲
            BMaxMin max_min_r = new BMaxMin(double.MaxValue, double.MinValue);
            // The extents are seeded with the extreme double values so that the first valid
            // reading replaces them. They reach the ref outputs only after the loop.
            BMaxMin max_min_v = new BMaxMin(double.MaxValue, double.MinValue);
            BMaxMin max_min_t = new BMaxMin(double.MaxValue, double.MinValue);

            //現在のデータはnullなのではない？
            if (battery.DataList == null)
            {
                // A null list returns before judge_count.Clear, so every ref output, the counts
                // included, keeps the caller's values.
                return;
            }

            // One counter per known range or unit. GetRangeR and GetRangeV must return one of
            // these keys, because the increments below use the indexer.
            Dictionary<EBRangeR, int> cnt_r = new Dictionary<EBRangeR, int>()
            {
                {EBRangeR.mohm_3, 0},
                {EBRangeR.mohm_30, 0},
                {EBRangeR.mohm_300, 0},
                {EBRangeR.ohm_3, 0}
            };
            Dictionary<EBRangeV, int> cnt_v = new Dictionary<EBRangeV, int>()
            {
                {EBRangeV.V_6, 0},
                {EBRangeV.V_60, 0}
            };
            Dictionary<EBUnitT, int> cnt_t = new Dictionary<EBUnitT, int>()
            {
                {EBUnitT.degC, 0},
                {EBUnitT.degF, 0}
            };
            int range_chk_r = 0;
            int range_chk_v = 0;
            int range_chk_t = 0;
            judge_count.Clear();

            //データが無いのではない？
            if (battery.DataList.Count <= 0)
            {
                // An empty list returns after the counts are cleared, but the ranges, mix flags
                // and extents keep their incoming values.
                return;
            }

            //データだけ分ループさせる
            foreach (Battery.BData data in battery.DataList)
            {
                // Null entries are skipped and records with Exist false are ignored entirely, so
                // neither kind affects counts, ranges or extents.
                if (data == null)
                {
                    continue;
                }

                //存在状態を確認する
                bool b_exist = data.Exist;
                if (b_exist == true)
                {
                    //各レンジを取得
                    EBRangeR ebrangeR = BatteryConst.GetRangeR(data.Rrange);
                    EBRangeV ebrangeV = BatteryConst.GetRangeV(data.Vrange);
                    cnt_r[ebrangeR]++;
                    cnt_v[ebrangeV]++;

                    //温度単位を取得
                    EBUnitT ebunitT;
                    // An unparsable temperature unit is counted as Celsius.
                    if (!BatteryConst.GetUnitT(data.TempUnit, out ebunitT))
                    {
                        ebunitT = EBUnitT.degC;
                    }
                    cnt_t[ebunitT]++;

                    //判定情報を取得
                    EBJudge ebjudge = EBJudge.None;
                    // A null judge string is normalised to empty before parsing, and the same
                    // string decides whether judgement is on.
                    string judge_string = string.IsNullOrEmpty(data.C_judge) ? "" : data.C_judge;
                    BatteryConst.GetJudge(judge_string, out ebjudge);
                    //有効判定取得
                    bool b_on_off = threshold != null || BatteryConst.GetJudgeOnOff(judge_string);

                    //値情報を取得
                    double r_val = BatteryConst.GetDoubleValueR(data.Resistance, ebrangeR, b_exist);
                    double v_val = BatteryConst.GetDoubleValueV(data.Voltage, ebrangeV, b_exist);
                    double t_val = BatteryConst.GetDoubleValueT(data.Temperature, b_exist);
                    string r_str = string.IsNullOrEmpty(data.Resistance) ? "" : data.Resistance;
                    string v_str = string.IsNullOrEmpty(data.Voltage) ? "" : data.Voltage;
                    //閾値を取得
                    //Checkが入っていない場合はNanを初期値としてセットする
                    double r_th_f = threshold != null ? BatteryConst.GetDoubleValueThR(threshold.C_resistance_f, true, true) : BatteryConst.GetDoubleValueThR(data.C_resistance_f, b_exist, b_on_off);
                    double r_th_w = threshold != null ? BatteryConst.GetDoubleValueThR(threshold.C_resistance_w, true, true) : BatteryConst.GetDoubleValueThR(data.C_resistance_w, b_exist, b_on_off);
                    double v_th_w = threshold != null ? BatteryConst.GetDoubleValueThV(threshold.C_voltage_w, true, true) : BatteryConst.GetDoubleValueThV(data.C_voltage_w, b_exist, b_on_off);

                    //船方時はゼロにしてマキシマムとミニマムから除外しておく
                    bool b_nan_r = double.IsNaN(r_val);
                    bool b_nan_v = double.IsNaN(v_val);
                    if (b_nan_r)
                    {
                        r_val = 0;
                    }
                    if (b_nan_v)
                    {
                        v_val = 0;
                    }
                    if (double.IsNaN(t_val))
                    {
                        t_val = 0;
                    }

                    //最大値・最小値を取得する
                    if (!b_nan_r && max_min_r.Max < r_val) { max_min_r.Max = r_val; }
                    if (!b_nan_r && max_min_r.Min > r_val) { max_min_r.Min = r_val; }
                    if (!b_nan_v && max_min_v.Max < v_val) { max_min_v.Max = v_val; }
                    if (!b_nan_v && max_min_v.Min > v_val) { max_min_v.Min = v_val; }
                    if (max_min_t.Max < t_val) { max_min_t.Max = t_val; }
                    if (max_min_t.Min > t_val) { max_min_t.Min = t_val; }

                    // With judgement off the point adds to Off, OffR and OffV only, and none of
                    // the pass, warn or fail counters change.
                    if (!b_on_off)
                    {
                        //全体判定がOFFだった場合
                        judge_count.Off++;
                        judge_count.OffR++;
                        judge_count.OffV++;
                    }
                    else
                    {
                        //パス判定を取得する
                        if (BatteryConst.GetErrStringR(EErrorR.P_OVER, EBRangeR.mohm_3) == r_str)
                        {
                            judge_count.FailR++;
                        }
                        else if (!b_nan_r && !double.IsNaN(r_th_w) && !double.IsNaN(r_th_f))
                        {
                            if (r_th_f < r_val)
                            {
                                judge_count.FailR++;
                            }
                            else if (r_th_w < r_val)
                            {
                                judge_count.WarnR++;
                            }
                            else
                            {
                                judge_count.PassR++;
                            }
                        }
                        else
                        {
                            judge_count.NoJudgeR++;
                        }
                        // A voltage string equal to either the positive or the negative over-range
                        // text of the 6 V range is counted as PassV.
                        if (BatteryConst.GetErrStringV(EErrorV.P_OVER, EBRangeV.V_6) == v_str ||
                            BatteryConst.GetErrStringV(EErrorV.N_OVER, EBRangeV.V_6) == v_str)
                        {
                            judge_count.PassV++;
                        }
                        else if (!b_nan_v && !double.IsNaN(v_th_w))
                        {
                            // Voltage warns when the value is below the limit, the opposite
                            // direction to resistance. With a limit of 12.0, a value of 11.8
                            // counts as WarnV and 12.0 as PassV.
                            if (v_th_w > v_val)
                            {
                                judge_count.WarnV++;
                            }
                            else
                            {
                                judge_count.PassV++;
                            }
                        }
                        else
                        {
                            judge_count.NoJudgeV++;
                        }

                        // The overall counters follow the judge string stored in the record, not
                        // the resistance and voltage results computed above.
                        if (EBJudge.Fail == ebjudge)
                        {
                            judge_count.Fail++;
                        }
                        else if (EBJudge.Warning == ebjudge)
                        {
                            judge_count.Warn++;
                        }
                        else if (EBJudge.Pass == ebjudge)
                        {
                            judge_count.Pass++;
                        }
                        else
                        {
                            judge_count.NoJudge++;
                        }
                    }
                }
            }

            //得られたMaxとMinのプロパティ反映
            if (!double.IsNaN(max_min_r.Max) && !double.IsNaN(max_min_r.Min))
            {
                maxmin_r = max_min_r;
            }
            if (!double.IsNaN(max_min_v.Max) && !double.IsNaN(max_min_v.Min))
            {
                maxmin_v = max_min_v;
            }
            if (!double.IsNaN(max_min_t.Max) && !double.IsNaN(max_min_t.Min))
            {
                maxmin_t = max_min_t;
            }

            //複数レンジの存在を把握しておく
            if (cnt_r[EBRangeR.mohm_3] > 0)         { max_range_r = EBRangeR.mohm_3; range_chk_r++; }
            if (cnt_r[EBRangeR.mohm_30] > 0)        { max_range_r = EBRangeR.mohm_30; range_chk_r++; }
            if (cnt_r[EBRangeR.mohm_300] > 0)       { max_range_r = EBRangeR.mohm_300; range_chk_r++; }
            if (cnt_r[EBRangeR.ohm_3] > 0)          { max_range_r = EBRangeR.ohm_3; range_chk_r++; }
            if (cnt_t[EBUnitT.degC] > 0)            { unit_t = EBUnitT.degC; range_chk_t++; }
            if (cnt_t[EBUnitT.degF] > 0)            { unit_t = EBUnitT.degF; range_chk_t++; }
            if (cnt_v[EBRangeV.V_6] > 0)            { max_range_v = EBRangeV.V_6; range_chk_v++; }
            if (cnt_v[EBRangeV.V_60] > 0)           { max_range_v = EBRangeV.V_60; range_chk_v++; }
            b_mix_range_r = range_chk_r > 1;
            b_mix_range_v = range_chk_v > 1;
            b_mix_unit_t = range_chk_t > 1;
        }

        #endregion
    }
}
