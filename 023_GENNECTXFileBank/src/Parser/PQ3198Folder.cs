/*
 * Dates a PQ3198 data folder by its newest recorded time. Parse walks the data root from
 * Factory.dataRootDir recursively, taking each .evt file's event time and each .itv file's
 * last-write time. It keeps the latest in fileTime and falls back to the selected file's own
 * last-write time when nothing exceeds the starting value.
 */
using System;
using System.IO;
using BRILAVEL.GENNECT.One.Common.Model;

namespace GENNECTXFileBank.Parser
{
    public class PQ3198Folder : Parser
    {
        protected DateTime fileTime = new DateTime(1970, 1, 1);

        public PQ3198Folder(string file, string serial, string model): base(file, serial, model) { }

        /// <summary>
        /// データルートの先にある最も最新の時刻を受け取る
        /// </summary>
        /// <returns></returns>
        public override CommonHeader Parse()
        {
            CommonHeader commonHeader = base.Parse();

            if (!File.Exists(filePath)) return commonHeader;
            
            // Factory creates this class for .evt and .itv paths alone, the two extensions for
            // which dataRootDir returns a non-empty root.
            string rootPath = Factory.dataRootDir(filePath);
            searchFileTimeStamp(new DirectoryInfo(rootPath));


            // fileTime still holds its starting value when no file in the tree gave a later time,
            // including a tree with no .evt or .itv files.
            if (fileTime == new DateTime(1970, 1, 1))
            {
                fileTime = File.GetLastWriteTime(filePath);
            }
            commonHeader.Date = fileTime.ToString("yyyy/MM/dd");
            commonHeader.Time = fileTime.ToString("HH:mm:ss");

            commonHeader.Datetime = commonHeader.Date + " " + commonHeader.Time;
            commonHeader.Title = Properties.Resources.Txt_Title_PQAFolder;

            return commonHeader;
        }

        private string dataRootDir(string filePath)
        {
            // Splits on backslashes and joins with forward slashes, keeping the same number of
            // parts as Factory.dataRootDir for .evt and .itv.
            string[] dirList = filePath.Split('\\');
            string fileExt = Path.GetExtension(filePath).ToLower();
            int searchLen = 0;

            if (fileExt == ".evt")
            {
                searchLen = dirList.Length - 2;
            }
            else if (fileExt == ".itv")
            {
                searchLen = dirList.Length - 1;
            }

            string dataPath = "";
            for (int index = 0; index < searchLen; index++)
            {
                dataPath = dataPath + dirList[index] + "/";
            }

            return dataPath;
        }

        /// <summary>
        /// 指定したディレクトリから最新の時刻を探す。
        /// </summary>
        /// <param name="dirInfo"></param>
        protected virtual void searchFileTimeStamp(DirectoryInfo dirInfo)
        {

            // Files in a directory are checked before its subdirectories, and each .evt file is
            // opened and parsed for its event time.
            foreach (FileInfo file in dirInfo.GetFiles())
            {
                if (file.Extension.ToLower() == ".evt")
                {
                    PQ3198Event evtInfo = new PQ3198Event(file.FullName,
                                                                  this.serial, this.model);
                    evtInfo.Parse();
                    if (evtInfo.EventTime > fileTime)
                    {
                        fileTime = evtInfo.EventTime;
                    }
                }
                else if (file.Extension.ToLower() == ".itv")
                {
                    PQ3198Interval itvInfo = new PQ3198Interval(
                        file.FullName, this.serial, this.model);
                    itvInfo.Parse();
                    if (File.GetLastWriteTime(file.FullName) > fileTime)
                    {
                        fileTime = File.GetLastWriteTime(file.FullName);
                    }
                }
            }

            foreach (DirectoryInfo dir in dirInfo.GetDirectories())
            {
                searchFileTimeStamp(dir);
            }

        }
    }

}
