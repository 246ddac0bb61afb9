/*
 * Keeps a list of BatteryTrend series, at most one per D_Num when filled through Add. Adding a
 * BatteryPlot takes, for each existing trend, the sample that the plot returns for that trend's
 * number and inserts it in time order. Removing a BatteryPlot deletes matching samples by their
 * Date and Time strings. Trends must exist before plots are added, because samples for numbers
 * with no trend are ignored.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace PBattery
{
    public class BatteryTrendCollection
    {
        public List<BatteryTrend> Trends { get; set; }

        public BatteryTrendCollection()
        {
            Trends = new List<BatteryTrend>();
        }

        public int GetCount()
        {
            return Trends.Count();
        }

        /// <summary>
        /// Numbers are returned in the order the trends were added.
        /// </summary>
        public List<int> GetDataNumberList()
        {
            List<int> dlist = new List<int>();
            foreach(var item in Trends){
                dlist.Add(item.D_Num);
            }
            return dlist;
        }

        public bool IsContainsKeyNumber(int number)
        {
            bool ret = false;
            foreach(var item in Trends){
                if(number == item.D_Num){
                    ret = true;
                    break;
                }
            }
            return ret;
        }

        /// <summary>
        /// A trend whose number already exists is dropped silently, and the first trend with that
        /// number is kept.
        /// </summary>
        public void Add(BatteryTrend trend)
        {
            if (IsContainsKeyNumber(trend.D_Num)){
                return;
            }
            Trends.Add(trend);
        }

        public void Add(BatteryPlot battery_plot)
        {
            foreach (var item in Trends)
            {
                int d_num = item.D_Num;
                BDataPlot battery_plot_data;
                // A false result from GetPlotData means the plot has no sample for this number, so
                // this trend is left unchanged.
                if (!battery_plot.GetPlotData(d_num, out battery_plot_data)){
                    continue;
                }
                item.Add(battery_plot_data);
            }
        }

        /// <summary>
        /// An unknown number does nothing.
        /// </summary>
        public void Remove(int number)
        {
            if(IsContainsKeyNumber(number)){
                Trends.RemoveAll(trend => trend.D_Num == number);
            }
        }

        public void Remove(BatteryPlot battery_plot)
        {
            foreach (var item in Trends)
            {
                int d_num = item.D_Num;
                BDataPlot battery_plot_data;
                if (!battery_plot.GetPlotData(d_num, out battery_plot_data)){
                    continue;
                }

                // Without these checks, a placeholder with an empty Date and Time would remove
                // every undated entry in the trend, since "" equals "".
                if (string.IsNullOrEmpty(battery_plot_data.Date)){
                    continue;
                }
                if (string.IsNullOrEmpty(battery_plot_data.Time)){
                    continue;
                }
                // DataList has a public setter, so it can be null here.
                if (item.DataList == null) {
                    continue;
                }
                item.DataList.RemoveAll(dp => dp.Date == battery_plot_data.Date && dp.Time == battery_plot_data.Time);
            }
        }

        public void Clear()
        {
            Trends.Clear();
        }
    }
}
