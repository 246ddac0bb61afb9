/*
 * Picks the parser subclass for an uploaded measurement file and keeps records for moved
 * instrument folders. createParser lower-cases the extension and branches on it. It then branches
 * on the model prefix, and for MR6000 text files it also scans the file content. Any combination
 * with no matching branch falls through to a plain Parser. getUuid keeps a comma-separated mapping
 * file, whose path comes from the movedFolder app setting, so the same instrument folder key
 * always maps to the same GUID; dataRootDir trims a .evt or .itv path back to its data root, and
 * moveFile reports a failed move as false.
 */
using System;
using System.Configuration;
using System.IO;
using System.Text;
using System.Text.RegularExpressions;
using Microsoft.VisualBasic.FileIO;

namespace GENNECTXFileBank.Parser
{
    // 派生クラスを生成するにあたり、拡張子や計測器のモデルに応じて、インスタンスを作成し返します。
    // 他の派生クラスを作成する際は、適した魔法の文字列を探して、状況に応じて実装して下さい。
    public class Factory
    {
        /// <summary>
        /// 移行フォルダ情報記載ファイル置き場
        /// </summary>
        private static string movedFolderList = ConfigurationManager.AppSettings["movedFolder"];

        /// <summary>
        /// ファイルに応じたインスタンスを返します。
        /// 拡張子とモデルをもとに比較、判断してください。
        /// どっちもチェック項目とすることで、誤検知を無くします。
        /// </summary>
        /// <param name="fileName">ファイル名</param>
        /// <param name="serial">シリアルNo.</param>
        /// <param name="model">モデル名</param>
        /// <returns>ファイルに応じたインスタンス</returns>
        public static Parser createParser(string fileName, string serial, string model)
        {
            // Lower-casing makes the checks below case-insensitive, so "DATA.MEM" and "data.mem"
            // take the same branch; a name without an extension gives an empty string and reaches
            // the fallback at the end.
            string extension = Path.GetExtension(fileName).ToLower();

            // Inside each extension branch the model is matched by prefix; a model matching none
            // of the listed prefixes leaves the branch and goes to the plain Parser returned at
            // the end, not to another extension branch.
            if (extension == ".mem" || extension == ".rec")
            {
                if (model.StartsWith("LR84"))
                {
                    return new LoggerBinaryWave(fileName, serial, model);
                }
                else if (model.StartsWith("MR6000"))
                {
                    return new MR6000BinaryWave(fileName, serial, model);
                }
            }
            else if (extension == ".csv")
            {
                if (model.StartsWith("LR84"))
                {
                    return new LoggerTextWave(fileName, serial, model);
                }
                else if (model.StartsWith("PW33"))
                {
                    return new PowerLoggerMeasure(fileName, serial, model);
                }
                else if (model.StartsWith("MR6000"))
                {
                    //MR6000CSVファイルのサンプルは「sample」のフレーズを含んでいるので、ここで判定する
                    if (ContainString("sample", Encoding.GetEncoding("x-ms-cp932"), fileName))
                    {
                        return new RecorderTextWave(fileName, serial, model);
                    }
                    else
                    {
                        return new RecorderMeasurement(fileName, serial, model);
                    }
                }
            }
            else if (extension == ".txt")
            {
                if (model.StartsWith("LR84"))
                {
                    return new LoggerTextWave(fileName, serial, model);
                }
                else if (model.StartsWith("MR6000"))
                {
                    //MR6000CSVファイルのサンプルは「sample」のフレーズを含んでいるので、ここで判定する
                    if (ContainString("sample", Encoding.GetEncoding("x-ms-cp932"), fileName))
                    {
                        return new RecorderTextWave(fileName, serial, model);
                    }
                    else
                    {
                        return new RecorderMeasurement(fileName, serial, model);
                    }
                }
            }
            else if (extension == ".set")
            {
                // Any .set file not from an MR6000 model is treated as hidden content, so unlike
                // most branches this one never falls through.
                if (model.StartsWith("MR6000"))
                {
                    return new MR6000Other(fileName, serial, model);
                }
                else
                {
                    return new HiddenContent(fileName, serial, model);
                }
            }
            else if (extension == ".wdu" || extension == ".cnt" || extension == ".evl" || extension == ".flc" || extension == ".trn" || extension == ".hhc" || extension == ".num")
            {
                // These extensions are hidden whatever the model is.
                return new HiddenContent(fileName, serial, model);
            }
            else if (extension == ".evt")
            {
                // Only the PQ3100 and PQ3198 prefixes are handled; an .evt from any other model
                // gets the plain Parser.
                if (model.StartsWith("PQ3100"))
                {
                    return new PQAFolder(fileName, serial, model);
                }
                else if (model.StartsWith("PQ3198"))
                {
                    return new PQ3198Folder(fileName, serial, model);
                }
            }
            else if (extension == ".itv")
            {
                if (model.StartsWith("PQ3100"))
                {
                    return new PQAFolder(fileName, serial, model);
                }
                else if (model.StartsWith("PQ3198"))
                {
                    return new PQ3198Folder(fileName, serial, model);
                }
            }
            else if (extension == ".wui" || extension == ".hrm")
            {
                return new HiddenContent(fileName, serial, model);
            }
            else if (extension == ".bmp" || extension == ".png" || extension == ".jpg")
            {
                // Image files are shown as images for MR6000 alone; PQ31 and PW336 models get
                // hidden content, and every other model falls through to the plain Parser.
                if (model.StartsWith("MR6000"))
                {
                    return new ImageFile(fileName, serial, model);
                }
                else if (model.StartsWith("PQ31") || model.StartsWith("PW336"))
                {
                    return new HiddenContent(fileName, serial, model);
                }
            }
            // Fallback for every unmatched extension or model: the base Parser fills the generic
            // header from the model name and the file's last-write time.
            return new Parser(fileName, serial, model);
        }

        //↓MR6000CSVファイルのサンプルを判定するために追加--------------
        private static bool ContainString(string keyString, Encoding enc, string filePath)
        {
            // Returns true as soon as a line containing keyString is read and false at end of
            // stream, so an empty file gives false; FileShare.ReadWrite lets the read go ahead
            // while another process still has the file open for writing.
            string line = "";
            bool contains = false;

            using (FileStream fs = new FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
            using (StreamReader sr = new StreamReader(fs, enc))
            {
                // ReadLine returns null at end of stream; the loop exits either on that null or on
                // the first matching line, and line keeps whichever it stopped on.
                do
                {
                    line = sr.ReadLine();
                    if (line == null) break;
                } while (!line.Contains(keyString));

                // A non-null line here can only be the line that matched.
                contains = line != null;

            }
            return contains;
        }
        //↑MR6000CSVファイルのサンプルを判定するために追加--------------


        //移動フォルダのGuid発行
        public static string getUuid(string filePath)
        {
            // Returns a GUID string for the data folder in filePath: a stable one looked up or
            // recorded in the mapping file when the path contains the instrument folder pattern,
            // otherwise a fresh one on every call.
            string matchedFolder = "";
            //----------測定器移動（同期ファイル作成時に移動）対応---------------------------------------------------------------------------
            //ファイルパスがGUID削除済の形となっているかを判定
            if (System.Text.RegularExpressions.Regex.IsMatch(filePath, @"(/|\\)[0-9]{9}(/|\\)[0-9]{8}"))
            {
                matchedFolder = System.Text.RegularExpressions.Regex.Match(filePath, @"(/|\\)[0-9]{9}(/|\\)[0-9]{8}").Value;

                //移行先のフォルダ情報記載ファイルがなければ作成する
                string beforeFolderName;
                string newFolderName;
                string uuid;
                // The mapping file is created empty on first use so the read below can open it;
                // File.Create returns an open stream that has to be closed before that.
                if (!File.Exists(movedFolderList))
                { 
                    using (FileStream fs = File.Create(movedFolderList))
                    {
                        fs.Close();
                    }
                }

                //データ記録フォルダが出現したら、ファイルから一致した対象を探し、UUIDを返す
                using (FileStream fs = new FileStream(movedFolderList, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
                using (StreamReader sr = new StreamReader(fs, Encoding.GetEncoding("utf-8")))
                {
                    string line = "";
                    beforeFolderName = "";
                    newFolderName = "";
                    uuid = "";
                    // Each line holds "key,uuid"; lines with no comma are skipped, fields after
                    // the second are ignored, and the loop breaks on the first line whose key
                    // equals the matched folder.
                    do
                    {
                        line = sr.ReadLine();
                        //ファイル終端までいったらnullが返ってくるので、nullならぬける
                        if (line == null) break;
                        //「,」で区切られたものが入っているので、「,」で区切りのなければ何もせず次の行へ
                        if (line.Split(',').Length > 1)
                        {
                            beforeFolderName = line.Split(',')[0];
                            newFolderName = line.Split(',')[1];
                            if (beforeFolderName == matchedFolder)
                            {
                                break;
                            }
                        }
                    } while (true);

                    // line is non-null here only when the loop broke on a match, so newFolderName
                    // then holds that line's GUID and not one left over from an earlier
                    // non-matching line.
                    if (line != null)
                    {
                        return newFolderName;
                    }

                }

                //ここまで処理が進むと対象が見つからなかったと言うことなので、新規でフォルダ情報記載ファイルに記載し、返す

                uuid = Guid.NewGuid().ToString();

                // Appending the new pair means the next call for the same folder finds it in the
                // loop above and returns this same GUID.
                File.AppendAllText(movedFolderList, matchedFolder + "," + uuid + Environment.NewLine);

                return uuid;
            }
            else
            {
                // Paths without the folder pattern are not recorded, so two calls for the same
                // such path return different GUIDs.
                return Guid.NewGuid().ToString();
            }
            //----------------------------------------------------------------------------------------
        }

        //----------測定器移動（ファイル移動時に移動）対応
        internal static string dataRootDir(string filePath)
        {
            // Splits on both slash styles and the platform separator; for "C:\d\A\B\x.evt" the
            // parts are C:, d, A, B and x.evt.
            string[] dirList = filePath.Split(new char[] { Path.DirectorySeparatorChar, '/', '\\' });
            string fileExt = Path.GetExtension(filePath).ToLower();
            int searchLen = 0;

            // An .evt keeps all but the last two parts, giving "C:\d\A\" on Windows in the
            // example, while an .itv drops just the file name, giving "C:\d\A\B\"; any other
            // extension leaves searchLen at 0 and returns an empty string.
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
                // Every kept part is followed by the platform separator, so a non-empty result
                // always ends with one.
                dataPath = dataPath + dirList[index] + Path.DirectorySeparatorChar;
            }

            return dataPath;
        }
        // 測定器フォルダ移動
        public static bool moveFile(string filePath, string destinationPath, string ftpFileName)
        {
            //移動前データフォルダからデータ格納先フォルダへ移動
            try
            {
                // destinationPath and ftpFileName are joined with no separator, so destinationPath
                // has to end with one; the true argument overwrites an existing target file.
                FileSystem.MoveFile(filePath, destinationPath + ftpFileName, true);
                return true;
            }
            catch (Exception)
            {
                // Any exception from the move is reported as false, with no detail passed back to
                // the caller.
                return false;
            }
        }
        //----------
    }
}
