/*
 * Carries the file path, directory path and extension of one image file as a StandardContent. In
 * the shown code it is produced by PImageHelper.GetImageContent and then read by
 * ImageContentExporter to load the source image.
 */
using System.Runtime.Serialization;
using PluginContract;

namespace PImage
{
    /// <summary>
    /// イメージファイルのコンテンツです。
    /// </summary>
    [DataContract()]
    public class ImageContent : StandardContent
    {
        /// <summary>
        /// ファイルパス
        /// </summary>
        public string Path
        {
            get;
            set;
        }

        /// <summary>
        /// ディレクトリパス
        /// </summary>
        public string DirPath
        {
            get;
            set;
        }

        /// <summary>
        /// 拡張子
        /// </summary>
        public string Extension
        {
            get;
            set;
        }
    }
}
