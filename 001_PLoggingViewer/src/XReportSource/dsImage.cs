namespace PLoggingViewer.XReportSource
{
    public partial class dsImage
    {
        public dsImage()
        {

        }
    }
}
