/*
 * A simple container that pairs an image with its date, time, title, comment and type strings.
 * ToString provides the display text, using a resource placeholder when the title is missing.
 */
using System;
using System.Drawing;

namespace PBatteryViewer
{
    /// <summary>
    /// 画像の格納クラス
    /// </summary>
    public class ImageEntry
    {
        public Image ImageObject { get; set; }
        public string Date { get; set; }
        public string Time { get; set; }
        public string Title { get; set; }
        public string Comment { get; set; }
        public string Type { get; set; }

        /// <summary>
        /// Leaves every property null until it is set.
        /// </summary>
        public ImageEntry()
        {
        }

        public ImageEntry(Image _image_object,
                          string _date,
                          string _time,
                          string _title,
                          string _comment,
                          string _type)
        {
            this.ImageObject = _image_object;
            this.Date = _date;
            this.Time = _time;
            this.Title = _title;
            this.Comment = _comment;
            this.Type = _type;
        }

        public override string ToString()
        {
            // For example, a null or "" Title returns Resources.Txt_NoTitle, and any other title
            // is returned unchanged.
            string title = string.IsNullOrEmpty(Title) ? Properties.Resources.Txt_NoTitle : Title;
            return title;
        }
    }
}
