/*
 * Integration tests that drive the plug-in classes directly against a throwaway data bank on disk.
 * The constructor makes a fresh temporary bank with an out folder and points GENNECT_COMMON_DIR at
 * it, and Dispose deletes the bank. AddDataSet writes a data set file into a new GUID folder and
 * returns the header that names it. HeaderFile serializes headers into the temporary file a viewer
 * is given. Viewer tests replace the viewer program, or the stored file itself, with a shell
 * recorder script and read back the arguments it wrote, while Dialogs closes and collects any
 * message boxes raised meanwhile.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel.Composition.Hosting;
using System.Diagnostics;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text.RegularExpressions;
using System.Threading;
using System.Windows.Forms;
using BRILAVEL.GENNECT.One.Common.Model;
using BRILAVEL.GENNECT.One.Common.Utilities.Serializer;
using PluginContract;
using Xunit;

// The data bank is process-wide (GENNECT_COMMON_DIR): the tests run one after another.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace Plugins.Tests
{
    public partial class PluginJobTests : IDisposable
    {
        /// <summary>
        /// A general data set with one record and one reading: 12.34 with si "m" and unit A, which
        /// the CSV export writes as 1.234E-02 in the Value1(A) column.
        /// </summary>
        private const string GeneralJson = "{\"data\":[{\"date\":\"2024/05/01\",\"time\":\"10:00:00\",\"comment\":\"c1\",\"results\":[{\"Model\":\"CM4372\",\"instrument\":\"clamp\"," +
            "\"rf_strength\":\"3\",\"battery_level\":\"2\",\"bg_color\":\"0\",\"segment\":\"4\",\"values\":[{\"value\":\"12.34\",\"si\":\"m\",\"unit\":\"A\",\"function\":\"4\",\"mode\":\"0\",\"status1\":\"\",\"status2\":\"\"}]}]}]}";

        /// <summary>
        /// A logging data set for one channel, CH1 on CM4372, at a 10-second interval, with
        /// statistics and two list rows at 09:00:00 and 09:00:10. Tests edit this text with Replace
        /// to drop the average or shift the times.
        /// </summary>
        private const string LoggingJson = "{\"instruments\":[\"CM4372\"],\"color\":[\"FF0000\"],\"visibility\":[true],\"channel_id_name\":[\"CH1\"],\"channel_disp_name\":[\"CH1\"]," +
            "\"comment\":[\"load\"],\"start\":{\"date\":\"2024/05/01\",\"time\":\"09:00:00\"},\"stop\":{\"date\":\"2024/05/01\",\"time\":\"09:00:10\"},\"interval\":{\"hh\":\"00\",\"mm\":\"00\",\"ss\":\"10\"}," +
            "\"statistics\":[{\"channels\":[{\"ave\":{\"value\":\"1.5\",\"si\":\"\",\"unit\":\"A\"},\"max\":{\"date\":\"2024/05/01\",\"time\":\"09:00:10\",\"value\":\"2.0\",\"si\":\"\",\"unit\":\"A\"}," +
            "\"min\":{\"date\":\"2024/05/01\",\"time\":\"09:00:00\",\"value\":\"1.0\",\"si\":\"\",\"unit\":\"A\"}}]}],\"list\":[{\"date\":\"2024/05/01\",\"time\":\"09:00:00\",\"channels\":[{\"exp\":\"1.00E+00\",\"value\":\"1.0\",\"si\":\"\",\"unit\":\"A\"}]}," +
            "{\"date\":\"2024/05/01\",\"time\":\"09:00:10\",\"channels\":[{\"exp\":\"2.00E+00\",\"value\":\"2.0\",\"si\":\"\",\"unit\":\"A\"}]}]}";

        /// <summary>
        /// Root of the temporary bank, unique to each test instance so tests do not see each
        /// other's files.
        /// </summary>
        private readonly string mBank;
        /// <summary>
        /// Receives exports and import sources; folder-export tests list every file in it, so it
        /// must hold only what the export wrote.
        /// </summary>
        private readonly string mOut;
        /// <summary>
        /// Default options passed to every plug-in call; its Lang is the last argument the viewer
        /// tests expect the started program to receive.
        /// </summary>
        private readonly PCommonOpt mOpt = new PCommonOpt();

        public PluginJobTests()
        {
            // A GUID in "N" form (32 hex digits, no hyphens) keeps the folder name unique across
            // runs.
            mBank = Path.Combine(Path.GetTempPath(), "plugins-bank-" + Guid.NewGuid().ToString("N"));
            mOut = Path.Combine(mBank, "out");
            // Creating out also creates the bank folder above it.
            Directory.CreateDirectory(mOut);
            // Each new test instance overwrites this variable with its own bank path, after the
            // folders exist.
            Environment.SetEnvironmentVariable("GENNECT_COMMON_DIR", mBank);
        }

        public void Dispose()
        {
            // The recursive delete removes everything the test created under the bank, including
            // exports, header work folders and recorder markers.
            Directory.Delete(mBank, true);
        }

        // A data set in the bank: <bank>/<guid>/<file> and its header.
        private CommonHeader AddDataSet(string type, string file, string datetime, string content = null, byte[] bytes = null)
        {
            string folder = Guid.NewGuid().ToString();
            Directory.CreateDirectory(Path.Combine(mBank, folder));
            string path = Path.Combine(mBank, folder, file);
            // Binary content such as a PNG is used when given; otherwise the text content is
            // written.
            if (bytes != null) File.WriteAllBytes(path, bytes); else File.WriteAllText(path, content);
            // Model, Serial and Title are fixed; Type, Folder and Datetime vary, and Datetime
            // gives folder-export names, e.g. 2024/05/01 10:00:00 becomes 20240501100000.
            return new CommonHeader { Type = type, Folder = folder, Datetime = datetime, Model = new List<string> { "CM4372" }, Serial = new List<string> { "123" }, Title = "t" };
        }

        // The temporary header file the host hands a viewer (in a folder of its own).
        private string HeaderFile(params CommonHeader[] headers)
        {
            // Each call gets its own GUID folder under work, so viewer tests can check that the
            // plug-in removed the header's folder afterwards.
            string file = Path.Combine(mBank, "work", Guid.NewGuid().ToString(), "common_header.json");
            Directory.CreateDirectory(Path.GetDirectoryName(file));
            // The headers are written as a JSON list, even when there is only one.
            File.WriteAllText(file, JsonSerializer.Serialize(headers.ToList()));
            return file;
        }

        // An executable that records its path and arguments, one a line, in marker.
        private static void WriteRecorder(string path, string marker)
        {
            // printf repeats its format for each argument, so $0 and every argument land one per
            // line; the trailing newline tells WaitForLines the write is complete.
            File.WriteAllText(path, "#!/bin/sh\nprintf '%s\\n' \"$0\" \"$@\" > '" + marker + "'\n");
            // Waiting for chmod ensures the execute bit is set before anything tries to start the
            // file.
            Process.Start(new ProcessStartInfo("chmod", "+x \"" + path + "\"") { UseShellExecute = false }).WaitForExit();
        }

        private static string[] WaitForLines(string marker)
        {
            // Polls up to 300 times at 100 ms, about 30 seconds, for the started program to write
            // the marker.
            for (int i = 0; i < 300; i++)
            {
                // A marker that exists but does not yet end in a newline may still be mid-write,
                // so it is read only once complete.
                if (File.Exists(marker) && File.ReadAllText(marker).EndsWith("\n")) return File.ReadAllLines(marker);
                Thread.Sleep(100);
            }
            // Fails the test when no program wrote the marker in time.
            throw new TimeoutException("nothing started: " + marker);
        }

        // Runs a call and returns the texts of the message boxes it shows (each closed at once).
        private static List<string> Dialogs(Action run)
        {
            var texts = new List<string>();
            // A WinForms timer ticks on the UI message loop, so its handler runs while run() pumps
            // messages, as a modal message box does.
            using (var timer = new System.Windows.Forms.Timer { Interval = 200 })
            {
                timer.Tick += (s, e) =>
                {
                    // Copying OpenForms into an ArrayList first lets the loop close forms without
                    // changing the collection it is walking.
                    foreach (Form f in new ArrayList(Application.OpenForms))
                    {
                        // Mono's message box form keeps its text in msgbox_text.
                        FieldInfo text = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance);
                        // Forms without that field contribute their window title instead.
                        texts.Add(text != null ? (string)text.GetValue(f) : f.Text);
                        // Closing the box ends its modal loop, so run() carries on instead of
                        // waiting for a click.
                        f.Close();
                    }
                };
                timer.Start();
                // run executes on the calling thread; leaving the using block disposes the timer,
                // which stops it.
                run();
            }
            return texts;
        }

        // Where a plug-in looks for its viewer exe: beside its own assembly.
        private static string PluginDir(Type plugin)
        {
            // Assembly.Location is the path of the loaded plug-in DLL; its directory is where the
            // tests drop the fake viewer program.
            return Path.GetDirectoryName(plugin.Assembly.Location);
        }

        [Fact]
        public void General_ExportFile_WritesTheDataSetAsCsv()
        {
            CommonHeader header = AddDataSet("general", "20240501100000_general.json", "2024/05/01 10:00:00", GeneralJson);
            string target = Path.Combine(mOut, "g.csv");

            PMessagePlugin message;
            // The single-header overload writes straight to the given target path and returns 1 on
            // success.
            Assert.Equal(1, new PGeneral.PExportGeneral().RunExport(header, target, mOpt, out message));

            string[] lines = File.ReadAllLines(target);
            Assert.Equal("#Type,=,\"general\"", lines[0]);
            Assert.Contains("#Model No.,=,\"CM4372\"", lines);
            Assert.Contains("Filter,,,ON", lines);
            Assert.Contains("No.,Date,Time,Value1(A),Misc.1,Comment", lines);
            // 12.34 with si m is 0.01234, written in exponent form as 1.234E-02; c1 is the
            // record's comment.
            Assert.Contains("1,2024/05/01,10:00:00,1.234E-02,FILTER,c1", lines);
        }

        [Fact]
        public void General_ExportFolder_NamesFilesByHeaderTimeTypeAndCount()
        {
            var headers = new List<CommonHeader>
            {
                AddDataSet("general", "a_general.json", "2024/05/01 10:00:00", GeneralJson),
                AddDataSet("general", "b_general.json", "2024/05/02 11:30:00", GeneralJson),
            };

            List<PMessagePlugin> messages;
            // The list overload writes into the folder and reports problems through messages,
            // which must stay empty here.
            Assert.Equal(1, new PGeneral.PExportGeneral().RunExport(headers, mOut, mOpt, out messages));

            Assert.Empty(messages);
            // Names are header time digits, type and a count from 1: the set at 2024/05/02
            // 11:30:00 is second, so 20240502113000_general_2.csv. Sorting makes the check
            // independent of directory order.
            Assert.Equal(new[] { "20240501100000_general_1.csv", "20240502113000_general_2.csv" },
                Directory.GetFiles(mOut).Select(Path.GetFileName).OrderBy(n => n).ToArray());
        }

        [Fact]
        public void General_RunViewer_StartsPGeneralViewerWithTheHeaderFile()
        {
            // The helper replaces PGeneralViewer.exe beside the plug-in with a recorder for the
            // duration of the call.
            AssertViewerStartsItsExeWithTheHeaderFile(new PGeneral.PViewerGeneral(), "PGeneralViewer.exe",
                AddDataSet("general", "a_general.json", "2024/05/01 10:00:00", GeneralJson));
        }

        [Fact]
        public void Logging_ExportFile_WritesTheDataSetAsCsv()
        {
            CommonHeader header = AddDataSet("logging", "20240501090000_logging.json", "2024/05/01 09:00:00", LoggingJson);
            string target = Path.Combine(mOut, "l.csv");

            PMessagePlugin message;
            Assert.Equal(1, new PLogging.PExportLogging().RunExport(header, target, mOpt, out message));

            string[] lines = File.ReadAllLines(target);
            Assert.Equal("#Type,=,\"logging\"", lines[0]);
            // The interval object with hh 00, mm 00 and ss 10 is written as 00:00:10.
            Assert.Contains("#Interval,=,\"00:00:10\"", lines);
            // Channel name, model and comment are taken from the parallel arrays at the same
            // index.
            Assert.Contains("CH1,CM4372,load", lines);
            // Row 2 is the second list entry at 09:00:10, with its exp field 2.00E+00 as the
            // value.
            Assert.Contains("2,2024/05/01,09:00:10,2024/05/01 09:00:10,2.00E+00", lines);
        }

        [Fact]
        public void Logging_ExportFile_WritesTheMaxAndMinOfAChannelWithoutAverage()
        {
            // Removing the ave object leaves only max and min, and the export then leaves the two
            // average columns empty, as the expected line shows.
            CommonHeader header = AddDataSet("logging", "20240501090000_logging.json", "2024/05/01 09:00:00", LoggingJson.Replace("\"ave\":{\"value\":\"1.5\",\"si\":\"\",\"unit\":\"A\"},", ""));
            string target = Path.Combine(mOut, "l.csv");

            PMessagePlugin message;
            Assert.Equal(1, new PLogging.PExportLogging().RunExport(header, target, mOpt, out message));

            Assert.Contains("CH1,,,2.0,A,2024/05/01,09:00:10,1.0,A,2024/05/01,09:00:00", File.ReadAllLines(target));
        }

        [Fact]
        public void Logging_ExportFile_WithAnEmptyStatisticsList_WritesTheData()
        {
            // An empty statistics array must not stop the data rows from being written.
            CommonHeader header = AddDataSet("logging", "20240501090000_logging.json", "2024/05/01 09:00:00", WithoutStatistics(LoggingJson));
            string target = Path.Combine(mOut, "l.csv");

            PMessagePlugin message;
            Assert.Equal(1, new PLogging.PExportLogging().RunExport(header, target, mOpt, out message));

            Assert.Contains("2,2024/05/01,09:00:10,2024/05/01 09:00:10,2.00E+00", File.ReadAllLines(target));
        }

        [Fact]
        public void Logging_ExportFolder_JoinsConsecutiveDataSetsWithEmptyStatisticsLists()
        {
            var headers = new List<CommonHeader>
            {
                AddDataSet("logging", "a_logging.json", "2024/05/01 09:00:00", WithoutStatistics(LoggingJson)),
                AddDataSet("logging", "b_logging.json", "2024/05/01 09:00:20", WithoutStatistics(LoggingJson.Replace("09:00:10", "09:00:30").Replace("09:00:00", "09:00:20"))),
            };

            List<PMessagePlugin> messages;
            Assert.Equal(1, new PLogging.PExportLogging().RunExport(headers, mOut, mOpt, out messages));

            // Assert.Single shows both sets went into one CSV; row 4 is the second set's second
            // entry at 09:00:30.
            string[] lines = File.ReadAllLines(Assert.Single(Directory.GetFiles(mOut)));
            Assert.Contains("4,2024/05/01,09:00:30,2024/05/01 09:00:30,2.00E+00", lines);
        }

        private static string WithoutStatistics(string json)
        {
            // Cuts from the "statistics" key up to the "list" key and puts back an empty array
            // with its comma. Both keys must be present with statistics first, or Remove gets a
            // bad start or length and throws.
            int at = json.IndexOf("\"statistics\""), end = json.IndexOf("\"list\"");
            return json.Remove(at, end - at).Insert(at, "\"statistics\":[],");
        }

        [Fact]
        public void Logging_ExportFolder_NamesFilesBySaveTimeTypeAndCount()
        {
            var headers = new List<CommonHeader>
            {
                AddDataSet("logging", "a_logging.json", "2024/05/01 09:00:00", LoggingJson),
                AddDataSet("logging", "b_logging.json", "2024/05/03 09:00:00", LoggingJson),
            };

            List<PMessagePlugin> messages;
            Assert.Equal(1, new PLogging.PExportLogging().RunExport(headers, mOut, mOpt, out messages));

            string[] names = Directory.GetFiles(mOut).Select(Path.GetFileName).OrderBy(n => n).ToArray();
            Assert.Equal(2, names.Length);
            // The 14-digit time prefix is not pinned down here, so only its shape, the type and
            // the count from 1 are checked.
            Assert.Matches(@"^\d{14}_logging_1\.csv$", names[0]);
            Assert.Matches(@"^\d{14}_logging_2\.csv$", names[1]);
        }

        [Fact]
        public void Logging_Export_RefusesAHeaderOfAnotherTypeWithItsMessage()
        {
            CommonHeader header = AddDataSet("general", "a_general.json", "2024/05/01 10:00:00", GeneralJson);
            string target = Path.Combine(mOut, "l.csv");

            PMessagePlugin message;
            // A general header given to the logging exporter returns 0 and writes nothing.
            Assert.Equal(0, new PLogging.PExportLogging().RunExport(header, target, mOpt, out message));

            Assert.False(File.Exists(target));
            // The failure comes back as an Alert carrying the logging plug-in's title and the
            // data-file message.
            Assert.Equal(EPMessageType.Alert, message.MessageType);
            Assert.Equal("ロガー", message.Title);
            Assert.Equal("データ ファイルの作成に失敗しました。", message.Message);
        }

        [Fact]
        public void Logging_RunViewer_StartsPLoggingViewerWithTheHeaderFile()
        {
            AssertViewerStartsItsExeWithTheHeaderFile(new PLogging.PViewerLogging(), "PLoggingViewer.exe",
                AddDataSet("logging", "a_logging.json", "2024/05/01 09:00:00", LoggingJson));
        }

        private static byte[] Png(int width, int height)
        {
            // A blank bitmap of the given size, encoded as PNG, gives a real picture the image
            // plug-ins can decode.
            using (var bmp = new Bitmap(width, height))
            using (var ms = new MemoryStream())
            {
                bmp.Save(ms, ImageFormat.Png);
                // ToArray copies the bytes out before both using blocks dispose the stream and the
                // bitmap.
                return ms.ToArray();
            }
        }

        [Fact]
        public void Image_Import_CopiesThePictureIntoTheBankAsPictureImg()
        {
            string source = Path.Combine(mOut, "shot.png");
            File.WriteAllBytes(source, Png(4, 3));

            List<CommonHeader> headers;
            List<PMessagePlugin> messages;
            // The second argument is the bank to import into; one header comes back for the new
            // data set.
            Assert.Equal(1, new PImage.PImportImageAll().RunImport(source, mBank, mOpt, out headers, out messages));

            CommonHeader header = Assert.Single(headers);
            Assert.Equal("picture_img", header.Type);
            string stored = Assert.Single(Directory.GetFiles(Path.Combine(mBank, header.Folder)));
            Assert.Matches(@"^\d{14}_picture_img\.png$", Path.GetFileName(stored));
            // The stored copy must be byte-for-byte the source picture.
            Assert.Equal(File.ReadAllBytes(source), File.ReadAllBytes(stored));
        }

        [Fact]
        public void Image_ExportFile_SavesThePictureInTheTargetsFormat()
        {
            CommonHeader header = AddDataSet("picture_img", "20240501100000_picture_img.png", "2024/05/01 10:00:00", bytes: Png(4, 3));
            // The .bmp extension of the target selects the output format; the 4×3 size must
            // survive the conversion.
            string target = Path.Combine(mOut, "p.bmp");

            PMessagePlugin message;
            Assert.Equal(1, new PImage.PExportImagePicture().RunExport(header, target, mOpt, out message));

            // Image.FromFile keeps the file open until disposed, so the using block releases it
            // before Dispose deletes the bank.
            using (Image img = Image.FromFile(target))
            {
                Assert.Equal(ImageFormat.Bmp.Guid, img.RawFormat.Guid);
                Assert.Equal(new Size(4, 3), img.Size);
            }
        }

        [Fact]
        public void Image_ExportFolder_NamesJpegsByHeaderTimeTypeAndIndex()
        {
            var headers = new List<CommonHeader>
            {
                AddDataSet("picture_img", "a_picture_img.png", "2024/05/01 10:00:00", bytes: Png(4, 3)),
                AddDataSet("picture_img", "b_picture_img.png", "2024/05/02 11:30:00", bytes: Png(4, 3)),
            };

            List<PMessagePlugin> messages;
            Assert.Equal(1, new PImage.PExportImagePicture().RunExport(headers, mOut, mOpt, out messages));

            // Folder image exports are JPEGs with an index from 0, unlike the general exporter's
            // count from 1.
            Assert.Equal(new[] { "20240501100000_picture_img_0.jpg", "20240502113000_picture_img_1.jpg" },
                Directory.GetFiles(mOut).Select(Path.GetFileName).OrderBy(n => n).ToArray());
        }

        // The viewer plug-in starts its viewer program (here a recorder in the plug-in's folder) with the header file.
        private void AssertViewerStartsItsExeWithTheHeaderFile(IPViewer viewer, string exeName, CommonHeader data)
        {
            // The fake viewer goes beside the plug-in assembly, where the plug-in looks for
            // exeName.
            string exe = Path.Combine(PluginDir(viewer.GetType()), exeName);
            string marker = Path.Combine(mBank, "started");
            WriteRecorder(exe, marker);
            try
            {
                string header = HeaderFile(data);
                // No message box may appear while the viewer starts its program.
                Assert.Empty(Dialogs(() => viewer.RunViewer(header, mBank, exeName, mOpt)));

                // The recorder's lines are its own path, then "ipcsrv_dataviewer", the header file
                // and the language.
                Assert.Equal(new[] { exe, "ipcsrv_dataviewer", header, mOpt.Lang }, WaitForLines(marker));
            }
            finally
            {
                // The recorder sits in the build output rather than in the bank, so it is deleted
                // here even when an assertion fails.
                File.Delete(exe);
            }
        }

        // Mono's shell execute opens no document here (it reports a failure even with xdg-open present),
        // but it runs an executable file: an executable data file shows which file the viewer hands on.
        private void AssertViewerHandsTheStoredFileToTheShell(IPViewer viewer, string type, string file)
        {
            string marker = Path.Combine(mBank, "started");
            CommonHeader data = AddDataSet(type, file, "2024/05/01 10:00:00", "");
            string stored = Path.Combine(mBank, data.Folder, file);
            // The empty data file is overwritten by the recorder script, so the stored file itself
            // is what the shell runs.
            WriteRecorder(stored, marker);
            string header = HeaderFile(data);

            // An empty exe name is passed, since these viewers hand the stored file to the shell
            // instead of starting a program of their own.
            Assert.Empty(Dialogs(() => viewer.RunViewer(header, mBank, "", mOpt)));

            // Only the first line, $0, matters: it must be the stored file's path in the bank.
            Assert.Equal(stored, WaitForLines(marker)[0]);
            // The viewer must have deleted the temporary header's GUID folder by the time the file
            // was handed on.
            Assert.False(Directory.Exists(Path.GetDirectoryName(header)));
        }

        [Fact]
        public void Image_RunViewer_OpensTheStoredPictureAndDropsTheTemporaryHeader()
        {
            AssertViewerHandsTheStoredFileToTheShell(new PImage.PViewerImageAll(), "picture_img", "20240501100000_picture_img.png");
        }

        [Fact]
        public void Pdf_Import_CopiesThePdfIntoTheBank()
        {
            string source = Path.Combine(mOut, "doc.pdf");
            File.WriteAllText(source, "%PDF-1.4\n%%EOF\n");

            List<CommonHeader> headers;
            List<PMessagePlugin> messages;
            Assert.Equal(1, new PPDF.PImportPDF().RunImport(source, mBank, mOpt, out headers, out messages));

            CommonHeader header = Assert.Single(headers);
            Assert.Equal("pdf", header.Type);
            string stored = Assert.Single(Directory.GetFiles(Path.Combine(mBank, header.Folder)));
            Assert.Matches(@"^\d{14}_pdf\.pdf$", Path.GetFileName(stored));
            // The stored copy must match the source text exactly.
            Assert.Equal(File.ReadAllText(source), File.ReadAllText(stored));
        }

        [Fact]
        public void Pdf_Export_CopiesTheFileAndNamesFolderExportsByHeaderTime()
        {
            CommonHeader header = AddDataSet("pdf", "20240501100000_pdf.pdf", "2024/05/01 10:00:00", "%PDF-1.4 a\n");
            string target = Path.Combine(mOut, "a.pdf");

            PMessagePlugin message;
            Assert.Equal(1, new PPDF.PExportPdf().RunExport(header, target, mOpt, out message));
            List<PMessagePlugin> messages;
            // The folder overload on the same header writes a second copy named by header time
            // with index 0.
            Assert.Equal(1, new PPDF.PExportPdf().RunExport(new List<CommonHeader> { header }, mOut, mOpt, out messages));

            Assert.Equal("%PDF-1.4 a\n", File.ReadAllText(target));
            Assert.Equal("%PDF-1.4 a\n", File.ReadAllText(Path.Combine(mOut, "20240501100000_pdf_0.pdf")));
        }

        [Fact]
        public void Pdf_RunViewer_OpensTheStoredPdfAndDropsTheTemporaryHeader()
        {
            AssertViewerHandsTheStoredFileToTheShell(new PPDF.PViewerPdf(), "pdf", "20240501100000_pdf.pdf");
        }

        [Fact]
        public void ExternalViewers_WithoutTheirProgramInstalled_ShowTheirNotFoundMessage()
        {
            // Both external viewers read this same header; with their programs absent each must
            // show exactly one message box, checked by its text.
            string header = HeaderFile(AddDataSet("Logger", "a.MEM", "2024/05/01 10:00:00", ""));

            Assert.Equal(new[] { "Impulse Winding Tester が見つかりません。 Impulse Winding Tester をインストールしてください。" },
                Dialogs(() => new PImpulse.PViewerImpulse().RunViewer(header, mBank, "IWTSampApp.exe", mOpt)));
            Assert.Equal(new[] { "BRILAVEL Logger Utility が見つかりません。 BRILAVEL Logger Utility Install.msi でインストールしてください。" },
                Dialogs(() => new PLogger.PViewerLogger().RunViewer(header, mBank, "LoggerApp.exe", mOpt)));
        }

        [Fact]
        public void DevicePlugins_ListEveryDeviceWithAnIcon()
        {
            var definitions = new IPDefine[] { new PPowerAnalyzer.PDefinePowerAnalyzer(), new PLogger.PDefineLogger() };

            Assert.Equal(new[] { "PW3390", "3390", "PW6001" }, definitions[0].SupportDeviceName);
            Assert.Equal(new[] { "LR8400", "LR8401", "LR8402", "LR8410", "LR8416", "LR8450" }, definitions[1].SupportDeviceName);
            foreach (IPDefine d in definitions)
            {
                // Every supported device name must map to an Icon, and the device icon resource
                // must be an Icon as well.
                Assert.All(d.SupportDeviceName, name => Assert.IsType<Icon>(d.MapDeviceNameIcon[name]));
                Assert.IsType<Icon>(d.GetResourceObject(d.ResourceID_DeviceIcon));
            }
        }

        [Fact]
        public void Definitions_ComposedByMef_ResolveEveryResourceTheyName()
        {
            // MEF scans each plug-in assembly, found through one type it contains, for exported
            // IPDefine parts and their metadata.
            var catalog = new AggregateCatalog(new[] { typeof(PGeneral.PDefineGeneral), typeof(PLogging.PDefineLogging), typeof(PImpulse.PDefineImpulse),
                typeof(PImage.PImportImageAll), typeof(PPowerAnalyzer.PDefinePowerAnalyzer), typeof(PLogger.PDefineLogger), typeof(PPDF.PDefinePdf) }
                .Select(t => new AssemblyCatalog(t.Assembly)));
            var definitions = new CompositionContainer(catalog).GetExports<IPDefine, IPDefineMetadata>().ToList();

            // Twelve definitions are expected in total; a different count means a plug-in gained
            // or lost an export.
            Assert.Equal(12, definitions.Count);
            foreach (var d in definitions.Select(l => l.Value))
            {
                // An empty ID means the definition has no such resource and is skipped; any other
                // ID must resolve to a non-empty string, and a failure names the type and ID.
                foreach (string id in new[] { d.ResourceID_Name, d.ResourceID_DataType, d.ResourceID_Instrument, d.ResourceID_HelpFileDispName }.Where(i => i != ""))
                    Assert.False(string.IsNullOrEmpty(d.GetResourceString(id)), d.GetType().Name + " " + id);
                // Icon IDs are filtered the same way, and each must resolve to an Icon object.
                foreach (string id in new[] { d.ResourceID_PluginIcon, d.ResourceID_DeviceIcon }.Where(i => i != ""))
                    Assert.IsType<Icon>(d.GetResourceObject(id));
            }
        }
    }
}
