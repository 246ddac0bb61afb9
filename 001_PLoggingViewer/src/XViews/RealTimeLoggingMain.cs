/*
 * Lays out the logging view: the graph beside the channel monitor on top, the data list below, and
 * a 20-pixel data-count strip at the bottom. All three child forms get the same controller, which
 * receives this form only after they are placed. The data list rebinds its grid each time the
 * controller's list binding source gets a new data source.
 */
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using BRILAVEL.GENNECT.Communication;
using GENNECTXHelper;
using PLoggingViewer.XController;
using WeifenLuo.WinFormsUI.Docking;

namespace PLoggingViewer.XViews
{
    /// <summary>
    /// ロギングデータの表示画面: グラフ (上)、チャンネルモニター (右)、データ一覧 (下) をまとめる
    /// </summary>
    public class RealTimeLoggingMain : DockContent
    {
        private readonly Label mLblDataCount = new Label { Dock = DockStyle.Fill, TextAlign = System.Drawing.ContentAlignment.MiddleLeft };
        private readonly BindingSource mBsLoggingEx = new BindingSource();

        public RealTimeGraphFrm GraphFrm { get; private set; }
        public RealTimeMonitorFrm MonitorFrm { get; private set; }
        public LoggingDataListFrm DataListFrm { get; private set; }

        /// <summary>データ数の表示</summary>
        public Label LblDataCount { get { return mLblDataCount; } }

        /// <summary>表示中のロギングデータ</summary>
        public BindingSource BsLoggingEx { get { return mBsLoggingEx; } }

        public RealTimeLoggingMain(ProductList products, Dictionary<string, object> parameters, FrmViewerEx owner, RealTimeLoggingMainController controller)
        {
            Text = "Logging";
            CloseButtonVisible = false;

            GraphFrm = new RealTimeGraphFrm(controller);
            MonitorFrm = new RealTimeMonitorFrm(controller);
            DataListFrm = new LoggingDataListFrm(controller);

            SplitContainer main = new SplitContainer { Dock = DockStyle.Fill, Orientation = Orientation.Horizontal };
            // FixedPanel.Panel2 keeps the monitor's width when the window is resized, so only the
            // graph side grows or shrinks.
            SplitContainer top = new SplitContainer { Dock = DockStyle.Fill, FixedPanel = FixedPanel.Panel2 };
            Panel countPanel = new Panel { Dock = DockStyle.Bottom, Height = 20 };
            countPanel.Controls.Add(mLblDataCount);
            // グラフとモニターの行の高さ (resx の LayoutSettings は Mono が受け付けない): 4 行目 (グラフ、一覧) が残りを取る
            foreach (TableLayoutPanel layout in GraphFrm.Controls.OfType<TableLayoutPanel>().Concat(MonitorFrm.Controls.OfType<TableLayoutPanel>()))
            {
                // RowStyles are matched to rows by index, so the designer's styles are cleared
                // first. A six-row layout then gets three AutoSize rows, then 100 percent, 24
                // pixels and AutoSize.
                layout.RowStyles.Clear();
                for (int row = 0; row < layout.RowCount; row++)
                    layout.RowStyles.Add(row == 3 ? new RowStyle(SizeType.Percent, 100) : row == 4 ? new RowStyle(SizeType.Absolute, 24) : new RowStyle(SizeType.AutoSize));
            }
            ControlHelper.HostInPanel(top.Panel1, GraphFrm);
            ControlHelper.HostInPanel(top.Panel2, MonitorFrm);
            ControlHelper.HostInPanel(main.Panel2, DataListFrm);
            main.Panel1.Controls.Add(top);
            Controls.Add(main);
            // main is added before countPanel, so docking gives the bottom strip its 20 pixels
            // first and the Fill split takes what remains.
            Controls.Add(countPanel);

            Load += (s, e) =>
            {
                // Split positions are set on Load, once the containers have real sizes. A
                // 900-pixel-high view gives the top row 600 pixels. A 1200-pixel-wide top split
                // puts the splitter at 880, leaving the monitor 320. Below 420 pixels wide, the
                // graph keeps at least 100.
                main.SplitterDistance = main.Height * 2 / 3;
                top.SplitterDistance = System.Math.Max(100, top.Width - 320);
            };

            controller.PLoggingViewerMainStartUp(this);
        }
    }

    /// <summary>
    /// 表示範囲のロギングデータ一覧
    /// </summary>
    public class LoggingDataListFrm : DockContent
    {
        private readonly RealTimeLoggingMainController mController;

        internal DataGridView customDataGridView1 = new DataGridView
        {
            Dock = DockStyle.Fill,
            ReadOnly = true,
            AllowUserToAddRows = false,
            AllowUserToDeleteRows = false,
            RowHeadersVisible = false,
            SelectionMode = DataGridViewSelectionMode.FullRowSelect,
            AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells,
        };

        /// <summary>一覧を作り直したか (作り直すときに false にする)</summary>
        public bool IsListInitialized { get; set; }

        public LoggingDataListFrm(RealTimeLoggingMainController controller)
        {
            mController = controller;
            Text = "List";
            Controls.Add(customDataGridView1);
            Load += (s, e) => mController.LoggingDataListStartUp(this);
            // Mono の DataGridView は BindingSource の中身の差し替えで列を作り直さない: 結び直す (列の自動サイズは結び直す間止める)
            mController.LoggingDataListBindingSource.DataSourceChanged += (s, e) =>
            {
                customDataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None;
                // Setting null first drops the old columns, so taking the same BindingSource back
                // builds them from the new contents.
                customDataGridView1.DataSource = null;
                customDataGridView1.DataSource = mController.LoggingDataListBindingSource;
                customDataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells;
            };
        }
    }
}
