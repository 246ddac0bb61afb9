/*
 * Tests CommonHeaderUtility against real files and folders, and the JSON serializer and IPC
 * dispatcher against a real TCP socket. xUnit builds a new HeaderAndBankTests for each test, so
 * each test gets its own temporary root, which it puts in GENNECT_COMMON_DIR for the utility to
 * resolve data folders against; Dispose clears the variable and deletes the tree. The IPC test
 * starts a listener on a free loopback port and passes that port in GENNECT_IPC_PORT. It then
 * expects the dispatcher to deliver one JSON message as a single UTF-8 line.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Runtime.Serialization;
using System.Text;
using System.Threading;
using BRILAVEL.GENNECT.One.Common.IpcCommunication.Dispatchers;
using BRILAVEL.GENNECT.One.Common.IpcCommunication.Guids;
using BRILAVEL.GENNECT.One.Common.IpcCommunication.Messages;
using BRILAVEL.GENNECT.One.Common.Model;
using BRILAVEL.GENNECT.One.Common.Utilities;
using BRILAVEL.GENNECT.One.Common.Utilities.Serializer;
using Xunit;

namespace GENNECT.Common.Tests
{
    public class HeaderAndBankTests : IDisposable
    {
        /// <summary>
        /// The "N" format gives 32 hex digits with no hyphens, so each instance gets a separate
        /// root.
        /// </summary>
        private readonly string mRoot = Path.Combine(Path.GetTempPath(), "gennect_bank_" + Guid.NewGuid().ToString("N"));

        public HeaderAndBankTests()
        {
            Directory.CreateDirectory(mRoot);
            // The test at 263 expects a folder name to resolve to mRoot/folder, so the utility
            // must read its base directory from this variable.
            Environment.SetEnvironmentVariable("GENNECT_COMMON_DIR", mRoot);
        }

        public void Dispose()
        {
            Environment.SetEnvironmentVariable("GENNECT_COMMON_DIR", null);
            // The recursive delete also removes the data folders, the header file and the work
            // folder that the tests create.
            Directory.Delete(mRoot, true);
        }

        private static CommonHeader Header(string type, string folder)
        {
            return new CommonHeader { Type = type, Folder = folder, Title = "t-" + type, Model = new List<string> { "BT3554" } };
        }

        [Fact]
        public void HeaderListWrittenIsReadBack()
        {
            string file = Path.Combine(mRoot, "header.json");
            // Headers are stored as one JSON list, and GetHeader must return them in the order
            // written.
            File.WriteAllText(file, JsonSerializer.Serialize(new List<CommonHeader> { Header("general", "a"), Header("pdf", "b") }), Encoding.UTF8);

            List<CommonHeader> read;
            Assert.True(CommonHeaderUtility.GetHeader(file, out read));
            Assert.Equal(new[] { "general", "pdf" }, read.Select(h => h.Type));
            Assert.Equal("BT3554", read[0].Model.Single());

            // Content that is not JSON must give false rather than throw.
            File.WriteAllText(file, "not json");
            Assert.False(CommonHeaderUtility.GetHeader(file, out read));
        }

        [Theory]
        [InlineData("general", "20240101000000_general.json")]
        [InlineData("logging", "logging.json")]
        [InlineData("picture_img", "20240101000000_picture_img.jpg")]
        [InlineData("pdf", "20240101000000_pdf.pdf")]
        public void GetDataFileListFindsTheDataFileOfEachGroup(string type, string dataFile)
        {
            // a data folder holds its data file beside a file of the other group
            string folder = Guid.NewGuid().ToString();
            Directory.CreateDirectory(Path.Combine(mRoot, folder));
            File.WriteAllText(Path.Combine(mRoot, folder, dataFile), "{}");
            // Data files ending in .json get a note.txt beside them, and other data files get a
            // note.json, so Single fails if the search picks up a file of the wrong group.
            File.WriteAllText(Path.Combine(mRoot, folder, dataFile.EndsWith(".json") ? "note.txt" : "note.json"), "{}");

            string dir;
            List<string> files;
            Assert.True(CommonHeaderUtility.GetDataFileList(CommonHeaderUtility.GetDataGroup(type), folder, out dir, out files));
            Assert.Equal(Path.Combine(mRoot, folder), dir);
            Assert.Equal(dataFile, Path.GetFileName(files.Single()));

            // A folder name that does not exist under the root must give false.
            Assert.False(CommonHeaderUtility.GetDataFileList(CommonHeaderUtility.GetDataGroup(type), "missing", out dir, out files));
        }

        [Fact]
        public void HokArchiveIsExtractedIntoHeadersAndDataFolders()
        {
            // A .hok file is a zip with header.json at its root and one folder of data files for
            // each header.
            string hok = Path.Combine(mRoot, "thresh.hok");
            using (ZipArchive zip = ZipFile.Open(hok, ZipArchiveMode.Create))
            {
                using (var w = new StreamWriter(zip.CreateEntry("header.json").Open()))
                    w.Write(JsonSerializer.Serialize(new List<CommonHeader> { Header("battery_thresh", "f1") }));
                using (var w = new StreamWriter(zip.CreateEntry("f1/threshold_1.json").Open()))
                    w.Write("{}");
            }
            string work = Path.Combine(mRoot, "work");

            var files = new List<string>();
            var headers = new List<string>();
            var folders = new List<string>();
            ErrorArchive err;
            // ExtractHok unpacks the archive into work and lists the unpacked files in files.
            // ExtractHeaderContents then splits that list into header files and data folders, each
            // a full path under work.
            Assert.True(CommonHeaderUtility.ExtractHok(hok, work, ref files, out err));
            Assert.True(CommonHeaderUtility.ExtractHeaderContents(files, ref headers, ref folders, out err));
            Assert.Equal(Path.Combine(work, "header.json"), headers.Single());
            Assert.Equal(Path.Combine(work, "f1"), folders.Single());

            string data;
            // CheckDataExist must find the data file inside work/f1.
            Assert.True(CommonHeaderUtility.CheckDataExist(work, "f1", out data));
            Assert.Equal("threshold_1.json", Path.GetFileName(data));

            // Overwriting the archive with plain text must make extraction fail and report
            // InvalidArchive.
            File.WriteAllText(hok, "not a zip");
            Assert.False(CommonHeaderUtility.ExtractHok(hok, work, ref files, out err));
            Assert.Equal(ErrorArchive.InvalidArchive, err);
        }
    }

    public class JsonAndIpcTests
    {
        /// <summary>
        /// The serializer must honour the DataContract attributes, so the JSON keys are the
        /// DataMember names, not the property names.
        /// </summary>
        [DataContract]
        public class Sample
        {
            [DataMember(Name = "rf_strength")] public string RfStrength { get; set; }
            [DataMember(Name = "values")] public List<int> Values { get; set; }
        }

        [Fact]
        public void JsonRoundTripUsesDataMemberNames()
        {
            string json = JsonSerializer.Serialize(new Sample { RfStrength = "3", Values = new List<int> { 1, 2 } });
            // The expected string fixes the member order to declaration order and allows no
            // whitespace.
            Assert.Equal("{\"rf_strength\":\"3\",\"values\":[1,2]}", json);

            Sample back = JsonSerializer.Deserialize<Sample>(json);
            Assert.Equal("3", back.RfStrength);
            Assert.Equal(new[] { 1, 2 }, back.Values);
            // Malformed JSON must give null rather than an exception.
            Assert.Null(JsonSerializer.Deserialize<Sample>("{broken"));
        }

        [Fact]
        public void DispatcherSendsMessageToReceiver()
        {
            // Port 0 lets the system pick a free port, which is read back from LocalEndpoint on
            // the next line.
            var listener = new TcpListener(IPAddress.Loopback, 0);
            listener.Start();
            try
            {
                Environment.SetEnvironmentVariable("GENNECT_IPC_PORT", ((IPEndPoint)listener.LocalEndpoint).Port.ToString());
                // The receiver's process id 1234 and name "GennectOne" must travel inside the
                // message.
                var dispatcher = new Dispatcher("Tester", new IpcGuidReceiver(1234, "GennectOne"));
                dispatcher.Start();
                dispatcher.SendMessage(new IpcCommonHeaderMessage(new IpcGuidDispatcher("Tester"),
                    new List<CommonHeader> { new CommonHeader { Type = "logging", Folder = "f" } }));

                // SpinUntil polls Pending for up to 10 s and returns false if no client has
                // connected by then.
                Assert.True(SpinWait.SpinUntil(listener.Pending, 10000));
                string line;
                // The test reads one line, so the whole message must arrive as one line.
                using (TcpClient client = listener.AcceptTcpClient())
                using (var reader = new StreamReader(client.GetStream(), Encoding.UTF8))
                    line = reader.ReadLine();

                var message = JsonSerializer.Deserialize<IpcCommonHeaderMessage>(line);
                Assert.Equal("GennectOne", message.ReceiverName);
                Assert.Equal(1234, message.ReceiverProcessId);
                Assert.Equal("Tester", message.SenderName);
                Assert.Equal("logging", message.CommonHeaders.Single().Type);
            }
            finally
            {
                // The finally block clears the port variable and stops the listener even when an
                // assert fails.
                Environment.SetEnvironmentVariable("GENNECT_IPC_PORT", null);
                listener.Stop();
            }
        }
    }
}
