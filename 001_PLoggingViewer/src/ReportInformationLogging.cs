using System;

namespace PLoggingViewer
{
    /// <summary>
    /// レポートに表示する情報
    /// </summary>
    public class ReportInformationLogging
    {
        /// <summary>
        /// レポートタイトル
        /// </summary>
        public string Title { get; set; }

        /// <summary>
        /// 説明
        /// </summary>
        public string Subtitle { get; set; }

        /// <summary>
        /// 出力先
        /// </summary>
        public string Destination { get; set; }

        /// <summary>
        /// 技師名
        /// </summary>
        public string Author { get; set; }

        /// <summary>
        /// ロゴ
        /// </summary>
        public byte[] Logo { get; set; }

        /// <summary>
        /// 作成日時
        /// </summary>
        public DateTime CreationDatetime { get; set; }

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public ReportInformationLogging()
        {
        }

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="_title"></param>
        /// <param name="_subtitle"></param>
        /// <param name="_destination"></param>
        /// <param name="_author"></param>
        /// <param name="_logo"></param>
        /// <param name="_creation_datetime"></param>
        public ReportInformationLogging(
            string _title,
            string _subtitle,
            string _destination,
            string _author,
            byte[] _logo,
            System.DateTime _creation_datetime)
        {
            Title = _title;
            Subtitle = _subtitle;
            Destination = _destination;
            Author = _author;
            Logo = _logo;
            CreationDatetime = _creation_datetime;
        }
    }
}
