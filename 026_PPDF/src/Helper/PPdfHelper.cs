/*
 * Maps file extensions to a PdfType through a fixed table, and wraps a path in a PdfContent. Both
 * public methods report success as a bool and hand their results back through out parameters.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;

namespace PPDF.Helper
{
    public static class PPdfHelper
    {
        /// <summary>
        /// Pdfタイプ
        /// </summary>
        public enum PdfType
        {
            /// <summary>
            /// None is the default out value, and GetPdfType uses it to mark a lookup that found
            /// nothing.
            /// </summary>
            None = 0,
            PDF = 1     //Portable Document Format
        }

        /// <summary>
        /// pdfタイプリーテスト EXTENSION_LIST
        /// </summary>
        private static Dictionary<PdfType, List<string>> PdfExtensionList =
        new Dictionary<PdfType, List<string>>{
            {PdfType.PDF, new List<string>(){".pdf", ".PDF"}},
        };



        //----------------------------------------------------------
        // Public Methods
        //----------------------------------------------------------
        /// <summary>
        /// 場所から取得 PdfContent
        /// </summary>
        /// <param name="str_content_path"></param>
        /// <param name="err_message"></param>
        /// <param name="pdf_content"></param>
        /// <param name="check_exist"></param>
        /// <returns></returns>
        public static bool GetPdfContent(string str_content_path, ref string err_message, out PdfContent pdf_content, bool check_exist = true)
        {
            bool isSucccess = false;
            // pdf_content stays null when the existence check fails.
            pdf_content = null;
            try
            {
                //0.exist check
                if (check_exist)
                {
                    // This check is skipped when check_exist is false, so a path to a missing file
                    // still yields a PdfContent holding that path.
                    if (!File.Exists(str_content_path))
                    {
                        return isSucccess;
                    }
                }

                //1.
                pdf_content = new PdfContent();
                pdf_content.Path = str_content_path;

            }
            catch (Exception e)
            {
                err_message = e.Message;
            }

            isSucccess = true;

            return isSucccess;
        }

        /// <summary>
        /// Get PdfType from Extension
        /// </summary>
        /// <param name="extention"></param>
        /// <param name="pdf_type"></param>
        /// <returns></returns>
        public static bool GetPdfType(string extention, out PdfType pdf_type)
        {
            bool isSucccess = false;
            pdf_type = PdfType.None;
            // A null or empty extension fails at once, which covers what Path.GetExtension returns
            // for a name with no dot.
            if (String.IsNullOrEmpty(extention))
            {
                return isSucccess;
            }

            foreach (var item in PdfExtensionList)
            {
                var extentionS = item.Value;
                // List.Contains is an exact, case-sensitive match: ".pdf" and ".PDF" give PDF,
                // while ".Pdf" matches no entry and leaves None.
                if (extentionS.Contains(extention))
                {
                    pdf_type = item.Key;
                    // The first table entry that lists the extension wins.
                    break;
                }
            }

            // None after the loop means no entry matched, so the method returns false.
            if (pdf_type == PdfType.None)
            {
                return isSucccess;
            }


            isSucccess = true;

            return isSucccess;
        }


        //----------------------------------------------------------
    }//end
}
