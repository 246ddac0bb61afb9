/*
 * Chooses which IIS log file to scan and hands out its upload entries. The log directory is read
 * once, from the first line of the file named by the logPathInfo setting. Each updateLog call
 * moves fully read logs into logBkFolder, using the eofFolder markers that IisLogFile writes. It
 * then reloads the cutoff time and selects the log with the oldest last-write time. updateLog must
 * run before GetUploadedFile, which passes that cutoff to the current IisLogFile.
 */
using System;
using System.IO;
using System.Configuration;
using System.Text;

namespace GENNECTXFileBank
{
    public class IisLogManager
    {
        private IisLogFile logFile;
        private string logSavedPath = ConfigurationManager.AppSettings["logPathInfo"];
        private string lastCheckFilePath = ConfigurationManager.AppSettings["lastCheckedDatetime"];
        private string eofFolder = ConfigurationManager.AppSettings["eofFolder"];
        private string logBkFolder = ConfigurationManager.AppSettings["logBkFolder"];


        private string logPath = "";
        /// <summary>
        /// Set on the call that finds markers and deletes them; the next call that finds markers
        /// again moves those logs away and clears it, so a log is backed up only after its end has
        /// been reached in two rounds.
        /// </summary>
        private bool EOFflag;

        private DateTime lastCheckDateTime;

        /// <summary>
        /// Starts with an empty-path log, so GetUploadedFile returns empty until updateLog finds a
        /// log; throws if the logPathInfo file cannot be opened.
        /// </summary>
        public IisLogManager()
        {
            logFile = new IisLogFile("");
            setLogPath();
            EOFflag = false;
        }

        private void setLogPath()
        {
            using (FileStream fs = new FileStream(
                logSavedPath,
                FileMode.Open,
                FileAccess.Read,
                FileShare.ReadWrite)
            )
            {
                using (StreamReader sr = new StreamReader(fs, Encoding.GetEncoding("utf-8")))
                {
                    logPath = sr.ReadLine();
                    return;
                }
            }
        }

        private void setLastCheckDateTime()
        {
            if (!File.Exists(lastCheckFilePath))
            {
                using (FileStream r = File.Create(lastCheckFilePath)) { }
            }
            using (FileStream fs = new FileStream(
                lastCheckFilePath,
                FileMode.Open,
                FileAccess.Read,
                FileShare.ReadWrite)
            )
            {
                using (StreamReader sr = new StreamReader(fs, Encoding.GetEncoding("utf-8")))
                {

                    String text = sr.ReadLine();
                    if (text != null && text != "")
                    {
                        // The stored text is parsed with the current culture; an empty or newly
                        // created file yields MinValue, which lets every upload entry pass.
                        lastCheckDateTime = DateTime.Parse(text);
                        return;
                    }
                    lastCheckDateTime = DateTime.MinValue;
                    return;
                }
            }
        }

        public void updateLog()
        {
            string[] logFiles = Directory.GetFiles(logPath, "*.log");
            string[] eofFiles = Directory.GetFiles(eofFolder, "*.log");

            // Markers are acted on only while the directory holds more logs than there are
            // markers; with one log and one marker nothing happens.
            if (eofFiles.Length != 0
            && logFiles.Length > eofFiles.Length
            && EOFflag)//フラグが立ってる場合のみアクション変更
            {
                EOFflag = false;
                foreach (var eofLogFile in eofFiles)
                {
                    string logFileName = Path.GetFileName(eofLogFile);
                    var sourceIisLogPath = Path.Combine(logPath, logFileName);
                    var destIisLogPath = Path.Combine(logBkFolder, logFileName);

                    File.Move(sourceIisLogPath, destIisLogPath);
                    File.Delete(eofLogFile);
                }
                // Listed again so that the moved logs are left out of the search below.
                logFiles = Directory.GetFiles(logPath, "*.log");
            }
            else if (eofFiles.Length != 0
            && logFiles.Length > eofFiles.Length)
            {
                //フラグを初めて立てる場合は、EOFファイルを削除する               
                EOFflag = true;
                foreach (var eofLogFile in eofFiles)
                {
                    File.Delete(eofLogFile);
                }
            }


            String oldestLogPath = "";
            DateTime oldestWriteTime = DateTime.MaxValue;

            setLastCheckDateTime();


            // Picks the log with the earliest last-write time (UTC); with no logs the path stays
            // empty.
            foreach (var logFile in logFiles)
            {
                var writeTime = File.GetLastWriteTimeUtc(logFile);
                if (writeTime < oldestWriteTime)
                {
                    oldestLogPath = logFile;
                    oldestWriteTime = writeTime;
                }
            }

            //LogFile
            if (logFile.logFilePath != oldestLogPath)
            {
                logFile = new IisLogFile(oldestLogPath);
            }

        }

        public string GetUploadedFile()
        {
            if (logFile.logFilePath == "") return "";
            return logFile.GetUploadedFile(lastCheckDateTime);
        }

        public void flushLog()
        {
            logFile.flushLog();
        }
    }
}
