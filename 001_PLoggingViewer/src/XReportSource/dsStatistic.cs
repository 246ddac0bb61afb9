namespace PLoggingViewer.XReportSource
{
    public partial class dsStatistic
    {
        public dsStatistic()
        {
        }
    }
}
