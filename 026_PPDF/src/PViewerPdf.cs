/*
 * Shows pdf data as a MEF-exported IPViewer. RunViewer reads a UTF-8 JSON array of common headers
 * from the given file and, in array order, asks CommonHeaderUtility for the binary data files in
 * each header's folder. It opens the first of those files with the application Windows associates
 * with it. After the loop it removes the folder that CommonUtility derives from the header file
 * path. Any exception skips the remaining headers and that cleanup, and its text is shown in an
 * error message box instead.
 */
using System;
using System.ComponentModel.Composition;
using System.IO;
using System.Diagnostics;
using PluginContract;
using PluginContract.Helper;
using System.Collections.Generic;
using System.Text;
using BRILAVEL.GENNECT.One.Common.Utilities;
using BRILAVEL.GENNECT.One.Common.Utilities.Serializer;
using BRILAVEL.GENNECT.One.Common.Model;

namespace PPDF
{
	[InheritedExport(typeof(IPViewer))]
	[ExportMetadata("Type", "viewer")]
	[ExportMetadata("Name", "pdf")]
	[ExportMetadata("ExecutableType", EExecutableType.FREE)]
	[ExportMetadata("Executable", "")]
	[ExportMetadata("InstallName", "")]
	[ExportMetadata("MinExecutableVersion", "1.0.1.0", IsMultiple = true)]
	[ExportMetadata("MinExecutableVersionGENNECT", "1.0.1.0", IsMultiple = true)]
	[ExportMetadata("ExecutableID", "")]
	[ExportMetadata("Support", "pdf", IsMultiple = true)]
	public class PViewerPdf : IPViewer
	{
		public void RunViewer(string _file_common_header, string _data_store, string _exe_path, PCommonOpt _common_opt)
		{
			try
			{
				// load file common header
				string file_contents = "";
				List<CommonHeader> list_common_header;

				using (var sr = new StreamReader(_file_common_header, Encoding.UTF8))
				{
					file_contents = sr.ReadToEnd();
				}
				list_common_header = JsonSerializer.Deserialize<List<CommonHeader>>(file_contents, null);

				foreach (var common_header in list_common_header)
				{
                    string byte_physical_path = "";
                    List<string> list_byte_physical_path;
                    if (CommonHeaderUtility.GetDataFileList(EDataGroupDB.BINARY,common_header.Folder, out byte_physical_path, out list_byte_physical_path))
                    {
                        // Only the first file in the list is opened, and the path that
                        // GetDataFileList wrote to byte_physical_path is replaced by it.
                        byte_physical_path = list_byte_physical_path[0];
                        System.Diagnostics.Process.Start(byte_physical_path);
                    }
				}

				string _folder_path = CommonUtility.GetFolderPath(_file_common_header);
				CommonUtility.DeleteFilesDirsNoExcepiton(_folder_path);
			}
			catch (Exception ex)
			{
				MessageHelper.ShowMsgError(ex.Message);
			}


		}

		private bool mValid = true;
		public bool Valid
		{
			get { return mValid; }
			set { mValid = value; }
		}
	}
}
