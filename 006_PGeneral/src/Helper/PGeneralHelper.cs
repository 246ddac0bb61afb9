/*
 * Decides which content types the general plugin accepts and loads their files: serialized text is
 * read into a General object and image files into an Image. GetRoughFileGroup classifies a content
 * type by its suffix, and IsAcceptableFormat builds on that result. ConvertGResult flattens loaded
 * results into one grid row per value, and GetViewerExePath locates an executable beside this
 * assembly. The loaders report success through a bool, and the out value stays null on failure.
 */
using BRILAVEL.GENNECT.One.Common.Utilities;
using BRILAVEL.GENNECT.One.Common.Utilities.Serializer;
using PluginContract.Helper;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Reflection;
using System.Text;

namespace PGeneral.Helper
{
    public static class PGeneralHelper
    {
        /// <summary>
        /// The exact, case-sensitive content type that IsAcceptableFormat accepts for text data.
        /// </summary>
        public static string CONTENT_TYPE_GENERAL = "general";

        public static bool IsAcceptableFormat(string str_content_type, out EFileGroup file_group)
        {
            bool bResult = false;

            // file_group is set before the empty check so that the out value is defined on every
            // return path.
            file_group = EFileGroup.None;

            if (string.IsNullOrEmpty(str_content_type))
            {
                return bResult;
            }

            // Only "_img" types and the exact text type "general" pass. A PDF, or a text type such
            // as "general_log", returns false while file_group still reports the group that was
            // found.
            file_group = GetRoughFileGroup(str_content_type);
            if (EFileGroup.Image == file_group)
            {
                bResult = true;
            }
            else if (EFileGroup.TextData == file_group)
            {
                if (PGeneralHelper.CONTENT_TYPE_GENERAL != str_content_type)
                {
                    bResult = false;
                }
                else {
                    bResult = true;
                }
            }

            return bResult;
        }

        public static EFileGroup GetRoughFileGroup(string str_content_type)
        {
            EFileGroup efile_group = EFileGroup.None;

            // The caller must pass a non-null string, since EndsWith is called on it directly. The
            // "_img" suffix is tested before "pdf", and everything else falls into TextData.
            if (str_content_type.EndsWith("_img"))
            {
                efile_group = EFileGroup.Image;
            }
            else if(str_content_type.EndsWith("pdf"))
            {
                efile_group = EFileGroup.PDF;
            }
            else
            {
                // 全部TextDataにする(ログやフラグメントファイルがあるため、個別に列挙しておくのは難しい)
                efile_group = EFileGroup.TextData;
            }

            return efile_group;
        }

        /// <summary>
        /// This variant returns the exception message through err_message instead of showing it,
        /// and leaves err_message untouched when the file does not exist. It returns true whenever
        /// reading and deserializing do not throw.
        /// </summary>
        public static bool GetGeneralContent(string str_content_path, out General general, ref string err_message)
        {
            bool bResult = false;
            general = null;

            if (!File.Exists(str_content_path))
            {
                return bResult;
            }

            try
            {
                using (var sr = new StreamReader(str_content_path, Encoding.UTF8))
                {
                    var str_target_json = sr.ReadToEnd();
                    general = JsonSerializer.Deserialize<General>(str_target_json);
                }

            }
            catch (Exception e)
            {
                err_message = e.Message;
                return bResult;
            }

            bResult = true;

            return bResult;
        }

        public static bool GetGeneralContent(string str_content_path, out General general)
        {
            bool bResult = false;
            general = null;

            if (!File.Exists(str_content_path))
            {
                return bResult;
            }

            // This variant also requires CommonUtility.IsFileAccessible to pass, and it shows any
            // exception message to the user through MessageHelper instead of returning it.
            if (!CommonUtility.IsFileAccessible(str_content_path))
            {
                return bResult;
            }

            try
            {
                using (var sr = new StreamReader(str_content_path, Encoding.UTF8))
                {
                    var str_target_json = sr.ReadToEnd();
                    general = JsonSerializer.Deserialize<General>(str_target_json);
                }

            }
            catch (Exception e)
            {
                MessageHelper.ShowMsgError(e.Message);
                return bResult;
            }

            bResult = true;

            return bResult;

        }

        public static bool GetImageContent(string str_content_path, out Image image)
        {
            bool bResult = false;
            image = null;

            if (!File.Exists(str_content_path))
            {
                return bResult;
            }

            // The extension is taken with its leading dot, e.g. ".png", and must be in the
            // supported list before any decoding is tried.
            if (!CommonUtility.SupportedImageExtensions.Contains(Path.GetExtension(str_content_path)))
            {
                return bResult;
            }

            try
            {
                image = GennectOneUtility.CreateImage(str_content_path);
                // A null image from the factory counts as failure, the same as an exception.
                if (null == image)
                {
                    return bResult;
                }
            }
            catch (Exception e)
            {
                MessageHelper.ShowMsgError(e.Message);
                return bResult;
            }

            bResult = true;

            return bResult;

        }

        /// <summary>
        /// 少しだけ加工
        /// </summary>
        /// <param name="list_result"></param>
        /// <param name="list_result_grid"></param>
        /// <returns></returns>
        public static bool ConvertGResult(List<General.GData.GResult> list_result, out List<GResultGrid> list_result_grid)
        {
            bool bResult = false;

            // The out list is created first, so it is empty rather than null when list_result is
            // null; an empty input list returns true with no rows.
            list_result_grid = new List<GResultGrid>();
            if(null == list_result)
            {
                return bResult;
            }

            // Each result's shared fields are copied onto one row per value, so two results with 3
            // and 1 values give 4 rows.
            foreach (var gresult in list_result)
            {
                if(null == gresult.ValueList)
                {
                    // A null ValueList stops the whole conversion with false, and rows already
                    // added from earlier results stay in list_result_grid.
                    return bResult;
                }

                foreach (var gvalue in gresult.ValueList)
                {
                    var new_gresult = new GResultGrid();
                    new_gresult.Model = gresult.Model;
                    new_gresult.Instrument = gresult.Instrument;
                    new_gresult.RfStrength = gresult.RfStrength;
                    new_gresult.BatteryLevel = gresult.BatteryLevel;
                    new_gresult.Segment = gresult.Segment;
                    new_gresult.BgColor = gresult.BgColor;
                    new_gresult.Value = gvalue.Value;
                    new_gresult.Si = gvalue.Si;
                    new_gresult.Unit = gvalue.Unit;
                    new_gresult.Function = gvalue.Function;
                    new_gresult.Mode = gvalue.Mode;
                    new_gresult.Status_1 = gvalue.Status_1;
                    new_gresult.Status_2 = gvalue.Status_2;
                    list_result_grid.Add(new_gresult);
                }
            }

            bResult = true;

            return bResult;
        }

        /// <summary>
        /// 指定した実行ファイルのパスを返す
        /// </summary>
        /// <returns></returns>
        public static string GetViewerExePath(string exe_name)
        {
            string result = "";

            var asm = Assembly.GetExecutingAssembly();
            // The folder is the directory of this assembly's file, not the working directory, and
            // the combined path is not checked for existence.
            var folder = Path.GetDirectoryName(asm.Location);

            result = Path.Combine(folder, exe_name);

            return result;
        }

    }
}
