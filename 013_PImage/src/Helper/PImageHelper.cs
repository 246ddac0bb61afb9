/*
 * Derives image metadata from a file path and sorts file extensions into image types.
 * GetImageContent can first check that the file exists, then fills an ImageContent with the full
 * path, its directory and its extension. GetImageType takes such an extension and looks it up in a
 * fixed table of extension spellings. Both methods report success through a bool and return their
 * results through out parameters.
 */
using PluginContract.Extend;
using System;
using System.Collections.Generic;
using System.IO;
using System.Windows.Forms;

namespace PImage.Helper {
    /// <summary>
    /// Helper 
    /// アプリケーション固有</summary>
    public static class PImageHelper {
        public enum ImageType {
            None = 0,
            JPEG = 1,
            PNG = 2,
            GIF = 3,
            BITMAP = 4,
        }
        /// <summary>
        /// Matching is exact, so only the listed spellings are recognised: ".jpg" and ".JPG" give
        /// JPEG, but ".Jpg" matches nothing and yields None.
        /// </summary>
        private static Dictionary<ImageType, List<string>> ImageExtensionList = new Dictionary<ImageType, List<string>>() {
            {ImageType.JPEG,new List<string>(){".jpg",".jpeg",".JPG",".JPEG" } },
            {ImageType.PNG,new List<string>(){".png",".PNG" } },
            {ImageType.GIF,new List<string>(){".gif",".GIF" } },
            {ImageType.BITMAP,new List<string>(){".bmp",".BMP" } }
        };
        public static bool GetImageContent(string str_content_path, ref string err_message, out ImageContent image_content, bool check_exist=true) {
            bool ret = false;
            image_content = null;

            //ファイル存在
            if (check_exist) {
                // A missing file returns false and leaves err_message unchanged.
                if (!File.Exists(str_content_path)) {
                    return ret;
                }
            }
            try {
                image_content = new ImageContent();
                image_content.Path = str_content_path;
                image_content.DirPath = Path.GetDirectoryName(str_content_path);
                image_content.Extension = Path.GetExtension(str_content_path);
            } catch (System.Exception ex) {
                err_message = ex.Message;
                return ret;
            }

            ret = true;
            return ret;
        }
        public static bool GetImageType(string extention,out ImageType image_type) {
            bool ret = false;
            image_type = ImageType.None;
            if (string.IsNullOrEmpty(extention)) {
                return ret;
            }
            foreach (var item in ImageExtensionList) {
                List<string> list_extension = item.Value;
                if (list_extension.Contains(extention)) {
                    image_type = item.Key;
                    break;
                }
            }
            // None here means no list held the extension, and that is reported as false.
            if (image_type == ImageType.None) {
                return ret;
            }
            ret = true;
            return ret;
        }
    }
}
