/*
 * Runs the file bank service's checkFile loop end to end in a fresh temporary working directory.
 * The constructor writes lan.json, which maps sender IPs to instruments, and an FTP log that so
 * far holds only its header. It also starts the TCP listener that stands in for the IPC host. Each
 * test adds uploads with Upload before RunLoop starts the loop, then takes one header per
 * connection with ReceiveHeader. Expected dates come either from each file's set write time or
 * from the contents of its header or CSV.
 */
using System;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;
using BRILAVEL.GENNECT.One.Common.IpcCommunication.Messages;
using BRILAVEL.GENNECT.One.Common.Model;
using BRILAVEL.GENNECT.One.Common.Utilities.Serializer;
using Xunit;

namespace GENNECTXFileBank.Tests
{
    // Each test makes the service's folders (app.config: paths relative to the test's folder), writes the FTP log
    // lines and uploads, runs Main.checkFile on a thread and reads the headers it sends to the host over IPC.
    public class FileBankTests : IDisposable
    {
        /// <summary>
        /// Port 0 lets the system pick a free port; the constructor puts that port in
        /// GENNECT_IPC_PORT for the service to connect to.
        /// </summary>
        private readonly TcpListener mHost = new TcpListener(IPAddress.Loopback, 0);
        private Thread mLoop;
        /// <summary>
        /// Gives each log line its own second: the first upload is logged at 10:00:01, the second
        /// at 10:00:02.
        /// </summary>
        private int mLine;

        public FileBankTests()
        {
            string dir = Path.Combine(Path.GetTempPath(), "filebank-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(Path.Combine(dir, "ftplog"));
            Directory.CreateDirectory(Path.Combine(dir, "bank"));
            // The relative names below (log_path.txt, lan.json, ftplog, bank, ftproot, retry,
            // moved.txt) all resolve against this folder, which is also the folder the service
            // works in.
            Environment.CurrentDirectory = dir;
            File.WriteAllText("log_path.txt", "ftplog");
            // The sender IP picks the type in the theory rows: .10 gives Logger, .11 Memory, .12
            // PowerLogger and .13 PQ3100.
            File.WriteAllText("lan.json", "[{\"ip\":\"192.168.1.10\",\"instrument\":\"LR8450\",\"serial\":\"1\"},{\"ip\":\"192.168.1.11\",\"instrument\":\"MR6000\",\"serial\":\"2\"},"
                + "{\"ip\":\"192.168.1.12\",\"instrument\":\"PW3360\",\"serial\":\"3\"},{\"ip\":\"192.168.1.13\",\"instrument\":\"PQ3100\",\"serial\":\"4\"}]");
            // The #Fields line sets the column order (date, time, client IP, method, path) that
            // Upload's log lines follow.
            File.WriteAllText("ftplog/u_ex240501.log", "#Software: FTP\r\n#Version: 1.0\r\n#Fields: date time c-ip cs-method cs-uri-stem\r\n");
            mHost.Start();
            Environment.SetEnvironmentVariable("GENNECT_IPC_PORT", ((IPEndPoint)mHost.LocalEndpoint).Port.ToString());
        }

        public void Dispose()
        {
            // The loop has no stop signal, so its thread is aborted and then joined for up to 5 s.
            if (mLoop != null) { mLoop.Abort(); mLoop.Join(5000); }
            mHost.Stop();
        }

        private void Upload(string ip, string ftpFile, byte[] content)
        {
            // ftpFile starts with a slash, so "/1/W0001.mem" becomes ftproot/1/W0001.mem.
            string file = "ftproot" + ftpFile;
            Directory.CreateDirectory(Path.GetDirectoryName(file));
            File.WriteAllBytes(file, content);
            // Rows with no date of their own expect this write time: "2024-05-01 11:00:00" for the
            // text and image files, "2024/05/01 11:00:00" for the PQ3100 event.
            File.SetLastWriteTime(file, new DateTime(2024, 5, 1, 11, 0, 0));
            File.AppendAllText("ftplog/u_ex240501.log", "2024-05-01 10:00:0" + (++mLine) + " " + ip + " STOR " + ftpFile + "\r\n");
        }

        // As Program.Main does: the service's language sets the culture of the thread that runs the loop.
        private void RunLoop(string lang = "en-US")
        {
            mLoop = new Thread(() => new Main(lang).checkFile()) { IsBackground = true };
            mLoop.Start();
        }

        private CommonHeader ReceiveHeader()
        {
            // Each header comes on its own connection; no connection within 15 s fails the test.
            var accept = mHost.AcceptTcpClientAsync();
            Assert.True(accept.Wait(15000), "no IPC message");
            using (TcpClient client = accept.Result)
            using (var reader = new StreamReader(client.GetStream(), Encoding.UTF8))
            {
                return JsonSerializer.Deserialize<IpcCommonHeaderMessage>(reader.ReadLine()).CommonHeaders[0];
            }
        }

        // A logger binary file: HW header (count of header blocks, trigger date/time) and an HW-001 block (interval, samples, start).
        private static byte[] LoggerBinary(string interval = "1s")
        {
            // The buffer is zero-filled, so every field not written below stays zero.
            var bytes = new byte[1024];
            Action<int, string> put = (offset, text) => Encoding.ASCII.GetBytes(text).CopyTo(bytes, offset);
            // The header claims 2 header blocks and a trigger of 24-05-01 10:00:00.
            put(12, "2"); put(84, "24-05-01"); put(96, "10:00:00");
            // The block at 512 gives the interval, the sample count 60 and the start 0. At 1 s, 60
            // samples span 10:00:00 to 10:00:59, the range expected in the first theory row.
            put(512, "HW-001"); put(512 + 24, interval); put(512 + 36, "60"); put(512 + 72, "0");
            return bytes;
        }

        /// <summary>
        /// Power logger files under /3/240501 are banked under /3_240501. PW001 takes its date and
        /// range from its START and STOP lines; PW002 has no START line, so it expects a date of "
        /// " and a range that only has an end.
        /// </summary>
        [Theory]
        [InlineData("192.168.1.10", "/1/W0001.mem", null, "Logger", "LoggerBinary", "2024/05/01 10:00:00", "2024/05/01 10:00:00～2024/05/01 10:00:59", "/1/W0001.mem")]
        [InlineData("192.168.1.10", "/1/W0001.csv", "Time,CH1", "Logger", "LoggerText", "2024-05-01 11:00:00", "", "/1/W0001.csv")]
        [InlineData("192.168.1.11", "/2/W0001.csv", "Trace,sample,1", "Memory", "RecorderText", "2024-05-01 11:00:00", "", "/2/W0001.csv")]
        [InlineData("192.168.1.11", "/2/M0001.txt", "Date,CH1", "Memory", "RecorderMeasure", "2024-05-01 11:00:00", "", "/2/M0001.txt")]
        [InlineData("192.168.1.12", "/3/240501/PW001.csv", "2024-05-01 10:00:00,START\r\nDate,CH1\r\n2024-05-01 10:20:00,STOP", "PowerLogger", "PowerLoggerFolder",
            "2024/05/01 10:00:00", "2024/05/01 10:00:00～2024/05/01 10:20:00", "/3_240501/PW001.csv")]
        [InlineData("192.168.1.12", "/3/240501/PW002.csv", "Date,CH1\r\n2024-05-01 10:20:00,1", "PowerLogger", "PowerLoggerFolder", " ", "～2024/05/01 10:20:00", "/3_240501/PW002.csv")]
        [InlineData("192.168.1.13", "/4/EVENT/00001.evt", "\0\0\0\0", "PQ3100", "PQAFolder", "2024/05/01 11:00:00", "", "/4/EVENT/00001.evt")]
        [InlineData("192.168.1.11", "/2/S0001.png", "png", "Memory", "Image", "2024-05-01 11:00:00", "", "/2/S0001.png")]
        public void UploadIsParsedMovedAndAnnounced(string ip, string ftpFile, string content, string type, string title, string datetime, string comment, string bankFile)
        {
            Upload(ip, ftpFile, content == null ? LoggerBinary() : Encoding.ASCII.GetBytes(content));
            RunLoop();

            CommonHeader header = ReceiveHeader();
            Assert.Equal(new[] { type, title, datetime, comment }, new[] { header.Type, header.Title, header.Datetime, header.Comment });
            // The data folder name must equal the header's Uuid.
            Assert.Equal(header.Folder, header.Uuid);
            Assert.True(File.Exists(Path.Combine("bank", header.Folder) + bankFile));
            // The upload must be gone from ftproot, so the file is moved, not copied.
            Assert.False(File.Exists("ftproot" + ftpFile));
        }

        [Fact]
        public void SubSecondIntervalUnderACommaDecimalLanguage()
        {
            Upload("192.168.1.10", "/1/W0001.mem", LoggerBinary("100ms"));
            RunLoop("it-IT");

            // Here 60 samples of 0.1 s end 5.9 s after 10:00:00, shown as 10:00:05; under it-IT
            // the decimal separator is a comma, and the result must still match.
            Assert.Equal("2024/05/01 10:00:00～2024/05/01 10:00:05", ReceiveHeader().Comment);
        }

        [Fact]
        public void UploadAfterANonAsciiFileNameIsAnnounced()
        {
            // The headers must arrive in log order: first the non-ASCII name, then W0002.
            Upload("192.168.1.10", "/1/測定.csv", new byte[] { 1 });
            Upload("192.168.1.10", "/1/W0002.csv", new byte[] { 1 });
            RunLoop();

            Assert.True(File.Exists(Path.Combine("bank", ReceiveHeader().Folder) + "/1/測定.csv"));
            Assert.True(File.Exists(Path.Combine("bank", ReceiveHeader().Folder) + "/1/W0002.csv"));
        }

        [Fact]
        public void FailedMoveIsListedForRetryAndRetriedOnTheNextPass()
        {
            // The data set folder of /<9 digits>/<8 digits> comes from the moved-folder list; a file in its place makes the move fail.
            File.WriteAllText("moved.txt", "/123456789/24050101,held\r\n");
            // A plain file named held sits where the data set folder must be created, so moving
            // the upload fails.
            File.WriteAllText("bank/held", "");
            Upload("10.0.0.99", "/123456789/24050101/W0001.csv", new byte[] { 1 });
            Upload("192.168.1.10", "/1/W0002.csv", new byte[] { 1 });
            RunLoop();

            // The first header is the second upload's, so one failed move must not stop the rest
            // of the pass.
            Assert.Equal("LoggerText", ReceiveHeader().Title);
            // The retry entry holds the FTP path, the data set folder and two empty fields, in a
            // file named after the upload.
            Assert.Equal("/123456789/24050101/W0001.csv,held,,", File.ReadAllText("retry/W0001.csv.log"));
            // After the failed move, the upload must still be in ftproot.
            Assert.True(File.Exists("ftproot/123456789/24050101/W0001.csv"));

            // Removing the blocking file lets the next pass of the loop create the folder and move
            // the file.
            File.Delete("bank/held");
            CommonHeader header = ReceiveHeader();
            Assert.Equal(new[] { "held", "Unknown" }, new[] { header.Folder, header.Type });
            Assert.True(File.Exists("bank/held/123456789/24050101/W0001.csv"));
            // After a successful retry, the retry entry must be deleted.
            Assert.False(File.Exists("retry/W0001.csv.log"));
        }
    }
}
