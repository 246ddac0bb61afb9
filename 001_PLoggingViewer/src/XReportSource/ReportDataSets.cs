// Typed data sets that FrmReport fills and the report Logging.rdlc shows (one table each; images A..J and
// statistics CH1..CH8 share their columns).
using System;
using System.Data;

namespace PLoggingViewer
{

    public partial class dsInstrument : ReportDataSet
    {
        /// <summary>
        /// Uses the same table name string as the dtInstrumentDataTable constructor below; change
        /// the two together.
        /// </summary>
        public dtInstrumentDataTable dtInstrument { get { return Table<dtInstrumentDataTable>("dtInstrument"); } }

        /// <summary>
        /// Typed table with the three text columns CH, Comment and Name.
        /// </summary>
        public class dtInstrumentDataTable : ReportTable<dtInstrumentRow>
        {
            /// <summary>
            /// The base call takes the table name, a factory that wraps the DataRowBuilder in a
            /// dtInstrumentRow, and the column names, which must match the strings the row's Get
            /// and Set calls use.
            /// </summary>
            public dtInstrumentDataTable() : base("dtInstrument", b => new dtInstrumentRow(b), "CH", "Comment", "Name") { }
            /// <summary>
            /// Rows come through NewTypedRow and the factory above, so they arrive as
            /// dtInstrumentRow without a cast.
            /// </summary>
            public dtInstrumentRow NewdtInstrumentRow() { return NewTypedRow(); }
            /// <summary>
            /// Creating and adding are two steps: fill the row from NewdtInstrumentRow, then pass
            /// it here.
            /// </summary>
            public void AdddtInstrumentRow(dtInstrumentRow row) { AddTypedRow(row); }
        }

        public class dtInstrumentRow : ReportRow
        {
            /// <summary>
            /// Internal, so code outside the assembly gets rows only through the table.
            /// </summary>
            internal dtInstrumentRow(DataRowBuilder builder) : base(builder) { }
            /// <summary>
            /// Each property reads and writes the column of the same name as a string; a typo in
            /// the name string shows up only at run time.
            /// </summary>
            public string CH { get { return Get<string>("CH"); } set { Set("CH", value); } }
            public string Comment { get { return Get<string>("Comment"); } set { Set("Comment", value); } }
            public string Name { get { return Get<string>("Name"); } set { Set("Name", value); } }
        }
    }

    public partial class dsInformation : ReportDataSet
    {
        /// <summary>
        /// The name "dtInfromation" is written the same way here, in the constructor and in the
        /// class names; change all of them together.
        /// </summary>
        public dtInfromationDataTable dtInfromation { get { return Table<dtInfromationDataTable>("dtInfromation"); } }

        /// <summary>
        /// Typed table with the run's interval and its start and stop, each split into date and
        /// time text.
        /// </summary>
        public class dtInfromationDataTable : ReportTable<dtInfromationRow>
        {
            /// <summary>
            /// Five text columns in the order Interval, StartDate, StartTime, StopDate, StopTime.
            /// </summary>
            public dtInfromationDataTable() : base("dtInfromation", b => new dtInfromationRow(b), "Interval", "StartDate", "StartTime", "StopDate", "StopTime") { }
            public dtInfromationRow NewdtInfromationRow() { return NewTypedRow(); }
            public void AdddtInfromationRow(dtInfromationRow row) { AddTypedRow(row); }
        }

        /// <summary>
        /// Row type for the information table; its properties use the same five names as the
        /// constructor.
        /// </summary>
        public class dtInfromationRow : ReportRow
        {
            internal dtInfromationRow(DataRowBuilder builder) : base(builder) { }
            /// <summary>
            /// Interval is stored as text, so any formatting is done before it is set.
            /// </summary>
            public string Interval { get { return Get<string>("Interval"); } set { Set("Interval", value); } }
            public string StartDate { get { return Get<string>("StartDate"); } set { Set("StartDate", value); } }
            public string StartTime { get { return Get<string>("StartTime"); } set { Set("StartTime", value); } }
            /// <summary>
            /// The stop moment is split into StopDate and StopTime the same way as the start.
            /// </summary>
            public string StopDate { get { return Get<string>("StopDate"); } set { Set("StopDate", value); } }
            public string StopTime { get { return Get<string>("StopTime"); } set { Set("StopTime", value); } }
        }
    }

    public partial class dsStatistic : ReportDataSet
    {
        /// <summary>
        /// Eight fixed tables, one per channel slot CH1 to CH8; there is no table for a ninth
        /// channel.
        /// </summary>
        public dtStatistics_CH1DataTable dtStatistics_CH1 { get { return Table<dtStatistics_CH1DataTable>("dtStatistics_CH1"); } }
        public dtStatistics_CH2DataTable dtStatistics_CH2 { get { return Table<dtStatistics_CH2DataTable>("dtStatistics_CH2"); } }
        public dtStatistics_CH3DataTable dtStatistics_CH3 { get { return Table<dtStatistics_CH3DataTable>("dtStatistics_CH3"); } }
        public dtStatistics_CH4DataTable dtStatistics_CH4 { get { return Table<dtStatistics_CH4DataTable>("dtStatistics_CH4"); } }
        public dtStatistics_CH5DataTable dtStatistics_CH5 { get { return Table<dtStatistics_CH5DataTable>("dtStatistics_CH5"); } }
        public dtStatistics_CH6DataTable dtStatistics_CH6 { get { return Table<dtStatistics_CH6DataTable>("dtStatistics_CH6"); } }
        public dtStatistics_CH7DataTable dtStatistics_CH7 { get { return Table<dtStatistics_CH7DataTable>("dtStatistics_CH7"); } }
        /// <summary>
        /// CH8 is the last statistics slot.
        /// </summary>
        public dtStatistics_CH8DataTable dtStatistics_CH8 { get { return Table<dtStatistics_CH8DataTable>("dtStatistics_CH8"); } }

        /// <summary>
        /// Shared row base for all eight statistic tables: each per-channel row class adds only a
        /// constructor, so a column added here must also be added to all eight table constructors.
        /// </summary>
        public class StatisticRow : ReportRow
        {
            /// <summary>
            /// Protected, so only the per-channel row classes build it.
            /// </summary>
            protected StatisticRow(DataRowBuilder builder) : base(builder) { }
            /// <summary>
            /// The average is kept as separate value and unit text.
            /// </summary>
            public string AVG_Value { get { return Get<string>("AVG_Value"); } set { Set("AVG_Value", value); } }
            public string AVG_Unit { get { return Get<string>("AVG_Unit"); } set { Set("AVG_Unit", value); } }
            /// <summary>
            /// The maximum keeps its date and time as well as its value and unit, so the report can
            /// show when it happened.
            /// </summary>
            public string MAX_Date { get { return Get<string>("MAX_Date"); } set { Set("MAX_Date", value); } }
            public string MAX_Time { get { return Get<string>("MAX_Time"); } set { Set("MAX_Time", value); } }
            public string MAX_Value { get { return Get<string>("MAX_Value"); } set { Set("MAX_Value", value); } }
            public string MAX_Unit { get { return Get<string>("MAX_Unit"); } set { Set("MAX_Unit", value); } }
            /// <summary>
            /// The minimum has the same four fields as the maximum.
            /// </summary>
            public string MIN_Date { get { return Get<string>("MIN_Date"); } set { Set("MIN_Date", value); } }
            public string MIN_Time { get { return Get<string>("MIN_Time"); } set { Set("MIN_Time", value); } }
            public string MIN_Value { get { return Get<string>("MIN_Value"); } set { Set("MIN_Value", value); } }
            public string MIN_Unit { get { return Get<string>("MIN_Unit"); } set { Set("MIN_Unit", value); } }
        }

        /// <summary>
        /// Table for channel slot 1; the other seven differ only in table name and row type.
        /// </summary>
        public class dtStatistics_CH1DataTable : ReportTable<dtStatistics_CH1Row>
        {
            /// <summary>
            /// The column list must stay identical to the other seven statistic tables and to
            /// StatisticRow's property names.
            /// </summary>
            public dtStatistics_CH1DataTable() : base("dtStatistics_CH1", b => new dtStatistics_CH1Row(b), "AVG_Value", "AVG_Unit", "MAX_Date", "MAX_Time", "MAX_Value", "MAX_Unit", "MIN_Date", "MIN_Time", "MIN_Value", "MIN_Unit") { }
            public dtStatistics_CH1Row NewdtStatistics_CH1Row() { return NewTypedRow(); }
            public void AdddtStatistics_CH1Row(dtStatistics_CH1Row row) { AddTypedRow(row); }
        }

        /// <summary>
        /// Empty subclass: gives slot 1 its own row type for the typed table while reusing
        /// StatisticRow's columns.
        /// </summary>
        public class dtStatistics_CH1Row : StatisticRow
        {
            internal dtStatistics_CH1Row(DataRowBuilder builder) : base(builder) { }
        }

        public class dtStatistics_CH2DataTable : ReportTable<dtStatistics_CH2Row>
        {
            /// <summary>
            /// Same ten columns as slot 1 under the table name "dtStatistics_CH2".
            /// </summary>
            public dtStatistics_CH2DataTable() : base("dtStatistics_CH2", b => new dtStatistics_CH2Row(b), "AVG_Value", "AVG_Unit", "MAX_Date", "MAX_Time", "MAX_Value", "MAX_Unit", "MIN_Date", "MIN_Time", "MIN_Value", "MIN_Unit") { }
            /// <summary>
            /// Returns a dtStatistics_CH2Row, so StatisticRow's properties are reachable without a
            /// cast.
            /// </summary>
            public dtStatistics_CH2Row NewdtStatistics_CH2Row() { return NewTypedRow(); }
            public void AdddtStatistics_CH2Row(dtStatistics_CH2Row row) { AddTypedRow(row); }
        }

        public class dtStatistics_CH2Row : StatisticRow
        {
            internal dtStatistics_CH2Row(DataRowBuilder builder) : base(builder) { }
        }

        public class dtStatistics_CH3DataTable : ReportTable<dtStatistics_CH3Row>
        {
            /// <summary>
            /// Slot 3 table; its name string matches the dtStatistics_CH3 property above.
            /// </summary>
            public dtStatistics_CH3DataTable() : base("dtStatistics_CH3", b => new dtStatistics_CH3Row(b), "AVG_Value", "AVG_Unit", "MAX_Date", "MAX_Time", "MAX_Value", "MAX_Unit", "MIN_Date", "MIN_Time", "MIN_Value", "MIN_Unit") { }
            public dtStatistics_CH3Row NewdtStatistics_CH3Row() { return NewTypedRow(); }
            public void AdddtStatistics_CH3Row(dtStatistics_CH3Row row) { AddTypedRow(row); }
        }

        public class dtStatistics_CH3Row : StatisticRow
        {
            internal dtStatistics_CH3Row(DataRowBuilder builder) : base(builder) { }
        }

        public class dtStatistics_CH4DataTable : ReportTable<dtStatistics_CH4Row>
        {
            /// <summary>
            /// Slot 4 table with the shared statistic columns.
            /// </summary>
            public dtStatistics_CH4DataTable() : base("dtStatistics_CH4", b => new dtStatistics_CH4Row(b), "AVG_Value", "AVG_Unit", "MAX_Date", "MAX_Time", "MAX_Value", "MAX_Unit", "MIN_Date", "MIN_Time", "MIN_Value", "MIN_Unit") { }
            public dtStatistics_CH4Row NewdtStatistics_CH4Row() { return NewTypedRow(); }
            public void AdddtStatistics_CH4Row(dtStatistics_CH4Row row) { AddTypedRow(row); }
        }

        public class dtStatistics_CH4Row : StatisticRow
        {
            internal dtStatistics_CH4Row(DataRowBuilder builder) : base(builder) { }
        }

        public class dtStatistics_CH5DataTable : ReportTable<dtStatistics_CH5Row>
        {
            /// <summary>
            /// Slot 5 table with the shared statistic columns.
            /// </summary>
            public dtStatistics_CH5DataTable() : base("dtStatistics_CH5", b => new dtStatistics_CH5Row(b), "AVG_Value", "AVG_Unit", "MAX_Date", "MAX_Time", "MAX_Value", "MAX_Unit", "MIN_Date", "MIN_Time", "MIN_Value", "MIN_Unit") { }
            public dtStatistics_CH5Row NewdtStatistics_CH5Row() { return NewTypedRow(); }
            public void AdddtStatistics_CH5Row(dtStatistics_CH5Row row) { AddTypedRow(row); }
        }

        public class dtStatistics_CH5Row : StatisticRow
        {
            internal dtStatistics_CH5Row(DataRowBuilder builder) : base(builder) { }
        }

        public class dtStatistics_CH6DataTable : ReportTable<dtStatistics_CH6Row>
        {
            /// <summary>
            /// Slot 6 table with the shared statistic columns.
            /// </summary>
            public dtStatistics_CH6DataTable() : base("dtStatistics_CH6", b => new dtStatistics_CH6Row(b), "AVG_Value", "AVG_Unit", "MAX_Date", "MAX_Time", "MAX_Value", "MAX_Unit", "MIN_Date", "MIN_Time", "MIN_Value", "MIN_Unit") { }
            public dtStatistics_CH6Row NewdtStatistics_CH6Row() { return NewTypedRow(); }
            public void AdddtStatistics_CH6Row(dtStatistics_CH6Row row) { AddTypedRow(row); }
        }

        public class dtStatistics_CH6Row : StatisticRow
        {
            internal dtStatistics_CH6Row(DataRowBuilder builder) : base(builder) { }
        }

        public class dtStatistics_CH7DataTable : ReportTable<dtStatistics_CH7Row>
        {
            /// <summary>
            /// Slot 7 table with the shared statistic columns.
            /// </summary>
            public dtStatistics_CH7DataTable() : base("dtStatistics_CH7", b => new dtStatistics_CH7Row(b), "AVG_Value", "AVG_Unit", "MAX_Date", "MAX_Time", "MAX_Value", "MAX_Unit", "MIN_Date", "MIN_Time", "MIN_Value", "MIN_Unit") { }
            public dtStatistics_CH7Row NewdtStatistics_CH7Row() { return NewTypedRow(); }
            public void AdddtStatistics_CH7Row(dtStatistics_CH7Row row) { AddTypedRow(row); }
        }

        public class dtStatistics_CH7Row : StatisticRow
        {
            internal dtStatistics_CH7Row(DataRowBuilder builder) : base(builder) { }
        }

        public class dtStatistics_CH8DataTable : ReportTable<dtStatistics_CH8Row>
        {
            /// <summary>
            /// Slot 8 table, the last one; a statistic column change ends here after the seven
            /// before it.
            /// </summary>
            public dtStatistics_CH8DataTable() : base("dtStatistics_CH8", b => new dtStatistics_CH8Row(b), "AVG_Value", "AVG_Unit", "MAX_Date", "MAX_Time", "MAX_Value", "MAX_Unit", "MIN_Date", "MIN_Time", "MIN_Value", "MIN_Unit") { }
            public dtStatistics_CH8Row NewdtStatistics_CH8Row() { return NewTypedRow(); }
            public void AdddtStatistics_CH8Row(dtStatistics_CH8Row row) { AddTypedRow(row); }
        }

        public class dtStatistics_CH8Row : StatisticRow
        {
            /// <summary>
            /// Like the other slot rows, it only forwards the builder to StatisticRow.
            /// </summary>
            internal dtStatistics_CH8Row(DataRowBuilder builder) : base(builder) { }
        }
    }

    public partial class dsResult : ReportDataSet
    {
        /// <summary>
        /// Uses the same table name string as the dtResultDataTable constructor below.
        /// </summary>
        public dtResultDataTable dtResult { get { return Table<dtResultDataTable>("dtResult"); } }

        /// <summary>
        /// One row per sample: number, date, time, then value and unit for channel slots 1 to 8.
        /// </summary>
        public class dtResultDataTable : ReportTable<dtResultRow>
        {
            /// <summary>
            /// Nineteen text columns: D_Num, Date, Time and a Value/Unit pair for each of the eight
            /// slots.
            /// </summary>
            public dtResultDataTable() : base("dtResult", b => new dtResultRow(b), "D_Num", "Date", "Time", "CH1_Value", "CH1_Unit", "CH2_Value", "CH2_Unit", "CH3_Value", "CH3_Unit", "CH4_Value", "CH4_Unit", "CH5_Value", "CH5_Unit", "CH6_Value", "CH6_Unit", "CH7_Value", "CH7_Unit", "CH8_Value", "CH8_Unit") { }
            public dtResultRow NewdtResultRow() { return NewTypedRow(); }
            /// <summary>
            /// Rows from NewdtResultRow are added here after they are filled.
            /// </summary>
            public void AdddtResultRow(dtResultRow row) { AddTypedRow(row); }
        }

        public class dtResultRow : ReportRow
        {
            internal dtResultRow(DataRowBuilder builder) : base(builder) { }
            /// <summary>
            /// D_Num is text, so the sample number is formatted before it is set.
            /// </summary>
            public string D_Num { get { return Get<string>("D_Num"); } set { Set("D_Num", value); } }
            public string Date { get { return Get<string>("Date"); } set { Set("Date", value); } }
            public string Time { get { return Get<string>("Time"); } set { Set("Time", value); } }
            /// <summary>
            /// Value and unit are separate columns here, unlike the combined "value unit" cells
            /// that GetLoggingDataList builds for the screen.
            /// </summary>
            public string CH1_Value { get { return Get<string>("CH1_Value"); } set { Set("CH1_Value", value); } }
            public string CH1_Unit { get { return Get<string>("CH1_Unit"); } set { Set("CH1_Unit", value); } }
            public string CH2_Value { get { return Get<string>("CH2_Value"); } set { Set("CH2_Value", value); } }
            public string CH2_Unit { get { return Get<string>("CH2_Unit"); } set { Set("CH2_Unit", value); } }
            public string CH3_Value { get { return Get<string>("CH3_Value"); } set { Set("CH3_Value", value); } }
            public string CH3_Unit { get { return Get<string>("CH3_Unit"); } set { Set("CH3_Unit", value); } }
            public string CH4_Value { get { return Get<string>("CH4_Value"); } set { Set("CH4_Value", value); } }
            public string CH4_Unit { get { return Get<string>("CH4_Unit"); } set { Set("CH4_Unit", value); } }
            public string CH5_Value { get { return Get<string>("CH5_Value"); } set { Set("CH5_Value", value); } }
            public string CH5_Unit { get { return Get<string>("CH5_Unit"); } set { Set("CH5_Unit", value); } }
            public string CH6_Value { get { return Get<string>("CH6_Value"); } set { Set("CH6_Value", value); } }
            public string CH6_Unit { get { return Get<string>("CH6_Unit"); } set { Set("CH6_Unit", value); } }
            public string CH7_Value { get { return Get<string>("CH7_Value"); } set { Set("CH7_Value", value); } }
            public string CH7_Unit { get { return Get<string>("CH7_Unit"); } set { Set("CH7_Unit", value); } }
            /// <summary>
            /// CH8 is the last slot; the table has no columns for more channels.
            /// </summary>
            public string CH8_Value { get { return Get<string>("CH8_Value"); } set { Set("CH8_Value", value); } }
            public string CH8_Unit { get { return Get<string>("CH8_Unit"); } set { Set("CH8_Unit", value); } }
        }
    }

    public partial class dsGraph : ReportDataSet
    {
        /// <summary>
        /// Uses the same table name string as the dtGraphDataTable constructor below.
        /// </summary>
        public dtGraphDataTable dtGraph { get { return Table<dtGraphDataTable>("dtGraph"); } }

        /// <summary>
        /// Typed table of graph points, with both text and typed time columns.
        /// </summary>
        public class dtGraphDataTable : ReportTable<dtGraphRow>
        {
            /// <summary>
            /// Date and Time are named with no type after them, while Datetime, TimeSpan and each
            /// Value_CH column are followed by typeof(...), matching the DateTime, TimeSpan and
            /// double accessors below.
            /// </summary>
            public dtGraphDataTable() : base("dtGraph", b => new dtGraphRow(b), "Date", "Time", "Datetime", typeof(DateTime), "TimeSpan", typeof(TimeSpan), "Value_CH1", typeof(double), "Value_CH2", typeof(double), "Value_CH3", typeof(double), "Value_CH4", typeof(double), "Value_CH5", typeof(double), "Value_CH6", typeof(double), "Value_CH7", typeof(double), "Value_CH8", typeof(double)) { }
            public dtGraphRow NewdtGraphRow() { return NewTypedRow(); }
            public void AdddtGraphRow(dtGraphRow row) { AddTypedRow(row); }
        }

        /// <summary>
        /// Row type for the graph table; unlike the other rows it reads non-string types.
        /// </summary>
        public class dtGraphRow : ReportRow
        {
            internal dtGraphRow(DataRowBuilder builder) : base(builder) { }
            public string Date { get { return Get<string>("Date"); } set { Set("Date", value); } }
            public string Time { get { return Get<string>("Time"); } set { Set("Time", value); } }
            /// <summary>
            /// Datetime is a DateTime column, while Date and Time above are strings.
            /// </summary>
            public DateTime Datetime { get { return Get<DateTime>("Datetime"); } set { Set("Datetime", value); } }
            /// <summary>
            /// The property shares its name with the type; inside Get&lt;TimeSpan&gt; the name is
            /// read as the type, which C# allows.
            /// </summary>
            public TimeSpan TimeSpan { get { return Get<TimeSpan>("TimeSpan"); } set { Set("TimeSpan", value); } }
            /// <summary>
            /// Values here are doubles with no unit column, unlike dtResult.
            /// </summary>
            public double Value_CH1 { get { return Get<double>("Value_CH1"); } set { Set("Value_CH1", value); } }
            public double Value_CH2 { get { return Get<double>("Value_CH2"); } set { Set("Value_CH2", value); } }
            public double Value_CH3 { get { return Get<double>("Value_CH3"); } set { Set("Value_CH3", value); } }
            public double Value_CH4 { get { return Get<double>("Value_CH4"); } set { Set("Value_CH4", value); } }
            public double Value_CH5 { get { return Get<double>("Value_CH5"); } set { Set("Value_CH5", value); } }
            public double Value_CH6 { get { return Get<double>("Value_CH6"); } set { Set("Value_CH6", value); } }
            public double Value_CH7 { get { return Get<double>("Value_CH7"); } set { Set("Value_CH7", value); } }
            /// <summary>
            /// Value_CH8 is the last value column, so the graph table holds at most eight channels.
            /// </summary>
            public double Value_CH8 { get { return Get<double>("Value_CH8"); } set { Set("Value_CH8", value); } }
        }
    }

}
