/*
 * Base class for the real-time logging commands. It keeps the controller given at construction,
 * and it has a Parent view property that the constructor does not set.
 */
using PLoggingViewer.XController;
using PLoggingViewer.XViews;

namespace PLoggingViewer
{
    internal class CommandRTLoggingCommon
    {
        public RealTimeLoggingMainController RTLoggingMainController { get; set; }
        public CommandRTLoggingCommon(RealTimeLoggingMainController realTimeLoggingMainController)
        {
            RTLoggingMainController = realTimeLoggingMainController;
        }
        public RealTimeLoggingMain Parent { get; set; }
    }
}
