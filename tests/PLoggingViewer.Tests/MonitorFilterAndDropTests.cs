/*
 * Adds logging viewer tests to the partial class and reuses its fixture and helpers: HeaderFileOf,
 * WaitFor, ControllerOf and DropTarget. They filter the real-time monitor's channel panels and
 * drop an image header followed by a logging header. They also switch the list to a data set with
 * fewer channels. Each test opens the viewer on a logging header, waits until the list binding
 * source holds a DataTable, acts on the forms, and closes the viewer.
 */
using System;
using System.Data;
using System.Linq;
using System.Windows.Forms;
using PLoggingViewer.XViews;
using Xunit;

namespace PLoggingViewer.Tests
{
    public partial class PLoggingViewerTests
    {
        // Two channels of one instrument, one point.
        private const string TwoChannelsJson = "{\"instruments\":[\"LR8450\",\"LR8450\"],\"color\":[\"FF0000\",\"0000FF\"],\"visibility\":[true,true],\"channel_id_name\":[\"CH1\",\"CH2\"],\"channel_disp_name\":[\"CH1\",\"CH2\"]," +
            "\"comment\":[\"tank voltage\",\"tank temp\"],\"start\":{\"date\":\"2024/05/01\",\"time\":\"09:00:00\"},\"stop\":{\"date\":\"2024/05/01\",\"time\":\"09:00:00\"},\"interval\":{\"hh\":\"00\",\"mm\":\"00\",\"ss\":\"10\"}," +
            "\"statistics\":[{\"channels\":[{\"ave\":{\"value\":\"1.0\",\"si\":\"\",\"unit\":\"V\"},\"max\":{\"date\":\"2024/05/01\",\"time\":\"09:00:00\",\"value\":\"1.0\",\"si\":\"\",\"unit\":\"V\"},\"min\":{\"date\":\"2024/05/01\",\"time\":\"09:00:00\",\"value\":\"1.0\",\"si\":\"\",\"unit\":\"V\"}},{\"ave\":{\"value\":\"25.0\",\"si\":\"\",\"unit\":\"degC\"},\"max\":{\"date\":\"2024/05/01\",\"time\":\"09:00:00\",\"value\":\"25.0\",\"si\":\"\",\"unit\":\"degC\"},\"min\":{\"date\":\"2024/05/01\",\"time\":\"09:00:00\",\"value\":\"25.0\",\"si\":\"\",\"unit\":\"degC\"}}]}],\"list\":[" +
            "{\"date\":\"2024/05/01\",\"time\":\"09:00:00\",\"channels\":[{\"exp\":\"1.00E+00\",\"value\":\"1.0\",\"si\":\"\",\"unit\":\"V\"},{\"exp\":\"2.50E+01\",\"value\":\"25.0\",\"si\":\"\",\"unit\":\"degC\"}]}]}";

        // Three channels of one instrument, one point.
        private const string ThreeChannelsJson = "{\"instruments\":[\"LR8450\",\"LR8450\",\"LR8450\"],\"color\":[\"FF0000\",\"0000FF\",\"00FF00\"],\"visibility\":[true,true,true],\"channel_id_name\":[\"CH1\",\"CH2\",\"CH3\"],\"channel_disp_name\":[\"CH1\",\"CH2\",\"CH3\"]," +
            "\"comment\":[\"a\",\"b\",\"c\"],\"start\":{\"date\":\"2024/05/01\",\"time\":\"09:00:00\"},\"stop\":{\"date\":\"2024/05/01\",\"time\":\"09:00:00\"},\"interval\":{\"hh\":\"00\",\"mm\":\"00\",\"ss\":\"10\"}," +
            "\"statistics\":[{\"channels\":[{\"ave\":{\"value\":\"1.0\",\"si\":\"\",\"unit\":\"V\"},\"max\":{\"date\":\"2024/05/01\",\"time\":\"09:00:00\",\"value\":\"1.0\",\"si\":\"\",\"unit\":\"V\"},\"min\":{\"date\":\"2024/05/01\",\"time\":\"09:00:00\",\"value\":\"1.0\",\"si\":\"\",\"unit\":\"V\"}},{\"ave\":{\"value\":\"2.0\",\"si\":\"\",\"unit\":\"V\"},\"max\":{\"date\":\"2024/05/01\",\"time\":\"09:00:00\",\"value\":\"2.0\",\"si\":\"\",\"unit\":\"V\"},\"min\":{\"date\":\"2024/05/01\",\"time\":\"09:00:00\",\"value\":\"2.0\",\"si\":\"\",\"unit\":\"V\"}},{\"ave\":{\"value\":\"3.0\",\"si\":\"\",\"unit\":\"V\"},\"max\":{\"date\":\"2024/05/01\",\"time\":\"09:00:00\",\"value\":\"3.0\",\"si\":\"\",\"unit\":\"V\"},\"min\":{\"date\":\"2024/05/01\",\"time\":\"09:00:00\",\"value\":\"3.0\",\"si\":\"\",\"unit\":\"V\"}}]}],\"list\":[" +
            "{\"date\":\"2024/05/01\",\"time\":\"09:00:00\",\"channels\":[{\"exp\":\"1.00E+00\",\"value\":\"1.0\",\"si\":\"\",\"unit\":\"V\"},{\"exp\":\"2.00E+00\",\"value\":\"2.0\",\"si\":\"\",\"unit\":\"V\"},{\"exp\":\"3.00E+00\",\"value\":\"3.0\",\"si\":\"\",\"unit\":\"V\"}]}]}";

        /// <summary>
        /// Opens the viewer on the two-channel set and blocks until the list data source is a
        /// DataTable, so later checks see the loaded channels.
        /// </summary>
        private DropTarget OpenViewer()
        {
            var viewer = new DropTarget(HeaderFileOf("logging", "20240501090000_logging.json", TwoChannelsJson));
            viewer.Show();
            WaitFor(() => ControllerOf(viewer).LoggingDataListBindingSource.DataSource is DataTable);
            return viewer;
        }

        [Fact]
        public void MonitorFilterAndCheckedOnly_HideTheChannelsTheyLeaveOut()
        {
            DropTarget viewer = OpenViewer();
            RealTimeMonitorFrm monitor = ControllerOf(viewer).MonitorView;
            // Finds a channel panel in any monitor group by its item name. The names come from the
            // comment array ("tank voltage", "tank temp"), and Single fails if a name is absent or
            // appears twice.
            Func<string, UCOneCHMeasData> channel = name => monitor.GetControlCollection.SelectMany(p => p.GetControlCollection).Single(c => c.ChItemName == name);

            // The filter text "temp" hides the panel whose name lacks it and keeps the one that
            // contains it.
            monitor.Controls.Find("tbxFilter", true)[0].Text = "temp";
            Assert.False(channel("tank voltage").Visible);
            Assert.True(channel("tank temp").Visible);

            // The filter is cleared first, so only the checked-only box decides. Unsetting
            // IsGraphDisp on "tank temp" and ticking cbxSelectChecked leaves only the voltage
            // channel visible.
            monitor.Controls.Find("tbxFilter", true)[0].Text = "";
            channel("tank temp").IsGraphDisp = false;
            ((CheckBox)monitor.Controls.Find("cbxSelectChecked", true)[0]).Checked = true;
            Assert.True(channel("tank voltage").Visible);
            Assert.False(channel("tank temp").Visible);
            viewer.Close();
        }

        [Fact]
        public void DroppingAnImageHeader_LeavesTheViewerUsableForTheNextDrop()
        {
            DropTarget viewer = OpenViewer();
            // The loading indicator is found by its text among the data manager's controls.
            Control indicator = viewer.DataMgr.Controls.Cast<Control>().Single(c => c.Text == "Loading...");

            // An image header is not a logging data set. After the drop the form stays enabled,
            // the indicator stays hidden and the model still holds only the first header.
            viewer.Drop(HeaderFileOf("picture_img", "a.png", "png"));
            Assert.True(viewer.Enabled);
            Assert.False(indicator.Visible);
            Assert.Single(ControllerOf(viewer).Model.DicCommonHeader);

            viewer.Drop(HeaderFileOf("logging", "20240501100000_logging.json", TwoChannelsJson));
            // A logging drop must still work after the image drop. The test waits for Enabled
            // before counting two headers.
            WaitFor(() => viewer.Enabled);
            Assert.Equal(2, ControllerOf(viewer).Model.DicCommonHeader.Count);
            viewer.Close();
        }

        [Fact]
        public void ChoosingADataSetOfFewerChannels_TheListShowsItsColumnsAndValues()
        {
            var viewer = new DropTarget(HeaderFileOf("logging", "20240501080000_logging.json", ThreeChannelsJson));
            viewer.Show();
            WaitFor(() => ControllerOf(viewer).LoggingDataListBindingSource.DataSource is DataTable);
            DataGridView list = viewer.DataViewer.DataListFrm.Controls.OfType<DataGridView>().Single();
            // Three channels give 5 columns, and the one-channel set below gives 3. The grid thus
            // holds two columns besides one per channel, and the channel values start at index 2.
            Assert.Equal(5, list.Columns.Count);

            // LoggingJson is the one-channel set from the other part of this class, with points
            // 1.0, 2.0 and 3.0 A.
            viewer.Drop(HeaderFileOf("logging", "20240501090000_logging.json", LoggingJson));
            // Waits until the grid has been rebuilt for the dropped set, with 3 columns and 3 rows
            // instead of the old 5-column layout.
            WaitFor(() => viewer.Enabled && list.Columns.Count == 3 && list.Rows.Count == 3);
            list.Refresh();
            // Column 2 holds the single channel's value and unit joined by a space: "1.0" and "A"
            // give "1.0 A".
            Assert.Equal(new object[] { "1.0 A", "2.0 A", "3.0 A" }, list.Rows.Cast<DataGridViewRow>().Select(r => r.Cells[2].Value));
            viewer.Close();
        }
    }
}
