namespace PGeneralViewer
{
    using System.Drawing;
    using Properties;

    /// <summary>
    /// 画像情報クラス
    /// </summary>
    public class ImageEntry
    {
        /// <summary>
        /// 画像オブジェクトを取得・設定する
        /// </summary>
        public Image ImageObject
        {
            get;
            set;
        }

        /// <summary>
        /// 日付を取得・設定する
        /// </summary>
        public string Date
        {
            get;
            set;
        }

        /// <summary>
        /// 時刻を取得・設定する
        /// </summary>
        public string Time
        {
            get;
            set;
        }

        /// <summary>
        /// タイトルを取得・設定する
        /// </summary>
        public string Title
        {
            get;
            set;
        }

        /// <summary>
        /// 画像説明を取得・設定する
        /// </summary>
        public string Comment
        {
            get;
            set;
        }

        /// <summary>
        /// 種別キーを取得・設定する
        /// </summary>
        public string Type
        {
            get;
            set;
        }

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public ImageEntry()
        {
        }

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="_image_object">画像Image</param>
        /// <param name="_date">画像登録日</param>
        /// <param name="_time">画像登録時刻</param>
        /// <param name="_title">画像タイトル</param>
        /// <param name="_comment">画像説明</param>
        /// <param name="_type">画像種別</param>
        public ImageEntry(Image _image_object, string _date, string _time, string _title, string _comment, string _type)
        {
            ImageObject = _image_object;
            Date = _date;
            Time = _time;
            Title = _title;
            Comment = _comment;
            Type = _type;
        }

        /// <summary>
        /// リストボックスに表示する文字列を返す
        /// </summary>
        /// <returns>リストボックスに表示する文字列</returns>
        public override string ToString()
        {
            string title_space = string.IsNullOrEmpty(Title) ? Resources.Txt_NoTitle : Title;

            return title_space;
        }
    }
}
