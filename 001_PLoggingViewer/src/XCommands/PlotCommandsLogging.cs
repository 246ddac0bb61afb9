/*
 * Gathers the OxyPlot commands the logging graph binds, reusing PlotCommands' zoom, pan, reset and
 * tracking commands unchanged, and adds two commands that show the whole range. Both new commands
 * ignore the view and event arguments and hand control to PlotControllerLogging.OnShowAll.
 */
using OxyPlot;
using PLoggingViewer.XController;

namespace PLoggingViewer.XCommands
{
    /// <summary>
    /// ロギンググラフの操作コマンド: OxyPlot の標準コマンドと、全体表示 (Initialize) をコントローラーに知らせるコマンド
    /// </summary>
    public static class PlotCommandsLogging
    {
        /// <summary>
        /// The same command object as PlotCommands.PointsOnlyTrack, exposed under this name.
        /// </summary>
        public static readonly IViewCommand<OxyMouseDownEventArgs> PointsOnlyTrack_OnlyMouseDown = PlotCommands.PointsOnlyTrack;
        public static readonly IViewCommand<OxyMouseDownEventArgs> ZoomRectangle = PlotCommands.ZoomRectangle;
        public static readonly IViewCommand<OxyMouseDownEventArgs> PanAt = PlotCommands.PanAt;
        public static readonly IViewCommand<OxyMouseDownEventArgs> ResetAt = PlotCommands.ResetAt;
        public static readonly IViewCommand<OxyKeyEventArgs> Reset = PlotCommands.Reset;
        public static readonly IViewCommand<OxyMouseDownEventArgs> ZoomInAt = PlotCommands.ZoomInAt;
        public static readonly IViewCommand<OxyMouseDownEventArgs> ZoomOutAt = PlotCommands.ZoomOutAt;
        public static readonly IViewCommand<OxyMouseWheelEventArgs> ZoomWheel = PlotCommands.ZoomWheel;
        public static readonly IViewCommand<OxyMouseWheelEventArgs> ZoomWheelFine = PlotCommands.ZoomWheelFine;
        public static readonly IViewCommand<OxyKeyEventArgs> ZoomIn = PlotCommands.ZoomIn;
        public static readonly IViewCommand<OxyKeyEventArgs> ZoomOut = PlotCommands.ZoomOut;
        public static readonly IViewCommand<OxyKeyEventArgs> ZoomInFine = PlotCommands.ZoomInFine;
        public static readonly IViewCommand<OxyKeyEventArgs> ZoomOutFine = PlotCommands.ZoomOutFine;

        /// <summary>全体表示 (キー)</summary>
        public static readonly IViewCommand<OxyKeyEventArgs> Initialize =
            new DelegatePlotCommand<OxyKeyEventArgs>((view, controller, args) => ShowAll(controller));

        /// <summary>全体表示 (ダブルクリック)</summary>
        public static readonly IViewCommand<OxyMouseDownEventArgs> InitializeAt =
            new DelegatePlotCommand<OxyMouseDownEventArgs>((view, controller, args) => ShowAll(controller));

        /// <summary>
        /// Acts only when the plot's controller is a PlotControllerLogging; with any other
        /// controller both show-all commands do nothing.
        /// </summary>
        private static void ShowAll(IController controller)
        {
            PlotControllerLogging logging = controller as PlotControllerLogging;
            // OnShowAll gets null, so it receives no event arguments from the key press or double
            // click.
            if (logging != null) logging.OnShowAll(null);
        }
    }
}
