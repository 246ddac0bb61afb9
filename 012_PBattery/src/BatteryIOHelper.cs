/*
 * Classifies content-type strings, loads battery JSON or image files, and builds paths to viewer
 * executables next to this assembly. Each loader checks that the file exists and that its
 * extension fits before reading, and returns false with a null out value on any failure. The two
 * loaders report exceptions differently: one through a ref message, the other through an error
 * dialog.
 */
using System;
using System.IO;
using System.Drawing;
using System.Reflection;
using System.Text;
using BRILAVEL.GENNECT.One.Common.Utilities;
using BRILAVEL.GENNECT.One.Common.Utilities.Serializer;
using PluginContract.Helper;

namespace PBattery
{
    /// <summary>
    /// バッテリアプリのファイル入出力ヘルパクラス
    /// </summary>
    public static class BatteryIOHelper
    {
        #region 定数定義

        /// <summary>
        /// Only a Data-group content type exactly equal to this string is accepted.
        /// </summary>
        public static string CONTENT_TYPE_BATTERY = "battery";

        #endregion

        #region Contentチェックメソッド

        /// <summary>
        /// プラグインで取り扱い可能なコンテンツタイプかどうかを返す
        /// </summary>
        /// <param name="str_content_type"></param>
        /// <returns></returns>

        public static bool IsAcceptableFormat(string str_content_type, out EFileGroup file_group)
        {
            //返却用変数
            bool rtn = false;

            //識別用変数
            file_group = EFileGroup.Unknow;

            //入力文字列がnullまたは空ならfalseを返す
            if (string.IsNullOrEmpty(str_content_type))
            {
                return rtn;
            }

            //imageはすべて対応とする
            file_group = GetRoughFileGroup(str_content_type);
            // Any type ending in "_img" is accepted. Document types are never accepted, but
            // file_group is still returned so the caller can see which group the type fell into.
            if (file_group == EFileGroup.Image)
            {
                rtn = true;
            }
            //その他のコンテンツタイプはファイルグループに分けて判定
            else if (file_group == EFileGroup.Data)
            {
                if (CONTENT_TYPE_BATTERY == str_content_type)
                {
                    rtn = true;
                }
            }

            //結果返却
            return rtn;
        }

        /// <summary>
        /// 未知のContentタイプから識別する
        /// </summary>
        /// <param name="str_content_type"></param>
        /// <returns></returns>
        public static EFileGroup GetRoughFileGroup(string str_content_type)
        {
            //返却用変数
            EFileGroup rtn = EFileGroup.Unknow;

            //文字列が"_img"か？
            if (str_content_type.EndsWith("_img"))
            {
                // The suffix checks run in order and GetRoughFileGroup has no null check, so
                // callers must pass non-null text. For example, "x_img" gives Image, "pdf" gives
                // Document and "battery" gives Data.
                rtn = EFileGroup.Image;
            }

            //文字列が"pdf"か？
            else if (str_content_type.EndsWith("pdf"))
            {
                rtn = EFileGroup.Document;
            }

            //その他はすべて汎用データファイル
            else
            {
                rtn = EFileGroup.Data;
            }

            //結果返却
            return rtn;
        }

        #endregion

        #region Contentファイル読み込みメソッド

        /// <summary>
        /// コンテンツパスからJSONデータを取得して、返却する
        /// </summary>
        /// <param name="str_content_path"></param>
        /// <returns></returns>
        public static bool GetBatteryContent(string str_content_path, ref string message, out Battery battery)
        {
            //返却用変数
            bool rtn = false;
            // battery stays null on every failure path. message is set only when reading or
            // deserialising throws.
            battery = null;

            //ファイルが存在しない
            if (File.Exists(str_content_path) == false)
            {
                return rtn;
            }

            //拡張子が対応していない
            if (Path.GetExtension(str_content_path) != ".json")
            {
                return rtn;
            }

            //内容記載
            try
            {
                using (StreamReader sr = new StreamReader(str_content_path, Encoding.UTF8))
                {
                    string str_json = sr.ReadToEnd();
                    battery = JsonSerializer.Deserialize<Battery>(str_json);
                }
            }
            catch (Exception ex)
            {
                message = ex.Message;

                return rtn;
            }

            //無事に終われば
            rtn = true;

            return rtn;
        }

        /// <summary>
        /// コンテンツパスから画像データを取得して、返却する
        /// </summary>
        /// <param name="str_content_path"></param>
        /// <returns></returns>
        public static bool GetImageContent(string str_content_path, out Image image)
        {
            //返却用変数
            bool rtn = false;
            image = null;

            //ファイルが存在しない
            if (File.Exists(str_content_path) == false)
            {
                return rtn;
            }

            //拡張子が対応していない
            if (CommonUtility.SupportedImageExtensions.Contains(Path.GetExtension(str_content_path)) == false)
            {
                return rtn;
            }

            //内容記載
            try
            {
                image = GennectOneUtility.CreateImage(str_content_path);
                // A null image from CreateImage fails quietly. Exceptions are shown to the user
                // through MessageHelper instead of being returned.
                if (image == null)
                {
                    return rtn;
                }
            }
            catch (Exception ex)
            {
                MessageHelper.ShowMsgError(ex.Message);

                return rtn;
            }

            //無事に終われば
            rtn = true;

            return rtn;
        }

        #endregion

        #region ビューワー起動メソッド

        public static string GetViewerExePath(string exe_name)
        {
            //返却用変数
            string rtn = "";

            //アセンブリのディレクトリ
            Assembly assembly1 = Assembly.GetExecutingAssembly();
            // The path is built beside the executing assembly's file, and whether the executable
            // exists is not checked.
            string directory1 = Path.GetDirectoryName(assembly1.Location);
            rtn = Path.Combine(directory1, exe_name);

            return rtn;
        }

        #endregion
    }
}
