// Typed data sets that FrmReport fills and the report General.rdlc shows (images A..J share their columns).
// Their base classes and the sets both viewers fill alike (cover, parameter, header, contents, image) are 001's
// (XReportSource/ReportTable.cs, built in GENNECTXHelper).
using System;
using System.Data;
using PLoggingViewer;

namespace PGeneralViewer
{
    public class dsCover : PLoggingViewer.dsCover { }

    public class dsParameter : PLoggingViewer.dsParameter { }

    public class dsHeader : PLoggingViewer.dsHeader { }

    public class dsContents : PLoggingViewer.dsContents { }

    public partial class dsResult : ReportDataSet
    {
        public dtResultDataTable dtResult { get { return Table<dtResultDataTable>("dtResult"); } }

        public class dtResultDataTable : ReportTable<dtResultRow>
        {
            public dtResultDataTable() : base("dtResult", b => new dtResultRow(b), "D_Num", typeof(long), "Date", "Time", "Instrument", "Model", "Mode", "Function", "Segment", "Filter", "BLevel", "RFStrength", "Value", "Unit", "Status_1", "Status_2", "Comment", "BackColor") { }
            public dtResultRow NewdtResultRow() { return NewTypedRow(); }
            public void AdddtResultRow(dtResultRow row) { AddTypedRow(row); }
        }

        public class dtResultRow : ReportRow
        {
            internal dtResultRow(DataRowBuilder builder) : base(builder) { }
            public long D_Num { get { return Get<long>("D_Num"); } set { Set("D_Num", value); } }
            public string Date { get { return Get<string>("Date"); } set { Set("Date", value); } }
            public string Time { get { return Get<string>("Time"); } set { Set("Time", value); } }
            public string Instrument { get { return Get<string>("Instrument"); } set { Set("Instrument", value); } }
            public string Model { get { return Get<string>("Model"); } set { Set("Model", value); } }
            public string Mode { get { return Get<string>("Mode"); } set { Set("Mode", value); } }
            public string Function { get { return Get<string>("Function"); } set { Set("Function", value); } }
            public string Segment { get { return Get<string>("Segment"); } set { Set("Segment", value); } }
            public string Filter { get { return Get<string>("Filter"); } set { Set("Filter", value); } }
            public string BLevel { get { return Get<string>("BLevel"); } set { Set("BLevel", value); } }
            public string RFStrength { get { return Get<string>("RFStrength"); } set { Set("RFStrength", value); } }
            public string Value { get { return Get<string>("Value"); } set { Set("Value", value); } }
            public string Unit { get { return Get<string>("Unit"); } set { Set("Unit", value); } }
            public string Status_1 { get { return Get<string>("Status_1"); } set { Set("Status_1", value); } }
            public string Status_2 { get { return Get<string>("Status_2"); } set { Set("Status_2", value); } }
            public string Comment { get { return Get<string>("Comment"); } set { Set("Comment", value); } }
            public string BackColor { get { return Get<string>("BackColor"); } set { Set("BackColor", value); } }
        }
    }

    public class dsImage : PLoggingViewer.dsImage { }
}
