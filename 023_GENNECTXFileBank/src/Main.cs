/*
 * Runs the service loop that turns uploads recorded in the IIS FTP log into IPC messages. Each
 * pass first retries moves recorded as one-line files in retryMoveFolder, then calls
 * IisLogManager.updateLog and GetUploadedFile. A returned entry is mapped from client IP to
 * instrument model and serial. The uploaded file is then moved under destinationPath into a folder
 * named by its uuid and parsed, and its header is sent through the dispatcher unless its title is
 * hidden_content. A failed move is written to a retry file for later passes, and empty dated
 * folders and old backup logs are pruned at start and every 1440 passes.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Threading;

using GENNECTXFileBank.Parser;

using BRILAVEL.GENNECT.One.Common.IpcCommunication.Guids;
using BRILAVEL.GENNECT.One.Common.IpcCommunication.Dispatchers;
using BRILAVEL.GENNECT.One.Common.IpcCommunication.Messages;

using BRILAVEL.GENNECT.One.Common.Model;

using System.Configuration;
using GENNECTXFileBank.Properties;
using BRILAVEL.GENNECT.One.Common.Utilities.Serializer;

namespace GENNECTXFileBank
{
    public class Main
    {
        /// <summary>
        /// Sender id for outgoing messages; it and the dispatcher are both set by
        /// InitializeIpcService, which the constructor runs before anything can be sent.
        /// </summary>
        private IIpcGuid _dispatcherId;
        private Dispatcher _dispatcher;

        private string systemName = "XFileBank";


        private string fileReceivePath = ConfigurationManager.AppSettings["fileReceivePath"];
        private string destinationPath = ConfigurationManager.AppSettings["destinationPath"];
        private string retryMoveFolder = ConfigurationManager.AppSettings["retryMoveFolder"];
        private string eofFolder = ConfigurationManager.AppSettings["eofFolder"];
        private string logBkFolder = ConfigurationManager.AppSettings["logBkFolder"];
        private string lanInterfacePath = ConfigurationManager.AppSettings["lanInterfacePath"];
        /// <summary>
        /// Holds the file name from the latest log entry across passes; the retry loop declares its
        /// own local variable of the same name.
        /// </summary>
        private string ftpFileName = "";


        /// <summary>
        /// A language prefix of ja, it or zh selects Japanese, Italian or Simplified Chinese, and
        /// anything else selects English. Both cultures are set on this thread, where checkFile
        /// runs, so the DateTime parsing of log lines and of the cutoff follows them.
        /// </summary>
        public Main(string lang)
        {
            InitializeIpcService();
            string culture;
            if (lang.StartsWith("ja"))
            {
                culture = "ja-JP";
            }
            else if (lang.StartsWith("it"))
            {
                culture = "it-IT";
            }
            else if (lang.StartsWith("zh"))
            {
                culture = "zh-CN";
            }
            else
            {
                culture = "en-US";
            }

            Thread.CurrentThread.CurrentCulture = new System.Globalization.CultureInfo(culture);
            Thread.CurrentThread.CurrentUICulture = new System.Globalization.CultureInfo(culture);
        }

        private void InitializeIpcService()
        {

            _dispatcherId = new IpcGuidDispatcher(systemName);

            // Messages are routed to the receiver id that Program stored in AppGlobalVariable, so
            // that id must be set before Main is constructed.
            _dispatcher = new Dispatcher(
                systemName,
                AppGlobalVariable.IpcReceiverGuid);

            _dispatcher.Start();
        }

        public void checkFile()
        {


            string model = "";
            string serial = "";


            // Creates the retry, marker and backup folders up front, because later listings of
            // them would throw if they were absent.
            if (!Directory.Exists(retryMoveFolder)) Directory.CreateDirectory(retryMoveFolder);
            if (!Directory.Exists(eofFolder)) Directory.CreateDirectory(eofFolder);
            if (!Directory.Exists(logBkFolder)) Directory.CreateDirectory(logBkFolder);

            deleteFolders(fileReceivePath);
            deleteLogBkFile(logBkFolder);

            IisLogManager iisLogManager = new IisLogManager();
            int cnt = 0;
            while (true)
            {
                cnt++;
                // A pass counter, not a clock: cleanup repeats every 1440 passes, and how long
                // that takes depends on how many 5-second and 30-second sleeps occurred.
                if (cnt == 1440)
                {
                    deleteFolders(fileReceivePath);
                    deleteLogBkFile(logBkFolder);

                    cnt = 0;
                }
                //リトライファイルの確認                
                string[] fileArray = Directory.GetFiles(retryMoveFolder, "*.log");
                FileStream fs = null;
                StreamReader sr = null;
                string text = "";
                foreach (string retryTextPath in fileArray)
                {
                    using (fs = new FileStream(
                            retryTextPath,
                            FileMode.Open,
                            FileAccess.Read,
                            FileShare.ReadWrite)
                        )
                    {
                        using (sr = new StreamReader(fs, System.Text.Encoding.GetEncoding("utf-8")))
                        {
                            // Only the first line is read; it has the form name,uuid,model,serial
                            // as written further down.
                            text = sr.ReadLine();

                        }
                    }
                    if (text != null && text != "")
                    {
                        // receiveFile joins fileReceivePath and the logged name by plain
                        // concatenation, the same way the first attempt built it.
                        string ftpFileName = text.Split(',')[0];
                        string uuid = text.Split(',')[1];
                        string retryModel = text.Split(',')[2];
                        string retrySerial = text.Split(',')[3];
                        string receiveFile = fileReceivePath + ftpFileName;
                        // Both checks skip an entry whose resolved path leaves its base folder,
                        // and the retry file is kept.
                        if (!isInsideFolder(fileReceivePath, receiveFile)) continue;
                        string destIisFileName = getDestIisFileName(ftpFileName, retryModel);
                        if (!isInsideFolder(Path.Combine(destinationPath, uuid), Path.Combine(destinationPath, uuid) + destIisFileName)) continue;

                        // On success the retry file is removed and the moved file is parsed with
                        // the saved model and serial; on failure the file stays for the next pass.
                        if (tryMoveFile(receiveFile, destIisFileName, uuid, retryModel))
                        {
                            //移動の成功後は、リトライファイルを削除する                            
                            File.Delete(retryTextPath);

                            CommonHeader commonHeader = Factory.createParser(Path.Combine(destinationPath, uuid) + destIisFileName, retrySerial,retryModel).Parse();
                            commonHeader.Uuid = uuid;
                            commonHeader.Folder = uuid;
                            // Headers titled hidden_content are parsed but not sent.
                            if (commonHeader.Title != "hidden_content")
                            {
                                List<CommonHeader> outCommonHeader = new List<CommonHeader>();
                                outCommonHeader.Add(commonHeader);
                                trySendMessage(outCommonHeader);
                            }

                        }

                    }
                }



                //ftpログファイルの確認
                iisLogManager.updateLog();
                // updateLog must come first, because it picks the current log and reloads the
                // cutoff that GetUploadedFile uses.
                String iisLogText = iisLogManager.GetUploadedFile();

                if (iisLogText != "")
                {
                    // A matched line splits into five fields: field 2 is the client IP and field 4
                    // is the uploaded file's name as logged.
                    string clientIpAdress = iisLogText.Split(' ')[2];
                    ftpFileName = iisLogText.Split(' ')[4];
                    string[] modelAndSerial = getModelAndSerialFromIpAddress(clientIpAdress);
                    model = modelAndSerial[0];
                    serial = modelAndSerial[1];
                    string receiveFile = fileReceivePath + ftpFileName;
                    // The continue statements here skip the sleep, so the next pass starts at
                    // once.
                    if (!isInsideFolder(fileReceivePath, receiveFile)) continue;
                    // The uuid comes from the received file and names both the destination folder
                    // and the header's Uuid and Folder.
                    string uuid = Factory.getUuid(receiveFile);

                    // If the file is not in the receive folder the entry is dropped, since the log
                    // position has already moved past that line.
                    if (File.Exists(receiveFile))
                    {
                        string destIisFileName = getDestIisFileName(ftpFileName, model);
                        if (!isInsideFolder(Path.Combine(destinationPath, uuid), Path.Combine(destinationPath, uuid) + destIisFileName)) continue;
                        if (!tryMoveFile(receiveFile, destIisFileName, uuid, model))
                        {
                            //一度でも移動に失敗したら、リトライファイルにftpファイル名、ip,uuidを保存して、ループの最初に戻る
                            using (FileStream retryFile = File.Create(retryMoveFolder + Path.AltDirectorySeparatorChar + Path.GetFileName(ftpFileName) + ".log")) { }
                            // The retry file is named after the last path part of the uploaded
                            // file plus .log. It is created empty and then filled with the single
                            // line name,uuid,model,serial that the retry loop above reads back.
                            using (FileStream retryFs = new FileStream(
                            retryMoveFolder + Path.AltDirectorySeparatorChar + Path.GetFileName(ftpFileName) + ".log",
                            FileMode.Open,
                            FileAccess.Write,
                            FileShare.ReadWrite)
                            )
                            {
                                using (StreamWriter sw = new StreamWriter(retryFs, System.Text.Encoding.GetEncoding("utf-8")))
                                {
                                    sw.Write(ftpFileName + "," + uuid + "," + model + "," + serial);
                                    // Leaving through continue disposes the writer, which flushes
                                    // the line, and goes straight to the next pass.
                                    continue;
                                }
                            }
                        }
                        else
                        {
                            CommonHeader commonHeader = Factory.createParser(Path.Combine(destinationPath, uuid) + destIisFileName, serial, model).Parse();
                            commonHeader.Uuid = uuid;
                            commonHeader.Folder = uuid;
                            if (commonHeader.Title != "hidden_content")
                            {
                                List<CommonHeader> outCommonHeader = new List<CommonHeader>();
                                outCommonHeader.Add(commonHeader);
                                trySendMessage(outCommonHeader);
                            }


                            // Pauses 5 seconds after a handled upload; when there is no entry the
                            // loop waits 30 seconds instead.
                            Thread.Sleep(5000);
                        }


                    }

                }
                else
                {
                    Thread.Sleep(30000);
                }

            }

        }

        /// <summary>
        /// The first line of the lanInterfacePath file holds a JSON array of LanInterface entries.
        /// The last entry whose Ip equals the address wins, and no match yields two empty strings.
        /// </summary>
        public string[] getModelAndSerialFromIpAddress(string IpAddress)
        {
            string model = "", serial = "";
            using (FileStream fs = new FileStream(
                lanInterfacePath,
                FileMode.Open,
                FileAccess.Read,
                FileShare.ReadWrite)
            )
            using (StreamReader sr = new StreamReader(fs, System.Text.Encoding.GetEncoding("utf-8")))
            {
                string jsonText = sr.ReadLine();

                List<LanInterface> instruments = JsonSerializer.Deserialize<List<LanInterface>>(jsonText);
                foreach(var i in instruments)
                {
                    if(i.Ip == IpAddress)
                    {
                        model = i.Instrument;
                        serial = i.Serial;
                    }
                }

            }
            return new string[] { model, serial };
        }

        /// <summary>
        /// Only for models starting with PW are the first two folder levels joined with an
        /// underscore: "/A/B/c.bin" splits into "", A, B, c.bin and becomes "/A_B/c.bin". Such a
        /// name needs at least two slashes, or Split('/')[2] throws; all other names pass through
        /// unchanged.
        /// </summary>
        public string getDestIisFileName(string ftpFileName, string model)
        {
            string destIisFileName = ftpFileName;
            if (model.StartsWith("PW"))
            {

                string firstFolder = ftpFileName.Split('/')[1];
                string secondFolder = ftpFileName.Split('/')[2];
                int i = -1;

                foreach (var l in ftpFileName.Split('/'))
                {
                    i++;
                    switch (i)
                    {
                        case 0:
                            destIisFileName = "/";
                            continue;
                        case 1:
                            destIisFileName += l;
                            continue;
                        case 2:
                            destIisFileName += ("_" + l);
                            continue;
                        default:
                            destIisFileName += ("/" + l);
                            continue;
                    }
                }
            }

            return destIisFileName;
        }

        public bool tryMoveFile(string receiveFile, string destIisFileName, string uuid, string model)
        {

            // Success depends only on Factory.moveFile, whose target folder is destinationPath
            // joined with the uuid.
            if (!Factory.moveFile(receiveFile, Path.Combine(destinationPath, uuid), destIisFileName)) return false;
            return true;
        }

        /// <summary>
        /// Resolves both paths and requires the target to start with the base plus a trailing
        /// separator, ignoring case. For example, base C:\recv allows C:\recv\a.bin but not
        /// C:\recv2\a.bin or C:\recv\..\x. An empty base means the root of the current drive, and
        /// any exception from GetFullPath returns false.
        /// </summary>
        private static bool isInsideFolder(string baseFolder, string path)
        {
            try
            {
                string fullBase = Path.GetFullPath(String.IsNullOrEmpty(baseFolder) ? Path.DirectorySeparatorChar.ToString() : baseFolder)
                    .TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) + Path.DirectorySeparatorChar;
                return Path.GetFullPath(path).StartsWith(fullBase, StringComparison.OrdinalIgnoreCase);
            }
            catch
            {
                return false;
            }
        }

        public void trySendMessage(List<CommonHeader> commonHeaders)
        {
            // Wraps the headers with this process's dispatcher id and hands them to the dispatcher
            // started in InitializeIpcService.
            IIpcMessage _ipcMessage = new IpcCommonHeaderMessage(_dispatcherId, commonHeaders);
            _dispatcher.SendMessage(_ipcMessage);
        }

        private void deleteFolders(string folder)
        {
            try
            {
                string todayLessThanOneDay;
                DateTime currentDate = DateTime.Now;
                currentDate = currentDate.AddDays(-1);
                todayLessThanOneDay = currentDate.ToString("yyyyMMdd");

                var directorys = Directory.GetDirectories(folder, "*", SearchOption.TopDirectoryOnly);
                foreach (var directory in directorys)
                {
                    var modelFolders = Directory.GetDirectories(directory, "*", SearchOption.TopDirectoryOnly);
                    foreach (var targetFolder in modelFolders)
                    {
                        var dateFromEntryFolder = Path.GetFileName(targetFolder);
                        if (dateFromEntryFolder.Length >= 6)
                        {
                            int resultOfDelete = ("20" + dateFromEntryFolder.Substring(0, 6)).CompareTo(todayLessThanOneDay);
                            var folderFileCount = Directory.GetFiles(targetFolder, "*", SearchOption.AllDirectories).Length;
                            if (resultOfDelete < 0 && folderFileCount == 0)
                            {
                                Directory.Delete(targetFolder, true);
                            }
                        }
                    }
                }
            }
            catch
            {
                return;
            }


        }

        /// <summary>
        /// Backup logs are read as u_exyyMMdd.log: stripping u_ex and .log and prefixing 20 gives
        /// yyyyMMdd, and files dated earlier than seven days ago are deleted. Any exception stops
        /// the sweep silently.
        /// </summary>
        private void deleteLogBkFile(string folder)
        {
            try
            {
                string sevenDaysAgo;
                DateTime currentDate = DateTime.Now;
                currentDate = currentDate.AddDays(-7);
                sevenDaysAgo = currentDate.ToString("yyyyMMdd");

                var files = Directory.GetFiles(folder, "*.log");
                foreach (var file in files)
                {
                    var dateFromEntryFile = Path.GetFileName(file).Replace("u_ex", "").Replace(".log", ""); ;


                    int resultOfDelete = ("20" + dateFromEntryFile).CompareTo(sevenDaysAgo);
                    if (resultOfDelete < 0 && File.Exists(file))
                        File.Delete(file);


                }
            }
            catch
            {
                return;
            }


        }


    }

    /// <summary>
    /// Carries the IPC receiver id from Program to Main's dispatcher; Program assigns it before
    /// constructing Main.
    /// </summary>
    public static class AppGlobalVariable
    {
        /// <summary>
        /// 受信側の GUID:
        /// </summary>
        private static BRILAVEL.GENNECT.One.Common.IpcCommunication.Guids.IpcGuidReceiver mIpcReceiverGuid;
        public static BRILAVEL.GENNECT.One.Common.IpcCommunication.Guids.IpcGuidReceiver IpcReceiverGuid
        {
            get
            {
                return mIpcReceiverGuid;
            }
            set
            {
                mIpcReceiverGuid = value;
            }

        }
    }
}
