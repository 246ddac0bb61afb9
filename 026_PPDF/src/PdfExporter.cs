/*
 * Exports PDF data described by common headers, either one header to a given file path or a list
 * of headers into a folder. Both forms run the same three stages: resolve a header to its data
 * folder and a timestamp string, load the first file in that folder as a PdfContent through
 * PPdfHelper, and copy it out with PdfContentExporter. The list form keeps parallel lists of
 * headers, folder paths, timestamps and contents that must stay index-aligned across the stages.
 * It skips failing entries with a warning and succeeds when at least one file was written. The
 * single form stops at the first failure with one message.
 */
using BRILAVEL.GENNECT.One.Common.Utilities;
using BRILAVEL.GENNECT.One.Common.Utilities.Serializer;
using BRILAVEL.GENNECT.One.Common.Model;
using PluginContract;
using PluginContract.Helper;
using PPDF.Helper;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;

namespace PPDF
{
	public class PdfExporter
	{
		#region Public Method

		/// <summary>
		/// Returns false with _message still null when the target path is empty or the header is
		/// null. Past that point, every failing stage sets _message before returning false.
		/// </summary>
		public bool Export(string target_file_path, CommonHeader common_header, out PMessagePlugin _message, string plugin_type)
		{
			bool bRet = false;
			_message = null;

			//Validation
			if (string.IsNullOrEmpty(target_file_path)) return bRet;
			if (common_header == null) return bRet;

			CommonHeader cheader = null;
			string contents_path = "";
			StandardContent contents = null;
			object info_object = null;

			if (!GetContentsPath(common_header, out _message, out cheader, out contents_path, out info_object))
			{
				return bRet;
			}

			if (!GetContentsObject(contents_path, cheader, info_object, out _message, out contents))
			{
				return bRet;
			}

			if (!SaveContents(contents, cheader, info_object, plugin_type, target_file_path, out _message))
			{
				return bRet;
			}

			bRet = true;

			return bRet;
		}

		/// <summary>
		/// Fails without adding a message when the folder is missing or the list is null or empty.
		/// _list_message must be non-null because every stage adds warnings to it, and it is never
		/// cleared.
		/// </summary>
		public bool Export(string target_folder_path, List<CommonHeader> list_common_header, ref List<PMessagePlugin> _list_message, string plugin_type)
		{
			bool bRet = false;
			List<CommonHeader> list_cheader = new List<CommonHeader>();

			//Validation
			if (!Directory.Exists(target_folder_path)) return bRet;
			if (list_common_header == null) return bRet;
			if (list_common_header.Count == 0) return bRet;

			List<string> list_contents_path = null;
			List<StandardContent> list_contents = null;
			List<object> list_info_object = null;

			if (!GetListContentsPath(list_common_header, ref _list_message, out list_cheader, out list_contents_path, out list_info_object))
			{
				return bRet;
			}

			if (!GetListContentsObject(list_contents_path, list_cheader, list_info_object, ref _list_message, out list_contents))
			{
				return bRet;
			}

			if (!SaveListContents(list_contents, list_cheader, list_info_object, plugin_type, target_folder_path, ref _list_message))
			{
				return bRet;
			}

			bRet = true;

			return bRet;
		}
		#endregion
		#region Private Method
		/// <summary>
		/// Keeps only headers whose Type ends in "pdf", whose Folder and Type are set, and whose
		/// data path resolves to an existing directory; each rejected header adds one warning and
		/// is skipped. For every kept header, the same index in the three output lists holds the
		/// header, its data folder and its timestamp string.
		/// </summary>
		private bool GetListContentsPath(List<CommonHeader> list_common_header_in, ref List<PMessagePlugin> _list_message, out List<CommonHeader> list_common_header_out, out List<string> list_contents_path_out, out List<object> list_info_object_out)
		{
			bool bRet = false;

			list_common_header_out = new List<CommonHeader>();
			list_contents_path_out = new List<string>();
			list_info_object_out = new List<object>();

			foreach (var cheader in list_common_header_in)
			{
				if (!CheckContentType(cheader))
				{
					_list_message.Add(new PMessagePlugin(EPMessageType.WARNING, Properties.Resources.Txt_Plugin_Name, Properties.Resources.Msg_Error_DataFileNotCreated, null));
					continue;
				}

				string data_folder = cheader.Folder;
				string data_type = cheader.Type;

				if (string.IsNullOrEmpty(data_folder))
				{
					_list_message.Add(new PMessagePlugin(EPMessageType.WARNING, Properties.Resources.Txt_Plugin_Name, Properties.Resources.Msg_Error_DataFileNotCreated, null));
					continue;

				}
				else if (string.IsNullOrEmpty(data_type))
				{
					_list_message.Add(new PMessagePlugin(EPMessageType.WARNING, Properties.Resources.Txt_Plugin_Name, Properties.Resources.Msg_Error_DataFileNotCreated, null));
					continue;
				}

				string data_file_path;
				List<string> list_data_file_path = new List<string>();

				// GetDataGroup maps the header's Type to a data group, and GetDataFileList yields
				// a data path for that group inside the header's folder. That path must be an
				// existing directory because the next stage lists the files in it.
				if (!CommonHeaderUtility.GetDataFileList(CommonHeaderUtility.GetDataGroup(data_type), data_folder, out  data_file_path, out list_data_file_path))
				{
					_list_message.Add(new PMessagePlugin(EPMessageType.WARNING, Properties.Resources.Txt_Plugin_Name, Properties.Resources.Msg_Error_DataFileNotCreated, null));
					continue;
				}
				if (!Directory.Exists(data_file_path))
				{
					_list_message.Add(new PMessagePlugin(EPMessageType.WARNING, Properties.Resources.Txt_Plugin_Name, Properties.Resources.Msg_Error_DataFileNotCreated, null));
					continue;
				}

				DateTime now = DateTime.Now;
				DateTime datetime;
				string info_object = cheader.Datetime;

				// A Datetime that TryParse accepts is reformatted with GetSimpleDateTimeString,
				// and an unparsable or null one falls back to the current time. TryParse uses the
				// current culture, so the same text can read differently on machines with
				// different settings.
				if (!DateTime.TryParse(info_object, out datetime))
				{
					info_object = CommonUtility.GetSimpleDateTimeString(now);
				}
				else
				{
					info_object = CommonUtility.GetSimpleDateTimeString(datetime);
				}
				list_contents_path_out.Add(data_file_path);
				list_common_header_out.Add(cheader);
				list_info_object_out.Add(info_object);
			}

			// When every header was rejected, one more warning is added on top of the per-header
			// ones and the export stops.
			if (list_contents_path_out.Count == 0) {
				_list_message.Add(new PMessagePlugin(EPMessageType.WARNING, Properties.Resources.Txt_Plugin_Name, Properties.Resources.Msg_Error_DataFileNotCreated, null));
				return bRet;
			};

			bRet = true;

			return bRet;
		}

		/// <summary>
		/// Single-header counterpart of GetListContentsPath without the "pdf" type check. Every
		/// failure reports the invalid-header-format message rather than the data-file-not-created
		/// one, and on success the input header is passed through as the output header.
		/// </summary>
		private bool GetContentsPath(CommonHeader common_header_in, out PMessagePlugin _message, out CommonHeader common_header_out, out string contents_path_out, out object info_object_out)
		{
			bool bRet = false;
			// On failure the header output is a new empty CommonHeader, not null.
			common_header_out = new CommonHeader();
			contents_path_out = "";
			info_object_out = null;
			_message = null;

			//Validation
			if (common_header_in == null)
			{
				_message = new PMessagePlugin();
				_message.Set(EPMessageType.WARNING, Properties.Resources.Txt_Plugin_Name, PPDF.Properties.Resources.Msg_Error_Import_InvalidHeaderFormat , null);
				return bRet;
			}

			string data_folder = common_header_in.Folder;
			string data_type = common_header_in.Type;

			if (string.IsNullOrEmpty(data_folder))
			{
				_message = new PMessagePlugin();
				_message.Set(EPMessageType.WARNING, Properties.Resources.Txt_Plugin_Name, PPDF.Properties.Resources.Msg_Error_Import_InvalidHeaderFormat , null);
				return bRet;
			}

			if (string.IsNullOrEmpty(data_type))
			{
				_message = new PMessagePlugin();
				_message.Set(EPMessageType.WARNING, Properties.Resources.Txt_Plugin_Name, PPDF.Properties.Resources.Msg_Error_Import_InvalidHeaderFormat, null);
				return bRet;
			}

			string data_file_path;
			List<string> list_data_file_path = new List<string>();

			if (!CommonHeaderUtility.GetDataFileList(CommonHeaderUtility.GetDataGroup(data_type), data_folder, out  data_file_path, out list_data_file_path))
			{
				_message = new PMessagePlugin();
				_message.Set(EPMessageType.WARNING, Properties.Resources.Txt_Plugin_Name, PPDF.Properties.Resources.Msg_Error_Import_InvalidHeaderFormat, null);
				return bRet;
			}
			if (!Directory.Exists(data_file_path))
			{
				_message = new PMessagePlugin();
				_message.Set(EPMessageType.WARNING, Properties.Resources.Txt_Plugin_Name, PPDF.Properties.Resources.Msg_Error_Import_InvalidHeaderFormat, null);
				return bRet;
			}

			DateTime now = DateTime.Now;
			DateTime datetime;
			string info_object = common_header_in.Datetime;

			if (!DateTime.TryParse(info_object, out datetime))
			{
				info_object = CommonUtility.GetSimpleDateTimeString(now);
			}
			else
			{
				info_object = CommonUtility.GetSimpleDateTimeString(datetime);
			}

			common_header_out = common_header_in;
			contents_path_out = data_file_path;
			info_object_out = info_object;

			bRet = true;

			return bRet;
		}

		/// <summary>
		/// Loads the first file of each folder as a PdfContent, in order. idx is the position of
		/// the current entry in the header and timestamp lists, which shrink in place as entries
		/// fail: a failure removes both entries at idx without advancing it, and a success appends
		/// to list_contents and advances it. Example: with three folders where the second is empty,
		/// the first succeeds (idx 0 to 1), the second removes index 1 (idx stays 1), and the third
		/// succeeds at what is now index 1, leaving two contents aligned with two headers.
		/// </summary>
		private bool GetListContentsObject(List<string> list_contents_folder_path, List<CommonHeader> list_common_header, List<object> list_info_object, ref List<PMessagePlugin> _list_message, out List<StandardContent> list_contents)
		{
			list_contents = new List<StandardContent>();
			int idx = 0;

			bool bRet = false;

			//Validation
			if (list_contents_folder_path == null)
			{
				_list_message.Add(new PMessagePlugin(EPMessageType.WARNING, Properties.Resources.Txt_Plugin_Name, Properties.Resources.Msg_Error_DataFileNotCreated, null));
				return bRet;

			}
			
			foreach ( var contents_folder_path in list_contents_folder_path){

				if(!Directory.Exists(contents_folder_path))
				{
					_list_message.Add(new PMessagePlugin(EPMessageType.WARNING, Properties.Resources.Txt_Plugin_Name, Properties.Resources.Msg_Error_DataFileNotCreated, null));
					list_common_header.RemoveAt(idx);
					list_info_object.RemoveAt(idx);
					continue;
				}

				// Directory.GetFiles returns files in no guaranteed order, so when a folder holds
				// several files, which one becomes file_list[0] is not fixed.
				var file_list = Directory.GetFiles(contents_folder_path).ToList<string>();

				if (file_list == null)
				{
					_list_message.Add(new PMessagePlugin(EPMessageType.WARNING, Properties.Resources.Txt_Plugin_Name, Properties.Resources.Msg_Error_DataFileNotCreated, null));
					list_common_header.RemoveAt(idx);
					list_info_object.RemoveAt(idx);
					continue;
				}

				if (file_list.Count == 0)
				{
					_list_message.Add(new PMessagePlugin(EPMessageType.WARNING, Properties.Resources.Txt_Plugin_Name, Properties.Resources.Msg_Error_DataFileNotCreated, null));
					list_common_header.RemoveAt(idx);
					list_info_object.RemoveAt(idx);
					continue;
				}

				PdfContent pdf_content = null;
				string err_msg = "";
				
				if (!PPdfHelper.GetPdfContent(file_list[0], ref err_msg , out pdf_content, true))
				{
					// A non-empty error text from PPdfHelper becomes the warning; otherwise the
					// generic data-file-not-created text is used.
					PMessagePlugin msg = string.IsNullOrEmpty(err_msg) ? new PMessagePlugin(EPMessageType.WARNING, Properties.Resources.Txt_Plugin_Name, Properties.Resources.Msg_Error_DataFileNotCreated, null) : new PMessagePlugin(EPMessageType.WARNING, Properties.Resources.Txt_Plugin_Name, err_msg, null);
					_list_message.Add(msg);
					list_common_header.RemoveAt(idx);
					list_info_object.RemoveAt(idx);
					continue;
				}

				list_contents.Add(pdf_content);		//only 1file
				idx++;
			}

			// Fails without an extra message, because every skipped entry has already added its
			// own warning.
			if (list_contents.Count == 0)
			{
				return bRet;
			}

			bRet = true;

			return bRet;
		}

		/// <summary>
		/// Single-folder form of GetListContentsObject. Only the first file in the folder is
		/// loaded, and a helper error text, when present, replaces the generic message.
		/// </summary>
		private bool GetContentsObject( string contents_folder_path ,CommonHeader common_header, object info_object, out PMessagePlugin _message, out StandardContent contents)
		{
			bool bRet = false;
			contents = null;
			_message = null;

			//Validation
			if (string.IsNullOrEmpty(contents_folder_path))
			{
				_message = new PMessagePlugin();
				_message.Set(EPMessageType.WARNING, Properties.Resources.Txt_Plugin_Name, PPDF.Properties.Resources.Msg_Error_Import_InvalidHeaderFormat, null);
				return bRet;
			}

			if (!Directory.Exists(contents_folder_path))
			{
				_message = new PMessagePlugin();
				_message.Set(EPMessageType.WARNING, Properties.Resources.Txt_Plugin_Name, PPDF.Properties.Resources.Msg_Error_Import_InvalidHeaderFormat, null);
				return bRet;
			}

			var file_list = Directory.GetFiles(contents_folder_path).ToList<string>();

			if (file_list == null)
			{
				_message = new PMessagePlugin();
				_message.Set(EPMessageType.WARNING, Properties.Resources.Txt_Plugin_Name, PPDF.Properties.Resources.Msg_Error_Import_InvalidHeaderFormat, null);
				return bRet;
			}

			if (file_list.Count == 0)
			{
				_message = new PMessagePlugin();
				_message.Set(EPMessageType.WARNING, Properties.Resources.Txt_Plugin_Name, PPDF.Properties.Resources.Msg_Error_Import_InvalidHeaderFormat, null);
				return bRet;
			}

			PdfContent pdf_content = null;
			string err_msg = "";

			if (!PPdfHelper.GetPdfContent(file_list[0], ref err_msg, out pdf_content, true))
			{
				_message= new PMessagePlugin();
				err_msg = string.IsNullOrEmpty(err_msg) ? PPDF.Properties.Resources.Msg_Error_DataFileNotCreated : err_msg;
				_message.Set(EPMessageType.WARNING, Properties.Resources.Txt_Plugin_Name, err_msg , null);
				return bRet;
			}

			contents = pdf_content;

			bRet = true;

			return bRet;
		}

		/// <summary>
		/// Before any file is written, requires the content, header and timestamp lists to be
		/// non-empty and equal in length and the target folder to exist; each violated rule adds
		/// one warning and fails.
		/// </summary>
		private bool SaveListContents(List<StandardContent> list_contents, List<CommonHeader> list_common_header, List<object> list_info_object, string plugin_type, string target_folder_path, ref List<PMessagePlugin> _list_message)
		{
			bool bRet = false;

			//Validation
			if (list_contents == null)
			{
				_list_message.Add(new PMessagePlugin(EPMessageType.WARNING, Properties.Resources.Txt_Plugin_Name, Properties.Resources.Msg_Error_DataFileNotCreated, null));
				return bRet;

			}

			if (list_common_header == null)
			{
				_list_message.Add(new PMessagePlugin(EPMessageType.WARNING, Properties.Resources.Txt_Plugin_Name, Properties.Resources.Msg_Error_DataFileNotCreated, null));
				return bRet;

			}

			int cnt = list_contents.Count ;
			if (cnt == 0)
			{
				_list_message.Add(new PMessagePlugin(EPMessageType.WARNING, Properties.Resources.Txt_Plugin_Name, Properties.Resources.Msg_Error_DataFileNotCreated, null));
				return bRet;

			}
			if (list_common_header.Count ==0 )
			{
				_list_message.Add(new PMessagePlugin(EPMessageType.WARNING, Properties.Resources.Txt_Plugin_Name, Properties.Resources.Msg_Error_DataFileNotCreated, null));
				return bRet;

			}

			if (list_info_object.Count == 0)
			{
				_list_message.Add(new PMessagePlugin(EPMessageType.WARNING, Properties.Resources.Txt_Plugin_Name, Properties.Resources.Msg_Error_DataFileNotCreated, null));
				return bRet;

			}

			if (list_common_header.Count != cnt)
			{
				_list_message.Add(new PMessagePlugin(EPMessageType.WARNING, Properties.Resources.Txt_Plugin_Name, Properties.Resources.Msg_Error_DataFileNotCreated, null));
				return bRet;
			}

			if (list_info_object.Count != cnt)
			{
				_list_message.Add(new PMessagePlugin(EPMessageType.WARNING, Properties.Resources.Txt_Plugin_Name, Properties.Resources.Msg_Error_DataFileNotCreated, null));
				return bRet;
			}

			if (string.IsNullOrEmpty(target_folder_path))
			{
				_list_message.Add(new PMessagePlugin(EPMessageType.WARNING, Properties.Resources.Txt_Plugin_Name, Properties.Resources.Msg_Error_DataFileNotCreated, null));
				return bRet;
			}

			if (!Directory.Exists(target_folder_path))
			{
				_list_message.Add(new PMessagePlugin(EPMessageType.WARNING, Properties.Resources.Txt_Plugin_Name, Properties.Resources.Msg_Error_DataFileNotCreated, null));
				return bRet;
			}

			// cnt_ok counts the files written and also numbers them, so names take the form
			// timestamp_type_n.pdf, with n rising only on successful saves. Example: three entries
			// with timestamp T and plugin_type X, where the second fails, give T_X_0.pdf and
			// T_X_1.pdf. Entries that share a timestamp therefore still get distinct names.
			int cnt_ok = 0;
			for (int i = 0; i < cnt; i++)
			{
				
				PdfContent contents = list_contents[i] as PdfContent;

				if (contents == null)
				{
					_list_message.Add(new PMessagePlugin(EPMessageType.WARNING, Properties.Resources.Txt_Plugin_Name, Properties.Resources.Msg_Error_DataFileNotCreated, null));
					continue;
				}

				CommonHeader common_header = list_common_header[i];

				// A timestamp that is not a string or is empty falls back to the current time at
				// the moment of saving.
				string info_object = list_info_object[i] as string;

				if (string.IsNullOrEmpty(info_object))
				{
					info_object = CommonUtility.GetSimpleDateTimeString(DateTime.Now);
				}

				string file_name = info_object + "_" + plugin_type + "_" + cnt_ok + ".pdf";
				string target_file_path = Path.Combine(target_folder_path, file_name);

				PdfContentExporter exporter = new PdfContentExporter();
				string err_message = "";

				if (!exporter.Save(target_file_path, contents, common_header, ref err_message))
				{
					// A failed copy, for example onto a name already in the folder, adds one
					// warning and moves on to the next entry.
					PMessagePlugin msg = string.IsNullOrEmpty(err_message) ? new PMessagePlugin(EPMessageType.WARNING, Properties.Resources.Txt_Plugin_Name, Properties.Resources.Msg_Error_DataFileNotCreated, null) : new PMessagePlugin(EPMessageType.WARNING, Properties.Resources.Txt_Plugin_Name, err_message , null);

					_list_message.Add(msg);
					continue;
				}

				cnt_ok = cnt_ok + 1;
			}

			// Succeeds when at least one file was written, even if others failed.
			if (cnt_ok == 0)
			{
				return bRet;
			}

			bRet = true;

			return bRet;
		}

		/// <summary>
		/// Writes to target_file_path exactly as given, without building a timestamp name. _message
		/// is created up front, so on success the caller receives an empty PMessagePlugin rather
		/// than null.
		/// </summary>
		private bool SaveContents(StandardContent contents, CommonHeader common_header, object info_object, string plugin_type, string target_file_path, out PMessagePlugin _message)
		{
			bool bRet = false;
			_message = new PMessagePlugin();
			//Validation
			if (contents == null)
			{
				_message = new PMessagePlugin();
				_message.Set(EPMessageType.WARNING, Properties.Resources.Txt_Plugin_Name, PPDF.Properties.Resources.Msg_Error_Import_InvalidHeaderFormat, null);
				return bRet;
			}

			if (common_header == null)
			{
				_message = new PMessagePlugin();
				_message.Set(EPMessageType.WARNING, Properties.Resources.Txt_Plugin_Name, PPDF.Properties.Resources.Msg_Error_Import_InvalidHeaderFormat, null);
				return bRet;
			}

			if (string.IsNullOrEmpty(target_file_path))
			{
				_message = new PMessagePlugin();
				_message.Set(EPMessageType.WARNING, Properties.Resources.Txt_Plugin_Name, PPDF.Properties.Resources.Msg_Error_Import_InvalidHeaderFormat, null);
				return bRet;
			}

			PdfContentExporter exporter = new PdfContentExporter();
			string err_message = "";

			if (!exporter.Save(target_file_path, contents, common_header, ref err_message))
			{
				_message = new PMessagePlugin();
				err_message = string.IsNullOrEmpty(err_message) ? PPDF.Properties.Resources.Msg_Error_DataFileNotCreated  : err_message;
				_message.Set(EPMessageType.WARNING, Properties.Resources.Txt_Plugin_Name, err_message, null);
				return bRet;
			}

			bRet = true;

			return bRet;
		}
		/// <summary>
		/// Accepts a header whose Type ends with "pdf". EndsWith(string) is case-sensitive, so
		/// "PDF" is rejected, while any longer type ending in lowercase "pdf" passes.
		/// </summary>
		private bool CheckContentType(CommonHeader common_header)
		{
			bool bRet = false;

			//validation
			if (common_header == null)
			{
				return bRet;
			}

			string data_type = common_header.Type;
			
			if (string.IsNullOrEmpty(data_type))
			{
				return bRet;
			}

			if (!data_type.EndsWith("pdf"))
			{
				return bRet;
			}

			bRet = true;

			return bRet;
		}
		#endregion
	}
}
