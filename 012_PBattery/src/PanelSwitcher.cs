/*
 * Shows one registered panel at a time. Add ignores null and duplicates. Select fills and brings
 * forward the panel whose Name matches and hides all the others, so an unmatched name hides every
 * panel.
 */
using System.Collections.Generic;
using System.Windows.Forms;

namespace PBattery
{
    /// <summary>
    /// 右パネルの表示切替: 登録したパネルのうち選んだ一つだけを表示する
    /// </summary>
    public class PanelSwitcher
    {
        private readonly List<Panel> mPanels = new List<Panel>();

        public void Add(Panel panel)
        {
            if (panel != null && !mPanels.Contains(panel)) { mPanels.Add(panel); }
        }

        public void Select(string name)
        {
            foreach (Panel p in mPanels)
            {
                bool show = (p.Name == name);
                if (show) { p.Dock = DockStyle.Fill; p.BringToFront(); }
                p.Visible = show;
            }
        }
    }
}
