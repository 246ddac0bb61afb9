namespace PLoggingViewer.XReportSource
{
    public partial class dsResult
    {
        public dsResult()
        {
        }
    }
}
