/*
 * Main window of the general viewer. It builds a menu, a status bar and a dock panel, lets
 * GeneralViewerFactory supply the controller through AddController, then docks the data manager on
 * the left, the information pane below it and the data viewer as the document. On Load it restores
 * the window placement and loads the header passed to the constructor; dropped .json files are
 * loaded the same way. On closing it saves the placement, writes back edited content, and deletes
 * the folder that held the starting header.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using BRILAVEL.GENNECT.One.Common.Model;
using BRILAVEL.GENNECT.One.Common.Utilities;
using GENNECTXHelper;
using PGeneralViewer.Properties;
using PluginContract.Helper;
using WeifenLuo.WinFormsUI.Docking;

namespace PGeneralViewer
{
    /// <summary>
    /// ジェネラルビューワーのメイン画面: データ管理 (左)、情報 (左下)、データビューワ (中央)
    /// </summary>
    public class FrmViewer : Form, IView
    {
        private readonly MenuStrip msGeneral = new MenuStrip { Dock = DockStyle.Top };
        private readonly ToolStripMenuItem msiReport = new ToolStripMenuItem("Report");
        private readonly ToolStripMenuItem msiReport_Create = new ToolStripMenuItem("Create");
        private readonly StatusStrip ssGeneral = new StatusStrip();
        private readonly ToolStripStatusLabel lblDataCount = new ToolStripStatusLabel();
        private readonly DockPanel dockPanelMain = new DockPanel { Dock = DockStyle.Fill };
        private FrmDataMgr mFrmDataMgr;
        private FrmDataViewer mFrmDataViewer;
        private FrmInformation mFrmInformation;
        private GeneralViewerController mController;
        private readonly string mCommonHeaderPath;
        /// <summary>
        /// Stays empty unless a header path was given, in which case it holds that path's folder.
        /// </summary>
        private string mCommonHeaderTemporaryDir = "";

        public FrmDataMgr DataMgr { get { return mFrmDataMgr; } }
        public FrmDataViewer DataViewer { get { return mFrmDataViewer; } }
        public FrmInformation Information { get { return mFrmInformation; } }

        /// <summary>データ数の表示</summary>
        public ToolStripStatusLabel LblDataCount { get { return lblDataCount; } }

        public GeneralViewerController Controller { get { return mController; } }

        public FrmViewer(string ipc_client_uri, string commonHeaderPath)
        {
            Text = "PGeneralViewer";
            msiReport.DropDownItems.Add(msiReport_Create);
            msGeneral.Items.Add(msiReport);
            ssGeneral.Items.Add(lblDataCount);
            Controls.Add(dockPanelMain);
            Controls.Add(msGeneral);
            Controls.Add(ssGeneral);
            MainMenuStrip = msGeneral;

            // The child forms below capture mController in their constructors, and AddController
            // is the only place in this class that sets it, so the controller must be in place
            // before they are created.
            new GeneralViewerFactory().Initialize(this);

            mFrmDataMgr = new FrmDataMgr(mController) { CloseButtonVisible = false, AllowEndUserDocking = false };
            mFrmInformation = new FrmInformation(mController) { CloseButtonVisible = false, AllowEndUserDocking = false };
            // Unlike the other two panes, the data viewer is not pinned, so the user can move it.
            mFrmDataViewer = new FrmDataViewer(mController) { CloseButtonVisible = false };

            dockPanelMain.Theme = new DockPanelTheme.PlainTheme();
            dockPanelMain.DockLeftPortion = 300;
            dockPanelMain.DocumentStyle = DocumentStyle.DockingSdi;
            mFrmDataMgr.Show(dockPanelMain, DockState.DockLeft);
            // The information pane splits the data manager's pane and takes 40% of its height at
            // the bottom.
            mFrmInformation.Show(mFrmDataMgr.Pane, DockAlignment.Bottom, 0.4);
            mFrmDataViewer.Show(dockPanelMain, DockState.Document);

            AllowDrop = true;
            DragEnter += FrmViewer_DragEnter;
            DragDrop += FrmViewer_DragDrop;
            // The data manager covers part of the form, so it gets the same handlers in order to
            // accept drops over it too.
            mFrmDataMgr.AllowDrop = true;
            mFrmDataMgr.DragEnter += FrmViewer_DragEnter;
            mFrmDataMgr.DragDrop += FrmViewer_DragDrop;

            Load += FrmViewer_Load;
            FormClosing += FrmViewer_FormClosing;
            msiReport_Create.Click += MsiReport_Create_Click;

            mCommonHeaderPath = commonHeaderPath;
            if (!string.IsNullOrEmpty(commonHeaderPath))
            {
                mCommonHeaderTemporaryDir = CommonUtility.GetFolderPath(commonHeaderPath);
            }
        }

        public void AddController(IController controller)
        {
            mController = controller as GeneralViewerController;
        }

        private void FrmViewer_Load(object sender, EventArgs e)
        {
            // ウィンドウサイズ、位置の復元
            if (Settings.Default.WindowState == FormWindowState.Normal)
            {
                // Saved bounds are applied only for a normal window; any other saved state,
                // including minimized, reopens maximized.
                Bounds = Settings.Default.Bounds;
            }
            else
            {
                WindowState = FormWindowState.Maximized;
            }

            mController.GetHeaderContents(mCommonHeaderPath);
            mController.UpdateViewAll();
        }

        private void FrmViewer_FormClosing(object sender, FormClosingEventArgs e)
        {
            // Errors are shown in a message box, but closing still proceeds because e.Cancel is
            // never set.
            try
            {
                // RestoreBounds holds the normal-size bounds while the window is maximized or
                // minimized, so the next normal start gets a usable size.
                Settings.Default.Bounds = WindowState == FormWindowState.Normal ? Bounds : RestoreBounds;
                Settings.Default.WindowState = WindowState;
                Settings.Default.Save();

                // 削除された行を内容ファイルに書き戻す
                if (mController.Model.DicIsContentEdit.Values.Any(edited => edited))
                {
                    mController.UpdateContentFiles();
                }

                CommonUtility.DeleteFilesDirsNoExcepiton(mCommonHeaderTemporaryDir);
            }
            catch (Exception ex)
            {
                MessageHelper.ShowMsgErrorEx(ex.Message, this);
            }
        }

        private void MsiReport_Create_Click(object sender, EventArgs e)
        {
            string key = mController.SelectedKey;
            CommonHeader header = mController.GetCommonHeader(key);
            // A report needs both a header and loaded general data for the selected key; otherwise
            // the user is told that no source is selected.
            if (header == null || !mController.Model.DicGenerals.ContainsKey(key))
            {
                MessageHelper.ShowMsgInformationEx_Ok(Resources.Msg_Info_ReportSource_Not_Selected, this);
                return;
            }

            using (FrmReport frmReport = new FrmReport(mController.GetGeneral(key), header, mController.GetImageEntries()))
            {
                frmReport.StartPosition = FormStartPosition.CenterParent;
                frmReport.ShowDialog(this);
            }
        }

        private void FrmViewer_DragEnter(object sender, DragEventArgs e)
        {
            // Only file drops are accepted, shown as a copy; the extension is checked later in
            // DragDrop.
            e.Effect = e.Data.GetDataPresent(DataFormats.FileDrop) ? DragDropEffects.Copy : DragDropEffects.None;
        }

        /// <summary>ドロップされた共通ヘッダ (.json) のデータを追加する</summary>
        private void FrmViewer_DragDrop(object sender, DragEventArgs e)
        {
            // FileDrop data is a string array, which this cast accepts; any other shape gives null
            // and the drop is ignored.
            IEnumerable<string> files = e.Data.GetData(DataFormats.FileDrop, false) as IEnumerable<string>;
            if (files == null) return;

            foreach (string file in files)
            {
                // The extension comparison is case-sensitive, so a file ending in ".JSON" is
                // skipped.
                if (!File.Exists(file) || ".json" != Path.GetExtension(file)) continue;
                mController.GetHeaderContents(file);
            }
            // The views refresh once after all files are processed, even when none were valid.
            mController.UpdateViewAll();
        }
    }
}
