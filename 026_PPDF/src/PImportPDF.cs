/*
 * Imports a single PDF file into a data store. It checks the source path, the store folder and the
 * extension, then creates a GUID-named folder under the store and copies the file there under a
 * timestamped name. It returns one CommonHeader describing the copy. Results use int codes: 1 on
 * success, 0 when a check fails, and -1 when an exception occurs while building the header or
 * copying, with the error added as a message. The folder and interface imports return 0 with null
 * lists. MEF metadata publishes the class to the host as an IPImport part for file and folder
 * interfaces.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel.Composition;
using System.IO;
using BRILAVEL.GENNECT.One.Common.Model;
using BRILAVEL.GENNECT.One.Common.Utilities;
using PluginContract;
using PPDF.Helper;

namespace PPDF
{
    [InheritedExport(typeof(IPImport))]
    [ExportMetadata("Type", "import")]
    [ExportMetadata("Name", "pdf")]
    [ExportMetadata("Extensions", ".pdf", IsMultiple = true)]
    [ExportMetadata("DvInterfaces", EPluginInterface.File|EPluginInterface.Folder, IsMultiple = true)]
    public class PImportPDF : IPImport
    {
        private Boolean mValid = true;
        /// <summary>
        /// Pluginが有効かどうかを返します。
        /// </summary>
        public Boolean Valid
        {
            get { return mValid; }
            set { this.mValid = value; }
        }
        /// <summary>
        /// インタフェース種別と機器情報を返します。
        /// </summary>
        private Dictionary<EPluginInterface, List<InterfaceInfoBase>> mInterfaceDevice = new Dictionary<EPluginInterface, List<InterfaceInfoBase>>();
        /// <summary>
        /// Starts as an empty dictionary. The setter swaps in a whole new map, so code still
        /// holding the old reference keeps seeing the old one.
        /// </summary>
        public Dictionary<EPluginInterface, List<InterfaceInfoBase>> InterfaceDevice
        {
            get { return mInterfaceDevice; }
            set { this.mInterfaceDevice = value; }
        }


        /// <summary>
        /// ファイルから PDF取込む。
        /// </summary>
        /// <param name="_file_path"></param>
        /// <param name="_data_store"></param>
        /// <param name="_common_opt"></param>
        /// <param name="_common_header_list"></param>
        /// <param name="_message_list"></param>
        /// <returns></returns>
        public int RunImport(string _file_path, string _data_store, PCommonOpt _common_opt, out List<CommonHeader> _common_header_list, out List<PMessagePlugin> _message_list)
        {
            int result = 0;
            // Both lists are created before any check, so every early return hands back empty,
            // non-null lists.
            _common_header_list = new List<CommonHeader>();
            _message_list = new List<PMessagePlugin>();
            //0>>test
            if (string.IsNullOrEmpty(_file_path))
            {
                // Each failed check returns 0 without adding a message, so callers see only the
                // code.
                result = 0;
                return result;
            }
            if (!File.Exists(_file_path))
            {
                result = 0;
                return result;
            }
            // The store folder must already exist, and only the per-import subfolder is created
            // below it.
            if(!Directory.Exists(_data_store))
            {
                result = 0;
                return result;
            }
            //1
            string extension = Path.GetExtension(_file_path);
            PPdfHelper.PdfType pdfType;
            // Path.GetExtension keeps the dot and the case, so "a.pdf" passes while "a.Pdf" is
            // rejected here.
            bool bGetExtnType = PPdfHelper.GetPdfType(extension, out pdfType);
            if (bGetExtnType == false)
            {
                result = 0;
                return result;
            }

            //2 common header
            try
            {
                // A fresh GUID names the store subfolder, and Uuid below takes a second, separate
                // GUID.
                string folderName = Guid.NewGuid().ToString();
                DateTime dtNow = DateTime.Now;
                // The name uses the same dtNow as the header's date fields. For a source named
                // "scan.PDF" the name becomes <timestamp>_pdf.PDF, keeping the case of the source
                // extension while the type part is lower-cased.
                string filename = string.Format("{0}_{1}{2}", CommonUtility.GetSimpleDateTimeString(dtNow), pdfType.ToString().ToLower(), extension);

                // Only Type, Folder, Uuid and the date and time fields carry data. All other
                // members are empty strings, empty lists, false or 0.
                CommonHeader ch = new CommonHeader
                {
                    Additional = new List<string>(),
                    Check = false,
                    CoFolders = new List<string>(),
                    Comment = "",
                    DataGroupDB = 0,
                    Datetime = CommonUtility.GetDateTimeString(dtNow),
                    Folder = folderName,
                    Date = CommonUtility.GetYYYYMMDD(dtNow),
                    Time = CommonUtility.GetHHMMSS(dtNow),
                    Title = "",
                    Type = pdfType.ToString().ToLower(),
                    Uuid = Guid.NewGuid().ToString(),
                    Gps = new List<string>(),
                    GroupPath = "",
                    Model = new List<string>(),
                    Serial = new List<string>(),
                    Instrument = new List<string>(),
                    Tag = new List<string>()
                };

                _common_header_list.Add(ch);

                string storePath = Path.Combine(_data_store, folderName);
                // CreateDirectory does nothing when the folder already exists, and it is called
                // before the folder is used as the copy target.
                Directory.CreateDirectory(storePath);
                GennectOneUtility.SetFullControl2Directory(storePath);
                string outputFilename = Path.Combine(storePath, filename);

                // File.Copy without the overwrite flag throws if the target already exists, and
                // the source file is left in place.
                File.Copy(_file_path, outputFilename);

                result = 1;
            }
            catch (Exception e)
            {
                // Any exception from header creation, the folder creation, the permission call or
                // the copy lands here. It gives -1 and one Error message tagged "PPDF".
                result = -1;
                PMessagePlugin mgs = new PMessagePlugin(EPMessageType.Error, "PPDF", e.Message, null);
                _message_list.Add(mgs);

                return result;
            }

            return result;
        }

        /// <summary>
        /// フォルダからPDF取込む。
        /// </summary>
        /// <param name="_folder_path"></param>
        /// <param name="_data_store"></param>
        /// <param name="_common_opt"></param>
        /// <param name="_common_header_list"></param>
        /// <param name="_message_list"></param>
        /// <returns></returns>
        public int RunImportFolder(string _folder_path, string _data_store, PluginContract.PCommonOpt _common_opt, out List<CommonHeader> _common_header_list, out List<PluginContract.PMessagePlugin> _message_list)
        {
            int result = 0;
            // Returns 0 with both out lists set to null, unlike RunImport, so callers must check
            // for null before using them.
            _common_header_list = null;
            _message_list = null;
            return result;
        }
        /// <summary>
        /// 通信してPDF取込む。
        /// </summary>
        /// <param name="_comm_interface"></param>
        /// <param name="_comm_obj"></param>
        /// <param name="_data_store"></param>
        /// <param name="_common_opt"></param>
        /// <param name="_common_header_list"></param>
        /// <returns></returns>
        public int RunImport(EPluginInterface _comm_interface, object _comm_obj, string _data_store, PluginContract.PCommonOpt _common_opt, out List<CommonHeader> _common_header_list)
        {
            int result = 0;
            // Returns 0 and a null header list without reading any of its arguments.
            _common_header_list = null;
            return result;
        }
    }
}
