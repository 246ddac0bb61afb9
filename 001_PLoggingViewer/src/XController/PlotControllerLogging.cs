/*
 * Sets up the mouse and keyboard bindings for a logging plot on top of OxyPlot's ControllerBase.
 * Two flags choose what a plain left-button press does, while the zoom, pan, reset and initialize
 * gestures bound after that choice are the same in every mode. Both constructors only store the
 * flags and hand off to InitializePlotControllerLogging, which does all of the binding.
 * AddMouseDownManipulator lets a command start a drag manipulator directly, and OnShowAll raises
 * the ShowAll event for whoever subscribes.
 */
using System.Linq;
using System.Windows.Forms;
using OxyPlot;

namespace PLoggingViewer.XController
{
    /// <summary>
    /// OxyPlotのカスタマイズをするためのクラスです。
    /// 機能を追加する場合は、参考にして追加してください。
    /// 利用されているクラスが、CmdManipulator系の内部クラスなので全く新規には作成
    /// できません。
    /// </summary>
    public class PlotControllerLogging : ControllerBase, IPlotController
    {
        /// <summary>
        /// Reports the mode last passed to InitializePlotControllerLogging. Setting it later
        /// changes no binding, because bindings are made only in that method.
        /// </summary>
        public bool IsPanning { get { return isPanning; } set { isPanning = value; } }
        /// <summary>
        /// The initial true is overwritten by every constructor, since each one calls
        /// InitializePlotControllerLogging.
        /// </summary>
        private bool isPanning = true;

        /// <summary>
        /// Like IsPanning, changing this after construction does not rebind the left button.
        /// </summary>
        public bool IsCursor { get { return isCursor; } set { isCursor = value; } }
        private bool isCursor = true;

        /// <summary>
        /// With both flags left at false, a left drag is bound to rectangle zoom.
        /// </summary>
        public PlotControllerLogging(bool m_isPanning = false,bool m_isCursorVisible = false)
        {
            InitializePlotControllerLogging(m_isPanning, m_isCursorVisible);
        }

        public PlotControllerLogging(bool isPanning = false)
        {
            InitializePlotControllerLogging(isPanning);
        }

        /// <summary>
        /// Cursor mode wins over panning. (cursor true, panning anything) binds point tracking,
        /// (false, false) binds rectangle zoom, and (panning true, cursor false) binds panning.
        /// Calling this again stores the new flags and binds again.
        /// </summary>
        public void InitializePlotControllerLogging(bool _isPanning = false,bool _isCursor = false)
        {
            isPanning = _isPanning;
            isCursor = _isCursor;

            // カーソルモードの時には絶対に、こちらを設定
            if (isCursor == true)
            {
                this.BindMouseDown(OxyMouseButton.Left, PLoggingViewer.XCommands.PlotCommandsLogging.PointsOnlyTrack_OnlyMouseDown);
            } else
            {
                if (isPanning == false)
                {
                    this.BindMouseDown(OxyMouseButton.Left, PLoggingViewer.XCommands.PlotCommandsLogging.ZoomRectangle);
                }
                else
                {
                    this.BindMouseDown(OxyMouseButton.Left, PLoggingViewer.XCommands.PlotCommandsLogging.PanAt);
                }
            }
            // こちらは通常モードでも、設定されているので同じ設定。
            this.BindMouseDown(OxyMouseButton.Right, PLoggingViewer.XCommands.PlotCommandsLogging.PanAt);

            // Left presses are told apart by modifier and click count. So this Ctrl+double-click,
            // the plain double-click below and the single-click mode binding above are three
            // separate gestures.
            this.BindMouseDown(OxyMouseButton.Left, OxyModifierKeys.Control, 2, PLoggingViewer.XCommands.PlotCommandsLogging.ResetAt);

            this.BindKeyDown(OxyKey.A, PLoggingViewer.XCommands.PlotCommandsLogging.Reset);
            this.BindKeyDown(OxyKey.Escape, PLoggingViewer.XCommands.PlotCommandsLogging.Initialize);
            this.BindMouseDown(OxyMouseButton.Left, OxyModifierKeys.None, 2, PLoggingViewer.XCommands.PlotCommandsLogging.InitializeAt);

            // The two side buttons zoom in and out around the pointer, one step per press.
            this.BindMouseDown(OxyMouseButton.XButton1, PLoggingViewer.XCommands.PlotCommandsLogging.ZoomInAt);
            this.BindMouseDown(OxyMouseButton.XButton2, PLoggingViewer.XCommands.PlotCommandsLogging.ZoomOutAt);
            this.BindMouseWheel(PLoggingViewer.XCommands.PlotCommandsLogging.ZoomWheel);
            // Ctrl+wheel, like the Ctrl key bindings below, is a different gesture from its plain
            // form and selects the ...Fine command instead.
            this.BindMouseWheel(OxyModifierKeys.Control, PLoggingViewer.XCommands.PlotCommandsLogging.ZoomWheelFine);
            this.BindKeyDown(OxyKey.Add, PLoggingViewer.XCommands.PlotCommandsLogging.ZoomIn);
            this.BindKeyDown(OxyKey.Subtract, PLoggingViewer.XCommands.PlotCommandsLogging.ZoomOut);
            // PageUp and PageDown repeat the Add and Subtract key bindings, so either key pair
            // zooms.
            this.BindKeyDown(OxyKey.PageUp, PLoggingViewer.XCommands.PlotCommandsLogging.ZoomIn);
            this.BindKeyDown(OxyKey.PageDown, PLoggingViewer.XCommands.PlotCommandsLogging.ZoomOut);
            this.BindKeyDown(OxyKey.Add, OxyModifierKeys.Control, PLoggingViewer.XCommands.PlotCommandsLogging.ZoomInFine);
            this.BindKeyDown(OxyKey.Subtract, OxyModifierKeys.Control, PLoggingViewer.XCommands.PlotCommandsLogging.ZoomOutFine);
            this.BindKeyDown(OxyKey.PageUp, OxyModifierKeys.Control, PLoggingViewer.XCommands.PlotCommandsLogging.ZoomInFine);
            this.BindKeyDown(OxyKey.PageDown, OxyModifierKeys.Control, PLoggingViewer.XCommands.PlotCommandsLogging.ZoomOutFine);
        }
        /// <summary>
        /// This method allows a MouseDownManipulator (like of PanManipulator)
        /// to be initiated from a regular Command.
        /// </summary>
        /// <param name="view"></param>
        /// <param name="manipulator"></param>
        /// <param name="args"></param>
        public void AddMouseDownManipulator(IView view, ManipulatorBase<OxyMouseEventArgs> manipulator, OxyMouseEventArgs args)
        {
            // Adding the manipulator to this list is what lets the base controller pass the later
            // mouse-move and mouse-up events of this press to it.
            this.MouseDownManipulators.Add(manipulator);

            //Because .HandleMouseDown is invoked for the ManipulatorBase class and not the IController Interface,
            //we must latter
            //rely on HandleMouseUp to clear out the MouseDownManipulator                        
            manipulator.Started(args);
        }

        public delegate void ShowAllEventHandler(object parameter);
        public event ShowAllEventHandler ShowAll;
        /// <summary>
        /// Calls the ShowAll handlers with the given parameter and does nothing when none is
        /// attached. Nothing in this class raises the event itself.
        /// </summary>
        public virtual void OnShowAll(object parameter) { if (ShowAll != null)  ShowAll(parameter); }
    }
}
