/*
 * Writes one piece of PDF content to disk by copying the file at its Path to a target path. Save
 * returns false with err_message untouched when the content is not a PdfContent. When the copy
 * throws, it returns false with the exception text in err_message, so callers get a result instead
 * of an exception.
 */
using BRILAVEL.GENNECT.One.Common.Model;
using PluginContract;
using System.IO;
using System;

namespace PPDF
{
	public class PdfContentExporter
	{
		#region "Public"
		public bool Save(string target_file_path, StandardContent contents, CommonHeader common_header, ref string err_message)
		{
			bool bRet = false;

			try
			{
                PdfContent pdf_contents;

                if (!GetObject(contents, out pdf_contents))
                {
                    return bRet;
                }

				if (!SaveContent(pdf_contents, target_file_path))
				{
					return bRet;
				}
			}
			catch (Exception ex)
			{
				//* Exceptions are thrown inside, but GENNECT does not catch them. *//

				//* Save exception message in arguments. *//
				err_message = ex.Message;
				return bRet;
			}

			bRet = true;

			return bRet;
		}
		#endregion
		#region "Private"
		private bool GetObject(StandardContent contents, out PdfContent pdf_content)
		{
			bool bRet = false;

			pdf_content = contents as PdfContent;

			if (pdf_content == null)
			{
				return bRet;
			}

			bRet = true;

			return bRet;
		}

		private bool SaveContent(PdfContent pdf_content, string target_file_path)
		{
			bool bRet = false;
			
			// File.Copy without the overwrite flag throws when the target already exists; Save
			// turns that into false plus the exception message.
			File.Copy(pdf_content.Path, target_file_path);

			bRet = true;
			return bRet;
		}

		#endregion
	}
}
