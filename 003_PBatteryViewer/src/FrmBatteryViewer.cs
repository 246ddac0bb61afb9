/*
 * Main window with the data list on the left and the data viewer above the information panel on
 * the right. A given header file is loaded as soon as that layout exists.
 */
using System;
using System.Windows.Forms;
using GENNECTXHelper;
using WeifenLuo.WinFormsUI.Docking;

namespace PBatteryViewer
{
    /// <summary>
    /// バッテリビューワのメインフォーム: データ一覧 (左)、データビュー (右上)、情報 (右下)
    /// </summary>
    public class FrmBatteryViewer : Form, IView
    {
        private BatteryViewerController mController;

        public FrmDataMgr DataMgr { get; private set; }
        public FrmDataViewer DataViewer { get; private set; }
        public FrmInformation Information { get; private set; }

        public FrmBatteryViewer(string ipc, string header_file)
        {
            Text = "PBatteryViewer";
            Width = 1280;
            Height = 800;
            new BatteryViewerFactory().Initialize(this);

            // The child forms receive mController, so it must already be set through AddController
            // by the time they are made.
            DataMgr = new FrmDataMgr(mController);
            DataViewer = new FrmDataViewer(mController);
            Information = new FrmInformation(mController);

            SplitContainer main = new SplitContainer { Dock = DockStyle.Fill };
            SplitContainer right = new SplitContainer { Dock = DockStyle.Fill, Orientation = Orientation.Horizontal };
            ControlHelper.HostInPanel(main.Panel1, DataMgr);
            ControlHelper.HostInPanel(right.Panel1, DataViewer);
            ControlHelper.HostInPanel(right.Panel2, Information);
            main.Panel2.Controls.Add(right);
            Controls.Add(main);
            // 分割位置は親に合わせた大きさになってから決める
            main.SplitterDistance = 420;
            right.SplitterDistance = 520;

            // An empty path opens the window with nothing loaded.
            if (!string.IsNullOrEmpty(header_file))
            {
                mController.LoadHeaderFile(header_file);
            }
        }

        public void AddController(IController controller)
        {
            // The direct cast throws for any controller that is not a BatteryViewerController.
            mController = (BatteryViewerController)controller;
        }
    }
}
