/*
 * Holds one measured sample: its date and time strings, resistance, voltage and temperature values
 * with their display text and units, a judgement string, and the plot colors. Setting Date or Time
 * joins the two strings and parses them into DateTime, which BatteryTrend sorts on. If the pair
 * does not parse, DateTime keeps its previous value. The int constructor builds an empty, numbered
 * placeholder.
 */
using System;

namespace PBattery
{
    public class BDataPlot
    {
        public bool Exist { get; set; }
        /// <summary>
        /// Either Date or Time can be set first, because each setter re-parses the pair using the
        /// current value of the other.
        /// </summary>
        public string Date
        {
            get { return mDate; }
            set { mDate = value; UpdateDateTime(); }
        }
        public string Time
        {
            get { return mTime; }
            set { mTime = value; UpdateDateTime(); }
        }
        public string Rrange { get; set; }
        public double Resistance { get; set; }
        public string Resistance_Disp { get; set; }
        public string Resistance_Unit { get; set; }

        public string Vrange { get; set; }
        public double Voltage { get; set; }
        public string Voltage_Disp { get; set; }
        public string Voltage_Unit { get; set; }

        public double Temperature { get; set; }
        public string Temperature_Disp { get; set; }
        public string Temperature_Unit { get; set; }
        public string C_judge { get; set; }
        public double C_resistance_w { get; set; }
        public double C_resistance_f { get; set; }
        public double C_voltage_w { get; set; }
        public int D_Num { get; set; }
        public int FreqShift { get; set; }
        public string Comment { get; set; }
        public int TempUnit { get; set; }
	
        public OxyPlot.OxyColor ColorR { get; set; }
        public OxyPlot.OxyColor ColorV { get; set; }
        public OxyPlot.OxyColor ColorT { get; set; }

        /// <summary>
        /// Normally derived by UpdateDateTime. If it is set directly, a later Date or Time
        /// assignment that parses overwrites it.
        /// </summary>
        public DateTime DateTime { get; set; }

        /// <summary>
        /// Because these start empty, Date and Time read as "" even after the parameterless
        /// constructor, which sets nothing else.
        /// </summary>
        private string mDate = "";
        private string mTime = "";

        public BDataPlot()
        {
        }

        /// <summary>
        /// Creates an unmeasured slot for data number num. Exist is false and DateTime stays at
        /// DateTime.MinValue, so such slots sort before any real sample.
        /// </summary>
        public BDataPlot(int num)
        {
            this.Exist = false;
            this.Date = "";
            this.Time = "";
            this.Rrange = "";
            this.Resistance = 0.0;
            this.Vrange = "";
            this.Voltage = 0.0;
            this.Temperature = 0.0;
            this.Resistance_Disp = "";
            this.Resistance_Unit = "";
            this.Voltage_Disp = "";
            this.Voltage_Unit = "";
            this.Temperature_Disp = "";
            this.Temperature_Unit = "";
            this.C_judge = "";
            this.C_resistance_w = 0.0;
            this.C_resistance_w = 0.0;
            this.C_voltage_w = 0.0;
            this.D_Num = num;
            this.FreqShift = 0;
            this.Comment = "";
            this.ColorR = new OxyPlot.OxyColor();
            this.ColorV = new OxyPlot.OxyColor();
            this.ColorT = new OxyPlot.OxyColor();
            this.DateTime = new DateTime();
            this.TempUnit = 0;
        }

        /// <summary>
        /// DateTime.TryParse without a format provider uses the current culture. A string that
        /// fails, such as one side still empty while the other holds text it cannot read, leaves
        /// the old DateTime in place rather than resetting it.
        /// </summary>
        private void UpdateDateTime()
        {
            DateTime dt;
            string s = string.Format("{0} {1}", mDate, mTime);
            if (!DateTime.TryParse(s, out dt))
            {
                return;
            }
            this.DateTime = dt;
        }
    }
}
