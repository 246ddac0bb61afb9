/*
 * Rewrites an RDLC report definition in memory: each Value element with a designer LocID attribute
 * gets the resource string for that ID, and the XML is saved to a new stream.
 */
using System.IO;
using System.Xml.Linq;
using PLoggingViewer.Properties;

namespace PLoggingViewer
{
	/// <summary>
	/// RDLCレポートヘルパー
	/// </summary>
	public static class RdlcReportHelper
	{
		/// <summary>
		/// LocIDの文字列を置き換える
		/// </summary>
		/// <param name="reportStream">RDLCストリーム</param>
		public static Stream TranslateReport(Stream reportStream)
		{
			var document = XDocument.Load(reportStream);
			var strResourceReportNs = "http://schemas.microsoft.com/sqlserver/reporting/2010/01/reportdefinition";
			var strElementValue = XName.Get("Value", strResourceReportNs);
			var strLocIdValue = XName.Get("LocID", "http://schemas.microsoft.com/SQLServer/reporting/reportdesigner");

			// LocIDを取得
			foreach (var element in document.Descendants(strElementValue))
			{
				var attribute = element.Attribute(strLocIdValue);
				if (attribute != null)
				{
					// resources.resx からLocIDの値に対応する文字列を取得
					var value = Resources.ResourceManager.GetString(attribute.Value);
					// A missing or empty resource leaves the original text in place.
					element.Value = string.IsNullOrEmpty(value) ? element.Value : value;
				}
			}

			// 言語リソース反映済みのレポートの作成
			var stream = new MemoryStream();
			document.Save(stream, SaveOptions.OmitDuplicateNamespaces);
			// Rewinding lets the caller read the saved report from its start.
			stream.Position = 0;
			return stream;
		}
	}
}
