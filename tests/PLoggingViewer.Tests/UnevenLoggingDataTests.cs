/*
 * Checks that the logging viewer copes with data sets whose parts disagree on the channel count.
 * The cases are statistics for the first channel only, a row that lacks the second channel, and a
 * report built with the first channel hidden. Each case starts from the two-channel JSON, alters
 * it through the Logging model, and opens the viewer on the result.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Windows.Forms;
using BRILAVEL.GENNECT.One.Common.Utilities.Serializer;
using Microsoft.Reporting.WinForms;
using PLogging;
using PLoggingViewer.XController;
using PLoggingViewer.XViews;
using Xunit;

namespace PLoggingViewer.Tests
{
    public partial class PLoggingViewerTests
    {
        // The two-channel data set, changed as a file of another writer may hold it.
        private static string TwoChannelsJsonWith(Action<Logging> change)
        {
            // Round-trips through the Logging model, so the change applies to parsed data and the
            // result is serialized again as the viewer's input.
            Logging logging = JsonSerializer.Deserialize<Logging>(TwoChannelsJson);
            change(logging);
            return JsonSerializer.Serialize(logging);
        }

        /// <summary>
        /// Like the parameterless OpenViewer, but loads the JSON it is given.
        /// </summary>
        private DropTarget OpenViewer(string json)
        {
            var viewer = new DropTarget(HeaderFileOf("logging", "20240501090000_logging.json", json));
            viewer.Show();
            WaitFor(() => ControllerOf(viewer).LoggingDataListBindingSource.DataSource is DataTable);
            return viewer;
        }

        [Fact]
        public void Viewer_StatisticsOfTheFirstChannelOnly_GraphsAndListsBothChannels()
        {
            // Drops the second channel's statistics. The graph still has one series per channel,
            // and the single row still lists both values.
            DropTarget viewer = OpenViewer(TwoChannelsJsonWith(l => l.Statistics[0].ChannelList.RemoveAt(1)));

            Assert.Equal(2, ControllerOf(viewer).GraphView.PltvGraph.Model.Series.Count);
            DataRow row = Assert.Single(((DataTable)ControllerOf(viewer).LoggingDataListBindingSource.DataSource).Rows.Cast<DataRow>());
            Assert.Equal(new object[] { "1.0 V", "25.0 degC" }, new[] { row[2], row[3] });
            viewer.Close();
        }

        [Fact]
        public void Viewer_ARowWithoutTheSecondChannel_GraphsAndListsTheRow()
        {
            // Drops the second channel from the only row. The graph keeps two series, and the row
            // still shows the first channel's value.
            DropTarget viewer = OpenViewer(TwoChannelsJsonWith(l => l.ListList[0].ChannelList.RemoveAt(1)));

            Assert.Equal(2, ControllerOf(viewer).GraphView.PltvGraph.Model.Series.Count);
            DataRow row = Assert.Single(((DataTable)ControllerOf(viewer).LoggingDataListBindingSource.DataSource).Rows.Cast<DataRow>());
            Assert.Equal("1.0 V", row[2]);
            viewer.Close();
        }

        [Fact]
        public void Report_WithTheFirstChannelHidden_FillsTheSecondChannelsValues()
        {
            DropTarget viewer = OpenViewer(TwoChannelsJson);
            RealTimeLoggingMainController controller = ControllerOf(viewer);
            // Hides the voltage channel in the monitor, then copies the panel settings into the
            // LoggingEx so that GetVisibleLoggingEx leaves that channel out.
            controller.MonitorView.GetControlCollection.SelectMany(p => p.GetControlCollection).Single(c => c.ChItemName == "tank voltage").IsGraphDisp = false;
            controller.UpdateChannelInformationsToLoggingEx();

            var report = new FrmReport(controller.GetVisibleLoggingEx(), controller.Model.DicCommonHeader[controller.SelectedKey], new List<ImageEntry>());
            report.Show();
            ((TabControl)report.Controls.Find("tbReport", true)[0]).SelectedIndex = 1;
            LocalReport local = ((ReportViewer)report.Controls.Find("rvReport", true)[0]).LocalReport;

            DataTable result = (DataTable)local.DataSources.Single(d => d.Name == "dsResult").Value;
            // The remaining channel keeps its CH2 column name, and its single value 25.0 fills
            // CH2_Value.
            Assert.Equal(new object[] { "25.0" }, result.Rows.Cast<DataRow>().Select(r => r["CH2_Value"]));
            report.Close();
            viewer.Close();
        }
    }
}
