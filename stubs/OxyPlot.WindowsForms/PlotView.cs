// Stand-in for OxyPlot.WindowsForms.PlotView (package not served): a plain control that holds the
// PlotModel it is given and draws it through GraphicsRenderContext; it takes no mouse input.
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace OxyPlot.WindowsForms
{
    public class PlotView : Control
    {
        private PlotModel mModel;

        public PlotModel Model
        {
            get { return mModel; }
            set { mModel = value; InvalidatePlot(true); }
        }

        public PlotModel ActualModel
        {
            get { return mModel; }
        }

        public Cursor PanCursor { get; set; }
        public Cursor ZoomHorizontalCursor { get; set; }
        public Cursor ZoomRectangleCursor { get; set; }
        public Cursor ZoomVerticalCursor { get; set; }

        /// <summary>The controller that would handle mouse and key input (held; this stand-in takes no input).</summary>
        public IPlotController Controller { get; set; }

        public void HideTracker()
        {
        }

        public void InvalidatePlot(bool updateData)
        {
            if (mModel != null) ((IPlotModel)mModel).Update(updateData);
            Invalidate();
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (mModel == null || Width <= 0 || Height <= 0) return;
            try
            {
                ((IPlotModel)mModel).Render(new GraphicsRenderContext(e.Graphics), Width, Height);
            }
            catch (System.Exception ex)
            {
                // as the real control: the plot's error is shown in its place
                e.Graphics.DrawString(ex.Message, Font, Brushes.Red, 4, 4);
            }
        }
    }

    /// <summary>Converts a mouse location to an OxyPlot screen point.</summary>
    public static class ConverterExtensions
    {
        public static ScreenPoint ToScreenPoint(this Point p)
        {
            return new ScreenPoint(p.X, p.Y);
        }
    }
}

namespace OxyPlot.Axes
{
    /// <summary>Stand-in for the axis member of the OxyPlot build the viewers were made with.</summary>
    public static class AxisExtensions
    {
        /// <summary>Resets the axis to its full range without raising AxisChanged.</summary>
        public static void ResetWithoutNotification(this Axis axis)
        {
            typeof(Axis).GetProperty("ViewMinimum").SetValue(axis, double.NaN, null);
            typeof(Axis).GetProperty("ViewMaximum").SetValue(axis, double.NaN, null);
        }
    }
}
