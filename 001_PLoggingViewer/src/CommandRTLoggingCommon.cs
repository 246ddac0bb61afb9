using PLoggingViewer.XController;
using PLoggingViewer.XViews;

namespace PLoggingViewer
{
    internal class CommandRTLoggingCommon
    {
        public RealTimeLoggingMainController RTLoggingMainController { get; set; }
        public CommandRTLoggingCommon(RealTimeLoggingMainController realTimeLoggingmainController)
        {
            RTLoggingMainController = realTimeLoggingmainController;
        }
        public RealTimeLoggingMain Parent { get; set; }
    }
}
