/*
 * Tests the battery plug-in end to end against a device script run with python3, each test in its
 * own temporary data bank from BatteryBank. Memory import, clock setting, unit deletion and
 * threshold import talk to the device, and the tests read its JSON state file to check what was
 * written. CSV import is checked for both header dialects, for a Fahrenheit temperature, for a
 * broken header, and for a round trip through export. Imported headers are also handed to the
 * viewer form as a JSON file to check its grid rows, judgement counts and temperature axis unit.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Text;
using System.Threading;
using BRILAVEL.GENNECT.One.Common.Model;
using BRILAVEL.GENNECT.One.Common.Utilities;
using BRILAVEL.GENNECT.One.Common.Utilities.Serializer;
using GENNECTXHelper;
using PBattery;
using PluginContract;
using Xunit;

namespace PBattery.Tests
{
    /// <summary>A data bank (GENNECT_COMMON_DIR) and a BT3554 stand-in on a pty, made per test.</summary>
    public sealed class BatteryBank : IDisposable
    {
        /// <summary>
        /// A unique folder per instance, so tests never share data or the device's port and state
        /// files.
        /// </summary>
        public readonly string Dir = Path.Combine(Path.GetTempPath(), "pbattery_" + Guid.NewGuid().ToString("N"));
        /// <summary>
        /// Passed both to the device script and, as Com, to the plug-in, so both sides meet at this
        /// path.
        /// </summary>
        public string Port { get { return Path.Combine(Dir, "ttyBT3554"); } }
        public string State { get { return Path.Combine(Dir, "bt3554.json"); } }
        private Process mDevice;

        public BatteryBank()
        {
            Directory.CreateDirectory(Dir);
            // Points the plug-in's data directory at Dir through the environment; Dispose clears
            // the variable again.
            Environment.SetEnvironmentVariable("GENNECT_COMMON_DIR", Dir);
        }

        public CommInfoUsb StartDevice(string state_json)
        {
            // The script reads its starting memory from this file and, as the clock and delete
            // tests check, writes changes back to it.
            File.WriteAllText(State, state_json);
            string script = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "bt3554_standin.py");
            mDevice = Process.Start(new ProcessStartInfo("python3", string.Format("\"{0}\" \"{1}\" \"{2}\"", script, Port, State)) { UseShellExecute = false, RedirectStandardOutput = true });
            // Blocks until the script prints its first line, so the caller does not go on before
            // the script has started.
            mDevice.StandardOutput.ReadLine();
            return new CommInfoUsb { Com = Port, BaudRate = 9600, Model = "BT3554", Version = "V1.00" };
        }

        public void Dispose()
        {
            // Kills the script only if it was started and is still running, then waits so its
            // files are released before the folder is deleted.
            if (mDevice != null && !mDevice.HasExited) { mDevice.Kill(); mDevice.WaitForExit(); }
            Environment.SetEnvironmentVariable("GENNECT_COMMON_DIR", null);
            // An IOException while deleting is ignored so that cleanup does not fail the test.
            try { Directory.Delete(Dir, true); } catch (IOException) { }
        }
    }

    public class BatteryTests
    {
        /// <summary>
        /// Unit A holds two records and unit C one; only the first A record carries its own limits,
        /// and the threshold table has one entry, number 3. The tests expect judge 1 to read as
        /// PASS and 3 as FAIL, and r_w 1500 and v_w 3000 to read back as 1.500E-03 and 3.000E+00.
        /// </summary>
        private const string Device = "{\"serial\":\"123456789\",\"memory\":{\"A\":[" +
            "{\"date\":\"2024-05-01\",\"time\":\"10:20:30\",\"r_range\":0,\"r\":1234,\"v_range\":0,\"v\":3800,\"t\":250,\"unit_t\":0,\"judge\":1,\"r_w\":1500,\"r_f\":2000,\"v_w\":3000}," +
            "{\"date\":\"2024-05-01\",\"time\":\"10:21:00\",\"r_range\":0,\"r\":1300,\"v_range\":0,\"v\":3700,\"t\":251,\"unit_t\":0,\"judge\":3}]," +
            "\"C\":[{\"date\":\"2024-05-02\",\"time\":\"09:00:00\",\"r_range\":1,\"r\":2000,\"v_range\":1,\"v\":12000,\"t\":240,\"unit_t\":0,\"judge\":1}]}," +
            "\"thresholds\":{\"3\":{\"r_range\":0,\"r_w\":1500,\"r_f\":2000,\"v_range\":0,\"v_w\":3000}}}";

        private static BackgroundWorker Worker()
        {
            // Progress reporting and cancellation are enabled for the import classes that take
            // this worker.
            return new BackgroundWorker { WorkerReportsProgress = true, WorkerSupportsCancellation = true };
        }

        /// <summary>Imports units A and C of the stand-in's memory into the bank; returns the headers.</summary>
        private static List<CommonHeader> ImportDevice(BatteryBank bank, CommInfoUsb usb)
        {
            // Maps every memory unit to whether it is imported, true only for A and C.
            var units = Enum.GetValues(typeof(EMemUnit)).Cast<EMemUnit>().ToDictionary(u => u, u => u == EMemUnit.A || u == EMemUnit.C);
            var import = new ImportMemory(EImportType.DEV_DB, bank.Dir, "", new PCommonOpt(), units, new BkArgumentA(2), usb, Worker());
            // Run is called on the test thread with a fresh DoWorkEventArgs instead of going
            // through the worker.
            ImportResult result = import.Run(new DoWorkEventArgs(null));
            Assert.Equal(EImportResult.Success, result.Result);
            return result.CommonHeaderList;
        }

        /// <summary>Imports a CSV written by the test through the plug-in's file import.</summary>
        private static List<CommonHeader> ImportCsv(BatteryBank bank, string text)
        {
            // A random file name lets one bank take several imports, as the export round trip
            // needs.
            string csv = Path.Combine(bank.Dir, Guid.NewGuid().ToString("N") + ".csv");
            File.WriteAllText(csv, text, Encoding.UTF8);
            List<CommonHeader> imported; List<PMessagePlugin> messages;
            // RunImport is expected to return 1 for a good file; the broken-header test gets 0.
            Assert.Equal(1, new PImportBattery().RunImport(csv, bank.Dir, new PCommonOpt(), out imported, out messages));
            return imported;
        }

        // The 3554's CSV: Model/Serial/Version/Date lines, then "UNIT x" blocks; its 3 ohm range is written in mohm.
        private const string Csv3554 = "Model,3554 BATTERY HiTESTER\r\nSerial,987654321\r\nVersion,V1.00\r\nDate,2024/05/01 10:00\r\n\r\n" +
            "UNIT A\r\nNo,R-Range,Resistance[mohm],R-Lim1[mohm],R-Lim2[mohm],V-Range,Voltage[volt],V-Lim[volt],Temperature[C],Result,Date,Time\r\n" +
            "1,3m,1.234,1.500,2.000,6V,3.800,3.000,25.0,PASS,2024/05/01,10:20\r\n" +
            "2,3,1234,1500,2000,60V,12.00,11.00,24.0,FAIL,2024/05/01,10:21\r\n\r\n" +
            "UNIT C\r\nNo,R-Range,Resistance[mohm],R-Lim1[mohm],R-Lim2[mohm],V-Range,Voltage[volt],V-Lim[volt],Temperature[C],Result,Date,Time\r\n" +
            "1,30m,12.34,15.00,20.00,6V,3.700,3.000,25.0,WARNING,2024/05/02,09:00\r\n";

        // The BT3554's CSV (here with ';' as separator): "#Item;=;"value"" lines, "#Memory" per unit, a data table.
        private const string CsvBT3554 = "#Type;=;\"battery\"\r\n#Date;=;\"2024/06/01 08:00:00\"\r\n#Model No.;=;\"BT3554\"\r\n" +
            "#Serial No.;=;\"123456789\"\r\n#Title;=;\"bench\"\r\n#Comment;=;\"\"\r\n#Memory;=;\"UNIT B\"\r\n" +
            "No.;Date;Time;R-Range;Resistance;;R-Threshold(WARNING);;R-Threshold(FAIL);;V-Range;Voltage;;V-Threshold(WARNING);;Temperature;;Result;Comment\r\n" +
            "1;2024/06/01;08:10:20;300m\u03a9;123.4;m\u03a9;150.0;m\u03a9;200.0;m\u03a9;60V;12.34;V;11.00;V;23.5;\u00b0C;PASS;first\r\n";

        private static Battery ReadBattery(CommonHeader header)
        {
            string dir; List<string> files; string msg = ""; Battery battery;
            // Resolves the header's type to its data group and, with its folder, to the list of
            // data files; the first file holds the battery data.
            Assert.True(CommonHeaderUtility.GetDataFileList(CommonHeaderUtility.GetDataGroup(header.Type), header.Folder, out dir, out files));
            Assert.True(BatteryIOHelper.GetBatteryContent(files[0], ref msg, out battery));
            return battery;
        }

        [Fact]
        public void MemoryImportReadsTheUnitsOfTheDevice()
        {
            using (var bank = new BatteryBank())
            {
                List<CommonHeader> headers = ImportDevice(bank, bank.StartDevice(Device));
                // Headers come in unit order, A then C, each naming its unit in Additional[0].
                Assert.Equal(new[] { "A", "C" }, headers.Select(h => h.Additional[0]).ToArray());
                Assert.Equal("BT3554", headers[0].Model[0]);
                Assert.Equal("123456789", headers[0].Serial[0]);
                Battery a = ReadBattery(headers[0]);
                // DataList may hold slots without data, so only existing records are counted.
                Assert.Equal(2, a.DataList.Count(d => d.Exist));
                Assert.Equal(new[] { "PASS", "FAIL" }, a.DataList.Where(d => d.Exist).Select(d => d.C_judge).ToArray());
                Assert.Equal(new[] { "1.500E-03", "2.000E-03", "3.000E+00" }, new[] { a.DataList[0].C_resistance_w, a.DataList[0].C_resistance_f, a.DataList[0].C_voltage_w });
            }
        }

        [Fact]
        public void CsvOfEachDialectImportsIntoHeadersAndData()
        {
            using (var bank = new BatteryBank())
            {
                List<CommonHeader> units = ImportCsv(bank, Csv3554);
                Assert.Equal(new[] { "A", "C" }, units.Select(h => h.Additional[0]).ToArray());
                // Instrument joins model and serial with '#'.
                Assert.Equal(new[] { "3554", "987654321", "3554#987654321" }, new[] { units[0].Model[0], units[0].Serial[0], units[0].Instrument[0] });
                Battery.BData[] a = ReadBattery(units[0]).DataList.ToArray();
                // 1.234 mohm reads back as 1.234E-03 and 1234 mohm as 1.234E+00, so both rows are
                // stored in ohm whatever their range, and the range gains the ohm sign.
                Assert.Equal(new[] { "1.234E-03", "1.234E+00" }, a.Select(d => d.Resistance).ToArray());
                Assert.Equal(new[] { "3m\u03a9", "3\u03a9" }, a.Select(d => d.Rrange).ToArray());
                Assert.Equal(new[] { "PASS", "FAIL" }, a.Select(d => d.C_judge).ToArray());
                // This dialect gives the time to the minute only, and it is kept as written.
                Assert.Equal("10:21", a[1].Time);

                CommonHeader b = ImportCsv(bank, CsvBT3554).Single();
                Assert.Equal(new[] { "B", "BT3554", "123456789", "bench" }, new[] { b.Additional[0], b.Model[0], b.Serial[0], b.Title });
                Battery.BData d1 = ReadBattery(b).DataList.Single();
                // Values keep their digits as written and take the exponent of their unit: 123.4
                // in mΩ becomes 123.4E-03, and 12.34 in V becomes 12.34E+00.
                Assert.Equal(new[] { "123.4E-03", "150.0E-03", "200.0E-03", "12.34E+00", "23.5E+00", "PASS", "first" },
                             new[] { d1.Resistance, d1.C_resistance_w, d1.C_resistance_f, d1.Voltage, d1.Temperature, d1.C_judge, d1.Comment });
            }
        }

        [Fact]
        public void BT3554CsvInFahrenheitKeepsItsTemperatureUnit()
        {
            using (var bank = new BatteryBank())
            {
                // Only the temperature and its unit change: 74.3 °F stays 74.3 rather than being
                // converted, and the unit is recorded as degF.
                Battery.BData d1 = ReadBattery(ImportCsv(bank, CsvBT3554.Replace("23.5;\u00b0C", "74.3;\u00b0F")).Single()).DataList.Single();
                Assert.Equal("74.3E+00", d1.Temperature);
                Assert.Equal((int)EBUnitT.degF, d1.TempUnit);
            }
        }

        [Fact]
        public void ExportedCsvImportsBackIntoHeadersAndData()
        {
            using (var bank = new BatteryBank())
            {
                List<CommonHeader> headers = ImportCsv(bank, Csv3554);
                string csv = Path.Combine(bank.Dir, "a.csv");
                PMessagePlugin message;
                // Exporting the first unit must return 1 before its CSV is imported back.
                Assert.Equal(1, new PExportBattery().RunExport(headers[0], csv, new PCommonOpt(), out message));
                Battery back = ReadBattery(ImportCsv(bank, File.ReadAllText(csv)).Single());
                // Only the resistances of existing records are compared between the two imports.
                Assert.Equal(ReadBattery(headers[0]).DataList.Where(d => d.Exist).Select(d => d.Resistance),
                             back.DataList.Where(d => d.Exist).Select(d => d.Resistance));
            }
        }

        [Fact]
        public void CsvWithBrokenHeaderIsRefusedWithItsMessage()
        {
            using (var bank = new BatteryBank())
            {
                string csv = Path.Combine(bank.Dir, "broken.csv");
                // The first line matches neither dialect's header, so the file is refused.
                File.WriteAllText(csv, "#Kind,,\"battery\"\r\nNo.,Date,Time\r\n1,2024/05/01,10:20:30\r\n");
                List<CommonHeader> imported; List<PMessagePlugin> messages;
                Assert.Equal(0, new PImportBattery().RunImport(csv, bank.Dir, new PCommonOpt(), out imported, out messages));
                Assert.Empty(imported);
                // The refusal message names the file.
                Assert.Contains(messages, m => m.Message.Contains("broken.csv"));
            }
        }

        [Fact]
        public void ClockIsSetOnTheDevice()
        {
            using (var bank = new BatteryBank())
            {
                CommInfoUsb usb = bank.StartDevice(Device);
                string shown;
                // The time written is checked in the device's state file, not in the shown text.
                Assert.True(new SetClock(usb, new DateTime(2025, 3, 4, 5, 6, 7)).Set(out shown));
                Assert.Contains("\"clock\": \"2025-03-04 05:06:07\"", File.ReadAllText(bank.State));
            }
        }

        [Fact]
        public void DeletedUnitIsEmptyOnTheDevice()
        {
            using (var bank = new BatteryBank())
            {
                CommInfoUsb usb = bank.StartDevice(Device);
                List<string> deleted;
                // C is marked false, so only A is deleted and reported.
                Assert.True(new DeleteMemory(usb, new Dictionary<EMemUnit, bool> { { EMemUnit.A, true }, { EMemUnit.C, false } }).Run(out deleted));
                Assert.Equal(new[] { "A" }, deleted.ToArray());
                Assert.Contains("\"A\": []", File.ReadAllText(bank.State));
            }
        }

        [Fact]
        public void ThresholdTableImportedFromTheDeviceIsListed()
        {
            using (var bank = new BatteryBank())
            {
                CommInfoUsb usb = bank.StartDevice(Device);
                var args = new DoWorkEventArgs(null);
                // Run leaves its result in args.Result as a ThreshImportResult.
                Assert.True(new ImportThresh(EThreshImportType.DEV_DB, new List<string>(), new BkArgumentA(1), usb, Worker()).Run(args));
                var result = (ThreshImportResult)args.Result;
                BatteryThreshTable table = result.Tables.Single();
                // The table has 200 slots; only number 3, the one entry in the device state,
                // exists.
                Assert.Equal(200, table.Thresholds.Count);
                Assert.Equal(new[] { 3 }, table.Thresholds.Where(t => t.Exist).Select(t => t.D_Num).ToArray());

                using (var form = new FrmBatteryDeviceSetting(usb, true))
                {
                    var controller = new BatteryViewController();
                    controller.Initiate(form, new BatteryModel());
                    List<string> uuids;
                    // The title is changed before the insert to show that the grid row takes it
                    // from the header passed in.
                    result.Headers[0].Title = "from device";
                    Assert.True(controller.InsertThreshTable(result.Headers, result.Tables, out uuids));
                    // The row is looked up by the UUID the insert returned.
                    var listed = controller.SelectDb(DBTable.GRID, new Dictionary<string, object> { { "uuid", uuids[0] } });
                    Assert.Equal("from device", listed.Rows[0]["title"]);
                }
            }
        }

        [Fact]
        public void ViewerControllerLoadsTheImportedHeader()
        {
            using (var bank = new BatteryBank())
            {
                List<CommonHeader> headers = ImportDevice(bank, bank.StartDevice(Device));
                string header_file = Path.Combine(bank.Dir, "headers.json");
                // The viewer gets the headers through this JSON file rather than through objects.
                File.WriteAllText(header_file, JsonSerializer.Serialize(headers), Encoding.UTF8);
                using (var viewer = new PBatteryViewer.FrmBatteryViewer("ipcsrv_dataviewer", header_file))
                {
                    var model = viewer.DataMgr.DgvDataMgr;
                    // Group rows are skipped so only data rows are counted.
                    Assert.Equal(2, model.Rows.Cast<PBatteryViewer.XComponents.OutlookGridRow>().Count(r => !r.IsGroupRow));
                }
            }
        }

        [Fact]
        public void ViewerCountsAnOverRangeVoltageAsAVoltagePassAndShowsOneTemperatureUnit()
        {
            using (var bank = new BatteryBank())
            {
                // A second record whose voltage is +OVER instead of a number.
                string over = "2;2024/06/01;08:11:00;300m\u03a9;120.0;m\u03a9;150.0;m\u03a9;200.0;m\u03a9;60V;+OVER;V;11.00;V;23.6;\u00b0C;PASS;\r\n";
                string header_file = Path.Combine(bank.Dir, "headers.json");
                File.WriteAllText(header_file, JsonSerializer.Serialize(ImportCsv(bank, CsvBT3554 + over)), Encoding.UTF8);
                using (var viewer = new PBatteryViewer.FrmBatteryViewer("ipcsrv_dataviewer", header_file))
                {
                    PBatteryViewer.FrmDataViewer data = viewer.DataViewer;
                    data.CbxParameterGraph.SelectedIndex = (int)PBatteryViewer.EViewParameter._V;
                    // On the voltage graph both records count as passes, the +OVER one included,
                    // and none as warnings.
                    Assert.Equal(new[] { "2", "0" }, new[] { "tbxGraphJudgePass", "tbxGraphJudgeWarn" }.Select(n => data.Controls.Find(n, true)[0].Text).ToArray());
                    data.CbxParameterGraph.SelectedIndex = (int)PBatteryViewer.EViewParameter._T;
                    // Both records are in °C, so the temperature graph's axis shows that single
                    // unit.
                    Assert.Equal("\u00b0C", data.PltvGraph.Model.Axes[1].Unit);
                }
            }
        }
    }
}
