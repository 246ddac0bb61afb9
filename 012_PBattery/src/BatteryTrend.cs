/*
 * Holds the time series for one data number, D_Num, with a display label, plot color and selection
 * flag. Add keeps DataList in DateTime order by re-sorting after every insert. Remove drops
 * samples whose Date and Time strings match exactly. The bool constructor can prefill
 * Unit_Data_Count placeholder samples numbered from 1.
 */
using System;
using System.Collections.Generic;

namespace PBattery
{
    public class BatteryTrend
    {
        private int m_d_num = 0;
        /// <summary>
        /// The setter also rebuilds Str_Num from a resource format string, so the label always
        /// follows the number; Str_Num has no setter of its own.
        /// </summary>
        public int D_Num
        {
            get
            {
                return m_d_num;
            }
            set
            {
                m_d_num = value;
                m_str_num = string.Format(Properties.Resources.Txt_Data_Num_String, value);
            }
        }

        private string m_str_num = "";
        public string Str_Num
        {
            get { return m_str_num; }
        }

        public OxyPlot.OxyColor Color { get; set; }

        public bool Selected { get; set; }

        public List<BDataPlot> DataList { get; set; }

        public BatteryTrend()
	    {
            this.D_Num = 1;
            this.Selected = true;
            this.DataList = new List<BDataPlot>();
            this.Color = OxyPlot.OxyColors.White;
	    }

        /// <summary>
        /// A call with no arguments binds to the parameterless constructor, so this one runs only
        /// when a bool is passed explicitly. Passing false gives the same result as the
        /// parameterless constructor.
        /// </summary>
        public BatteryTrend(bool bDefault = false)
        {
            if (!bDefault)
            {
                this.D_Num = 1;
                this.Selected = true;
                this.DataList = new List<BDataPlot>();
                this.Color = OxyPlot.OxyColors.White;
            }
            else
            {
                this.D_Num = 1;
                this.Selected = true;
                this.Color = OxyPlot.OxyColors.White;
                this.DataList = new List<BDataPlot>();
                // With Unit_Data_Count at 3, this adds placeholders numbered 1, 2 and 3, all with
                // the default DateTime.
                for (int i = 0; i < BatteryConst.Unit_Data_Count; i++)
                {
                    BDataPlot plot_data = new BDataPlot(i + 1);
                    this.DataList.Add(plot_data);
                }
            }
        }

        /// <summary>
        /// List.Sort is unstable, so samples with equal DateTime values, such as placeholders, may
        /// change their relative order after any Add.
        /// </summary>
        public void Add(BDataPlot plot_data)
        {
            this.DataList.Add(plot_data);
            this.DataList.Sort(ComparePlotByDateTime);
        }

        /// <summary>
        /// Matching is on the raw strings, not on DateTime, so a sample whose time is written
        /// differently is kept. Every duplicate match is removed.
        /// </summary>
        public void Remove(string str_date, string str_time)
        {
            this.DataList.RemoveAll(plot_data => (plot_data.Date == str_date) && (plot_data.Time == str_time));
        }

        public static int ComparePlotByDateTime(BDataPlot x, BDataPlot y)
        { 
            if (x.DateTime > y.DateTime) return 1;
            else if (x.DateTime < y.DateTime) return -1;
            else return 0;
        }

    }
}
