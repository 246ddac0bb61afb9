/*
 * Holds the data for one plot: a memory string, the series colours and a list of BDataPlot points.
 * GetPlotData looks a point up by its measurement number and, when none matches, returns a
 * placeholder built from the last point in the list. Clone copies the list but shares the point
 * and colour objects.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using BRILAVEL.GENNECT.One.Common.Utilities;

namespace PBattery
{
    public class BatteryPlot
    {
        #region 構造体定義

        /// <summary>
        /// プロットカラー構造体
        /// </summary>
        public class BColor
        {
            public string Color_R { get; set; }
            public string Color_V { get; set; }
            public string Color_T { get; set; }
            public string Color_R_W { get; set; }
            public string Color_R_F { get; set; }
            public string Color_V_W { get; set; }

            public BColor()
            {
                // Each default colour gets a "#00" prefix here, while BatteryProperty keeps the
                // same defaults without it.
                Color_R = "#00" + BatteryConst.GetDefaultColor(EBParameter._R);
                Color_V = "#00" + BatteryConst.GetDefaultColor(EBParameter._V);
                Color_T = "#00" + BatteryConst.GetDefaultColor(EBParameter._T);
                Color_R_W = "#00" + BatteryConst.GetDefaultColor(EBParameter._WarnR );
                Color_R_F = "#00" + BatteryConst.GetDefaultColor(EBParameter._FailR);
                Color_V_W = "#00" + BatteryConst.GetDefaultColor(EBParameter._WarnV);
            }
        }

        #endregion

        #region フィールド・プロパティ

        //---フィールド---
        public string Memory { get; set; }
        public BColor Color { get; set; }
        public List<BDataPlot> DataList { get; set; }

        #endregion

        #region コンストラクタ

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public BatteryPlot()
        {
            // A bare `new BatteryPlot()` binds to this constructor, because C# prefers the
            // overload whose optional parameters do not need to be filled in.
            Memory = "";
            Color = new BColor();
            DataList = new List<BDataPlot>();
        }

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public BatteryPlot(bool bDefault = false)
        {
            if (bDefault == false)
            {
                Memory = "";
                Color = new BColor();
                DataList = new List<BDataPlot>();
            }
            else
            {
                // Points are numbered from 1 to Unit_Data_Count. Memory and Color are reassigned
                // on every pass, so the BColor from the last iteration is kept.
                DataList = new List<BDataPlot>();
                for (int i = 0; i < BatteryConst.Unit_Data_Count; i++)
                {
                    //色情報
                    BColor color = new BColor();
                    //プロット
                    BDataPlot pData = new BDataPlot(i + 1);
                    //セット
                    Memory = "";
                    Color = color;
                    DataList.Add(pData);
                }
            }
        }

        /// <summary>
        /// プロットデータを取り出す
        /// </summary>
        /// <param name="number"></param>
        /// <param name="plot_data"></param>
        /// <returns></returns>
        public bool GetPlotData(int number, out BDataPlot plot_data)
        {
            bool rtn = false;
            plot_data = null;

            //数値一致
            List<BDataPlot> find_plist = DataList.FindAll
            (
                delegate(BDataPlot dp)
                {
                    return dp.D_Num == number;
                }
            );
            //見つからなければ、最終点から補完する
            if (find_plist == null || find_plist.Count == 0)
            {
                //最終点を探す
                BDataPlot plotLast;
                // The reference point is the list's final element, not the one with the highest
                // D_Num.
                if (!GetLastPlotData(out plotLast))
                {
                    return rtn;
                }

                //おかしな値が帰ってきていたら
                if (string.IsNullOrEmpty(plotLast.Date))
                {
                    return rtn;
                }
                if (string.IsNullOrEmpty(plotLast.Time))
                {
                    return rtn;
                }

                //足りない点を補完する
                plot_data = new BDataPlot(number);
                plot_data.C_judge = "OFF";
                plot_data.Date = plotLast.Date;
                plot_data.Time = plotLast.Time;
                plot_data.Rrange = plotLast.Rrange;
                plot_data.Resistance = double.NaN;
                plot_data.Vrange = plotLast.Vrange;
                plot_data.Voltage = double.NaN;
                plot_data.Temperature = double.NaN;
                plot_data.TempUnit = plotLast.TempUnit;

                //データがある事を伝える
                rtn = true;

                //返却
                return rtn;
            }
            else
            {
                //最初のものを出力
                plot_data = find_plist[0];

                //データがある事を伝える
                rtn = true;

                //返却
                return rtn;
            }
        }

        /// <summary>
        /// 最終点を取得する
        /// </summary>
        /// <param name="plot_data"></param>
        /// <returns></returns>
        private bool GetLastPlotData(out BDataPlot plot_data)
        {
            bool rtn = false;
            plot_data = null;

            //データがないので見つからない
            if (DataList == null)
            {
                return rtn;
            }

            //最終点
            plot_data = DataList.LastOrDefault();
            if (plot_data == null)
            {
                return rtn;
            }

            //発見できれば
            rtn = true;

            //true
            return rtn;
        }

        public BatteryPlot Clone()
        {
            // The new list holds the same BDataPlot references and the same BColor instance.
            // Editing a point or a colour shows in both plots, while adding or removing points
            // does not.
            BatteryPlot clone = new BatteryPlot();
            clone.Memory = this.Memory;
            clone.Color = this.Color;
            clone.DataList = this.DataList.ToList<BDataPlot>();

            return clone;
        }

        #endregion
    }
}
