/*
 * Base parser that stores a file path, serial and model and builds the default CommonHeader for a
 * measurement file. Subclasses call base.Parse first, then overwrite fields such as Title, Date
 * and Time with what they read from the file.
 */
using System;
using System.IO;
using BRILAVEL.GENNECT.One.Common.Model;

namespace GENNECTXFileBank.Parser
{
    public class Parser
    {
        private string mFilePath;
        private string mSerial;
        private string mModel;

        /// <summary>
        /// ファイルパス
        /// </summary>
        public string filePath
        {
            get
            {
                return this.mFilePath;
            }
            set
            {
                this.mFilePath = value;
            }
        }

        /// <summary>
        /// シリアルNO.
        /// </summary>
        public string serial
        {
            get
            {
                return this.mSerial;
            }
            set
            {
                this.mSerial = value;
            }
        }

        /// <summary>
        /// モデル名称
        /// </summary>
        public string model
        {
            get
            {
                return this.mModel;
            }
            set
            {
                this.mModel = value;
            }
        }

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="file">ファイル名</param>
        /// <param name="serial">シリアルNo.</param>
        /// <param name="model">モデル名</param>
        public Parser(string file, string serial, string model)
        {
            this.filePath = file;
            this.serial = serial;
            this.model = model;
        }

        /// <summary>
        /// 測定ファイルを読み込んで、その結果を返します
        /// なんらかのエラーやフォルダへの移動は発生しません
        /// </summary>
        /// <returns>分析結果</returns>
        public virtual CommonHeader Parse()
        {
            CommonHeader header = new CommonHeader();

            //ヘッダー部情報を生成-------
            if (model.StartsWith("PQ31"))
            {
                header.Type = "PQ3100";
            }
            else if (model.StartsWith("PW"))
            {
                header.Type = "PowerLogger";
            }
            else if (model.StartsWith("LR85"))    //「LR85」はloggingと表示する
            {
                header.Type = "logging";
            }
            else if (model.StartsWith("LR"))    //LR機型
            {
                header.Type = "Logger";
            }
            else if (model.StartsWith("MR"))    //MR機型
            {
                header.Type = "Memory";
            }
            else
            {
                header.Type = "Unknown";
            }

            header.Model = new System.Collections.Generic.List<string>() { model };
            header.Instrument = new System.Collections.Generic.List<string>() { model + "#" + serial };
            // File.GetLastWriteTime does not throw for a missing file but returns a fixed
            // placeholder time, so subclasses can call this before their File.Exists check; this
            // date uses dashes, while most subclasses overwrite it with slashes.
            header.Date = File.GetLastWriteTime(filePath).ToString("yyyy-MM-dd");
            header.Time = File.GetLastWriteTime(filePath).ToString("HH:mm:ss");
            header.Datetime = header.Date + " " + header.Time;
            // Empty GPS entries and empty lists give subclasses non-null collections, such as
            // Additional, to add to.
            header.Gps = new System.Collections.Generic.List<string>() { "", "", "", "" };
            header.Title = "event_type";
            header.Additional = new System.Collections.Generic.List<string>();
            header.Serial = new System.Collections.Generic.List<string>() { serial };
            header.GroupPath = "";
            // A new GUID is drawn on every call and reused as Uuid, so two Parse calls on the same
            // file give different folder ids.
            header.Folder = Guid.NewGuid().ToString();
            header.CoFolders = new System.Collections.Generic.List<string>();
            header.Tag = new System.Collections.Generic.List<string>();
            header.Comment = "";
            header.Uuid = header.Folder;
            //-----------------------------

            return header;
        }
    }
}
