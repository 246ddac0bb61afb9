/*
 * Holds one image for the report with its date, time, title, comment and type text; a list box
 * shows each entry by its title.
 */
using System.Drawing;

namespace PLoggingViewer
{
    /// <summary>
    /// 画像情報クラス (レポートに載せる画像とその見出し)
    /// </summary>
    public class ImageEntry
    {
        public Image ImageObject { get; set; }
        public string Date { get; set; }
        public string Time { get; set; }
        public string Title { get; set; }
        public string Comment { get; set; }
        public string Type { get; set; }

        /// <summary>リストボックスに表示する文字列 (タイトル)</summary>
        public override string ToString()
        {
            // A null title gives an empty string, so the list item shows blank text instead of
            // null.
            return Title ?? "";
        }
    }
}
