/*
 * Dialog that lets the user pick memory units on a battery instrument reached over USB and import
 * them either into the data store folder or into a named CSV file, with the import running on a
 * BackgroundWorker. On load it asks the instrument which memory units hold data and enables only
 * those unit buttons. Each unit button carries a ButtonStatus in its Tag, and the click and
 * enabled-changed handlers keep its Selected and Valid flags in step with the button's look.
 * btnImport_Click checks the selection, folder and file name, hands an ImportMemory job to
 * bkWorker and locks the controls until bkWorker_RunWorkerCompleted unlocks them. Result starts as
 * a cancelled DB import and is replaced only when the worker finishes without error or
 * cancellation.
 */
using System;
using System.Data;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Text;
using System.Windows.Forms;

using System.IO;
using PluginContract.Helper;

using BRILAVEL.GENNECT.Communication;
using BRILAVEL.GENNECT.One.Common.Utilities;
using GENNECTXHelper;

namespace PBattery
{
    public partial class FrmBatteryImport : Form
    {
        #region Member
        /// <summary>
        /// Serial port and baud rate for the instrument connection; Model picks the query dialect
        /// in GetValidUnit. The same object is also passed to ImportMemory.
        /// </summary>
        private PluginContract.CommInfoUsb mCommUsb;
        private MenuItemCollection mMenuItemCollection;
        private PanelSwitcher mPanelSwitcher;
        /// <summary>
        /// Folder used as the import target when the DB destination is chosen; see GetTargetFolder.
        /// </summary>
        private string mDataStore;
        private PluginContract.PCommonOpt mCommonOpt;
        /// <summary>
        /// Holds one ButtonStatus per unit. The constructor puts these into the button Tags, and
        /// btnImport_Click reads the selection back through this collection.
        /// </summary>
        private ButtonStatusCollection mButtonStts = new ButtonStatusCollection();

        /// <summary>
        /// Read by the caller after the dialog closes. It keeps its cancelled default unless a
        /// worker run completes normally.
        /// </summary>
        public ImportResult Result { get; set; }
        #endregion


        #region Contrustor
        public FrmBatteryImport(PluginContract.CommInfoUsb commUsb, string _data_store, PluginContract.PCommonOpt _common_opt)
        {
            InitializeComponent();
            // Default result: a cancelled DB import with empty lists, so closing without importing
            // reports Cancel rather than null.
            Result = new ImportResult(EImportType.DEV_DB, EImportResult.Cancel, new List<BRILAVEL.GENNECT.One.Common.Model.CommonHeader>(), new List<PluginContract.PMessagePlugin>());

            // 渡されたデータを保存
            this.mCommUsb = commUsb;
            this.mDataStore = _data_store;
            this.mCommonOpt = _common_opt;

            // パネル描画処理の初期化
            mPanelSwitcher = new PanelSwitcher();
            mPanelSwitcher.Add(this.pnlContentImport);
            this.mPanelSwitcher.Select("pnlContentImport");

            // ボタンの状態を初期化
            btnA.Tag = mButtonStts.StatusA;
            // Each Tag links a unit button to its status object, which BtnClickRoutine,
            // BtnEnableChangedRoutine, SelectRoutine and DeSelectRoutine all reach through Tag.
            btnB.Tag = mButtonStts.StatusB;
            btnC.Tag = mButtonStts.StatusC;
            btnD.Tag = mButtonStts.StatusD;
            btnE.Tag = mButtonStts.StatusE;
            btnF.Tag = mButtonStts.StatusF;
            btnG.Tag = mButtonStts.StatusG;
            btnH.Tag = mButtonStts.StatusH;
            btnJ.Tag = mButtonStts.StatusJ;
            btnL.Tag = mButtonStts.StatusL;
            btnN.Tag = mButtonStts.StatusN;
            btnP.Tag = mButtonStts.StatusP;

            // インポート処理メニューの生成
            mMenuItemCollection = new MenuItemCollection();
            // The grid is read-only and lists the import menu entries, showing only their Name
            // column (see mdgvImport_DataBindingComplete).
            this.bsMenuImport.DataSource = mMenuItemCollection.ListImportMenu;
            this.bsMenuImport.ResetBindings(false);

            //プログレスバーの初期化
            this.btnCancelImport.Enabled = false;
            this.tsLblProgress.Text = "";

            string _init_Dir = "";
            // An empty saved setting falls back to the user's desktop folder.
            _init_Dir = (string.IsNullOrEmpty(Properties.Settings.Default.InitExportDir)) ?
                        System.Environment.GetFolderPath(Environment.SpecialFolder.Desktop) : Properties.Settings.Default.InitExportDir;
            this.tbxFolder.Text = _init_Dir;

            // Radio buttons in the same group uncheck each other, so rbtnDB's CheckedChanged
            // handler alone tracks both choices. When this line changes the state, it disables the
            // CSV-only controls.
            rbtnDB.Checked = true;
        }
        #endregion


        #region Form Event
        private void FrmBatteryImport_Load(object sender, EventArgs e)
        {
            try
            {
                // Any exception from the device query is shown as an error box, and the form stays
                // open.
                this.UpdateValidUnit();
            }
            catch (Exception ex)
            {
                PluginContract.Helper.MessageHelper.ShowMsgErrorEx(ex.Message, this);
            }
        }

        private void UpdateValidUnit()
        {
            Dictionary<EMemUnit, bool> _mem_valid_stts = this.GetValidUnit();
            // The statuses are applied only when the device reported exactly one flag per unit. A
            // failed connection or a short reply leaves every button's Enabled state unchanged.
            if (BatteryConst.Unit_Count == _mem_valid_stts.Count)
            {
                this.btnA.Enabled = _mem_valid_stts[EMemUnit.A];
                this.btnB.Enabled = _mem_valid_stts[EMemUnit.B];
                this.btnC.Enabled = _mem_valid_stts[EMemUnit.C];
                this.btnD.Enabled = _mem_valid_stts[EMemUnit.D];
                this.btnE.Enabled = _mem_valid_stts[EMemUnit.E];
                this.btnF.Enabled = _mem_valid_stts[EMemUnit.F];
                this.btnG.Enabled = _mem_valid_stts[EMemUnit.G];
                this.btnH.Enabled = _mem_valid_stts[EMemUnit.H];
                this.btnJ.Enabled = _mem_valid_stts[EMemUnit.J];
                this.btnL.Enabled = _mem_valid_stts[EMemUnit.L];
                this.btnN.Enabled = _mem_valid_stts[EMemUnit.N];
                this.btnP.Enabled = _mem_valid_stts[EMemUnit.P];
            }
        }

        private Dictionary<EMemUnit, bool> GetValidUnit()
        {
            Dictionary<EMemUnit, bool> _mem_valid_stts = new Dictionary<EMemUnit, bool>();
            // The connection is made fresh for this query and closed in the finally block, which
            // also runs when Connect fails.
            HUsbClient client = new HUsbClient(mCommUsb.Com, mCommUsb.BaudRate);

            try
            {
                if (false == client.Connect())
                {
                    return _mem_valid_stts;
                }

                string _response = "";
                bool _result = false;
                // Only the two battery instrument types are queried. Any other model sets _result
                // to false and returns the empty dictionary.
                switch (BatteryConst.GetBatteryInstrumentType(this.mCommUsb.Model))
                {
                    case EBInstrumentType._BT3554:
                        _result = client.SendReceive(":MEM:CHECK?" + "\r\n", out _response);
                        break;
                    case EBInstrumentType._3554:
                        _result = client.SendReceive(":MEM:CHECK?" + "\r\n", out _response);
                        break;
                    default:
                        _result = false;
                        break;
                }
                if (!_result)
                {
                    return _mem_valid_stts;
                }
                List<char> _strSplit;
                switch (BatteryConst.GetBatteryInstrumentType(this.mCommUsb.Model))
                {
                    case EBInstrumentType._BT3554:
                        _strSplit = CommonUtility.GetChars(_response);
                        break;
                    case EBInstrumentType._3554:
                        _strSplit = CommonUtility.GetChars(_response);
                        break;
                    default:
                        _strSplit = null;
                        break;
                }
                // Character i becomes the flag for (EMemUnit)i, and only '1' counts as valid. For
                // example, the characters '1','0','1' give flags true, false, true for enum values
                // 0, 1 and 2.
                int i = 0;
                foreach (char c in _strSplit)
                {
                    bool _tmp = ('1' == c);
                    _mem_valid_stts.Add((EMemUnit)i, _tmp);
                    ++i;
                }
            }
            catch
            {
                // Any exception returns whatever flags were collected so far. A partial dictionary
                // then fails the count check in UpdateValidUnit.
                return _mem_valid_stts;
            }
            finally
            {
                client.Close();
            }
            return _mem_valid_stts;
        }

        private void FrmBatteryImport_FormClosing(object sender, FormClosingEventArgs e)
        {
            if (bkWorker.IsBusy)
            {
                // CancelAsync only requests a stop. The worker sees it only if ImportMemory.Run
                // checks for cancellation.
                bkWorker.CancelAsync();
            }
        }

        private void btnClose_Click(object sender, EventArgs e)
        {
            DialogResult = DialogResult.Cancel;
            Close();
        }
        #endregion


        #region data gridview
        private void mdgvImport_DataBindingComplete(Object sender, DataGridViewBindingCompleteEventArgs e)
        {
            // Only the menu name stays visible. The ID and icon columns remain bound but are
            // hidden after every rebind.
            this.mdgvImport.Columns["Col_MenuID"].Visible = false;
            this.mdgvImport.Columns["Col_IconObj"].Visible = false;
            this.mdgvImport.Columns["Col_Name"].Visible = true;
        }
        #endregion


        #region Button Event
        private void btnUnit_Click(object sender, EventArgs e)
        {
            // The sender is cast to the image button type. A sender of any other type becomes null
            // and is ignored.
            BtnClickRoutine(sender as ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase);
        }
        private void BtnClickRoutine(ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase btn)
        {
            if (null != btn)
            {
                ButtonStatus _stts = btn.Tag as ButtonStatus;
                if (_stts != null)
                {
                    // Clicking toggles the selection. The normal image switches between the plain
                    // menu image (unselected) and the coloured image (selected), and the flag
                    // flips after the image is set.
                    if (_stts.Selected)
                    {
                        btn.NormalImage = Properties.Resources.menubutton;
                    }
                    else
                    {
                        btn.NormalImage = Properties.Resources.btnColorBrilavel;
                    }
                    _stts.Selected = !_stts.Selected;
                }
            }
        }

        private void btnUnit_NormalImageChanged(object sender, EventArgs e)
        {
            BtnImageChangeRoutine(sender as ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase);
        }
        private void BtnImageChangeRoutine(ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase btn)
        {
            if (null != btn)
            {
                // Copies the new normal image to the hover image, so hovering over a selected
                // button still shows its selected colour instead of the plain menu image.
                btn.HoverImage = btn.NormalImage;
            }
        }

        private void btnUnit_EnabledChanged(object sender, EventArgs e)
        {
            BtnEnableChangedRoutine(sender as ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase);
        }
        /// <summary>
        /// Takes the base button type, so the image buttons passed in by btnUnit_EnabledChanged fit
        /// this parameter.
        /// </summary>
        private void BtnEnableChangedRoutine(ImageButton.RipsWare.Controls.Base.Button.RipsWareButtonBase btn)
        {
            if (null != btn)
            {
                ButtonStatus _stts = btn.Tag as ButtonStatus;
                if (_stts != null)
                {
                    if (false == btn.Enabled)
                    {
                        btn.BackColor = System.Drawing.SystemColors.ControlDark;
                        btn.ForeColor = Color.White;
                    }
                    else
                    {
                        btn.BackColor = System.Drawing.SystemColors.Control;
                        btn.ForeColor = Color.White;
                    }
                    // Valid follows Enabled. SelectRoutine and DeSelectRoutine skip buttons whose
                    // Valid is false, so units the device did not report are never bulk-toggled.
                    _stts.Valid = btn.Enabled;
                }
            }
        }

        private void btnImport_Click(object sender, EventArgs e)
        {
            try
            {
                string _folderpath, _filename;
                string _message = "";

                // The DB radio maps to DEV_DB, and every other state maps to DEV_CSV.
                EImportType _type = (rbtnDB.Checked) ? EImportType.DEV_DB : EImportType.DEV_CSV;

                // The checks run in order and stop at the first failure: at least one unit
                // selected, target folder exists, file name is valid, then overwrite confirmation.
                // Each failure shows its own message and leaves the UI unlocked.
                int _count = this.mButtonStts.GetSelectCount();
                if (_count < 1)
                {
                    PluginContract.Helper.MessageHelper.ShowMsgInformationEx_Ok(Properties.Resources.Msg_Info_SelectUnit, this);
                    return;
                }
                Dictionary<EMemUnit, bool> _seleted_units = this.mButtonStts.GetSelected();

                //取込み先がDBの場合は、処理中DBフォルダ直下。CSVの場合は、指定フォルダ直下
                if (!this.GetTargetFolder(_type, out _folderpath))
                {
                    PluginContract.Helper.MessageHelper.ShowMsgWarningEx_Ok(Properties.Resources.Msg_Warning_InvalidFolder, this);
                    return;
                }

                if (!this.GetTargetFile(_type, out _filename, out _message))
                {
                    PluginContract.Helper.MessageHelper.ShowMsgWarningEx_Ok(_message, this);
                    return;
                }
                //同じファイルが存在する場合、CSV取り込み時に警告
                if (this.IsSameFileExists(_type, _folderpath, _filename))
                {
                    DialogResult _rslt = PluginContract.Helper.MessageHelper.ShowMsgInformationEx_OkCancel(Properties.Resources.Msg_Info_Same_File_Exist, this);
                    if (DialogResult.Cancel == _rslt)
                    {
                        return;
                    }
                }

                // The progress argument is sized by the selected unit count and starts at 0.
                BkArgumentA _arg = new BkArgumentA(_count);
                _arg.Now = 0;
                ImportMemory _work = new ImportMemory(_type, _folderpath, _filename, this.mCommonOpt, _seleted_units, _arg, this.mCommUsb, this.bkWorker);
                // The controls are locked only after RunWorkerAsync returns. If it throws, the
                // catch below shows the error and the form stays usable. Disabling btnImport also
                // keeps a second run from starting while the worker is busy.
                this.bkWorker.RunWorkerAsync(_work); 
                
                spltContainer.Panel1.Enabled = false;
                gbxSelectUnit.Enabled = false;
                gbxImportMode.Enabled = false;
                btnImport.Enabled = false;
                btnClose.Enabled = false;
                this.btnCancelImport.Enabled = true;
            }
            catch (Exception _ex)
            {
                PluginContract.Helper.MessageHelper.ShowMsgError(_ex.Message);
            }
        }

        private void btnCancelImport_Click(object sender, EventArgs e)
        {
            // The cancel button is disabled right away so the cancellation request is sent only
            // once. bkWorker_RunWorkerCompleted re-enables the rest of the form.
            this.btnCancelImport.Enabled = false;
            this.bkWorker.CancelAsync();
        }

        private bool GetTargetFolder(EImportType type, out string folderpath)
        {
            bool _result = false;
            folderpath = "";
            // DB imports go to mDataStore and CSV imports to the folder text box. Any other type
            // leaves an empty path, and Directory.Exists rejects it.
            switch (type)
            {
                case EImportType.DEV_DB:
                    folderpath = this.mDataStore;
                    break;
                case EImportType.DEV_CSV:
                    folderpath = this.tbxFolder.Text;
                    break;
            }
            if (Directory.Exists(folderpath))
            {
                _result = true;
            }
            return _result;
        }

        private bool GetTargetFile(EImportType type, out string filename, out string _message)
        {
            bool _result = false;
            filename = "";
            _message = "";
            try
            {
                switch (type)
                {
                    // DB imports need no file name, so an empty name counts as success.
                    case EImportType.DEV_DB:
                        filename = "";
                        _result = true;
                        break;
                    case EImportType.DEV_CSV:
                        // An empty name returns false with a message. A name with any character
                        // from Path.GetInvalidFileNameChars is also rejected.
                        if (string.IsNullOrEmpty(this.tbxFilename.Text))
                        {
                            _message = Properties.Resources.Msg_Info_Empty_Filename;
                            return _result;
                        }

                        var _buf = Path.GetInvalidFileNameChars();
                        if (-1 != this.tbxFilename.Text.IndexOfAny(_buf))
                        {
                            //指定したファイル名は利用できません
                            _message = string.Format(Properties.Resources.Msg_Info_Not_Allowed_Filename);
                            return _result;
                        }
                        // The extension is added here. For example, "data" becomes "data.csv",
                        // which is the name IsSameFileExists and ImportMemory receive.
                        filename = this.tbxFilename.Text + ".csv";
                        _result = true;
                        break;
                }
            }
            catch (Exception _ex)
            {
                _message = _ex.Message;
                return _result;
            }
            return _result;
        }

        private bool IsSameFileExists(EImportType _type, string _folderpath, string _filename)
        {
            bool _result = false;
            switch (_type)
            {
                // A DB import never triggers the overwrite prompt. Only a CSV file already present
                // at folder plus name does.
                case EImportType.DEV_DB:
                    break;
                case EImportType.DEV_CSV:
                    if (File.Exists(Path.Combine(_folderpath, _filename)))
                    {
                        _result = true;
                    }
                    break;
            }
            return _result;
        }

        private void cbxSelectAll_CheckedChanged(object sender, EventArgs e)
        {
            CbxSelectAllRoutine(sender as CheckBox);
        }

        /// <summary>
        /// Checking or unchecking "select all" drives every unit button toward the same state. Each
        /// button is changed through its normal click path so its image and flag stay matched.
        /// </summary>
        private void CbxSelectAllRoutine(CheckBox cbx)
        {
            if (null != cbx)
            {
                if (cbx.Checked)
                {
                    SelectRoutine(this.btnA);
                    SelectRoutine(this.btnB);
                    SelectRoutine(this.btnC);
                    SelectRoutine(this.btnD);
                    SelectRoutine(this.btnE);
                    SelectRoutine(this.btnF);
                    SelectRoutine(this.btnG);
                    SelectRoutine(this.btnH);
                    SelectRoutine(this.btnJ);
                    SelectRoutine(this.btnL);
                    SelectRoutine(this.btnN);
                    SelectRoutine(this.btnP);
                }
                else
                {
                    DeSelectRoutine(this.btnA);
                    DeSelectRoutine(this.btnB);
                    DeSelectRoutine(this.btnC);
                    DeSelectRoutine(this.btnD);
                    DeSelectRoutine(this.btnE);
                    DeSelectRoutine(this.btnF);
                    DeSelectRoutine(this.btnG);
                    DeSelectRoutine(this.btnH);
                    DeSelectRoutine(this.btnJ);
                    DeSelectRoutine(this.btnL);
                    DeSelectRoutine(this.btnN);
                    DeSelectRoutine(this.btnP);
                }
            }
        }

        private void SelectRoutine(ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase btn)
        {
            if (null != btn)
            {
                ButtonStatus _stts = btn.Tag as ButtonStatus;
                if (_stts != null)
                {
                    // A button is clicked only if it is valid and not yet selected. This keeps the
                    // toggle in btnUnit_Click from deselecting units that are already on.
                    if (_stts.Valid && !_stts.Selected)
                    {
                        btnUnit_Click(btn, new EventArgs());
                    }
                }
            }
        }

        private void DeSelectRoutine(ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase btn)
        {
            if (null != btn)
            {
                ButtonStatus _stts = btn.Tag as ButtonStatus;
                if (_stts != null)
                {
                    // The mirror of SelectRoutine: only valid, selected buttons are clicked, so
                    // they toggle off.
                    if (_stts.Valid && _stts.Selected)
                    {
                        btnUnit_Click(btn, new EventArgs());
                    }
                }
            }
        }

        private void rbnDestination_CheckedChanged(object sender, EventArgs e)
        {
            if (rbtnDB.Checked)
            {
                this.ToggleEnableCsvItems(false);
            }
            else
            {
                this.ToggleEnableCsvItems(true);
            }
        }

        /// <summary>
        /// The folder, file name, extension label and browse button apply only to CSV imports. They
        /// are disabled while the DB destination is chosen.
        /// </summary>
        private void ToggleEnableCsvItems(bool bEnable)
        {
            this.lblFolder.Enabled = bEnable;
            this.lblFilename.Enabled = bEnable;
            this.lblExtention.Enabled = bEnable;
            this.tbxFolder.Enabled = bEnable;
            this.tbxFilename.Enabled = bEnable;
            this.btnBrowse.Enabled = bEnable;
        }

        private void btnBrowse_Click(object sender, EventArgs e)
        {
            string _init_Dir = "";
            // The browser opens at the last saved export folder, or the desktop if none is saved.
            _init_Dir = (string.IsNullOrEmpty(Properties.Settings.Default.InitExportDir)) ?
                        System.Environment.GetFolderPath(Environment.SpecialFolder.Desktop) : Properties.Settings.Default.InitExportDir;
            using (FolderBrowserDialog _ofd = FileDialogHelper.GetFolderBrowserDialog(_init_Dir, Properties.Resources.Msg_Title_Select_ExportDir))
            {
                DialogResult _rslt = _ofd.ShowDialog(this);
                if (DialogResult.OK == _rslt)
                {
                    // A confirmed choice updates both the setting used as the next starting folder
                    // and the folder box that GetTargetFolder reads.
                    Properties.Settings.Default.InitExportDir = _ofd.SelectedPath;
                    this.tbxFolder.Text = _ofd.SelectedPath;
                }
            }
        }

        //バックグラウンドスレッド処理
        private void DoWork_Import(object sender, DoWorkEventArgs e)
        {
            // Runs on the worker thread. The ImportResult from Run becomes e.Result, which
            // bkWorker_RunWorkerCompleted reads back.
            ImportMemory _work = e.Argument as ImportMemory;
            if (_work != null)
            {
                ImportResult _rslt = _work.Run(e);
                e.Result = _rslt;
            }
        }

        private void bkWorker_ProgressChanged(object sender, ProgressChangedEventArgs e)
        {
            // UserState is shown only when it is a string. Anything else clears the label.
            string _msg = e.UserState as string;

            ControlHelper.SetProgressPercentage(this.tsProgress, e.ProgressPercentage);
            this.tsLblProgress.Text = string.IsNullOrEmpty(_msg) ? "" : _msg;
        }

        private void bkWorker_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            bool _import_go = false;
            try
            {
                // Error is checked first, then Cancelled, because
                // RunWorkerCompletedEventArgs.Result throws when either is set.
                if (e.Error != null)
                {
                    //エラー
                    PluginContract.Helper.MessageHelper.ShowMsgErrorEx(Properties.Resources.Msg_Error_General + "\r\n" + e.Error.Message, this);
                }
                else if (e.Cancelled)
                {
                    //キャンセル
                    PluginContract.Helper.MessageHelper.ShowMsgInformationEx_Ok(Properties.Resources.Msg_Info_OperationCancelled, this);
                }
                else
                {
                    // A result that is not an ImportResult leaves Result null and shows the
                    // import-failed message.
                    this.Result = e.Result as ImportResult;
                    if (this.Result == null)
                    {
                        PluginContract.Helper.MessageHelper.ShowMsgErrorEx(Properties.Resources.Msg_Error_ImportFailed, this);
                    }
                    else if (EImportResult.Success == Result.Result)//正常終了
                    {
                        PluginContract.Helper.MessageHelper.ShowMsgInformationEx_Ok(Properties.Resources.Msg_Info_ImportCompleted, this);
                        // Only a successful DB import closes the dialog. A successful CSV import
                        // leaves the form open for further imports.
                        if (EImportType.DEV_DB == this.Result.Type)
                        {
                            _import_go = true;
                        }
                    }
                    else if (EImportResult.Failure == Result.Result)//異常終了
                    {
                        PluginContract.Helper.MessageHelper.ShowMsgErrorEx(Properties.Resources.Msg_Error_ImportFailed, this);
                    }
                }
            }
            finally
            {
                // The finally block runs on every outcome. It clears the progress display and
                // reverses the locking done in btnImport_Click before any close.
                tsLblProgress.Text = "";
                ControlHelper.SetProgressPercentage(this.tsProgress, 0);
                this.spltContainer.Panel1.Enabled = true;
                this.gbxSelectUnit.Enabled = true;
                this.gbxImportMode.Enabled = true;
                this.btnImport.Enabled = true;
                btnClose.Enabled = true;
                this.btnCancelImport.Enabled = false;

                if (_import_go && this != null)
                {
                    this.Close();
                }
            }
        }
        #endregion
    }
}
