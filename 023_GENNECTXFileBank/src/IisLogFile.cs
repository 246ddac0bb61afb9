/*
 * Reads an IIS FTP log a piece at a time and returns the next line that records a STOR upload at
 * or after a given time. Each call reopens the log with read/write sharing and seeks to
 * filePointer. It adds up the UTF-8 bytes of each line it reads in length, and on a match or at
 * the end it saves that total so the next call resumes there. Reaching the end leaves an empty
 * marker file, named after the log, in eofFolder; IisLogManager uses these markers to rotate logs.
 * A match also writes its date and time to the lastCheckedDatetime file, which IisLogManager reads
 * back as the next cutoff.
 */
using Microsoft.Web.Administration;
using System;
using System.IO;
using System.Linq;
using System.Text;

namespace GENNECTXFileBank
{
    public class IisLogFile
    {
        /// <summary>
        /// Path of the file that holds the timestamp of the last matched upload; IisLogManager
        /// reads the same setting to load the cutoff.
        /// </summary>
        private string lastCheckFilePath = System.Configuration.ConfigurationManager.AppSettings["lastCheckedDatetime"];
        private string eofFolder = System.Configuration.ConfigurationManager.AppSettings["eofFolder"];


        /// <summary>
        /// Byte offset where the next read starts; it is 0 for a new instance, so a newly chosen
        /// log is read from its beginning.
        /// </summary>
        private long mFilePointer;
        /// <summary>
        /// Running byte count of the lines read so far, copied into filePointer when a call stops
        /// at a match or at the end.
        /// </summary>
        private long mLength;
        private String mLogFilePath;
        public long filePointer
        {
            get { return mFilePointer; }
            set { mFilePointer = value; }
        }
        public long length
        {
            get { return mLength; }
            set { mLength = value; }
        }
        public string logFilePath
        {
            get { return mLogFilePath; }
            set { mLogFilePath = value; }
        }

        /// <summary>
        /// An empty path makes GetUploadedFile and flushLog return without touching any file, which
        /// IisLogManager relies on before it has found a log.
        /// </summary>
        public IisLogFile(String filePath)
        {
            filePointer = 0;
            length = 0;
            logFilePath = filePath;
        }



        public string GetUploadedFile(DateTime lastCheckDateTime)
        {
            if (!File.Exists(logFilePath)) return "";
            using (FileStream fs = new FileStream(
                logFilePath,
                FileMode.Open,
                FileAccess.Read,
                FileShare.ReadWrite)
            )
            {
                using (StreamReader sr = new StreamReader(fs, Encoding.GetEncoding("utf-8")))
                {
                    // Seeking the underlying stream works here only because the reader has not
                    // buffered anything yet.
                    fs.Position = filePointer;
                    String text = "";
                    String method = "";
                    String logDate = "";
                    String logTime = "";

                    String fileName = Path.GetFileName(logFilePath);
                    while (true)
                    {
                        // 1行読み取る
                        text = sr.ReadLine();

                        //最終行->次のログファイルにあるはず
                        if (String.IsNullOrWhiteSpace(text))
                        {
                            // A null or blank line counts as the end: an empty marker named after
                            // the log is left in eofFolder for IisLogManager, and the resume
                            // offset moves to everything counted so far.
                            if (!File.Exists(eofFolder + fileName))
                            {
                                using (FileStream r = File.Create(eofFolder + fileName)) { }
                            }
                            filePointer = length;
                            return "";
                        }

                        if (File.Exists(fileName)) File.Delete(fileName);

                        if (!text.StartsWith("#"))
                        {
                            // A data line must have exactly five space-separated fields (Main
                            // later takes field 2 as the client IP and field 4 as the file name);
                            // otherwise the call returns empty before this line is counted.
                            if (text.Split(' ').Length != 5) return "";
                        }
                        // Each line adds its UTF-8 byte count plus 2 for the CRLF that ReadLine
                        // strips, so a 40-byte line advances length by 42; comment lines starting
                        // with # are counted too but are never matched.
                        length += Encoding.UTF8.GetByteCount(text) + 2;//CRLFで-2

                        // EOFまでこれを繰り返す



                        if (!text.StartsWith("#"))
                        {
                            logDate = text.Split(' ')[0];
                            logTime = text.Split(' ')[1];
                            // Field 3 is the command, lower-cased so that STOR matches in any
                            // case.
                            method = text.Split(' ')[3].ToLower();

                            DateTime result;
                            if (text != null && text != "")
                            {
                                // Parsing follows the thread's current culture, which Main sets;
                                // on failure the line's bytes are taken back out of length and the
                                // call returns empty.
                                if (!DateTime.TryParse(logDate + " " + logTime, out result))
                                {
                                    length -= (Encoding.UTF8.GetByteCount(text) + 2);
                                    return "";
                                }
                            }
                            else
                            {
                                result = DateTime.MinValue;
                            }
                            // Only an upload whose timestamp is not earlier than the cutoff ends
                            // the loop; every other line is skipped and reading goes on.
                            if (method == "stor" && result >= lastCheckDateTime)
                                break;
                        }

                    }
                    // The next call resumes just past the matched line.
                    filePointer = length;
                    if (!File.Exists(lastCheckFilePath))
                    {
                        using (FileStream r = File.Create(lastCheckFilePath)) { }
                    }
                    // The matched line's date and time are written at the start of the cutoff
                    // file, and IisLogManager.setLastCheckDateTime parses them as the next cutoff;
                    // because the test is >=, entries with this same timestamp still pass next
                    // time.
                    using (FileStream fs2 = new FileStream(
                        lastCheckFilePath,
                        FileMode.Open,
                        FileAccess.Write,
                        FileShare.ReadWrite)
                    )
                    {
                        StreamWriter sw = new StreamWriter(fs2, Encoding.GetEncoding("utf-8"));
                        sw.Write(logDate + " " + logTime);            // カレントの読込位置にテキストを書き込む
                        sw.Flush();

                    }
                    // Returns the whole raw log line, not only the file name.
                    return text;
                }
            }
        }

        /// <summary>
        /// Uses the IIS configuration API to call the FlushLog method on the ftpServer element of
        /// the named site, so buffered FTP log entries are written to the log file; throws
        /// InvalidOperationException if no site has that name.
        /// </summary>
        public void flushLog()
        {
            if (logFilePath == "") return;
            var siteName = "files.example";
            using (ServerManager manager = new ServerManager())
            {
                Configuration config = manager.GetApplicationHostConfiguration();

                ConfigurationSection sitesSection = config.GetSection("system.applicationHost/sites");

                ConfigurationElementCollection sitesCollection = sitesSection.GetCollection();
                ConfigurationElement siteElement = FindElement(sitesCollection, "site", "name", siteName);

                if (siteElement == null) throw new InvalidOperationException("Element not found!");

                ConfigurationElement siteServiceElement = siteElement.GetChildElement("ftpServer");

                ConfigurationMethodInstance methodInstance = siteServiceElement.Methods["FlushLog"].CreateInstance();
                methodInstance.Execute();
            }

        }

        // Gets a ConfigurationElement from a ConfigurationElementCollection given
        // the element tag name and attributes to match
        private static ConfigurationElement FindElement(ConfigurationElementCollection collection, string elementTagName, params string[] keyValues)
        {
            // keyValues holds name/value pairs in alternating order. Tag names and attribute
            // values are compared ordinally, ignoring case, and the first element that matches
            // every pair is returned, or null if none does.
            foreach (ConfigurationElement element in collection)
            {
                if (String.Equals(element.ElementTagName, elementTagName,
                    StringComparison.OrdinalIgnoreCase))
                {
                    bool matches = true;

                    for (int i = 0; i < keyValues.Length; i += 2)
                    {
                        // A missing attribute becomes a null value, which matches no non-null
                        // expected value.
                        object o = element.GetAttributeValue(keyValues[i]);
                        string value = null;
                        if (o != null)
                        {
                            value = o.ToString();
                        }

                        if (!String.Equals(value, keyValues[i + 1], StringComparison.OrdinalIgnoreCase))
                        {
                            matches = false;
                            break;
                        }
                    }
                    if (matches)
                    {
                        return element;
                    }
                }
            }
            return null;
        }
    }
}
