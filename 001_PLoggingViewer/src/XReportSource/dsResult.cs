/*
 * Empty class in the report source namespace, with only a parameterless constructor.
 */
namespace PLoggingViewer.XReportSource
{
    public class dsResult
    {
        public dsResult()
        {
        }
    }
}
