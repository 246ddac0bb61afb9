/*
 * Drives the general-measurement viewer FrmViewer end to end against a temporary data bank. Each
 * test writes a header file and its JSON content through ViewerBank and opens the viewer on it. It
 * then checks the controller model, the grid and labels, the report data sets or the refusal
 * dialog. Every test shows the form before asserting and closes it at the end, and each test
 * instance has its own bank that Dispose removes.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Resources;
using System.Windows.Forms;
using BRILAVEL.GENNECT.One.Common.Model;
using BRILAVEL.GENNECT.One.Common.Utilities.Serializer;
using Microsoft.Reporting.WinForms;
using PGeneral;
using PGeneralViewer;
using Xunit;

// The data bank is process-wide (GENNECT_COMMON_DIR): the tests run one after another.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace PGeneralViewer.Tests
{
    public class PGeneralViewerTests : IDisposable
    {
        // Two measurements of one clamp meter.
        private const string GeneralJson = "{\"data\":[" +
            "{\"date\":\"2024/05/01\",\"time\":\"10:00:00\",\"comment\":\"first\",\"results\":[{\"Model\":\"CM4372\",\"instrument\":\"clamp\",\"rf_strength\":\"3\",\"battery_level\":\"2\",\"bg_color\":\"0\",\"segment\":\"4\"," +
            "\"values\":[{\"value\":\"12.34\",\"si\":\"m\",\"unit\":\"A\",\"function\":\"4\",\"mode\":\"0\",\"status1\":\"\",\"status2\":\"\"}]}]}," +
            "{\"date\":\"2024/05/01\",\"time\":\"10:05:00\",\"comment\":\"second\",\"results\":[{\"Model\":\"CM4372\",\"instrument\":\"clamp\",\"rf_strength\":\"3\",\"battery_level\":\"2\",\"bg_color\":\"0\",\"segment\":\"4\"," +
            "\"values\":[{\"value\":\"56.78\",\"si\":\"m\",\"unit\":\"A\",\"function\":\"4\",\"mode\":\"0\",\"status1\":\"\",\"status2\":\"\"}]}]}]}";

        /// <summary>
        /// Holds the bank for this test only: xUnit makes a new instance for each test and calls
        /// Dispose after it, so no header or content file reaches the next test.
        /// </summary>
        private readonly ViewerBank mBank = new ViewerBank();

        public void Dispose()
        {
            mBank.Dispose();
        }

        private string HeaderFileOf(string type, string file, string content)
        {
            // Builds a header of the given type with a fixed date, the title "clamp" and the model
            // CM4372, and returns the header file path that FrmViewer takes. The title is what the
            // first test reads back from TbxTitle.
            return mBank.HeaderFileOf(new CommonHeader { Type = type, Datetime = "2024/05/01 10:00:00", Date = "2024/05/01", Time = "10:00:00", Title = "clamp", Model = new List<string> { "CM4372" } }, file, content);
        }

        private static string Text(string name)
        {
            // Looks the string up in the viewer assembly's own resources, so assertions on
            // messages follow whatever text those resources resolve to instead of a hard-coded
            // one.
            return new ResourceManager("PGeneralViewer.Properties.Resources", typeof(FrmViewer).Assembly).GetString(name);
        }

        [Fact]
        public void Viewer_OpensTheHeaderFile_ShowsTheListValuesAndInformation()
        {
            string headerFile = HeaderFileOf("general", "20240501100000_general.json", GeneralJson);
            var viewer = new FrmViewer("ipcsrv_dataviewer", headerFile);
            // Loading has happened by the time Show returns: the last test sees the refusal dialog
            // inside Show.
            viewer.Show();

            General general = viewer.Controller.GetGeneral(viewer.Controller.SelectedKey);
            // Both measurements come back in file order, taking the first value of the first
            // result of each entry: 12.34, then 56.78.
            Assert.Equal(new[] { "12.34", "56.78" }, general.DataList.Select(d => d.ResultList[0].ValueList[0].Value));
            Assert.Equal("2", viewer.LblDataCount.Text);
            Assert.Equal("clamp", viewer.DataViewer.TbxTitle.Text);
            // The title label shows the first entry's time cut to hours and minutes, so 10:00:00
            // becomes 10:00.
            Assert.Equal("10:00", viewer.DataViewer.LblTitle.Text);
            Assert.Equal(2, viewer.DataViewer.DgvList.Rows.Count);
            // The row text joins model, instrument, value, si prefix and unit: "CM4372", "clamp",
            // "12.34", "m" and "A" give "CM4372 clamp: 12.34 mA".
            Assert.Equal("CM4372 clamp: 12.34 mA", viewer.DataViewer.DgvList.Rows[0].Cells["Col_Values"].FormattedValue);
            Assert.Contains(Text("Txt_Type_General"), viewer.Information.RtbxInformation.Text);

            // Closing the viewer removes the folder the host made for the header file.
            viewer.Close();
            Assert.False(Directory.Exists(Path.GetDirectoryName(headerFile)));
        }

        [Fact]
        public void DeletedRows_AreWrittenBackToTheDataSetOnClose()
        {
            string headerFile = HeaderFileOf("general", "20240501100000_general.json", GeneralJson);
            var viewer = new FrmViewer("ipcsrv_dataviewer", headerFile);
            viewer.Show();
            // The content path is taken while the viewer is open, so the stored file can be read
            // back after Close.
            string content = viewer.Controller.Model.DicContentPath[viewer.Controller.SelectedKey];

            // Ticking Col_Check marks the first entry (comment "first"), and the delete button
            // removes checked rows, so the count label drops from 2 to 1.
            viewer.DataViewer.DgvList.Rows[0].Cells["Col_Check"].Value = true;
            ((Button)viewer.DataViewer.Controls.Find("btnDelete", true)[0]).PerformClick();
            Assert.Equal("1", viewer.LblDataCount.Text);
            viewer.Close();

            General stored;
            // Reads the content file directly after Close. The single entry left is the one with
            // comment "second".
            Assert.True(PGeneral.Helper.PGeneralHelper.GetGeneralContent(content, out stored));
            Assert.Equal("second", Assert.Single(stored.DataList).Comment);
        }

        // The viewer as a drop lands on it: DragEnter, then DragDrop of the files.
        private class DropTarget : FrmViewer
        {
            /// <summary>
            /// Subclassing reaches the protected OnDragEnter and OnDragDrop, so a drop can be
            /// played without a real drag session.
            /// </summary>
            public DropTarget(string headerFile) : base("ipcsrv_dataviewer", headerFile) { }

            public DragDropEffects Drop(string file)
            {
                // The data object carries a one-file FileDrop list, with Copy allowed and the
                // effect starting at None. A returned Copy therefore shows that the drag was
                // accepted.
                var e = new DragEventArgs(new DataObject(DataFormats.FileDrop, new[] { file }), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.None);
                OnDragEnter(e);
                OnDragDrop(e);
                return e.Effect;
            }
        }

        [Fact]
        public void DroppingAnotherHeaderFile_AddsItsDataToTheList()
        {
            var viewer = new DropTarget(HeaderFileOf("general", "20240501100000_general.json", GeneralJson));
            viewer.Show();

            // The same JSON under a second file name is loaded as a second data set, so
            // DicGenerals ends with two entries.
            Assert.Equal(DragDropEffects.Copy, viewer.Drop(HeaderFileOf("general", "20240502100000_general.json", GeneralJson)));

            Assert.Equal(2, viewer.Controller.Model.DicGenerals.Count);
            // Every key of DicCommonHeader must appear as a Col_DB_Uuid value in the data manager
            // grid. Rows without a uuid give null and are dropped before the sorted lists are
            // compared.
            Assert.Equal(viewer.Controller.Model.DicCommonHeader.Keys.OrderBy(k => k), viewer.DataMgr.DgvDataMgr.Rows.Cast<DataGridViewRow>()
                .Select(r => r.Cells["Col_DB_Uuid"].Value as string).Where(k => k != null).OrderBy(k => k));
            viewer.Close();
        }

        [Fact]
        public void Report_FillsItsDataSetsFromTheGeneralData()
        {
            string headerFile = HeaderFileOf("general", "20240501100000_general.json", GeneralJson);
            var viewer = new FrmViewer("ipcsrv_dataviewer", headerFile);
            viewer.Show();
            string key = viewer.Controller.SelectedKey;

            // The report takes the selected data set, its header and the image entries straight
            // from the controller.
            var report = new FrmReport(viewer.Controller.GetGeneral(key), viewer.Controller.GetCommonHeader(key), viewer.Controller.GetImageEntries());
            report.Show();
            ((TabControl)report.Controls.Find("tbReport", true)[0]).SelectedIndex = 1;
            LocalReport local = ((ReportViewer)report.Controls.Find("rvReport", true)[0]).LocalReport;

            // Finds a data source by name and casts its value to DataTable. Single fails the test
            // if the name is missing or appears twice.
            Func<string, DataTable> table = name => (DataTable)local.DataSources.Single(d => d.Name == name).Value;
            DataRow[] results = table("dsResult").Rows.Cast<DataRow>().ToArray();
            // D_Num numbers the entries from 1 as Int64 values, so the two measurements give 1L
            // and 2L.
            Assert.Equal(new object[] { 1L, 2L }, results.Select(r => r["D_Num"]));
            Assert.Equal(new object[] { "12.34", "56.78" }, results.Select(r => r["Value"]));
            // The Unit column joins the si prefix and the unit: "m" and "A" give "mA".
            Assert.Equal("mA", results[0]["Unit"]);
            Assert.Equal("clamp", Assert.Single(table("dsHeader").Rows.Cast<DataRow>())["Title"]);
            report.Close();
            viewer.Close();
        }

        [Fact]
        public void Viewer_RefusesAHeaderOfAnotherTypeWithItsMessage()
        {
            // A logging-type header with empty JSON content, which the general viewer must not
            // load.
            string headerFile = HeaderFileOf("logging", "a_logging.json", "{}");
            var viewer = new FrmViewer("ipcsrv_dataviewer", headerFile);
            // Dialogs runs the action and returns the texts of the dialogs shown meanwhile.
            // Exactly one must appear during Show.
            List<string> dialogs = ViewerBank.Dialogs(() => viewer.Show());

            Assert.Empty(viewer.Controller.Model.DicCommonHeader);
            string text = Assert.Single(dialogs);
            // The single dialog holds both the all-not-loaded title and the unsupported-data
            // reason, each taken from the resources.
            Assert.Contains(Text("Msg_Title_All_Not_Loaded"), text);
            Assert.Contains(Text("Msg_Error_Unsupported_Data"), text);
            viewer.Close();
        }
    }
}
