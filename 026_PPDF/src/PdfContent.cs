/*
 * Export content for a PDF: a StandardContent that carries the source file's Path.
 */
using PluginContract;
using System.Runtime.Serialization;

namespace PPDF
{
	[DataContract]
	public class PdfContent : StandardContent
	{
		public string Path { get; set; }
	}
}
