// Typed data sets that FrmReport fills and the report General.rdlc shows (images A..J share their columns).
// Their base classes are 001's (XReportSource/ReportTable.cs, built in GENNECTXHelper).
using System;
using System.Data;
using PLoggingViewer;

namespace PGeneralViewer
{
    public partial class dsCover : ReportDataSet
    {
        public dtCoverDataTable dtCover { get { return Table<dtCoverDataTable>("dtCover"); } }

        public class dtCoverDataTable : ReportTable<dtCoverRow>
        {
            public dtCoverDataTable() : base("dtCover", b => new dtCoverRow(b), "Title", "Subtitle", "Destination", "Author") { }
            public dtCoverRow NewdtCoverRow() { return NewTypedRow(); }
            public void AdddtCoverRow(dtCoverRow row) { AddTypedRow(row); }
        }

        public class dtCoverRow : ReportRow
        {
            internal dtCoverRow(DataRowBuilder builder) : base(builder) { }
            public string Title { get { return Get<string>("Title"); } set { Set("Title", value); } }
            public string Subtitle { get { return Get<string>("Subtitle"); } set { Set("Subtitle", value); } }
            public string Destination { get { return Get<string>("Destination"); } set { Set("Destination", value); } }
            public string Author { get { return Get<string>("Author"); } set { Set("Author", value); } }
        }
    }

    public partial class dsParameter : ReportDataSet
    {
        public dtParameterDataTable dtParameter { get { return Table<dtParameterDataTable>("dtParameter"); } }

        public class dtParameterDataTable : ReportTable<dtParameterRow>
        {
            public dtParameterDataTable() : base("dtParameter", b => new dtParameterRow(b), "CreationDate", "Logo", typeof(byte[])) { }
            public dtParameterRow NewdtParameterRow() { return NewTypedRow(); }
            public void AdddtParameterRow(dtParameterRow row) { AddTypedRow(row); }
        }

        public class dtParameterRow : ReportRow
        {
            internal dtParameterRow(DataRowBuilder builder) : base(builder) { }
            public string CreationDate { get { return Get<string>("CreationDate"); } set { Set("CreationDate", value); } }
            public byte[] Logo { get { return Get<byte[]>("Logo"); } set { Set("Logo", value); } }
        }
    }

    public partial class dsHeader : ReportDataSet
    {
        public dtHeaderDataTable dtHeader { get { return Table<dtHeaderDataTable>("dtHeader"); } }

        public class dtHeaderDataTable : ReportTable<dtHeaderRow>
        {
            public dtHeaderDataTable() : base("dtHeader", b => new dtHeaderRow(b), "Date", "Time", "Title") { }
            public dtHeaderRow NewdtHeaderRow() { return NewTypedRow(); }
            public void AdddtHeaderRow(dtHeaderRow row) { AddTypedRow(row); }
        }

        public class dtHeaderRow : ReportRow
        {
            internal dtHeaderRow(DataRowBuilder builder) : base(builder) { }
            public string Date { get { return Get<string>("Date"); } set { Set("Date", value); } }
            public string Time { get { return Get<string>("Time"); } set { Set("Time", value); } }
            public string Title { get { return Get<string>("Title"); } set { Set("Title", value); } }
        }
    }

    public partial class dsContents : ReportDataSet
    {
        public dtContentsDataTable dtContents { get { return Table<dtContentsDataTable>("dtContents"); } }

        public class dtContentsDataTable : ReportTable<dtContentsRow>
        {
            public dtContentsDataTable() : base("dtContents", b => new dtContentsRow(b), "Name", "Page", "TotalPage", "index") { }
            public dtContentsRow NewdtContentsRow() { return NewTypedRow(); }
            public void AdddtContentsRow(dtContentsRow row) { AddTypedRow(row); }
        }

        public class dtContentsRow : ReportRow
        {
            internal dtContentsRow(DataRowBuilder builder) : base(builder) { }
            public string Name { get { return Get<string>("Name"); } set { Set("Name", value); } }
            public string Page { get { return Get<string>("Page"); } set { Set("Page", value); } }
            public string TotalPage { get { return Get<string>("TotalPage"); } set { Set("TotalPage", value); } }
            public string index { get { return Get<string>("index"); } set { Set("index", value); } }
        }
    }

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

    public partial class dsImage : ReportDataSet
    {
        public dtImageADataTable dtImageA { get { return Table<dtImageADataTable>("dtImageA"); } }
        public dtImageBDataTable dtImageB { get { return Table<dtImageBDataTable>("dtImageB"); } }
        public dtImageCDataTable dtImageC { get { return Table<dtImageCDataTable>("dtImageC"); } }
        public dtImageDDataTable dtImageD { get { return Table<dtImageDDataTable>("dtImageD"); } }
        public dtImageEDataTable dtImageE { get { return Table<dtImageEDataTable>("dtImageE"); } }
        public dtImageFDataTable dtImageF { get { return Table<dtImageFDataTable>("dtImageF"); } }
        public dtImageGDataTable dtImageG { get { return Table<dtImageGDataTable>("dtImageG"); } }
        public dtImageHDataTable dtImageH { get { return Table<dtImageHDataTable>("dtImageH"); } }
        public dtImageIDataTable dtImageI { get { return Table<dtImageIDataTable>("dtImageI"); } }
        public dtImageJDataTable dtImageJ { get { return Table<dtImageJDataTable>("dtImageJ"); } }

        public class ImageRow : ReportRow
        {
            protected ImageRow(DataRowBuilder builder) : base(builder) { }
            public string Date { get { return Get<string>("Date"); } set { Set("Date", value); } }
            public string Time { get { return Get<string>("Time"); } set { Set("Time", value); } }
            public string Title { get { return Get<string>("Title"); } set { Set("Title", value); } }
            public string ImageTypeStr { get { return Get<string>("ImageTypeStr"); } set { Set("ImageTypeStr", value); } }
            public byte[] ImageByte { get { return Get<byte[]>("ImageByte"); } set { Set("ImageByte", value); } }
        }

        public class dtImageADataTable : ReportTable<dtImageARow>
        {
            public dtImageADataTable() : base("dtImageA", b => new dtImageARow(b), "Date", "Time", "Title", "ImageTypeStr", "ImageByte", typeof(byte[])) { }
            public dtImageARow NewdtImageARow() { return NewTypedRow(); }
            public void AdddtImageARow(dtImageARow row) { AddTypedRow(row); }
        }

        public class dtImageARow : ImageRow
        {
            internal dtImageARow(DataRowBuilder builder) : base(builder) { }
        }

        public class dtImageBDataTable : ReportTable<dtImageBRow>
        {
            public dtImageBDataTable() : base("dtImageB", b => new dtImageBRow(b), "Date", "Time", "Title", "ImageTypeStr", "ImageByte", typeof(byte[])) { }
            public dtImageBRow NewdtImageBRow() { return NewTypedRow(); }
            public void AdddtImageBRow(dtImageBRow row) { AddTypedRow(row); }
        }

        public class dtImageBRow : ImageRow
        {
            internal dtImageBRow(DataRowBuilder builder) : base(builder) { }
        }

        public class dtImageCDataTable : ReportTable<dtImageCRow>
        {
            public dtImageCDataTable() : base("dtImageC", b => new dtImageCRow(b), "Date", "Time", "Title", "ImageTypeStr", "ImageByte", typeof(byte[])) { }
            public dtImageCRow NewdtImageCRow() { return NewTypedRow(); }
            public void AdddtImageCRow(dtImageCRow row) { AddTypedRow(row); }
        }

        public class dtImageCRow : ImageRow
        {
            internal dtImageCRow(DataRowBuilder builder) : base(builder) { }
        }

        public class dtImageDDataTable : ReportTable<dtImageDRow>
        {
            public dtImageDDataTable() : base("dtImageD", b => new dtImageDRow(b), "Date", "Time", "Title", "ImageTypeStr", "ImageByte", typeof(byte[])) { }
            public dtImageDRow NewdtImageDRow() { return NewTypedRow(); }
            public void AdddtImageDRow(dtImageDRow row) { AddTypedRow(row); }
        }

        public class dtImageDRow : ImageRow
        {
            internal dtImageDRow(DataRowBuilder builder) : base(builder) { }
        }

        public class dtImageEDataTable : ReportTable<dtImageERow>
        {
            public dtImageEDataTable() : base("dtImageE", b => new dtImageERow(b), "Date", "Time", "Title", "ImageTypeStr", "ImageByte", typeof(byte[])) { }
            public dtImageERow NewdtImageERow() { return NewTypedRow(); }
            public void AdddtImageERow(dtImageERow row) { AddTypedRow(row); }
        }

        public class dtImageERow : ImageRow
        {
            internal dtImageERow(DataRowBuilder builder) : base(builder) { }
        }

        public class dtImageFDataTable : ReportTable<dtImageFRow>
        {
            public dtImageFDataTable() : base("dtImageF", b => new dtImageFRow(b), "Date", "Time", "Title", "ImageTypeStr", "ImageByte", typeof(byte[])) { }
            public dtImageFRow NewdtImageFRow() { return NewTypedRow(); }
            public void AdddtImageFRow(dtImageFRow row) { AddTypedRow(row); }
        }

        public class dtImageFRow : ImageRow
        {
            internal dtImageFRow(DataRowBuilder builder) : base(builder) { }
        }

        public class dtImageGDataTable : ReportTable<dtImageGRow>
        {
            public dtImageGDataTable() : base("dtImageG", b => new dtImageGRow(b), "Date", "Time", "Title", "ImageTypeStr", "ImageByte", typeof(byte[])) { }
            public dtImageGRow NewdtImageGRow() { return NewTypedRow(); }
            public void AdddtImageGRow(dtImageGRow row) { AddTypedRow(row); }
        }

        public class dtImageGRow : ImageRow
        {
            internal dtImageGRow(DataRowBuilder builder) : base(builder) { }
        }

        public class dtImageHDataTable : ReportTable<dtImageHRow>
        {
            public dtImageHDataTable() : base("dtImageH", b => new dtImageHRow(b), "Date", "Time", "Title", "ImageTypeStr", "ImageByte", typeof(byte[])) { }
            public dtImageHRow NewdtImageHRow() { return NewTypedRow(); }
            public void AdddtImageHRow(dtImageHRow row) { AddTypedRow(row); }
        }

        public class dtImageHRow : ImageRow
        {
            internal dtImageHRow(DataRowBuilder builder) : base(builder) { }
        }

        public class dtImageIDataTable : ReportTable<dtImageIRow>
        {
            public dtImageIDataTable() : base("dtImageI", b => new dtImageIRow(b), "Date", "Time", "Title", "ImageTypeStr", "ImageByte", typeof(byte[])) { }
            public dtImageIRow NewdtImageIRow() { return NewTypedRow(); }
            public void AdddtImageIRow(dtImageIRow row) { AddTypedRow(row); }
        }

        public class dtImageIRow : ImageRow
        {
            internal dtImageIRow(DataRowBuilder builder) : base(builder) { }
        }

        public class dtImageJDataTable : ReportTable<dtImageJRow>
        {
            public dtImageJDataTable() : base("dtImageJ", b => new dtImageJRow(b), "Date", "Time", "Title", "ImageTypeStr", "ImageByte", typeof(byte[])) { }
            public dtImageJRow NewdtImageJRow() { return NewTypedRow(); }
            public void AdddtImageJRow(dtImageJRow row) { AddTypedRow(row); }
        }

        public class dtImageJRow : ImageRow
        {
            internal dtImageJRow(DataRowBuilder builder) : base(builder) { }
        }
    }
}
