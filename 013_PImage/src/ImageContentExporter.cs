/*
 * Copies one image, given as an ImageContent, to a target file, re-encoding it in the format that
 * the target file name implies. Save drives two steps. GetObject checks the content and loads the
 * source file into a System.Drawing.Image. ConvertObject then derives an image type from the
 * target path and writes the image with the matching ImageFormat. Any check that fails makes Save
 * return false. Only a thrown exception fills err_message, so callers have to supply their own
 * text when the message comes back empty. Save disposes the loaded image whether or not the
 * conversion succeeds.
 */
using System.Drawing;
using System.Drawing.Imaging;
using BRILAVEL.GENNECT.One.Common.Model;
using BRILAVEL.GENNECT.One.Common.Utilities;
using PImage.Helper;
using PluginContract;

namespace PImage
{
    /// <summary>
    /// スナップショットのコンテンツを保存するクラスです。
    /// </summary>
    public class ImageContentExporter
    {
        /// <summary>
        /// スナップショットのコンテンツを保存します。
        /// </summary>
        /// <param name="target_file_path">保存先ファイルパス</param>
        /// <param name="contents">コンテンツ</param>
        /// <param name="err_message">エラーメッセージ</param>
        /// <returns>処理結果</returns>
        public bool Save(string target_file_path, StandardContent contents, CommonHeader common_header, ref string err_message)
        {
            // Stays false on every early return. Only the path that gets through both GetObject
            // and ConvertObject without an exception sets it to true.
            bool ret = false;
            try
            {
                System.Drawing.Image image_object;

                // Objectを作成する
                if (!GetObject(contents, out image_object))
                {
                    return ret;
                }

                // Objectを変換し出力する
                using (image_object)
                {
                    // The using block disposes the image even when ConvertObject returns false or
                    // throws. This releases the source file that CreateImage opened.
                    if (!ConvertObject(image_object, target_file_path))
                    {
                        return ret;
                    }
                }
            }
            catch (System.Exception exp)
            {
                // Only exceptions reach this point. A plain false from GetObject or ConvertObject
                // leaves err_message as the caller passed it.
                err_message = exp.Message;
                return ret;
            }

            ret = true;

            return ret;
        }

        /// <summary>
        /// Objectを取得します。
        /// </summary>
        /// <param name="contents">コンテンツを格納したオブジェクト</param>
        /// <param name="image_object">画像データ</param>
        /// <returns>Object取得結果</returns>
        private bool GetObject(StandardContent contents, out System.Drawing.Image image_object)
        {
            bool ret = false;
            // The out value is null on every failure path, so a caller can never get a half-built
            // image back.
            image_object = null;
            if (contents == null)
            {
                return ret;
            }

            // コンテンツをキャスト
            ImageContent wave_contents = contents as ImageContent;
            // Content of any other StandardContent type is rejected, not converted.
            if (wave_contents == null)
            {
                return ret;
            }

            // コンテンツからファイルパスを取得
            string path = "";
            path = wave_contents.Path;
            if (string.IsNullOrEmpty(path))
            {
                return ret;
            }
            // A missing file is rejected here, so CreateImage is only called for a path that
            // exists.
            if (!System.IO.File.Exists(path))
            {
                return ret;
            }

            // 画像データを作成
            image_object = GennectOneUtility.CreateImage(path);
            if (image_object == null)
            {
                return ret;
            }

            ret = true;
            return ret;
        }

        /// <summary>
        /// Objectを変換します。
        /// </summary>
        /// <param name="image_object">画像データ</param>
        /// <param name="target_file_path">保存先ファイルパス</param>
        /// <returns>Object変換結果</returns>
        private bool ConvertObject(System.Drawing.Image image_object, string target_file_path)
        {
            bool ret = false;
            // ファイルパスから画像の種類を取得する
            ImageContent content;
            string err_message = "";
            // The target path is parsed, not the source path. The output format therefore follows
            // the name the caller chose and not the format of the original file.
            if (!PImageHelper.GetImageContent(target_file_path, ref err_message, out content, false))
            {
                return ret;
            }

            string extension = content.Extension;
            // Without an extension there is no way to choose a format, so nothing is written.
            if (string.IsNullOrEmpty(extension))
            {
                return ret;
            }

            PImageHelper.ImageType image_type;
            if (!PImageHelper.GetImageType(extension, out image_type))
            {
                return ret;
            }

            // 画像の種類別に変換処理を行い、出力する
            switch (image_type)
            {
                // Each recognised type re-encodes through the matching System.Drawing.Imaging
                // format. The pixels come from the loaded source, whatever its own format.
                case PImageHelper.ImageType.JPEG:
                    image_object.Save(target_file_path, ImageFormat.Jpeg);
                    break;
                case PImageHelper.ImageType.PNG:
                    image_object.Save(target_file_path, ImageFormat.Png);
                    break;
                case PImageHelper.ImageType.GIF:
                    image_object.Save(target_file_path, ImageFormat.Gif);
                    break;
                case PImageHelper.ImageType.BITMAP:
                    image_object.Save(target_file_path, ImageFormat.Bmp);
                    break;
                default:
                    // Any other type returns false without writing a file.
                    return ret;
            }

            ret = true;
            return ret;
        }
    }
}
