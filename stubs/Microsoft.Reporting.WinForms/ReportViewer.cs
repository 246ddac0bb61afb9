// Stand-in for Microsoft.Reporting.WinForms (ReportViewer control, not served here). It holds the report
// definition, data sources and parameters it is given; RefreshReport lists them (report name, each data
// source with its rows, each parameter) in a plain text view instead of rendering the report.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Data;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using System.Xml.Linq;

namespace Microsoft.Reporting.WinForms
{
    public enum PageCountMode
    {
        Estimate,
        Actual,
    }

    public class ReportDataSource
    {
        public ReportDataSource() { }

        public ReportDataSource(string name, object value)
        {
            Name = name;
            Value = value;
        }

        public string Name { get; set; }
        public object Value { get; set; }
    }

    public class ReportParameter
    {
        public ReportParameter(string name, string value) : this(name, value, true) { }

        public ReportParameter(string name, string value, bool visible)
        {
            Name = name;
            Values = new List<string> { value };
            Visible = visible;
        }

        public string Name { get; set; }
        public List<string> Values { get; private set; }
        public bool Visible { get; set; }
    }

    public class ReportErrorEventArgs : EventArgs
    {
        public ReportErrorEventArgs(Exception exception)
        {
            Exception = exception;
        }

        public Exception Exception { get; private set; }
        public bool Handled { get; set; }
    }

    public delegate void ReportErrorEventHandler(object sender, ReportErrorEventArgs e);

    public class LocalReport
    {
        private readonly Dictionary<string, string> mParameters = new Dictionary<string, string>();

        public LocalReport()
        {
            DataSources = new Collection<ReportDataSource>();
        }

        public string ReportEmbeddedResource { get; set; }
        public Collection<ReportDataSource> DataSources { get; private set; }

        /// <summary>The report definition (RDL XML) last loaded.</summary>
        public XDocument Definition { get; private set; }

        public IDictionary<string, string> Parameters { get { return mParameters; } }

        public void LoadReportDefinition(Stream report)
        {
            Definition = XDocument.Load(report);
        }

        public void SetParameters(IEnumerable<ReportParameter> parameters)
        {
            foreach (ReportParameter p in parameters)
                mParameters[p.Name] = p.Values.FirstOrDefault();
        }

        public void SetParameters(ReportParameter parameter)
        {
            SetParameters(new[] { parameter });
        }
    }

    public class ReportViewer : UserControl
    {
        private readonly TextBox mView = new TextBox { Multiline = true, ReadOnly = true, ScrollBars = ScrollBars.Both, Dock = DockStyle.Fill, WordWrap = false };

        public ReportViewer()
        {
            LocalReport = new LocalReport();
            Controls.Add(mView);
        }

        public LocalReport LocalReport { get; private set; }
        public PageCountMode PageCountMode { get; set; }
        public bool ShowPrintButton { get; set; }

        public event ReportErrorEventHandler ReportError;

        public void CancelRendering(int millisecondsTimeout)
        {
        }

        public void RefreshReport()
        {
            try
            {
                mView.Text = Describe();
            }
            catch (Exception ex)
            {
                ReportErrorEventArgs args = new ReportErrorEventArgs(ex);
                if (ReportError != null) ReportError(this, args);
                if (!args.Handled) throw;
            }
        }

        /// <summary>The report's data and parameters as text, one line per row.</summary>
        public string Describe()
        {
            StringBuilder sb = new StringBuilder();
            if (LocalReport.Definition == null) throw new InvalidOperationException("No report definition has been loaded.");
            XNamespace ns = LocalReport.Definition.Root.Name.Namespace;
            sb.AppendLine("Report data sets: " + string.Join(", ", LocalReport.Definition.Descendants(ns + "DataSet").Select(d => (string)d.Attribute("Name"))));
            foreach (ReportDataSource source in LocalReport.DataSources)
            {
                IEnumerable rows = source.Value as IEnumerable;
                DataTable table = source.Value as DataTable;
                if (table == null && source.Value is BindingSource) table = ((BindingSource)source.Value).DataSource as DataTable;
                if (table != null) rows = table.Rows;
                int count = rows == null ? 0 : rows.Cast<object>().Count();
                sb.AppendLine(string.Format("[{0}] {1} rows", source.Name, count));
                if (table == null) continue;
                foreach (DataRow row in table.Rows)
                    sb.AppendLine("  " + string.Join(" | ", row.ItemArray.Select(v => v is byte[] ? "(image)" : Convert.ToString(v))));
            }
            foreach (KeyValuePair<string, string> p in LocalReport.Parameters)
                sb.AppendLine(string.Format("{0} = {1}", p.Key, p.Value));
            return sb.ToString().Replace("\n", "\r\n").Replace("\r\r", "\r");
        }
    }
}
