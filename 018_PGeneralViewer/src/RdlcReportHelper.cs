using System.IO;
using System.Xml.Linq;
using PGeneralViewer.Properties;

namespace PGeneralViewer
{
	/// <summary>
	/// RDLCレポートヘルパー (rd:LocID の文字列をこの部品の Resources で置き換える)
	/// </summary>
	public static class RdlcReportHelper
	{
		public static Stream TranslateReport(Stream reportStream)
		{
			var document = XDocument.Load(reportStream);
			var strElementValue = XName.Get("Value", "http://schemas.microsoft.com/sqlserver/reporting/2010/01/reportdefinition");
			var strLocIdValue = XName.Get("LocID", "http://schemas.microsoft.com/SQLServer/reporting/reportdesigner");

			foreach (var element in document.Descendants(strElementValue))
			{
				var attribute = element.Attribute(strLocIdValue);
				if (attribute != null)
				{
					var value = Resources.ResourceManager.GetString(attribute.Value);
					element.Value = string.IsNullOrEmpty(value) ? element.Value : value;
				}
			}

			var stream = new MemoryStream();
			document.Save(stream, SaveOptions.OmitDuplicateNamespaces);
			stream.Position = 0;
			return stream;
		}
	}
}
