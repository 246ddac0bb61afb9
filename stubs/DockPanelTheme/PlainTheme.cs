// Stand-in for a DockPanelSuite theme package (e.g. the VS2005 theme, not served here). DockPanelSuite 3.x
// refuses to show content until DockPanel.Theme is set to a real theme. This one draws plain pane captions and
// tabs, hides the auto-hide strip, and takes the library's own default parts for everything else.
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using WeifenLuo.WinFormsUI.Docking;

namespace DockPanelTheme
{
    /// <summary>
    /// Unlike the library's full themes, the captions and tabs drawn here carry no close or
    /// auto-hide buttons.
    /// </summary>
    public class PlainTheme : ThemeBase
    {
        public PlainTheme()
        {
            Skin = new DockPanelSkin();
            DockPanelExtender d = new DockPanel().Theme.Extender;
            DockPanelExtender e = Extender;
            e.AutoHideWindowFactory = d.AutoHideWindowFactory;
            e.DockIndicatorFactory = d.DockIndicatorFactory;
            e.DockOutlineFactory = d.DockOutlineFactory;
            e.DockPaneFactory = d.DockPaneFactory;
            e.DockPaneSplitterControlFactory = d.DockPaneSplitterControlFactory;
            e.DockWindowFactory = d.DockWindowFactory;
            e.FloatWindowFactory = d.FloatWindowFactory;
            e.PaneIndicatorFactory = d.PaneIndicatorFactory;
            e.PanelIndicatorFactory = d.PanelIndicatorFactory;
            e.WindowSplitterControlFactory = d.WindowSplitterControlFactory;
            e.AutoHideStripFactory = new AutoHideFactory();
            e.DockPaneCaptionFactory = new CaptionFactory();
            e.DockPaneStripFactory = new StripFactory();
        }

        private class AutoHideFactory : DockPanelExtender.IAutoHideStripFactory
        {
            public AutoHideStripBase CreateAutoHideStrip(DockPanel panel) { return new AutoHide(panel); }
        }

        private class CaptionFactory : DockPanelExtender.IDockPaneCaptionFactory
        {
            public DockPaneCaptionBase CreateDockPaneCaption(DockPane pane) { return new Caption(pane); }
        }

        private class StripFactory : DockPanelExtender.IDockPaneStripFactory
        {
            public DockPaneStripBase CreateDockPaneStrip(DockPane pane) { return new Strip(pane); }
        }

        /// <summary>No auto-hide tabs: the strip takes no room, so it does not cover the docked windows.</summary>
        private class AutoHide : AutoHideStripBase
        {
            public AutoHide(DockPanel panel) : base(panel) { }
            /// <summary>
            /// A real theme's auto-hide strip shows a tab for each auto-hidden window. Here the
            /// strip has zero height and no hit target, so an auto-hidden window has no tab to
            /// bring it back.
            /// </summary>
            protected override int MeasureHeight() { return 0; }
            protected override IDockContent HitTest(Point point) { return null; }
            protected override Rectangle GetTabBounds(Tab tab) { return Rectangle.Empty; }
            protected override void SetBoundsCore(int x, int y, int width, int height, BoundsSpecified specified)
            {
                base.SetBoundsCore(x, y, 0, 0, specified);
            }
        }

        /// <summary>Caption of a tool window pane: the active content's title.</summary>
        private class Caption : DockPaneCaptionBase
        {
            public Caption(DockPane pane) : base(pane) { }
            protected override int MeasureHeight() { return Font.Height + 6; }
            protected override void OnPaint(PaintEventArgs e)
            {
                base.OnPaint(e);
                e.Graphics.FillRectangle(SystemBrushes.ActiveCaption, ClientRectangle);
                if (DockPane.ActiveContent != null)
                    TextRenderer.DrawText(e.Graphics, DockPane.ActiveContent.DockHandler.TabText, Font, new Point(3, 3), SystemColors.ActiveCaptionText);
            }
        }

        /// <summary>Tabs of a pane, side by side; a click activates the content.</summary>
        private class Strip : DockPaneStripBase
        {
            public Strip(DockPane pane) : base(pane) { }

            private int TabWidth(Tab tab)
            {
                return TextRenderer.MeasureText(tab.Content.DockHandler.TabText ?? "", Font).Width + 12;
            }

            protected override int MeasureHeight() { return Font.Height + 8; }
            /// <summary>
            /// Left empty. The library's own strips scroll so that the active tab stays in view,
            /// whereas here tabs that run past the strip's width stay cut off.
            /// </summary>
            protected override void EnsureTabVisible(IDockContent content) { }

            /// <summary>
            /// Gives the whole strip's rectangle for every index, where the library's strips
            /// outline the tab itself while dragging.
            /// </summary>
            public override GraphicsPath GetOutline(int index)
            {
                GraphicsPath path = new GraphicsPath();
                path.AddRectangle(RectangleToScreen(ClientRectangle));
                return path;
            }

            protected override Rectangle GetTabBounds(Tab tab)
            {
                int x = 0;
                foreach (Tab t in Tabs)
                {
                    int w = TabWidth(t);
                    if (t == tab) return new Rectangle(x, 0, w, Height);
                    x += w;
                }
                return Rectangle.Empty;
            }

            protected override int HitTest(Point point)
            {
                for (int i = 0; i < Tabs.Count; i++)
                    if (GetTabBounds(Tabs[i]).Contains(point)) return i;
                return -1;
            }

            protected override void OnPaint(PaintEventArgs e)
            {
                base.OnPaint(e);
                foreach (Tab t in Tabs)
                {
                    Rectangle r = GetTabBounds(t);
                    e.Graphics.FillRectangle(t.Content == DockPane.ActiveContent ? SystemBrushes.Window : SystemBrushes.Control, r);
                    e.Graphics.DrawRectangle(SystemPens.ControlDark, r.X, r.Y, r.Width - 1, r.Height - 1);
                    TextRenderer.DrawText(e.Graphics, t.Content.DockHandler.TabText, Font, new Point(r.X + 6, r.Y + 4), SystemColors.ControlText);
                }
            }

            protected override void OnMouseUp(MouseEventArgs e)
            {
                base.OnMouseUp(e);
                int i = HitTest(e.Location);
                if (i >= 0)
                {
                    DockPane.ActiveContent = Tabs[i].Content;
                    Invalidate();
                }
            }
        }
    }
}
