/*
 * Describes the rows of the instrument's file tree, the result of the import dialog, and the
 * argument, result and progress of the background download. ImportFile has two constructors. The
 * folder constructor marks the row as a folder. The file constructor also keeps the size and sets
 * the kind from the file extension. ProgressInfo turns its two byte counts into a whole percentage
 * for display.
 */
using System.Collections.Generic;
using System.IO;
using BRILAVEL.GENNECT.One.Common.Model;
using PluginContract;

namespace PPQ3100Importer
{
    /// <summary>PQ3100上のフォルダまたはファイル (ツリーの1行)</summary>
    public class ImportFile
    {
        /// <summary>
        /// Keys are upper-case with a leading dot, to match what Path.GetExtension returns once
        /// upper-cased. Any extension not listed here maps to FILE_ETC.
        /// </summary>
        private static readonly Dictionary<string, EFILE_KIND> KindTbl = new Dictionary<string, EFILE_KIND>
        {
            { ".VER", EFILE_KIND.FILE_VER },
            { ".BMP", EFILE_KIND.FILE_BMP },
            { ".ITV", EFILE_KIND.FILE_ITV },
            { ".SET", EFILE_KIND.FILE_SET },
            { ".EVL", EFILE_KIND.FILE_EVL },
            { ".EVT", EFILE_KIND.FILE_EVT },
            { ".WDU", EFILE_KIND.FILE_WDU },
            { ".STA", EFILE_KIND.FILE_STA },
        };

        public string Name { get; }
        public string ParentPath { get; }
        public int Size { get; }
        public EMEDIA Media { get; }
        public EFILE_KIND Kind { get; }

        /// <summary>フォルダ</summary>
        public ImportFile(string _name, string _parent_path, EMEDIA _media)
        {
            Name = _name;
            ParentPath = _parent_path;
            Media = _media;
            // Size keeps its default of 0 for folders, so Kind is what tells a folder from a file.
            Kind = EFILE_KIND.FOLDER;
        }

        /// <summary>ファイル</summary>
        public ImportFile(string _name, string _parent_path, int _size, EMEDIA _media)
        {
            Name = _name;
            ParentPath = _parent_path;
            Size = _size;
            Media = _media;
            EFILE_KIND kind;
            // For example, "DATA.evl" gives ".evl", then ".EVL", then FILE_EVL. A name with no
            // extension gives an empty extension, which is not in the table, so it becomes
            // FILE_ETC.
            Kind = KindTbl.TryGetValue(Path.GetExtension(_name).ToUpperInvariant(), out kind) ? kind : EFILE_KIND.FILE_ETC;
        }
    }

    /// <summary>インポート画面の結果</summary>
    public class ImportResult
    {
        public EResult Result { get; }
        public List<CommonHeader> CommonHeaderList { get; }

        public ImportResult(EResult _result, List<CommonHeader> _common_header_list)
        {
            Result = _result;
            // The list reference is stored as it is, so the caller and this object share the same
            // list.
            CommonHeaderList = _common_header_list;
        }
    }

    /// <summary>ダウンロードスレッドへの引数</summary>
    public class BkWorkerArg
    {
        public string select_path;
        public ImportFile importFile;
        public PCommonOpt commonOpt;
        /// <summary>スレッドを実行する進捗画面 (FrmProgressが設定する)</summary>
        public FrmProgress frmProgress;

        public BkWorkerArg(string _select_path, ImportFile _import_file, PCommonOpt _common_opt)
        {
            select_path = _select_path;
            importFile = _import_file;
            commonOpt = _common_opt;
        }
    }

    /// <summary>ダウンロードスレッドの結果 (失敗時はエラーメッセージ付き)</summary>
    public class BkWorkerResult
    {
        public EResult Result { get; }
        public string ErrMsg { get; }

        public BkWorkerResult(EResult _result, string _err_msg = "")
        {
            Result = _result;
            // ErrMsg falls back to the default argument when a caller passes only a result.
            ErrMsg = _err_msg;
        }
    }

    /// <summary>ダウンロードの進捗</summary>
    public class ProgressInfo
    {
        public long Total_Size { get; set; }
        public long Remain_Total_Size { get; set; }
        public string Msg { get; set; } = "";

        public int PercentProg
        {
            // The multiply runs in long before the cast, so large sizes do not overflow int. For
            // example, Total 2000 and Remain 500 give 1500*100/2000 = 75. A Total of 0 returns 0
            // and avoids dividing by zero.
            get { return Total_Size > 0 ? (int)((Total_Size - Remain_Total_Size) * 100 / Total_Size) : 0; }
        }
    }
}
