using System;
using System.IO;
using BRILAVEL.GENNECT.One.Common.Model;

namespace GENNECTXFileBank.Parser
{
    //PQ3100のデータフォルダ（.evt/.itv）を読み込みます
    public class PQAFolder : Parser
    {
        private DateTime fileTime = new DateTime(1970, 1, 1);

        public PQAFolder(string file, string serial, string model) : base(file, serial, model) { }

        /// <summary>
        /// データルートの先にある最も最新の時刻を受け取る
        /// </summary>
        /// <returns></returns>
        public override CommonHeader Parse()
        {
            CommonHeader commonHeader = base.Parse();

            if (!File.Exists(filePath)) return commonHeader;

            searchFileTimeStamp(new DirectoryInfo(Factory.dataRootDir(filePath)));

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

        /// <summary>
        /// 指定したディレクトリから最新の時刻を探す。
        /// </summary>
        /// <param name="dirInfo"></param>
        private void searchFileTimeStamp(DirectoryInfo dirInfo)
        {
            foreach (FileInfo file in dirInfo.GetFiles())
            {
                string extension = file.Extension.ToLower();
                if ((extension == ".evt" || extension == ".itv") && file.LastWriteTime > fileTime)
                {
                    fileTime = file.LastWriteTime;
                }
            }

            foreach (DirectoryInfo dir in dirInfo.GetDirectories())
            {
                searchFileTimeStamp(dir);
            }
        }
    }
}
