/*
 * Drives the logging viewer FrmViewerEx against a temporary bank. The tests load a one-channel
 * data set, ask the controller for a narrower time range, drop a second header file, build the
 * report, and refuse a header of another type. The controller is private to the form and is read
 * through reflection. Data is ready only some time after Show, so tests poll with WaitFor until
 * the list binding source holds a DataTable. This part holds the fixture and helpers that the
 * other parts of the class use as well.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Resources;
using System.Threading;
using System.Windows.Forms;
using BRILAVEL.GENNECT.One.Common.Model;
using BRILAVEL.GENNECT.One.Common.Utilities.Serializer;
using Microsoft.Reporting.WinForms;
using PLogging;
using PLoggingViewer;
using PLoggingViewer.XController;
using PLoggingViewer.XViews;
using Xunit;

// The data bank is process-wide (GENNECT_COMMON_DIR): the tests run one after another.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace PLoggingViewer.Tests
{
    public partial class PLoggingViewerTests : IDisposable
    {
        // One channel, three points 10 s apart (1.0, 2.0, 3.0 A) and their statistics.
        private const string LoggingJson = "{\"instruments\":[\"CM4372\"],\"color\":[\"FF0000\"],\"visibility\":[true],\"channel_id_name\":[\"CH1\"],\"channel_disp_name\":[\"CH1\"]," +
            "\"comment\":[\"load\"],\"start\":{\"date\":\"2024/05/01\",\"time\":\"09:00:00\"},\"stop\":{\"date\":\"2024/05/01\",\"time\":\"09:00:20\"},\"interval\":{\"hh\":\"00\",\"mm\":\"00\",\"ss\":\"10\"}," +
            "\"statistics\":[{\"channels\":[{\"ave\":{\"value\":\"2.0\",\"si\":\"\",\"unit\":\"A\"},\"max\":{\"date\":\"2024/05/01\",\"time\":\"09:00:20\",\"value\":\"3.0\",\"si\":\"\",\"unit\":\"A\"}," +
            "\"min\":{\"date\":\"2024/05/01\",\"time\":\"09:00:00\",\"value\":\"1.0\",\"si\":\"\",\"unit\":\"A\"}}]}],\"list\":[" +
            "{\"date\":\"2024/05/01\",\"time\":\"09:00:00\",\"channels\":[{\"exp\":\"1.00E+00\",\"value\":\"1.0\",\"si\":\"\",\"unit\":\"A\"}]}," +
            "{\"date\":\"2024/05/01\",\"time\":\"09:00:10\",\"channels\":[{\"exp\":\"2.00E+00\",\"value\":\"2.0\",\"si\":\"\",\"unit\":\"A\"}]}," +
            "{\"date\":\"2024/05/01\",\"time\":\"09:00:20\",\"channels\":[{\"exp\":\"3.00E+00\",\"value\":\"3.0\",\"si\":\"\",\"unit\":\"A\"}]}]}";

        /// <summary>
        /// One bank per test instance, since xUnit makes an instance for each test. Dispose clears
        /// it.
        /// </summary>
        private readonly ViewerBank mBank = new ViewerBank();

        public void Dispose()
        {
            mBank.Dispose();
        }

        private string HeaderFileOf(string type, string file, string content)
        {
            // Every header gets the same date 2024/05/01 09:00:00, the title "t" and the model
            // CM4372. Only the type, file name and content differ between calls.
            return mBank.HeaderFileOf(new CommonHeader { Type = type, Datetime = "2024/05/01 09:00:00", Date = "2024/05/01", Time = "09:00:00", Title = "t", Model = new List<string> { "CM4372" } }, file, content);
        }

        private static RealTimeLoggingMainController ControllerOf(FrmViewerEx viewer)
        {
            // Reads FrmViewerEx's private mController field by reflection. This fails if the field
            // is renamed or holds another type.
            return (RealTimeLoggingMainController)typeof(FrmViewerEx).GetField("mController", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(viewer);
        }

        private static void WaitFor(Func<bool> done)
        {
            // Polls up to 600 times, 50 ms apart, so it waits about 30 s at most. Each round pumps
            // the message loop so the form's pending work runs. The closing assert checks the
            // condition once more and fails the test if it never came true.
            for (int i = 0; i < 600 && !done(); i++)
            {
                Application.DoEvents();
                Thread.Sleep(50);
            }
            Assert.True(done());
        }

        private static string Text(string name)
        {
            // Reads a message from the logging viewer assembly's resources, so the assertions do
            // not depend on hard-coded text.
            return new ResourceManager("PLoggingViewer.Properties.Resources", typeof(FrmViewerEx).Assembly).GetString(name);
        }

        [Fact]
        public void Viewer_OpensTheHeaderFile_ModelHoldsChannelsPointsStatisticsAndTheDataList()
        {
            string headerFile = HeaderFileOf("logging", "20240501090000_logging.json", LoggingJson);
            var viewer = new FrmViewerEx("ipcsrv_dataviewer", headerFile);
            // The controller is taken before Show, and this same instance is used for every later
            // check.
            RealTimeLoggingMainController controller = ControllerOf(viewer);
            viewer.Show();
            WaitFor(() => controller.LoggingDataListBindingSource.DataSource is DataTable);

            LoggingEx logging = controller.GetLoggingEx();
            LoggingEx.LChannel channel = Assert.Single(logging.Channels);
            Assert.Equal("CM4372", channel.Instrument);
            // The three points arrive as doubles in list order.
            Assert.Equal(new[] { 1.0, 2.0, 3.0 }, channel.ListMeas.Select(m => m.DoubleValue));
            // The second point is the start plus one 10 s interval: 09:00:00 plus 10 s gives
            // 09:00:10.
            Assert.Equal(new DateTime(2024, 5, 1, 9, 0, 10), channel.ListMeas[1].Datetime);
            // The statistics keep the file's strings in the order ave 2.0, max 3.0, min 1.0.
            Assert.Equal(new[] { "2.0", "3.0", "1.0" }, new[] { channel.Statistic.Ave.Value, channel.Statistic.Max.Value, channel.Statistic.Min.Value });

            DataTable list = (DataTable)controller.LoggingDataListBindingSource.DataSource;
            Assert.Equal(3, list.Rows.Count);
            Assert.Equal("3", viewer.DataViewer.LblDataCount.Text);

            // Closing the viewer removes the folder the host made for the header file.
            viewer.Close();
            Assert.False(Directory.Exists(Path.GetDirectoryName(headerFile)));
        }

        [Fact]
        public void DataList_ARangeAskedWhileTheListIsBuilt_IsTheOneShown()
        {
            var viewer = new FrmViewerEx("ipcsrv_dataviewer", HeaderFileOf("logging", "20240501090000_logging.json", LoggingJson));
            RealTimeLoggingMainController controller = ControllerOf(viewer);
            viewer.Show();
            WaitFor(() => controller.LoggingDataListBindingSource.DataSource is DataTable);

            // Builds the argument the update command reads: minDateTime and maxDateTime on
            // 2024/05/01 at 09:00 plus the given seconds.
            Func<int, int, Dictionary<string, object>> seconds = (min, max) => new Dictionary<string, object> { { "minDateTime", new DateTime(2024, 5, 1, 9, 0, min) }, { "maxDateTime", new DateTime(2024, 5, 1, 9, 0, max) } };
            // Two updates in a row: first the full 0 to 20 s range, then only 10 s, possibly while
            // the first list is still being built. The list must end up showing the later request.
            controller.Execute(controller.CommandUpdateLoggingDataList, seconds(0, 20));
            controller.Execute(controller.CommandUpdateLoggingDataList, seconds(10, 10));
            // Only the 09:00:10 point lies in the 10 to 10 s range, so the list ends with one row
            // whose value column reads "2.0 A".
            WaitFor(() => ((DataTable)controller.LoggingDataListBindingSource.DataSource).Rows.Count == 1);
            Assert.Equal("2.0 A", ((DataTable)controller.LoggingDataListBindingSource.DataSource).Rows[0][2]);
            viewer.Close();
        }

        // The viewer as a drop lands on it: DragEnter, then DragDrop of the files.
        private class DropTarget : FrmViewerEx
        {
            /// <summary>
            /// Exposes the protected drag handlers to the tests in every part of this class.
            /// </summary>
            public DropTarget(string headerFile) : base("ipcsrv_dataviewer", headerFile) { }

            public DragDropEffects Drop(string file)
            {
                // One file in a FileDrop list, with Copy allowed and the effect starting at None.
                var e = new DragEventArgs(new DataObject(DataFormats.FileDrop, new[] { file }), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.None);
                OnDragEnter(e);
                OnDragDrop(e);
                return e.Effect;
            }
        }

        [Fact]
        public void DroppingAnotherHeaderFile_AddsItsDataToTheListAndSelectsIt()
        {
            var viewer = new DropTarget(HeaderFileOf("logging", "20240501090000_logging.json", LoggingJson));
            RealTimeLoggingMainController controller = ControllerOf(viewer);
            viewer.Show();
            WaitFor(() => controller.LoggingDataListBindingSource.DataSource is DataTable);
            // Keeps the first data set's key to show that the drop moves the selection.
            string first = controller.SelectedKey;

            Assert.Equal(DragDropEffects.Copy, viewer.Drop(HeaderFileOf("logging", "20240501100000_logging.json", LoggingJson)));
            // Waits until the form is enabled again after the dropped file is loaded.
            WaitFor(() => viewer.Enabled);

            Assert.Equal(2, controller.Model.DicCommonHeader.Count);
            Assert.NotEqual(first, controller.SelectedKey);
            // The data manager grid must list exactly the first and the new key, read through
            // GetUuidKey. Rows with an empty key are ignored before the sorted lists are compared.
            Assert.Equal(new[] { first, controller.SelectedKey }.OrderBy(k => k), viewer.DataMgr.DgvDataMgr.Rows.Cast<DataGridViewRow>().Select(viewer.DataMgr.GetUuidKey).Where(k => k != "").OrderBy(k => k));
            viewer.Close();
        }

        [Fact]
        public void Report_FillsItsDataSetsFromTheLoggingData()
        {
            string headerFile = HeaderFileOf("logging", "20240501090000_logging.json", LoggingJson);
            var viewer = new FrmViewerEx("ipcsrv_dataviewer", headerFile);
            RealTimeLoggingMainController controller = ControllerOf(viewer);
            viewer.Show();
            WaitFor(() => controller.LoggingDataListBindingSource.DataSource is DataTable);

            // The report gets the visible channels only, the header of the selected key from the
            // model, and no images.
            var report = new FrmReport(controller.GetVisibleLoggingEx(), controller.Model.DicCommonHeader[controller.SelectedKey], new List<ImageEntry>());
            report.Show();
            ((TabControl)report.Controls.Find("tbReport", true)[0]).SelectedIndex = 1;
            LocalReport local = ((ReportViewer)report.Controls.Find("rvReport", true)[0]).LocalReport;

            Func<string, DataTable> table = name => (DataTable)local.DataSources.Single(d => d.Name == name).Value;
            // Each channel slot has its own statistics set. CH1 has one row with average, maximum
            // and minimum 2.0, 3.0 and 1.0.
            DataRow statistic = Assert.Single(table("dsStatistic_CH1").Rows.Cast<DataRow>());
            Assert.Equal(new object[] { "2.0", "3.0", "1.0" }, new[] { statistic["AVG_Value"], statistic["MAX_Value"], statistic["MIN_Value"] });
            Assert.Equal(new object[] { "1.0", "2.0", "3.0" }, table("dsResult").Rows.Cast<DataRow>().Select(r => r["CH1_Value"]));
            // A CH2 statistics set exists even for one-channel data, and it stays empty.
            Assert.Empty(table("dsStatistic_CH2").Rows);
            // The channel colour FF0000 from the JSON reaches the report as a parameter with a
            // leading #.
            Assert.Equal("#FF0000", local.Parameters["pLColorCH1"]);
            report.Close();
            viewer.Close();
        }

        [Fact]
        public void Viewer_RefusesAHeaderOfAnotherTypeWithItsMessage()
        {
            string headerFile = HeaderFileOf("general", "a_general.json", "{\"data\":[]}");
            FrmViewerEx viewer = null;
            // Dialogs are captured around the constructor because this viewer loads, and refuses,
            // its header while it is built, before any Show.
            List<string> dialogs = ViewerBank.Dialogs(() => viewer = new FrmViewerEx("ipcsrv_dataviewer", headerFile));

            // No header is kept after the refusal.
            Assert.Empty(ControllerOf(viewer).Model.DicCommonHeader);
            string text = Assert.Single(dialogs);
            Assert.Contains(Text("Msg_Title_Not_Loaded"), text);
            Assert.Contains(Text("Msg_Error_Unsupported_Data"), text);
            // The form was never shown, so it is disposed instead of closed.
            viewer.Dispose();
        }
    }
}
