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
            Func<string, UCOneCHMeasData> channel = name => monitor.GetControlCollection.SelectMany(p => p.GetControlCollection).Single(c => c.ChItemName == name);

            monitor.Controls.Find("tbxFilter", true)[0].Text = "temp";
            Assert.False(channel("tank voltage").Visible);
            Assert.True(channel("tank temp").Visible);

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
            Control indicator = viewer.DataMgr.Controls.Cast<Control>().Single(c => c.Text == "Loading...");

            viewer.Drop(HeaderFileOf("picture_img", "a.png", "png"));
            Assert.True(viewer.Enabled);
            Assert.False(indicator.Visible);
            Assert.Single(ControllerOf(viewer).Model.DicCommonHeader);

            viewer.Drop(HeaderFileOf("logging", "20240501100000_logging.json", TwoChannelsJson));
            WaitFor(() => viewer.Enabled);
            Assert.Equal(2, ControllerOf(viewer).Model.DicCommonHeader.Count);
            viewer.Close();
        }
    }
}
