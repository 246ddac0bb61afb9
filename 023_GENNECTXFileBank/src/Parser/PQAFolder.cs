/*
 * Finds the newest write time of PQ3100 .evt and .itv files under a data folder. It walks each
 * subfolder and leaves the latest time in the inherited fileTime field. The rest of the header
 * comes from PQ3198Folder.
 */
using System.IO;

namespace GENNECTXFileBank.Parser
{
    //PQ3100のデータフォルダ（.evt/.itv）を読み込みます
    //PQ3198Folderと同じ見出し。最新の時刻は.evt/.itvの更新日時から取る
    public class PQAFolder : PQ3198Folder
    {
        public PQAFolder(string file, string serial, string model) : base(file, serial, model) { }

        /// <summary>
        /// 指定したディレクトリから最新の時刻を探す。
        /// </summary>
        /// <param name="dirInfo"></param>
        protected override void searchFileTimeStamp(DirectoryInfo dirInfo)
        {
            foreach (FileInfo file in dirInfo.GetFiles())
            {
                // The extension is lower-cased first, so ".EVT" and ".Itv" also match.
                string extension = file.Extension.ToLower();
                // fileTime only moves forward, so files of other types never lower it.
                if ((extension == ".evt" || extension == ".itv") && file.LastWriteTime > fileTime)
                {
                    fileTime = file.LastWriteTime;
                }
            }

            foreach (DirectoryInfo dir in dirInfo.GetDirectories())
            {
                // The recursion goes as deep as the folder tree, and every level adds to the same
                // fileTime.
                searchFileTimeStamp(dir);
            }
        }
    }
}
