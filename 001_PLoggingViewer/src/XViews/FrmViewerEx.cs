/*
 * Main window of the logging viewer: it hosts three docked panes (a data manager, an information
 * pane and the real-time logging view) and passes user actions to a RealTimeLoggingMainController
 * as named commands with dictionary arguments. The constructor attaches the controller through the
 * IView contract, builds the panes around that shared controller, wires events and, when given a
 * path, loads common headers from that file. On load the window restores its saved geometry and
 * refreshes the data manager; on closing it saves the geometry and deletes the folder that held
 * the header file. Dropped .json files are turned into headers, and only headers the model lacks
 * are added. The report menu checks the selection and channel count before opening the report
 * dialog.
 */
using GENNECTXHelper;
using BRILAVEL.GENNECT.Communication;
using BRILAVEL.GENNECT.One.Common.Model;
using BRILAVEL.GENNECT.One.Common.Utilities;
using PLogging;
using PLoggingViewer.XController;
using PLoggingViewer.XHelper;
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.IO;
using PluginContract.Helper;
using PLoggingViewer.Properties;

namespace PLoggingViewer.XViews
{
    public partial class FrmViewerEx : Form, IView
    {
        public FrmDataMgr DataMgr { get { return mFrmDataMgr; } }
        public FrmInformation Information { get { return mFrmInformation; } }
        public RealTimeLoggingMain DataViewer { get { return mFrmDataViewer; } }

        /// <summary>
        /// Backing fields for the three docked panes; they are created once in
        /// CreateDockingControls and exposed read-only through the properties above.
        /// </summary>
        FrmDataMgr mFrmDataMgr;
        FrmInformation mFrmInformation;
        RealTimeLoggingMain mFrmDataViewer;
        RealTimeLoggingMainController mController;
        /// <summary>
        /// Folder of the header file passed at startup; FormClosing deletes it, so it must point
        /// only at a scratch location.
        /// </summary>
        string mCommonHeaderTemporaryDir = "";

        /// <summary>
        /// The order of the calls below matters: CreateDockingControls hands mController to every
        /// pane, and mController is assigned only in AddController. The controller must therefore
        /// be attached during InitializeMVC, before the panes are built.
        /// </summary>
        public FrmViewerEx(string ipc_client_uri, string commonHeaderPath)
        {
            InitializeComponent();

            //Viewer用
            InitializeMVC();

            //dockingウィンドウ作成
            CreateDockingControls();

            SubscribeEvents();

            // Runs last so that the controller and the panes exist before any header command is
            // executed.
            InitCommonHeader(commonHeaderPath);
        }

        /// <summary>
        /// Viewer用MVCを初期化する
        /// </summary>
        void InitializeMVC()
        {
            //Factory
            FactoryRealTimeLogging factory = new FactoryRealTimeLogging();
            // The factory receives this form as its IView.
            factory.Initialize(this);
        }

        /// <summary>
        /// ドッキングコントロールを作成
        /// </summary>
        void CreateDockingControls()
        {
            //Createインスタンス
            mFrmDataMgr = new FrmDataMgr(mController);
            mFrmInformation = new FrmInformation(mController);
            // The logging view starts with an empty product list and an empty argument dictionary;
            // its content comes later through controller commands.
            mFrmDataViewer = new PLoggingViewer.XViews.RealTimeLoggingMain(new ProductList(), new Dictionary<string, object>(), this, mController);

            //Init
            mFrmDataMgr.AllowEndUserDocking = false;
            // The fixed panes cannot be undocked or closed by the user, so the layout the code
            // relies on stays in place.
            mFrmDataMgr.CloseButtonVisible = false;
            mFrmDataMgr.HideOnClose = false;
            mFrmDataViewer.TopLevel = false;
            mFrmInformation.AllowEndUserDocking = false;
            mFrmInformation.CloseButtonVisible = false;
            mFrmInformation.HideOnClose = false;
            mFrmInformation.TopLevel = false;
            mFrmDataViewer.TopLevel = false;

            //Style
            dockPanelMain.Theme = new DockPanelTheme.PlainTheme();
            // With DockPanelSuite a portion above 1 is read as pixels, so the left dock area is
            // 300 pixels wide.
            dockPanelMain.DockLeftPortion = 300;
            dockPanelMain.DocumentStyle = WeifenLuo.WinFormsUI.Docking.DocumentStyle.DockingSdi;

            //DockPanel ActiveCaptiopnBackColor 濃青
            dockPanelMain.Theme.Skin.DockPaneStripSkin.ToolWindowGradient.ActiveCaptionGradient.StartColor = System.Drawing.Color.FromArgb(61, 96, 175);
            dockPanelMain.Theme.Skin.DockPaneStripSkin.ToolWindowGradient.ActiveCaptionGradient.EndColor = System.Drawing.Color.FromArgb(61, 96, 175);
            //DockPanel ActiveCaption
            dockPanelMain.Theme.Skin.DockPaneStripSkin.ToolWindowGradient.ActiveCaptionGradient.TextColor = System.Drawing.SystemColors.ControlLightLight;
            //DockPanel InactiveCaptionBackColor 濃青
            dockPanelMain.Theme.Skin.DockPaneStripSkin.ToolWindowGradient.InactiveCaptionGradient.StartColor = System.Drawing.Color.FromArgb(61, 96, 175);
            dockPanelMain.Theme.Skin.DockPaneStripSkin.ToolWindowGradient.InactiveCaptionGradient.EndColor = System.Drawing.Color.FromArgb(61, 96, 175);
            //DockPanel InactiveCaption
            dockPanelMain.Theme.Skin.DockPaneStripSkin.ToolWindowGradient.InactiveCaptionGradient.TextColor = System.Drawing.SystemColors.ControlLightLight;

            //ファイルドラッグ
            AllowDrop = true;
            // The form and two of the panes accept drops and share the same two handlers, so a
            // file dropped on any of them is handled the same way.
            DataMgr.AllowDrop = true;
            DataViewer.AllowDrop = true;
            DragEnter += DockPanelMain_DragEnter;
            DataMgr.DragEnter += DockPanelMain_DragEnter;
            DataViewer.DragEnter += DockPanelMain_DragEnter;
            DragDrop += DockPanelMain_DragDrop;
            DataMgr.DragDrop += DockPanelMain_DragDrop;
            DataViewer.DragDrop += DockPanelMain_DragDrop;

            //ドッキングウィンドウを表示
            mFrmDataMgr.Show(dockPanelMain, WeifenLuo.WinFormsUI.Docking.DockState.DockLeft);
            // Both panes go to the left dock, and Information is shown after DataMgr.
            mFrmInformation.Show(dockPanelMain, WeifenLuo.WinFormsUI.Docking.DockState.DockLeft);
            mFrmDataViewer.Show(dockPanelMain);
            // Showing DataMgr again after the other panes brings it back to the front of the left
            // dock.
            mFrmDataMgr.Show();
        }

        void InitCommonHeader(string commonHeaderPath)
        {
            // With no path, no headers are loaded and the scratch folder stays unset.
            if (string.IsNullOrEmpty(commonHeaderPath)) return;

            mCommonHeaderTemporaryDir = CommonUtility.GetFolderPath(commonHeaderPath);
            // 指定されたファイルに記録されているCommonHeadersを読み込む
            Dictionary<string, object> dicArgs = new Dictionary<string, object>();
            dicArgs["commonHeaderPath"] = commonHeaderPath;
            // The controller loads the headers recorded in the file at "commonHeaderPath".
            mController.Execute(mController.CommandSetCommonHeaders, dicArgs);
        }

        /// <summary>
        /// イベントをハンドリングする。
        /// </summary>
        void SubscribeEvents()
        {
            this.Load += FrmViewerEx_Load;
            this.FormClosing += FrmViewerEx_FormClosing;
            msiReport_Create.Click += MsiReport_Create_Click;
            msiInformation_Version.Click += MsiInformation_Version_Click;
        }

        //
        // 起動時
        //
        void FrmViewerEx_Load(object sender, EventArgs e)
        {
            // Failures during startup are shown to the user and do not stop the form from opening.
            try
            {
                //ウィンドウおよびタブサイズ、位置の復元
                ResumeWindowSizePos();

                //DataMgr更新
                mController.Execute(mController.CommandUpdateDataManager);
            }
            catch (Exception ex)
            {
                MessageHelper.ShowMsgErrorEx(ex.Message, this);
            }
        }

        //
        // 終了時
        //
        void FrmViewerEx_FormClosing(object sender, FormClosingEventArgs e)
        {
            try
            {
                //ウィンドウおよびタブサイズ、位置の保存
                SaveWindowSizePos();

                // This helper's name says it suppresses exceptions. The catch below still reports
                // any error from saving the settings, and closing goes ahead either way.
                CommonUtility.DeleteFilesDirsNoExcepiton(mCommonHeaderTemporaryDir);
            }
            catch (Exception ex)
            {
                MessageHelper.ShowMsgErrorEx(ex.Message, this);
            }
        }

        // レポート作成
        void MsiReport_Create_Click(object sender, EventArgs e)
        {
            try
            {
                //選択メニュー判定
                string selectedKey = mController.SelectedKey;
                // Each failed check below shows the same "not selected" message and returns. Only
                // too many channels gets its own message.
                if (string.IsNullOrEmpty(selectedKey))
                {
                    MessageHelper.ShowMsgInformationEx_Ok(Resources.Msg_Info_ReportSource_Not_Selected, this);
                    return;
                }

                //Headerチェック
                if (!mController.Model.DicCommonHeader.ContainsKey(selectedKey))
                {
                    MessageHelper.ShowMsgInformationEx_Ok(Resources.Msg_Info_ReportSource_Not_Selected, this);
                    return;
                }

                // The key is known to be present here, but the stored value can still be null,
                // which is checked together with loggingEx.
                CommonHeader header = mController.Model.DicCommonHeader[selectedKey];

                //表示中のProductの取得
                mController.UpdateChannelInformationsToLoggingEx();

                // The channel information is pushed into the LoggingEx first, so the object read
                // here reflects what is currently shown.
                LoggingEx loggingEx = mController.GetVisibleLoggingEx();
                if (loggingEx == null || header == null)
                {
                    MessageHelper.ShowMsgInformationEx_Ok(Resources.Msg_Info_ReportSource_Not_Selected, this);
                    return;
                }

                if (loggingEx.Channels == null)
                {
                    MessageHelper.ShowMsgInformationEx_Ok(Resources.Msg_Info_ReportSource_Not_Selected, this);
                    return;
                }

                if (loggingEx.Channels.Count == 0)
                {
                    MessageHelper.ShowMsgInformationEx_Ok(Resources.Msg_Info_ReportSource_Not_Selected, this);
                    return;
                }

                // A report takes at most 8 channels. For example, 8 channels open the dialog,
                // while 9 show the channel-over message.
                if (loggingEx.Channels.Count > 8)
                {
                    MessageHelper.ShowMsgInformationEx_Ok(Resources.Msg_Info_Report_ChannelOver, this);
                    return;
                }

                // 画像ファイルの管理クラスを生成
                List<ImageEntry> imageEntries = mController.GetImageEntries();

                // The dialog is modal and centred on this window. GC.Collect runs only after it
                // closes, to reclaim memory the report used.
                FrmReport frmReport = new FrmReport(loggingEx, header, imageEntries);
                frmReport.StartPosition = FormStartPosition.CenterParent;
                frmReport.ShowDialog(this);
                GC.Collect();
            }
            catch (Exception ex)
            {
                // Running out of memory gets a dedicated resource message; any other error shows
                // its own text.
                if (ex is OutOfMemoryException)
                {
                    MessageHelper.ShowMsgErrorEx(Resources.Msg_Report_OutOfMemory, this);
                }
                else
                {
                    MessageHelper.ShowMsgErrorEx(ex.Message, this);
                }                
            }
        }

        // バージョン情報
        void MsiInformation_Version_Click(object sender, EventArgs e)
        {
            FrmVersion frmVersion = new FrmVersion();
            frmVersion.ShowDialog(this);
        }

        /// <summary>
        /// ウィンドウおよびタブサイズ、位置の復元
        /// </summary>
        void ResumeWindowSizePos()
        {
            // Only a saved Normal state restores the saved bounds. Any other state, for example
            // Minimized, opens the window maximized.
            var winstate = PLoggingViewer.Properties.Settings.Default.WindowState;
            if (winstate == FormWindowState.Normal)
            {
                //ウィンドウおよびタブサイズ、位置の復元
                WindowState = winstate;
                Bounds = PLoggingViewer.Properties.Settings.Default.Bounds;
            }
            else
            {
                WindowState = FormWindowState.Maximized;
            }
        }

        /// <summary>
        /// ウィンドウおよびタブサイズ、位置の保存する
        /// </summary>
        void SaveWindowSizePos()
        {
            //ウィンドウおよびタブサイズ、位置の保存
            if (WindowState == FormWindowState.Normal)
                PLoggingViewer.Properties.Settings.Default.Bounds = Bounds;
            else
                PLoggingViewer.Properties.Settings.Default.Bounds = RestoreBounds;
            // When the window is maximized or minimized, the bounds saved above come from
            // RestoreBounds, so the normal size survives a maximized session.
            PLoggingViewer.Properties.Settings.Default.WindowState = WindowState;
            // Saving persists both values for the next ResumeWindowSizePos.
            PLoggingViewer.Properties.Settings.Default.Save();
        }

        #region IView メンバー

        public void AddController(GENNECTXHelper.IController controller)
        {
            // Because of the "as" cast, a controller of any other type leaves mController null.
            mController = controller as RealTimeLoggingMainController;
        }

        #endregion

        /// <summary>
        /// A file drag shows the copy cursor; anything else is refused.
        /// </summary>
        void DockPanelMain_DragEnter(object sender, DragEventArgs e)
        {
            // ファイルがドラッグされた場合
            if (e.Data.GetDataPresent(DataFormats.FileDrop))
            {
                //ファイルをドラッグしているときはカーソルを変更する
                e.Effect = DragDropEffects.Copy;
            }
            else
            {
                //ファイル以外は受け付けない
                e.Effect = DragDropEffects.None;
            }
        }

        void DockPanelMain_DragDrop(object sender, DragEventArgs e)
        {
            if (e.Data == null) return;
            if (e.Data.GetDataPresent(DataFormats.FileDrop) == false) return;

            // The file-drop data is an array of paths, which satisfies IEnumerable<string>.
            IEnumerable<string> fileInfos = e.Data.GetData(DataFormats.FileDrop, false) as IEnumerable<string>;

            List<CommonHeader> headersCollected = new List<CommonHeader>();

            foreach (string filePath in fileInfos)
            {
                // A path is skipped if it does not exist, cannot be accessed, or its extension is
                // not exactly ".json". The comparison is case-sensitive, so ".JSON" is skipped. A
                // path is also skipped if the controller cannot read logging or image headers from
                // it.
                if (File.Exists(filePath) == false) continue;

                // 現在開かれているファイルだったら処理を飛ばす
                if (CommonUtility.IsFileAccessible(filePath) == false) continue;

                // JSONファイルかどうか(拡張子で判断する)
                if (".json" != Path.GetExtension(filePath)) continue;

                // JSONファイル内のヘッダーを取得する
                List<CommonHeader> headers;
                if (mController.GetLoggingOrImageHeaders(filePath, out headers) == false) continue;

                headersCollected.AddRange(headers);
            }

            // モデルが持っていないものは追加する
            List<CommonHeader> newHeaders = mController.GetNewHeaders(headersCollected);
            // When every dropped header is already in the model, nothing changes and the view
            // stays enabled.
            if (newHeaders.Count == 0) return;

            //設定不可
            mController.View.Enabled = false;

            //待機画面表示
            if (DataMgr != null)
            {
                DataMgr.StartIndicatorDialog();
            }

            // GNetData取得から情報更新まで
            Dictionary<string, object> dicArgs = new Dictionary<string, object>();
            dicArgs["commonHeaders"] = newHeaders;
            // The add command receives only the new headers. Afterwards the first new header is
            // selected if the model now holds its Uuid, and the data manager is refreshed last so
            // that it shows both the additions and the selection.
            mController.Execute(mController.CommandAddCommonHeaders, dicArgs);

            // 最後にドラッグ&ドロップした先頭データを選択状態にする
            if (mController.Model.DicCommonHeader.ContainsKey(newHeaders[0].Uuid))
            {
                Dictionary<string, object> dicArgsForUpdateDataSelection = new Dictionary<string, object>();
                dicArgsForUpdateDataSelection["uuid"] = newHeaders[0].Uuid;
                mController.Execute(mController.CommandUpdateDataSelection, dicArgsForUpdateDataSelection);
            }
            mController.Execute(mController.CommandUpdateDataManager);
        }
    }
}
