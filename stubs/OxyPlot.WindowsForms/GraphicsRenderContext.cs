// Part of the stand-in for OxyPlot.WindowsForms (package not served): draws what OxyPlot.Core renders
// (lines, polygons, ellipses, text, clipping) onto a System.Drawing.Graphics.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Linq;

namespace OxyPlot.WindowsForms
{
    public class GraphicsRenderContext : RenderContextBase
    {
        private readonly Graphics mGraphics;

        public GraphicsRenderContext(Graphics graphics)
        {
            mGraphics = graphics;
            RendersToScreen = true;
        }

        private static Color ToColor(OxyColor c)
        {
            return Color.FromArgb(c.A, c.R, c.G, c.B);
        }

        private static PointF[] ToPoints(IList<ScreenPoint> points)
        {
            return points.Select(p => new PointF((float)p.X, (float)p.Y)).ToArray();
        }

        private static Pen ToPen(OxyColor stroke, double thickness, double[] dashArray)
        {
            Pen pen = new Pen(ToColor(stroke), (float)thickness);
            if (dashArray != null && dashArray.Length > 1) pen.DashPattern = dashArray.Select(d => (float)Math.Max(d, 0.1)).ToArray();
            return pen;
        }

        private static Font ToFont(string fontFamily, double fontSize, double fontWeight)
        {
            FontStyle style = fontWeight >= 700 ? FontStyle.Bold : FontStyle.Regular;
            float size = (float)(fontSize > 0 ? fontSize : 12);
            return string.IsNullOrEmpty(fontFamily)
                ? new Font(FontFamily.GenericSansSerif, size, style, GraphicsUnit.Pixel)
                : new Font(fontFamily, size, style, GraphicsUnit.Pixel);
        }

        public override void DrawLine(IList<ScreenPoint> points, OxyColor stroke, double thickness, double[] dashArray, LineJoin lineJoin, bool aliased)
        {
            if (points.Count < 2 || !stroke.IsVisible() || thickness <= 0) return;
            using (Pen pen = ToPen(stroke, thickness, dashArray)) mGraphics.DrawLines(pen, ToPoints(points));
        }

        public override void DrawPolygon(IList<ScreenPoint> points, OxyColor fill, OxyColor stroke, double thickness, double[] dashArray, LineJoin lineJoin, bool aliased)
        {
            if (points.Count < 2) return;
            PointF[] pts = ToPoints(points);
            if (fill.IsVisible()) using (Brush brush = new SolidBrush(ToColor(fill))) mGraphics.FillPolygon(brush, pts);
            if (stroke.IsVisible() && thickness > 0) using (Pen pen = ToPen(stroke, thickness, dashArray)) mGraphics.DrawPolygon(pen, pts);
        }

        public override void DrawEllipse(OxyRect rect, OxyColor fill, OxyColor stroke, double thickness)
        {
            RectangleF r = new RectangleF((float)rect.Left, (float)rect.Top, (float)rect.Width, (float)rect.Height);
            if (fill.IsVisible()) using (Brush brush = new SolidBrush(ToColor(fill))) mGraphics.FillEllipse(brush, r);
            if (stroke.IsVisible() && thickness > 0) using (Pen pen = new Pen(ToColor(stroke), (float)thickness)) mGraphics.DrawEllipse(pen, r);
        }

        public override void DrawText(ScreenPoint p, string text, OxyColor fill, string fontFamily, double fontSize, double fontWeight, double rotate,
            HorizontalAlignment halign, VerticalAlignment valign, OxySize? maxSize)
        {
            if (string.IsNullOrEmpty(text) || !fill.IsVisible()) return;
            using (Font font = ToFont(fontFamily, fontSize, fontWeight))
            using (Brush brush = new SolidBrush(ToColor(fill)))
            {
                SizeF size = mGraphics.MeasureString(text, font);
                float dx = halign == HorizontalAlignment.Center ? -size.Width / 2 : halign == HorizontalAlignment.Right ? -size.Width : 0;
                float dy = valign == VerticalAlignment.Middle ? -size.Height / 2 : valign == VerticalAlignment.Bottom ? -size.Height : 0;
                GraphicsState state = mGraphics.Save();
                mGraphics.TranslateTransform((float)p.X, (float)p.Y);
                if (Math.Abs(rotate) > double.Epsilon) mGraphics.RotateTransform((float)rotate);
                mGraphics.DrawString(text, font, brush, dx, dy);
                mGraphics.Restore(state);
            }
        }

        public override OxySize MeasureText(string text, string fontFamily, double fontSize, double fontWeight)
        {
            if (string.IsNullOrEmpty(text)) return OxySize.Empty;
            using (Font font = ToFont(fontFamily, fontSize, fontWeight))
            {
                SizeF size = mGraphics.MeasureString(text, font);
                return new OxySize(size.Width, size.Height);
            }
        }

        public override bool SetClip(OxyRect rect)
        {
            mGraphics.SetClip(new RectangleF((float)rect.Left, (float)rect.Top, (float)rect.Width, (float)rect.Height));
            return true;
        }

        public override void ResetClip()
        {
            mGraphics.ResetClip();
        }
    }
}
