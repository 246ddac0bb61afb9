/*
 * Wraps the instrument's line-based LAN query commands behind ICommandWrapper. Each method builds
 * a command string and sends it through a single CommManager. It then checks the reply's shape and
 * parses the comma-separated fields with Split. An empty or malformed reply throws
 * CommandException. A download is StartDownloadFile followed by repeated ReadDownloadData calls.
 * CancelCommand sends an abort if the link is open and then closes it.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Text;
using PPQ3100Importer.Properties;

namespace PPQ3100Importer
{
    /// <summary>PQ3100のコマンド操作</summary>
    public interface ICommandWrapper
    {
        IdnInfo GetIdnInfo();
        List<string> GetChildFolder(string _parent_path, EMEDIA _media);
        Dictionary<string, int> GetFileList(string _parent_path, EMEDIA _media);
        EMEAS_STATE GetMeasState();
        ESDExist GetSDExist();
        string GetSaveFolder(EMEDIA _media);
        DateTime GetMakeTime(string _folder_path, EMEDIA _media);
        void StartDownloadFile(string _file_name, string _parent_path, EMEDIA _media);
        byte[] ReadDownloadData(int _request_size);
        void CancelCommand();
    }

    /// <summary>機種情報 (*IDN? の応答: メーカー,機種,シリアル,バージョン)</summary>
    public class IdnInfo
    {
        public string Maker { get; set; } = "";
        public string Model { get; set; } = "";
        public string Serial { get; set; } = "";
        public string Version { get; set; } = "";
        /// <summary>
        /// Instrument simply returns Model.
        /// </summary>
        public string Instrument => Model;
    }

    /// <summary>通信エラー (応答なし・切断・不正な応答)</summary>
    public class CommandException : Exception
    {
        /// <summary>画面に表示するメッセージ</summary>
        public string CommErrMsg { get; }

        public CommandException(string _command)
            : base("PQ3100 command failed: " + _command)
        {
            // CommErrMsg is always the same localized communication-error text. Only the base
            // Message records which command failed.
            CommErrMsg = Resources.Msg_Error_Comm;
        }
    }

    /// <summary>
    /// PQ3100のLANコマンド (CommManager経由、1行1コマンド、応答はCRLF終端の1行)
    ///   *IDN?                          メーカー,機種,シリアル,バージョン
    ///   :FILE:SD?                      ON | OFF (SDカード挿入)
    ///   :FILE:FOLDER? media,"path"     n,"フォルダ名",...
    ///   :FILE:LIST? media,"path"       n,"ファイル名",サイズ,...
    ///   :MEAS:STATE?                   STOP | WAIT | RUN
    ///   :FILE:SAVEFOLDER? media        "記録先フォルダ名"
    ///   :FILE:TIME? media,"path"       yyyy,MM,dd,HH,mm,ss (フォルダ作成日時)
    ///   :FILE:DOWNLOAD? media,"path"   ファイルサイズ (ダウンロード開始)
    ///   :OUTPUT:DATA? n                ファイルの続きnバイト (終端なしのバイナリ)
    ///   :FILE:ABORT                    ダウンロード中止 (応答なし)
    /// media は SD | FLASH、path は \ 区切りのメディア内パス。
    /// </summary>
    public class PQ3100CommandWrapper : ICommandWrapper
    {
        /// <summary>
        /// A single connection is shared by every query of this wrapper. Its LAN target is set once
        /// in the constructor.
        /// </summary>
        private readonly CommManager mComm = new CommManager();

        public PQ3100CommandWrapper(string _ip, int _port)
        {
            mComm.SetLanIf(_ip, _port);
        }

        public IdnInfo GetIdnInfo()
        {
            // Split always returns at least one field, so f[0] exists. Fields missing from a short
            // reply become empty strings.
            List<string> f = Split(Query("*IDN?"));
            return new IdnInfo
            {
                Maker = f[0],
                Model = f.Count > 1 ? f[1] : "",
                Serial = f.Count > 2 ? f[2] : "",
                Version = f.Count > 3 ? f[3] : "",
            };
        }

        public List<string> GetChildFolder(string _parent_path, EMEDIA _media)
        {
            string cmd = ":FILE:FOLDER? " + MediaPath(_media, _parent_path);
            List<string> f = Split(Query(cmd));
            // For the reply `2,"DATA1","DATA2"`, f is [2, DATA1, DATA2] and n is 2. The count of 3
            // equals n+1, so GetRange(1,2) returns the two folder names.
            int n = ToInt(f[0], cmd);
            if (f.Count != n + 1)
            {
                throw new CommandException(cmd);
            }
            return f.GetRange(1, n);
        }

        public Dictionary<string, int> GetFileList(string _parent_path, EMEDIA _media)
        {
            string cmd = ":FILE:LIST? " + MediaPath(_media, _parent_path);
            List<string> f = Split(Query(cmd));
            int n = ToInt(f[0], cmd);
            // Each file takes two fields, a name and a size. For the reply `1,"A.EVL",1024`, the
            // count of 3 equals 1*2+1.
            if (f.Count != n * 2 + 1)
            {
                throw new CommandException(cmd);
            }
            Dictionary<string, int> files = new Dictionary<string, int>();
            for (int i = 0; i < n; i++)
            {
                // The indexer assignment is used instead of Add, so a repeated name keeps its last
                // size rather than throwing.
                files[f[1 + i * 2]] = ToInt(f[2 + i * 2], cmd);
            }
            return files;
        }

        public EMEAS_STATE GetMeasState()
        {
            const string cmd = ":MEAS:STATE?";
            EMEAS_STATE state;
            // Enum.TryParse is case-sensitive in this overload and also accepts numeric text. Any
            // other reply throws.
            if (!Enum.TryParse(Query(cmd), out state))
            {
                throw new CommandException(cmd);
            }
            return state;
        }

        public ESDExist GetSDExist()
        {
            const string cmd = ":FILE:SD?";
            ESDExist exist;
            if (!Enum.TryParse(Query(cmd), out exist))
            {
                throw new CommandException(cmd);
            }
            return exist;
        }

        public string GetSaveFolder(EMEDIA _media)
        {
            // Only the first field is returned, with its quotes removed. The field count is not
            // checked.
            return Split(Query(":FILE:SAVEFOLDER? " + MediaName(_media)))[0];
        }

        public DateTime GetMakeTime(string _folder_path, EMEDIA _media)
        {
            string cmd = ":FILE:TIME? " + MediaPath(_media, _folder_path);
            List<string> f = Split(Query(cmd));
            if (f.Count != 6)
            {
                throw new CommandException(cmd);
            }
            // Values out of range, such as month 13, make the DateTime constructor throw
            // ArgumentOutOfRangeException rather than CommandException.
            return new DateTime(ToInt(f[0], cmd), ToInt(f[1], cmd), ToInt(f[2], cmd), ToInt(f[3], cmd), ToInt(f[4], cmd), ToInt(f[5], cmd));
        }

        public void StartDownloadFile(string _file_name, string _parent_path, EMEDIA _media)
        {
            // Trailing backslashes are removed before one is added. For example, parent "\DATA\"
            // and file "A.EVL" give "\DATA\A.EVL", which MediaPath turns into SD,"\DATA\A.EVL".
            string cmd = ":FILE:DOWNLOAD? " + MediaPath(_media, _parent_path.TrimEnd('\\') + "\\" + _file_name);
            // The returned file size is parsed only to check that the reply is a number. The value
            // is then discarded.
            ToInt(Query(cmd), cmd);
        }

        public byte[] ReadDownloadData(int _request_size)
        {
            string cmd = ":OUTPUT:DATA? " + _request_size;
            // This overload reads raw bytes up to the requested size. Only a zero-length result is
            // treated as a failure, so a shorter chunk is returned as it is.
            byte[] data = mComm.ExecQuery(cmd, _request_size);
            if (data.Length == 0)
            {
                throw new CommandException(cmd);
            }
            return data;
        }

        public void CancelCommand()
        {
            // The abort is sent only while the connection is open. Close runs in either case.
            if (mComm.m_Opened)
            {
                mComm.SendCommand(":FILE:ABORT");
            }
            mComm.Close();
        }

        private string Query(string _cmd)
        {
            // An empty reply counts as no answer and throws.
            string res = mComm.ExecQuery(_cmd);
            if (res.Length == 0)
            {
                throw new CommandException(_cmd);
            }
            return res;
        }

        private static string MediaName(EMEDIA _media)
        {
            // Any media value other than SDCard maps to FLASH.
            return _media == EMEDIA.SDCard ? "SD" : "FLASH";
        }

        private static string MediaPath(EMEDIA _media, string _path)
        {
            // Slashes at both ends are trimmed, then exactly one leading backslash is added. For
            // example, SDCard with "DATA\" gives SD,"\DATA", and an empty path gives SD,"\".
            return MediaName(_media) + ",\"\\" + _path.Trim('\\') + "\"";
        }

        private static int ToInt(string _s, string _cmd)
        {
            int v;
            // The invariant culture and integer style accept an optional sign and surrounding
            // whitespace, but reject decimals.
            if (!int.TryParse(_s, NumberStyles.Integer, CultureInfo.InvariantCulture, out v))
            {
                throw new CommandException(_cmd);
            }
            return v;
        }

        /// <summary>カンマ区切りの応答を分割する ("..."内のカンマは区切らない、引用符は外す)</summary>
        private static List<string> Split(string _res)
        {
            List<string> fields = new List<string>();
            StringBuilder sb = new StringBuilder();
            bool quoted = false;
            // For `2,"A,B",C`, the result is ["2","A,B","C"]: the comma inside quotes is kept and
            // the quotes are dropped. Empty input yields a single empty field, and a trailing
            // comma adds an empty last field.
            foreach (char c in _res)
            {
                if (c == '"')
                {
                    quoted = !quoted;
                }
                else if (c == ',' && !quoted)
                {
                    fields.Add(sb.ToString());
                    sb.Clear();
                }
                else
                {
                    sb.Append(c);
                }
            }
            fields.Add(sb.ToString());
            return fields;
        }
    }
}
