/*
 * Lets the user browse folders on a PQ3100 instrument's SD card or flash memory over a command
 * connection and copy one chosen folder to the local disk. btnDisplay_Click fills the tree with
 * the top level, and each folder node gets a placeholder child that tvFolder_BeforeExpand swaps
 * for the real entries. btnDownLoad_Click checks the target, clears old copies and runs
 * bkworker_DoWork inside a FrmProgress dialog. That work builds a recursive file list, checks it
 * against the instrument state and downloads each file twice, into the user's folder and under
 * mGuidFolder. mExecResult, mIdn and mImportDateTime gathered on the way are reported through
 * Result once the form is done.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Resources;
using System.Windows.Forms;
using BRILAVEL.GENNECT.One.Common.Model;
using BRILAVEL.GENNECT.One.Common.Utilities;
using PPQ3100Importer.Properties;
using File = System.IO.File;
using System.ComponentModel;
using System.Globalization;
using PluginContract;
using PluginContract.Helper;

namespace PPQ3100Importer
{
    public partial class FrmCommandImport : Form
    {
        /// <summary>
        /// Single command channel to the instrument, created in the constructor and used by the UI
        /// handlers and by the background import; FrmCommandImport_Closing cancels any command
        /// still running on it.
        /// </summary>
        ICommandWrapper CommWrap;

        public ImportResult Result
        {
            get
            {
                // The folder name is the text after the last backslash of mGuidFolder:
                // "C:\work\abc" gives "abc", and a path with no backslash gives the whole string
                // because LastIndexOf returns -1 and -1 + 1 is 0.
                CommonHeader imageHeader = CreateCommonHeader(mImportDateTime, mIdn, mGuidFolder.Substring((mGuidFolder.LastIndexOf("\\")) + 1));
                // The header list always holds exactly one header, even when the import was
                // cancelled or failed.
                return new ImportResult(mExecResult, new List<CommonHeader>() { imageHeader });
            }
        }

        /// <summary>
        /// Placeholder child added to every folder node so the tree draws an expand glyph before
        /// the folder's real contents are fetched.
        /// </summary>
        private const string DUMMY_NODE_NAME = "...";
        /// <summary>
        /// Starts as Cancel, so closing the form without a successful import reports Cancel.
        /// </summary>
        private EResult mExecResult = EResult.Cancel;
        /// <summary>
        /// Local root folder for the copies under "\SD" or "\FLASH", and also the source of the
        /// header folder name in Result.
        /// </summary>
        private string mGuidFolder = "";
        /// <summary>
        /// The default DateTime means "not fetched yet"; SetMeasDateTime relies on this to fill it
        /// only once.
        /// </summary>
        private DateTime mImportDateTime = new DateTime();
        private IdnInfo mIdn = new IdnInfo();
        /// <summary>
        /// Carries the language option down to the background worker through BkWorkerArg.
        /// </summary>
        private PCommonOpt mCommonOpt;

        //PQ100ファイル種別とアイコンのリソースマッピングテーブル
        Dictionary<EFILE_KIND, int> IconTbl = new Dictionary<EFILE_KIND, int>()
        { { EFILE_KIND.FOLDER, (int)EICON.FOLDER },
          { EFILE_KIND.FILE_VER, (int)EICON.FILE_OTHER },
          { EFILE_KIND.FILE_BMP, (int)EICON.FILE_BMP },
          { EFILE_KIND.FILE_ITV, (int)EICON.FILE_ITV },
          { EFILE_KIND.FILE_SET, (int)EICON.FILE_SET },
          { EFILE_KIND.FILE_EVL, (int)EICON.FILE_EVL },
          { EFILE_KIND.FILE_EVT, (int)EICON.FILE_EVT },
          { EFILE_KIND.FILE_WDU, (int)EICON.FILE_WDU },
          { EFILE_KIND.FILE_STA, (int)EICON.FILE_STA },
          { EFILE_KIND.FILE_ETC, (int)EICON.FILE_OTHER }
        };

        EResult ExecResult
        {
            set
            {
                // Once Success has been stored, every later assignment is ignored, so a failed
                // browse or cancelled import after a good import still reports Success.
                if (mExecResult != EResult.Success)
                {
                    mExecResult = value;
                }
            }
        }


        /// <summary>
        /// エクスプローラーの各行に使用するアイコン用のリソース
        /// </summary>
        private enum EICON
        {
            /// <summary>
            /// Values are positions in imageListTreeView and must stay in step with the image order
            /// in the designer file.
            /// </summary>
            FOLDER = 0,         // フォルダ
            FILE_SET = 1,       // 設定ファイル
            FILE_BMP = 2,       // 画像データファイル
            FILE_OTHER = 3,     // その他拡張子不明ファイル
            FILE_ITV = 4,       // 波形データファイル
            FILE_WDU = 5,       // 波形データファイル
            FILE_EVT = 6,       // ENV(ESS)ファイル
            FILE_EVL = 7,       // EVL(ESSリスト)ファイル
            FILE_STA = 8        // メモリ状態保持ファイル
        }

        #region イベントハンドラ

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="_ip"></param>
        /// <param name="_port"></param>
        /// <param name="_folderpath"></param>
        /// <param name="_opt"></param>
        public FrmCommandImport(string _ip, int _port, string _folderpath, PCommonOpt _opt)
        {
            // Resource texts are applied after InitializeComponent, so they override the texts
            // loaded from the form resources.
            InitializeComponent();
            this.Icon = Resources.PQ3100_ICO;
            Text = Resources.Lbl_Title;
            btnDisplay.Text = Resources.Btn_Display;
            btnDownLoad.Text = Resources.Btn_Import;
            btnClose.Text = Resources.Btn_Close;
            lblFileSizeStr.Text = Resources.Lbl_FileSize;
            rdobtnSD.Text = Resources.Lbl_SDCard;
            rdobtnFlash.Text = Resources.Lbl_Flash;

            // Only the connection object is created here; nothing is sent to the instrument until
            // the user presses the display button.
            CommWrap = new PQ3100CommandWrapper(_ip, _port);
            mCommonOpt = _opt;
            mGuidFolder = _folderpath;
        }

        /// <summary>
        /// ラジオボタンSDカード選択イベントハンドラ
        /// </summary>
        /// <param name="sender">btnDisplay</param>
        /// <param name="e">EventArgs</param>
        private void rdobtnSD_CheckedChanged(object sender, EventArgs e)
        {
            // Also fires when SD becomes unchecked, so switching to Flash clears the tree too;
            // nodes from one medium are never left on screen while the other is selected.
            tvFolder.Nodes.Clear();
            btnDownLoad.Enabled = false;
            lblFileSize.Text = "";

            return;
        }

        /// <summary>
        /// フォルダ構成の表示ボタンクリック時のイベントハンドラ
        /// </summary>
        /// <param name="sender">btnDisplay</param>
        /// <param name="e">EventArgs</param>
        private void btnDisplay_Click(object sender, EventArgs e)
        {
            LogWriter.PutLog("btnDisplay_Click : start");
            try
            {
                tvFolder.Nodes.Clear();
                lblFileSize.Text = "";
                // The whole form is disabled during the blocking device calls; the finally block
                // turns it back on, including after the early return when no SD card is present.
                this.Enabled = false;
                btnDownLoad.Enabled = false;
                EMEDIA media = (rdobtnSD.Checked) ? EMEDIA.SDCard : EMEDIA.Flash;


                //機種情報の取得
                mIdn = CommWrap.GetIdnInfo();

                // mIdn has already been refreshed by the time the SD card check runs; for Flash no
                // card check is made.
                if (media == EMEDIA.SDCard)
                {
                    ESDExist exist = CommWrap.GetSDExist();
                    if (exist == ESDExist.OFF)
                    {
                        MessageHelper.ShowMsgErrorEx(Resources.Msg_Error_SDCard_NotInsert, this);
                        return ;
                    }
                }
                // An empty parent path lists the media root; the nodes created here get ParentPath
                // "".
                CreateChildNode(tvFolder.Nodes, "",media);
                return ;
            }
            catch (CommandException cmdEx)
            {
                // A failed listing clears any partial tree, so a half-filled root never stays
                // visible.
                tvFolder.Nodes.Clear();
                LogWriter.PutLog(cmdEx.ToString());
                MessageHelper.ShowMsgErrorEx(cmdEx.CommErrMsg, this);
                ExecResult = EResult.Failure;
            }
            catch (Exception ex)
            {
                tvFolder.Nodes.Clear();
                LogWriter.PutLog(ex.ToString());
                LogWriter.PutLog("Hresult=" + PQ3100Util.GetExceptionHresult(ex));
                MessageHelper.ShowMsgErrorEx(Resources.Msg_Error_Etc + "\r\n" + Resources.Msg_Error_Detail + ex.Message, this);
                ExecResult = EResult.Failure;
            }
            finally
            {
                // Runs on every path out of the try, including the returns, so the form can never
                // be left disabled.
                this.Enabled = true;
                LogWriter.PutLog("btnDisplay_Click : end");
            }

            return;
        }

        /// <summary>
        /// ツリーとビューの展開イベント
        /// </summary>
        /// <param name="sender">btnDisplay</param>
        /// <param name="e">EventArgs</param>
        private void tvFolder_BeforeExpand(object sender, TreeViewCancelEventArgs e)
        {
            LogWriter.PutLog("tvFolder_BeforeExpand : start");
            try
            {
                // The medium is read from the radio buttons now rather than from the node, so
                // expanding after the medium was switched would use the current choice; the tree
                // is cleared on switching, which keeps the two in step.
                this.Enabled = false;
                EMEDIA media = (rdobtnSD.Checked) ? EMEDIA.SDCard : EMEDIA.Flash;

                if (media == EMEDIA.SDCard)
                {
                    ESDExist exist = CommWrap.GetSDExist();
                    if (exist == ESDExist.OFF)
                    {
                        MessageHelper.ShowMsgErrorEx(Resources.Msg_Error_SDCard_NotInsert, this);
                        e.Cancel = true;
                        return;
                    }
                }

                // Removes the placeholder (or children from an earlier expand) so each expand
                // reloads the folder from the device; the node's FullPath, for example
                // "PQ3100\DATA", becomes the parent path of its children.
                e.Node.Nodes.Clear();
                CreateChildNode(e.Node.Nodes, e.Node.FullPath,media);
            }
            catch (CommandException cmdEx)
            {
                e.Node.Nodes.Clear();
                LogWriter.PutLog(cmdEx.ToString());
                MessageHelper.ShowMsgErrorEx(cmdEx.CommErrMsg, this);
                // Puts the placeholder back and cancels the expand, so the node still shows an
                // expand glyph and the user can try again.
                e.Node.Nodes.Add(DUMMY_NODE_NAME);
                e.Cancel = true;
                ExecResult = EResult.Failure;
            }
            catch (Exception ex)
            {
                e.Node.Nodes.Clear();
                LogWriter.PutLog(ex.ToString());
                LogWriter.PutLog("Hresult=" + PQ3100Util.GetExceptionHresult(ex));
                MessageHelper.ShowMsgErrorEx(Resources.Msg_Error_Etc + "\r\n" + Resources.Msg_Error_Detail + ex.Message, this);
                e.Node.Nodes.Add(DUMMY_NODE_NAME);
                e.Cancel = true;
                ExecResult = EResult.Failure;
            }
            finally
            {
                this.Enabled = true;
                LogWriter.PutLog("tvFolder_BeforeExpand : end");
            }


            return;
        }

        /// <summary>
        /// ツリーとビューの展開イベント
        /// </summary>
        /// <param name="_parent_node">該当ノードの子供のノード</param>
        /// <param name="_parent_path">該当ノードのParentPath</param>
        /// <param name="_media">メディア</param>
        void CreateChildNode(TreeNodeCollection _parent_node, string _parent_path,EMEDIA _media)    
        {
            //指定フォルダの下のフォルダ取得
            List<string> folderlist = CommWrap.GetChildFolder(_parent_path,_media);
            // Folders are added before files, so in each tree level folders come first in the
            // order the device returned them.
            if (folderlist.Count > 0)
            {
                foreach (string foldername in folderlist)
                {
                    // Names that are empty, only dots or spaces, or contain characters not allowed
                    // in file names are left out, so a node name cannot add extra path segments
                    // when it is later joined into local paths.
                    if (!IsPlainEntryName(foldername))
                    {
                        LogWriter.PutLog("CreateChildNode : invalid folder name skipped");
                        continue;
                    }
                    TreeNode node = new TreeNode(foldername);
                    // The folder constructor takes no size; files below use the overload that also
                    // takes the size reported by the device.
                    ImportFile imfile = new ImportFile(foldername, _parent_path, _media);
                    node.Tag = imfile;
                    // The same icon is used for normal and selected states so the image does not
                    // change on selection.
                    node.ImageIndex = IconTbl[imfile.Kind];
                    node.SelectedImageIndex = IconTbl[imfile.Kind];
                    //取得したフォルダの下にフォルダが再帰的に表示されている
                    node.Nodes.Add(DUMMY_NODE_NAME);
                    _parent_node.Add(node);
                }
            }

            //指定フォルダの下のファイル取得
            Dictionary<string, int> filelist = CommWrap.GetFileList(_parent_path,_media);
            // Keys are file names and values are sizes in bytes as reported by the device; these
            // sizes later drive the download loop.
            if (filelist.Count > 0)
            {
                foreach (KeyValuePair<string, int> pair in filelist)
                {
                    if (!IsPlainEntryName(pair.Key))
                    {
                        LogWriter.PutLog("CreateChildNode : invalid file name skipped");
                        continue;
                    }
                    TreeNode node = new TreeNode(pair.Key);
                    ImportFile imfile = new ImportFile(pair.Key, _parent_path, pair.Value, _media);
                    node.Tag = imfile;
                    node.ImageIndex = IconTbl[imfile.Kind];
                    node.SelectedImageIndex = IconTbl[imfile.Kind];
                    _parent_node.Add(node);
                }
            }
        }


        private void tvFolder_BeforeSelect(object sender, TreeViewCancelEventArgs e)
        {
            EMEDIA media = (rdobtnSD.Checked) ? EMEDIA.SDCard : EMEDIA.Flash;
            // Download is allowed only for folders, but never for the SD card's top-level "PQ3100"
            // node; on Flash no node counts as the root.
            bool rootnode = false;
            bool childnode = false;

            if (media == EMEDIA.SDCard)
            {
                // FullPath equals "PQ3100" only for a top-level node of that name, because deeper
                // nodes include their parents, such as "PQ3100\DATA".
                if (e.Node.FullPath.Equals("PQ3100"))
                {
                    rootnode = true;
                }
                else
                {
                    rootnode = false;
                }
            }

            // A node without an ImportFile tag, such as the placeholder, leaves both flags false
            // and enables the button; btnDownLoad_Click then does nothing for it because it checks
            // the tag again.
            if (e.Node.Tag is ImportFile) 
            {
                ImportFile file = (ImportFile)e.Node.Tag;
                if (file.Kind == EFILE_KIND.FOLDER)
                {
                    childnode = false;
                }
                else
                {
                    childnode = true;
                }
            }

            // File nodes and the SD root disable the button; for example selecting "PQ3100\DATA"
            // (a folder) enables it, while selecting a file inside it disables it.
            if (rootnode || childnode) 
            {
                btnDownLoad.Enabled = false;
            } 
            else 
            {
                btnDownLoad.Enabled = true;
            }
        }


        /// <summary>
        /// ツリーとビューの選択イベント
        /// </summary>
        /// <param name="sender">btnDisplay</param>
        /// <param name="e">EventArgs</param>
        private void tvFolder_AfterSelect(object sender, TreeViewEventArgs e)
        {
            try
            {
                // ノードを選択した時、サイズ表示する
                if (tvFolder.SelectedNode.Tag is ImportFile)
                {
                    // Folders have no size shown; files show the size from the device listing in a
                    // readable unit.
                    ImportFile tag = (ImportFile)tvFolder.SelectedNode.Tag;
                    if (tag.Kind == EFILE_KIND.FOLDER)
                    {
                        lblFileSize.Text = "";
                    }
                    else
                    {
                        // For example a size of 1536 shows as "1.50KB".
                        lblFileSize.Text = ConvFileSizeToDispSize(tag.Size);
                    }
                }
                else
                {
                    lblFileSize.Text = "";
                }
            }
            catch (Exception ex)
            {
                LogWriter.PutLog(ex.ToString());
                LogWriter.PutLog("Hresult=" + PQ3100Util.GetExceptionHresult(ex));
                MessageHelper.ShowMsgErrorEx(Resources.Msg_Error_Etc + "\r\n" + Resources.Msg_Error_Detail + ex.Message, this);
                ExecResult = EResult.Failure;
            }
            finally
            {
            }

            return;
        }

        /// <summary>
        /// ダウンロードボタンクリック時のイベントハンドラ
        /// </summary>
        /// <param name="sender">btnDisplay</param>
        /// <param name="e">EventArgs</param>
        private void btnDownLoad_Click(object sender, EventArgs e)
        {
            LogWriter.PutLog("btnDownLoad_Click : start");
            FrmProgress f = null;
            try
            {
                //ツリーに行が無かったらリターン
                if (tvFolder.SelectedNode == null)
                {
                    // Nothing selected is treated as a cancel and the form stays enabled because
                    // the return happens before it is disabled.
                    ExecResult = EResult.Cancel;
                    return;
                }

                // Disabled here and re-enabled in finally, which also runs after the early returns
                // below.
                this.Enabled = false;

                // A selection that is not an ImportFile falls through with no action and no change
                // to the result.
                if (tvFolder.SelectedNode.Tag is ImportFile)
                {
                    ImportFile tag = (ImportFile)tvFolder.SelectedNode.Tag;
                    string select_path = "";
                    // Only folders are imported; a file selection sets Cancel and returns.
                    if (tag.Kind == EFILE_KIND.FOLDER)
                    {

                        string path;             //インポート判定用フォルダパス

                        // SDカード挿入チェック
                        if (tag.Media == EMEDIA.SDCard)
                        {
                            ESDExist exist = CommWrap.GetSDExist();
                            if (exist == ESDExist.OFF)
                            {
                                MessageHelper.ShowMsgErrorEx(Resources.Msg_Error_SDCard_NotInsert, this);
                                ExecResult = EResult.Failure;
                                return;
                            }
                        }

                        //インポート先のGenn::ect上のフォルダ
                        select_path = GetUserSelectFolderPath();                         //ユーザが選択したフォルダ
                        // An empty string means the folder dialog was cancelled.
                        if (select_path.Equals(""))
                        {
                            ExecResult = EResult.Cancel;
                            return;
                        }

                        //パスの長さのチェック
                        if (select_path.Length > 237)
                        {
                            // Selected paths longer than 237 characters are rejected before
                            // anything is deleted or created.
                            MessageHelper.ShowMsgErrorEx(Resources.Msg_Error_Path_TooLong, this);
                            ExecResult = EResult.Failure;
                            return;
                        }


                        //フォルダ
                        path = select_path + "\\" + tag.Name;

                        //フォルダが既に存在したら上書き確認
                        if (Directory.Exists(path))
                        {
                            // If the target folder, for example "D:\out\DATA", already exists, the
                            // user must agree before it and all its content are deleted.
                            DialogResult ret = MessageHelper.ShowMsgErrorEx_YesNo(path + "\r\n" + Resources.Msg_Ques_Overwrite_Folder, this);
                            if (ret == DialogResult.No)
                            {
                                LogWriter.PutLog("btnDownLoad_Click : User Select Directry OverWrite? : No");
                                ExecResult = EResult.Cancel;
                                return;
                            }
                            // Deletes recursively, so the download starts from an empty folder
                            // named after the selected device folder.
                            Directory.Delete(path, true);
                        }
                        // Builds the same path shape the worker uses, such as "\PQ3100\DATA" under
                        // the SD or FLASH root, so the old copy kept for header data is removed
                        // without asking.
                        string parent_path = (tag.ParentPath == "") ? "" : "\\" + tag.ParentPath;
                        string gennect_path = GetMediaRootFolderPath(tag.Media) + parent_path + "\\" + tag.Name;

                        //Gennectにフォルダが在ったら消す
                        if (Directory.Exists(gennect_path))
                        {
                            // This second copy is replaced silently, unlike the user's folder.
                            LogWriter.PutLog("btnDownLoad_Click : Gennect Cross Directry OverWrite");
                            Directory.Delete(gennect_path, true);
                        }

                    }
                    else
                    {
                        // Reached only for file nodes, which the BeforeSelect handler normally
                        // keeps from enabling the button.
                        ExecResult = EResult.Cancel;
                        return;
                    }

                    //別スレッドで実行
                    BkWorkerArg commandarg = new BkWorkerArg(select_path, (ImportFile)tvFolder.SelectedNode.Tag, mCommonOpt);
                    // The progress dialog runs bkworker_DoWork on a background worker; its dialog
                    // result tells how the work ended.
                    f = new FrmProgress(Resources.Lbl_Prg_Title, Resources.PQ3100_ICO, new DoWorkEventHandler(bkworker_DoWork), commandarg);

                    //ここでスレッド実行する
                    DialogResult ret2 = f.ShowDialog(this);

                    // Cancel covers both a user cancel and the worker setting e.Cancel, such as
                    // when ImportFolder returns Cancel.
                    if (ret2 == DialogResult.Cancel)
                    {
                        LogWriter.PutLog("btnDownLoad_Click : bkworker_DoWork cancel");
                        ExecResult = EResult.Cancel;
                        return;
                    }
                    else if (ret2 == DialogResult.Abort)
                    {
                        // The worker's exception is rethrown here so the catch blocks below log it
                        // and show the message on the UI thread.
                        Exception err = f.Err;
                        ExecResult = EResult.Failure;
                        throw err;
                    }
                    else if (ret2 == DialogResult.OK)
                    {
                        // A failure found by ImportFolder arrives through this OK branch as a
                        // BkWorkerResult, so ExecResult may become Failure here as well as
                        // Success.
                        EResult res = f.Result;

                        
                        LogWriter.PutLog("bkworker_DoWork : success retval={0}", res.ToString());
                        ExecResult = res;
                    }

                }
            }
            catch (CommandException cmdEx)
            {
                LogWriter.PutLog(cmdEx.ToString());
                MessageHelper.ShowMsgErrorEx(cmdEx.CommErrMsg, this);
                ExecResult = EResult.Failure;
            }
            catch (Exception ex)
            {
                LogWriter.PutLog(ex.ToString());
                LogWriter.PutLog("Hresult=" + PQ3100Util.GetExceptionHresult(ex));
                MessageHelper.ShowMsgErrorEx(Resources.Msg_Error_Etc + "\r\n" + Resources.Msg_Error_Detail + ex.Message, this);
                ExecResult = EResult.Failure;
            }
            finally
            {
                // The progress form is disposed on every path, including after the exception
                // thrown for Abort.
                if (f != null)
                {
                    f.Dispose();
                    f = null;
                }
                // Focus goes back to the tree so the user can pick another folder right away.
                this.Enabled = true;
                tvFolder.Focus();
                LogWriter.PutLog("btnDownLoad_Click : end");
            }

            return;
        }

        private string GetUserSelectFolderPath()
        {
            // Opens at the desktop and lets the user create a new target folder.
            FolderBrowserDialog folder = new FolderBrowserDialog();
            folder.Description = Resources.Msg_Select_Folder;
            folder.RootFolder = Environment.SpecialFolder.Desktop;
            folder.ShowNewFolderButton = true;
            DialogResult dg = folder.ShowDialog(this);

            if (dg == DialogResult.OK)
            {
                return folder.SelectedPath;
            }

            // The empty string is the cancel marker tested by btnDownLoad_Click.
            return "";
        }

        private void bkworker_DoWork(object sender, DoWorkEventArgs e)
        {
            LogWriter.PutLog("bkworker_DoWork : start");
            // Runs on the worker thread, so it only reaches the UI through ReportProgress and the
            // progress form.
            BackgroundWorker worker = (BackgroundWorker)sender;
            BkWorkerArg arg = (BkWorkerArg)e.Argument;
            // The language option is set on this thread before any resource text is read for the
            // progress messages.
            PQ3100Util.SetLang(arg.commonOpt.Lang);
            ImportFile file = arg.importFile;
            FrmProgress frmprog = arg.frmProgress;
            EResult retval = EResult.Cancel;
            string err_msg = "";

            ProgressInfo pi = new ProgressInfo();

            // Checks for a cancel made before any device command is sent.
            if (worker.CancellationPending)
            {
                e.Cancel = true;
                LogWriter.PutLog("bkworker_DoWork : cancel");
                return;
            }

            //フォルダのインポート
            string parent_path = (file.ParentPath == "") ? "" : "\\" + file.ParentPath;
            // Device paths here start with a backslash: a folder "DATA" with ParentPath "PQ3100"
            // becomes "\PQ3100\DATA", and a top-level folder "PQ3100" becomes "\PQ3100".
            string PQ3100_file_path = parent_path + "\\" + file.Name;

            // The user's target folder and the selected folder's name are passed so ImportFolder
            // can rebuild the device tree below the target.
            retval = ImportFolder(PQ3100_file_path, file.Media, file.Name, arg.select_path, worker, pi, frmprog, out err_msg);

            //Exceptionを使ってUI側に値を受け渡すと、遷移してしまう為
            if (retval == EResult.Cancel)
            {
                // Cancel is reported through e.Cancel, which the progress form turns into
                // DialogResult.Cancel.
                e.Cancel = true;
                LogWriter.PutLog("bkworker_DoWork : end");
                return;
            }

            //失敗した場合はエラーメッセージを結果として返す
            if (retval == EResult.Failure)
            {
                // The error text goes back as a result object rather than an exception so the form
                // shows it without leaving the dialog flow.
                e.Result = new BkWorkerResult(retval, err_msg);
                LogWriter.PutLog("bkworker_DoWork : end");
                return;
            }

            //成功した場合
            worker.ReportProgress(100, pi);
            // Progress is forced to 100 only on success, after every file has been written.
            e.Result = new BkWorkerResult(retval);
            LogWriter.PutLog("bkworker_DoWork : end");
        }



        /// <summary>
        /// フォルダのインポート処理
        /// </summary>
        /// <param name="_folder_path"></param>
        /// <param name="_media"></param>
        /// <param name="_sel_folder_name"></param>
        /// <param name="_sel_path"></param>
        /// <param name="_bw"></param>
        /// <param name="_pi"></param>
        /// <param name="_frmprg"></param>
        /// <param name="_err_msg"></param>
        /// <returns></returns>
        EResult ImportFolder(string _folder_path,  EMEDIA _media,string _sel_folder_name, string _sel_path, BackgroundWorker _bw, ProgressInfo _pi, FrmProgress _frmprg, out string _err_msg)
        {

            EResult retval = EResult.Success;
            long download_total_size = 0;
            string skip_files;
            _err_msg = "";
            // Sizes are zeroed before the first report so the progress form shows the status
            // message with no size yet.
            _pi.Total_Size = 0;
            _pi.Remain_Total_Size = 0;
            _pi.Msg = Resources.Msg_Prg_Gettring_MesureState_and_FileInfo;
            _bw.ReportProgress(_pi.PercentProg, _pi);

            //最初に計測ステータスを取得して、インポートできる状態か確認する
            EMEAS_STATE state = CommWrap.GetMeasState();
            // The measurement state is read once and used for both the Flash check and the SD
            // recording-folder check.
            LogWriter.PutLog("ImportFolder : EMEAS_STATE.state={0}", (int)state);

            // Stops before any file listing when Flash is recording or waiting to record.
            if (!CheckMeasState(state, _media, out _err_msg))
            {
                return EResult.Failure;
            }

            if (_bw.CancellationPending)
            {
                return EResult.Cancel;
            }

            // ダウンロードする指定したフォルダ配下のファイルを全て取得し、フォルダ作成情報とファイル情報リストを取得
            List<ImportFile> downloadlist = new List<ImportFile>();

            //再帰的にフルパスを作成してハードディスクに保存(このフォルダ配下のpath一覧をリストにして再帰的に処理)
            downloadlist = RecursiveCreateFileList(downloadlist, _folder_path, _media, out skip_files, out download_total_size);

            // Files left out for size are shown in one message, but the import still goes on with
            // the rest.
            if (!skip_files.Equals(""))
            {
                _frmprg.MsgBox(Resources.Msg_Info_SkipImportFile + skip_files, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information);
            }

            // A folder holding no files at any depth, or only skipped ones, counts as a failure.
            if (downloadlist.Count == 0)
            {
                _err_msg = Resources.Msg_Error_Dl_File_NotExist;
                return EResult.Failure;
            }

            if (_bw.CancellationPending)
            {
                return EResult.Cancel;
            }

            //取得したリストに対してPQと照合する 
            if (!CheckDownloadFolder(downloadlist, state, _media, out _err_msg))
            {
                // Fails when SD is recording and any listed file lies under the folder being
                // recorded to.
                return EResult.Failure;
            }

            if (_bw.CancellationPending)
            {
                return EResult.Cancel;
            }

            // Total and remaining sizes are set only now, from the files that will really be
            // downloaded.
            _pi.Total_Size = download_total_size;
            _pi.Remain_Total_Size = download_total_size;
            int file_cnt = 0;

            // ダウンロードを行う
            foreach (ImportFile dlfile in downloadlist)
            {
                // 作成フォルダパスを作成
                string parent_path = dlfile.ParentPath + "\\";
                // The trailing backslash lets the match also hit when the selected folder is the
                // last segment: for ParentPath "\DATA\A\SUB" and folder "A", "\A\" is found at 5
                // and Substring(5) gives "\A\SUB".
                int pos = parent_path.IndexOf("\\" + _sel_folder_name + "\\");
                // Cuts the ParentPath itself, not the padded copy, so "\DATA\A" with folder "A"
                // gives "\A" with no trailing backslash.
                string select_subpath = dlfile.ParentPath.Substring(pos);
                string select_sub_path = _sel_path + select_subpath;

                //選択したフォルダパスに作成
                Directory.CreateDirectory(select_sub_path);

                //MPSファイル作成用のフォルダ
                Directory.CreateDirectory(GetMediaRootFolderPath(dlfile.Media) + dlfile.ParentPath);

                // The counter counts files, not folders; for 3 files the messages read "1/3",
                // "2/3" and "3/3" followed by the device path.
                file_cnt++;
                string s_count = file_cnt + "/" + downloadlist.Count + " " + Resources.Lbl_Importing + "\r\n" + dlfile.ParentPath + "\\" + dlfile.Name;
                _pi.Msg = s_count;
                _bw.ReportProgress(_pi.PercentProg, _pi);

                // The first result that is not Success (a cancel or a failure) stops the loop,
                // leaving files written so far in place.
                retval = ImportOneFile(dlfile.Name, dlfile.ParentPath, dlfile.Size, _media, select_sub_path, _bw, _pi, out _err_msg);
                if (retval != EResult.Success)
                {
                    return retval;
                }


            }

            // 記録日時取得
            SetMeasDateTime(_folder_path, _media);

            // The recording time is read from the selected device folder only after all files are
            // downloaded.
            return retval;
        }

        bool CheckMeasState(EMEAS_STATE _state, EMEDIA _media, out string _err_msg)
        {
            _err_msg = "";

            // Flashは記録中・記録待機中ならインポートしない
            if (_media == EMEDIA.Flash)
            {
                // On Flash, RUN and WAIT each give their own message; any other state passes.
                if (_state == EMEAS_STATE.RUN || _state == EMEAS_STATE.WAIT)
                {
                    _err_msg = (_state == EMEAS_STATE.RUN) ? Resources.Msg_Error_Dl_Folder_OnRec : Resources.Msg_Error_Dl_Folder_OnWait;
                    return false;
                }

                return true;
            }

            // SD always passes here; its recording case is checked later against the file list by
            // CheckDownloadFolder.
            return true;
        }


        /// <summary>
        /// 指定フォルダ配下のファイル一覧を再帰的に作成
        /// </summary>
        /// <param name="_file_list"></param>
        /// <param name="_parent_path"></param>
        /// <param name="_media"></param>
        /// <param name="_skip_files"></param>
        /// <param name="_total_file_size"></param>
        /// <returns></returns>
        List<ImportFile> RecursiveCreateFileList(List<ImportFile> _file_list, string _parent_path, EMEDIA _media, out string _skip_files, out long _total_file_size)
        {
            _total_file_size = 0;
            _skip_files = "";

            // ダウンロードする指定フォルダ配下のファイル一覧取得 Key=ファイル名 Value=ファイルサイズ
            Dictionary<string, int> files = CommWrap.GetFileList(_parent_path, _media);
            // Files of this folder are listed before its subfolders are visited, so the list is in
            // depth-first order with each folder's files ahead of deeper ones.
            if (files.Count > 0)
            {
                foreach (KeyValuePair<string, int> pair in files)
                {
                    if (!IsPlainEntryName(pair.Key))
                    {
                        LogWriter.PutLog("RecursiveCreateFileList : invalid file name skipped");
                        continue;
                    }
                    // Files larger than 209715200 bytes are not downloaded but noted with their
                    // device path.
                    if (pair.Value > 209715200)
                    {
                        // Each skipped entry starts with a line break so the message lists one
                        // path per line.
                        _skip_files += "\r\n" + _parent_path + "\\" + pair.Key;
                    }
                    else
                    {
                        // Only kept files count toward the total size used for progress.
                        ImportFile importfile = new ImportFile(pair.Key, _parent_path, pair.Value, _media);
                        _total_file_size += pair.Value;

                        _file_list.Add(importfile);
                    }
                }
            }

            // ダウンロードする指定フォルダ配下のフォルダ一覧取得
            List<string> folderlist = CommWrap.GetChildFolder(_parent_path, _media);
            if (folderlist.Count > 0)
            {
                foreach (string foldername in folderlist)
                {
                    if (!IsPlainEntryName(foldername))
                    {
                        LogWriter.PutLog("RecursiveCreateFileList : invalid folder name skipped");
                        continue;
                    }

                    // The recursive call receives the same list and adds the child's files to it
                    // directly; its own total and skipped names are returned through the out
                    // parameters and added to this level's.
                    long totalFileSize = 0;
                    string err_msg;
                    //取得したフォルダ配下のフォルダを再帰的に取得する
                    List<ImportFile> childList = RecursiveCreateFileList(_file_list, _parent_path + "\\" + foldername, _media, out err_msg, out totalFileSize);
                    // Totals add up along the recursion: a folder with 1000 bytes of files and one
                    // subfolder with 500 bytes yields 1500.
                    _total_file_size += totalFileSize;
                    _skip_files += err_msg;

                    // 重複処理無し
                    _file_list.Concat(childList);
                }
            }

            // The same list object passed in is returned, now holding every accepted file under
            // _parent_path.
            return _file_list;
        }

        /// <summary>
        /// SDカード記録中の場合、記録先フォルダがダウンロード対象に含まれていないか確認
        /// </summary>
        /// <param name="_file_list"></param>
        /// <param name="_state"></param>
        /// <param name="_media"></param>
        /// <param name="_err_msg"></param>
        /// <returns></returns>
        bool CheckDownloadFolder(List<ImportFile> _file_list, EMEAS_STATE _state, EMEDIA _media, out string _err_msg)
        {
            _err_msg = "";

            // Only an SD import during recording is checked; Flash never gets here in that state
            // because CheckMeasState already refused it.
            if (_media == EMEDIA.SDCard)
            {
                if (_state == EMEAS_STATE.RUN)
                {
                    // 記録先にフォルダパス取得
                    string save_folder = CommWrap.GetSaveFolder(_media);
                    LogWriter.PutLog("CheckDownloadFolder : save folder={0}", save_folder);

                    //記録先フォルダ配下のファイルが含まれていたらエラー
                    foreach (ImportFile file in _file_list)
                    {
                        string s = file.ParentPath + "\\";
                        // Both paths are wrapped in backslashes so whole segments must match: save
                        // folder "REC01" matches "\PQ3100\REC01\" but not "\PQ3100\REC011\".
                        if (s.Contains("\\" + save_folder + "\\"))
                        {
                            _err_msg = Resources.Msg_Error_Dl_RecordingFolder;
                            return false;
                        }
                    }
                }
            }

            return true;
        }


        EResult ImportOneFile(string _file_name, string _parent_path, int _file_size, EMEDIA _media, string _output_path, BackgroundWorker _bw, ProgressInfo _pi, out string _err_msg)
        {
            EResult retval = EResult.Success;
            _err_msg = "";
            FileStream f = null;
            try
            {

                // ファイルを作成
                string fullname = _output_path + @"\" + _file_name;
                // FileMode.Create truncates any existing file with the same name.
                f = File.Open(fullname, FileMode.Create, FileAccess.Write);

                // ファイルダウンロード処理開始
                CommWrap.StartDownloadFile(_file_name, _parent_path, _media);

                // ファイルデータ受信
                int remain_file_size = _file_size;
                // The file is read in blocks of at most 65535 bytes; a 150000-byte file is
                // requested as 65535, 65535 and 18930.
                while (remain_file_size > 0)
                {
                    int request_size = 0;

                    // A size of zero or less skips the loop and leaves an empty local file that is
                    // still copied.
                    if (remain_file_size > 65535)
                    {
                        request_size = 65535;
                    }
                    else
                    {
                        request_size = remain_file_size;
                    }

                    //指定ブロック数受信 byte[] returnDataに結果を受けている。
                    byte[] binResBlock = CommWrap.ReadDownloadData(request_size);
                    // Cancel is checked after each block is received, and the device transfer is
                    // cancelled before returning; the partly written file is closed in finally and
                    // not copied.
                    if (_bw.CancellationPending)
                    {
                        CommWrap.CancelCommand();
                        retval = EResult.Cancel;
                        return retval;
                    }

                    //ブロック単位でファイルにbyte型で書き込む
                    f.Write(binResBlock, 0, binResBlock.Length);

                    // The remaining count drops by what was really received, which may be less
                    // than requested.
                    remain_file_size -= binResBlock.Length;
                    _pi.Remain_Total_Size -= binResBlock.Length;
                    _bw.ReportProgress(_pi.PercentProg, _pi);
                }

                // The stream is closed and cleared before the copy so the file can be read, and so
                // finally does not close it a second time.
                f.Close();
                f = null;
                //MPSファイル作成用のフォルダにもコピー
                File.Copy(fullname, GetMediaRootFolderPath(_media) + _parent_path + @"\" + _file_name);

            }
            finally
            {
                if (f != null)
                {
                    f.Close();
                }
            }

            return retval;
        }

        void SetMeasDateTime(string _folder_path, EMEDIA _media)
        {
            //未取得の場合のみフォルダの作成日時を取得する
            if (mImportDateTime.CompareTo(new DateTime()) == 0)
            {
                // Only the first successful import sets the time, and it is the creation time of
                // the selected device folder.
                mImportDateTime = CommWrap.GetMakeTime(_folder_path, _media);
            }
        }

        private static bool IsPlainEntryName(string _name)
        {
            // Trim removes dots and spaces from both ends, so ".", ".." and "  " fail; any
            // character from Path.GetInvalidFileNameChars, such as a backslash, also fails.
            return !string.IsNullOrEmpty(_name)
                && _name.Trim('.', ' ').Length > 0
                && _name.IndexOfAny(Path.GetInvalidFileNameChars()) < 0;
        }

        string GetMediaRootFolderPath(EMEDIA _media)
        {
            // SDカード
            if (_media == EMEDIA.SDCard)
            {
                // Both media roots sit under the folder given to the constructor, so SD and Flash
                // copies never share a path.
                return mGuidFolder + @"\SD";
            }

            // Flash
            return mGuidFolder + @"\FLASH";
        }   

        private void FrmCommandImport_Closing(object sender, FormClosingEventArgs e)
        {
            // 通信中のコマンドがあるかもしれないので
            if (CommWrap != null) {
                // Runs on every close, whether from the close button or the window frame, so a
                // download left running is stopped on the device side.
                CommWrap.CancelCommand();
            }

        }

        /// <summary>
        /// コモンヘッダ生成
        /// </summary>
        /// <param name="_datetime">記録日時</param>
        /// <param name="_idn">機種情報</param>
        /// <param name="_folder_name">フォルダ名</param>
        /// <returns></returns>
        CommonHeader CreateCommonHeader(DateTime _datetime, IdnInfo _idn, string _folder_name)
        {
            // Only the date, instrument, model, serial and folder come from the import; every
            // other field gets an empty value and the type is fixed to "PQ3100".
            CommonHeader common_header = new CommonHeader
            {
                Comment = "",
                Additional = new List<string>(),
                Check = false,
                CoFolders = new List<string>(),
                Datetime = CommonUtility.GetDateTimeString(_datetime),
                Title = "",
                Type = "PQ3100",
                Uuid = "",
                Gps = new List<string>(),
                GroupPath = "",
                Instrument = new List<string>() { _idn.Instrument },
                Model = new List<string>() { _idn.Model },
                Serial = new List<string>() { _idn.Serial },
                Tag = new List<string>(),
                Folder = _folder_name,
            };

            return common_header;
        }

        //サイズ表示用
        private string ConvFileSizeToDispSize(int size)
        {
            string dispsize = size.ToString();
            double conv = 0;


            // Units step by 1024; for example 1500000 falls in the MB range, 1500000 / 1048576 is
            // 1.4305, truncation keeps 1.43, and it shows "1.43MB".
            if (size < 1024)
            {
                conv = size;
                dispsize = conv.ToString(CultureInfo.InvariantCulture) + "Byte";
            }
            else if (size < 1048576)
            {
                conv = Convert.ToDouble(size) / 1024;
                // Truncating instead of rounding keeps the value from showing higher than the real
                // size: 2047 bytes gives 1.999 and shows "1.99KB", not "2.00KB".
                conv = Math.Truncate(conv * 100) / 100;
                dispsize = conv.ToString("F2", CultureInfo.InvariantCulture) + "KB";
            }
            else if (size < 1073741824)
            {
                conv = Convert.ToDouble(size) / (1024 * 1024);
                conv = Math.Truncate(conv * 100) / 100;
                dispsize = conv.ToString("F2", CultureInfo.InvariantCulture) + "MB";
            }
            else if (size < 1099511627776)
            {
                conv = Convert.ToDouble(size) / (1024 * 1024 * 1024);
                conv = Math.Truncate(conv * 100) / 100;
                dispsize = conv.ToString("F2", CultureInfo.InvariantCulture) + "GB";
            }

            // The invariant culture always uses a dot as the decimal sign, whatever the user's
            // language setting.
            return dispsize;
        }

        private void btnCommandTest_Click(object sender, EventArgs e)
        {
        }

        private void btnClose_Click(object sender, EventArgs e)
        {
            this.Close();
        }
        #endregion
    }
}
