/*
 * Battery-tester settings form: a left menu grid chooses which right-hand panel is shown (clock
 * adjust, unit memory delete, threshold import, threshold table management), and a controller
 * reached through AddController loads, edits, inserts and deletes threshold tables. The
 * constructor order matters: InitializeComponent creates every control, InitializeMVC hands the
 * form to a view factory, and only then are the panels registered with the PanelSwitcher and the
 * matching menu list bound. In the delete panel, each unit button's Tag holds a ButtonStatus from
 * mButtonStts, and the click, enable-change, select-all and delete handlers all read and write
 * that shared state. Import runs on a BackgroundWorker, and its completion handler inserts the
 * results through the controller and highlights the new rows. Opening or creating a table hides
 * this form, runs the editor modally, then shows the form again and restores the grid's scroll
 * position and selection.
 */
using GENNECTXHelper;
using BRILAVEL.GENNECT.Communication;
using BRILAVEL.GENNECT.One.Common.Model;
using BRILAVEL.GENNECT.One.Common.Utilities;
using BRILAVEL.GENNECT.One.Common.Utilities.Serializer;
using ImageButton.RipsWare.Controls.Base.Button;
using PBattery.XHelper;
using PluginContract;
using PluginContract.Helper;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;

namespace PBattery
{
    /// <summary>
    /// 電池メモリハイテスタ用Gennectプラグイン 機器設定ファイル書込フォームクラス
    /// </summary>
    public partial class FrmBatteryDeviceSetting : Form, IView
    {
        /// <summary>
        /// USB情報
        /// </summary>
        private CommInfoUsb mCommUsb = null;


        /// <summary>
        /// メニュー項目のコレクション
        /// </summary>
        private MenuItemCollection mMenuItemCollection;

        /// <summary>
        /// 右パネル表示制御
        /// </summary>
        private PanelSwitcher mPanelSwitcher;

        /// <summary>
        /// デバイス(機器)かどうか
        /// </summary>
        private bool mIsDevice = false;

        /// <summary>
        /// コントローラ
        /// </summary>
        private BatteryViewController mController;

        /// <summary>
        /// ボタンの状態を管理するコレクション
        /// </summary>
        private ButtonStatusCollection mButtonStts = new ButtonStatusCollection();

        /// <summary>
        /// コンストラクタ               <br/>
        /// 初期化処理を実施する
        /// </summary>
        /// <param name="_usb">USB情報(null可能性あり)</param>
        /// <param name="is_device">対象がデバイスかどうか</param>
        public FrmBatteryDeviceSetting(CommInfoUsb _usb, bool is_device)
        {
            // InitializeComponent has to run first because every panel, grid and unit button used
            // below is created inside it. mController is assigned only through AddController, and
            // pnlManageThresh_VisibleChanged dereferences it as soon as that panel becomes
            // visible.
            InitializeComponent();
            InitializeMVC();
            // The USB info may be null, as the parameter note says. It is handed on unchanged to
            // the clock, delete and import code, and the import radio button's label uses it only
            // when it is present.
            this.mCommUsb = _usb;
            this.mIsDevice = is_device;

            // 右パネル表示 初期化
            mPanelSwitcher = new PanelSwitcher();
            // With a device attached, all four panels are registered and the clock panel is
            // selected first. Without one, only threshold management is registered, which matches
            // the shorter menu list bound further down.
            if (mIsDevice)
            {
                mPanelSwitcher.Add(pnlClock);
                mPanelSwitcher.Add(pnlDeleteMemory);
                // The import panel is registered only in device mode, so the worker-based import
                // path below can only be reached with a device attached.
                mPanelSwitcher.Add(pnlImportThresh);
                mPanelSwitcher.Add(pnlManageThresh);
                mPanelSwitcher.Select(pnlClock.Name);
            }
            else
            {
                mPanelSwitcher.Add(pnlManageThresh);
                mPanelSwitcher.Select(pnlManageThresh.Name);
            }

            // ボタン
            btnA.Tag = mButtonStts.StatusA;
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

            // ステータスバーメッセージ
            tsLabelMessage.Text = "";
            tsLblStts.Text = "";

            // 取込元ラジオボタン
            rbtnBT3554.Checked = true;
            // Import from the instrument is the default source. The radio label shows the
            // connected model when USB info exists and keeps its designer text otherwise.
            rbtnBT3554.Text = mCommUsb != null ? mCommUsb.Model : this.rbtnBT3554.Text;

            // 取込中断ボタン
            btnCancelImportThresh.Enabled = false;

            // 対象メニュー初期化
            mMenuItemCollection = new MenuItemCollection();
            // InitializePanels sets all four panels to hidden, and it runs after the Select calls
            // above.
            InitializePanels();
            // The bound list depends on mIsDevice. ResetBindings(false) tells the grid that the
            // list items changed but the schema did not. The resulting DataBindingComplete then
            // hides the id and icon columns.
            if (mIsDevice)
            {
                bsMenuDevSetting.DataSource = mMenuItemCollection.ListInstSettingMenu;
                this.bsMenuDevSetting.ResetBindings(false);
            }
            else
            {
                bsMenuDevSetting.DataSource = mMenuItemCollection.ListSettingMenu;
                this.bsMenuDevSetting.ResetBindings(false);
            }

            // ダブルバッファを有効にする
            EnableDoubleBuffering(this.dgvThreshTableList);

        }


        /// <summary>
        /// MVC設定
        /// </summary>
        private void InitializeMVC()
        {
            // The factory receives this form; the threshold handlers depend on mController being
            // set by the time the management panel is shown.
            FactoryBatteryDevSettingView factoryView = new FactoryBatteryDevSettingView();
            factoryView.Initialize(this);
        }


        #region IView インターフェースメンバー

        /// <summary>
        /// コントローラを登録する
        /// </summary>
        /// <param name="controller">コントローラ</param>
        public void AddController(IController controller)
        {
            // Any IController other than BatteryViewController is rejected with
            // InvalidCastException, so mController only ever holds that concrete type.
            if (!(controller is BatteryViewController)) { throw new InvalidCastException("Only MainViewController is required as IController initiation."); }
            mController = (BatteryViewController)controller;
        }

        /// <summary>
        /// DataGridView を更新しビューをリフレッシュする
        /// </summary>
        /// <param name="dtGrid">DataGridViewに表示するデータ</param>
        public void UpdateDgv(System.Data.DataTable dtGrid)
        {
            // The DataTable's DefaultView is sorted newest first: descending by date, and by time
            // within the same date. For example, two rows from the same day appear with the later
            // time on top. The view is then bound directly as the grid's data source.
            System.Data.DataView currentView = dtGrid.DefaultView;
            currentView.Sort = "date DESC, time DESC";

            this.dgvThreshTableList.DataSource = currentView;
        }

        #endregion

        /// <summary>
        /// エラー表示
        /// </summary>
        private void ReportError()
        {
            // ReportError shows only the generic error text and is used where a null grid or row
            // leaves no more specific message.
            MessageHelper.ShowMsgError(PBattery.Properties.Resources.Msg_Error_General);
        }

        /// <summary>
        /// 閉じる
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnClose_Click(object sender, EventArgs e)
        {
            // All four panels' close buttons share this handler, so each one closes the whole form
            // rather than just its panel.
            this.Close();
        }

        #region メニュー選択に伴う操作

        /// <summary>
        /// パネルの初期化
        /// </summary>
        private void InitializePanels()
        {
            pnlClock.Visible = false;
            pnlDeleteMemory.Visible = false;
            pnlImportThresh.Visible = false;
            pnlManageThresh.Visible = false;
        }


        /// <summary>
        /// 左ペインのバインド完了時に行う処理
        /// </summary>
        /// <param name="sender">送信元</param>
        /// <param name="e">イベント引数</param>
        private void mdgvDevSetting_DataBindingComplete(object sender, DataGridViewBindingCompleteEventArgs e)
        {
            // The visibility is reapplied after every bind so that only the menu name shows.
            // MenuID stays in the row because RowEnter reads it to choose a panel.
            this.mdgvDevSetting.Columns["Col_MenuID"].Visible = false;
            this.mdgvDevSetting.Columns["Col_IconObj"].Visible = false;
            this.mdgvDevSetting.Columns["Col_Name"].Visible = true;
        }

        /// <summary>
        /// 左ペインの該当行移動時に行う処理
        /// </summary>
        /// <param name="sender">送信元</param>
        /// <param name="e">イベント引数</param>
        private void mdgvDevSetting_RowEnter(object sender, DataGridViewCellEventArgs e)
        {
            // RowEnter can carry an index outside the current rows while the list is rebound, so
            // the index and the sender are checked before any cell is read.
            int index = e.RowIndex;
            DataGridView dgv = sender as DataGridView;
            if (index < 0 || dgv == null || dgv.RowCount <= index) { return; }

            try
            {
                DataGridViewRow row = dgv.Rows[e.RowIndex];
                if (row == null) { return; }
                // The hidden Col_MenuID cell is the only link between a menu row and its panel; an
                // empty cell leaves the current panel unchanged.
                DataGridViewCell cell = row.Cells["Col_MenuID"];
                if (cell == null || cell.Value == null) { return; }

                // The cell value is unboxed directly as EPMenuID. Both threshold-management
                // entries open the same panel, and ids without a case leave the panel as it is.
                switch ((EPMenuID)cell.Value)
                {
                    case EPMenuID.SetClock:
                        this.mPanelSwitcher.Select(pnlClock.Name);
                        break;
                    case EPMenuID.DeleteData:
                        this.mPanelSwitcher.Select(pnlDeleteMemory.Name);
                        break;
                    case EPMenuID.ImportThresh:
                        this.mPanelSwitcher.Select(pnlImportThresh.Name);
                        break;
                    case EPMenuID.ManageThresh_A:
                        this.mPanelSwitcher.Select(pnlManageThresh.Name);
                        break;
                    case EPMenuID.ManageThresh_B:
                        this.mPanelSwitcher.Select(pnlManageThresh.Name);
                        break;
                }

            }
            catch (Exception ex)
            {
                // Errors, including a failed cast of the cell value, are reported to the user
                // instead of escaping the grid event.
                MessageHelper.ShowMsgErrorEx(ex.Message, this);
            }


        }

        /// <summary>
        /// 該当行選択
        /// </summary>
        /// <param name="menu_id">メニューID</param>
        private void MoveMenu(EPMenuID menu_id)
        {
            // MoveMenu selects the first row whose MenuID equals menu_id and skips rows with no
            // id. The import completion handler switches the panel itself before calling this
            // method, so this method only highlights the menu row.
            if (this.mdgvDevSetting == null) { return; }
            if (this.mdgvDevSetting.Rows == null) { return; }

            foreach (DataGridViewRow row in this.mdgvDevSetting.Rows)
            {
                DataGridViewCell cell = row.Cells["Col_MenuID"];
                if (cell == null) { continue; }
                if (cell.Value == null) { continue; }

                // The cast assumes the cell holds an EPMenuID, as the bound menu items supply it.
                EPMenuID enum_menu_id = (EPMenuID)cell.Value;
                if (enum_menu_id == menu_id)
                {
                    row.Selected = true;
                    break;
                }

            }

        }



        /// <summary>
        /// 時刻調整 タブ表示イベント
        /// </summary>
        /// <param name="sender">送信元</param>
        /// <param name="e">イベント引数</param>
        private void pnlClock_VisibleChanged(object sender, EventArgs e)
        {
            // While the clock panel is visible, the 1000 ms timer refreshes the label every
            // second. The label is also filled immediately, so it does not show old text before
            // the first tick. Hiding the panel stops the timer, so no ticks run for a hidden
            // label.
            if (pnlClock.Visible)
            {
                clkTimer.Enabled = true;
                clkTimer.Start();

                // "F" is the current culture's full date and time pattern, with the long date and
                // long time including seconds.
                string strCurrent = DateTime.Now.ToString("F");
                lblDateTime.Text = strCurrent;
            }
            else
            {
                clkTimer.Stop();
                clkTimer.Enabled = false;
            }
        }

        /// <summary>
        /// 時刻調整 時刻調整実行ボタン押下イベント
        /// </summary>
        /// <param name="sender">送信元</param>
        /// <param name="e">イベント引数</param>
        private void btnClockSet_Click(object sender, EventArgs e)
        {
            // sDate receives, from SetClock.Set, the text inserted into the completion message.
            string sDate = "";
            try
            {
                // The PC's local time is read once, at the moment of the click, and passed to
                // SetClock. A false result shows a warning and stops; exceptions show their own
                // message.
                SetClock tar = new SetClock(this.mCommUsb, DateTime.Now);
                if (!tar.Set(out sDate))
                {
                    MessageHelper.ShowMsgWarningEx_Ok(PBattery.Properties.Resources.Msg_Warning_ClockSetFailed, this);
                    return;
                }
                MessageHelper.ShowMsgInformationEx_Ok(string.Format(PBattery.Properties.Resources.Msg_Info_ClockSetComplete, sDate), this);
            }
            catch (Exception ex)
            {
                MessageHelper.ShowMsgErrorEx(ex.Message, this);
            }
        }

        /// <summary>
        /// 時刻調整表示更新用タイマーイベント
        /// </summary>
        /// <param name="sender">送信元</param>
        /// <param name="e">イベント引数</param>
        private void clkTimer_Tick(object sender, EventArgs e)
        {
            // Each tick rewrites the label with the same "F" pattern used when the panel was first
            // shown.
            string strCurrent = DateTime.Now.ToString("F");
            lblDateTime.Text = strCurrent;
        }

        #endregion



        #region メモリ消去 ボタン操作

        /// <summary>
        /// 消去対象選択 ボタン押下イベント
        /// </summary>
        /// <param name="sender">送信元</param>
        /// <param name="e">イベント引数</param>
        private void btnUnit_Click(object sender, EventArgs e)
        {
            // 選択状態
            BtnClickRoutine(sender as RipsWareImageButtonBase);
        }

        /// <summary>
        /// 消去対象選択 ボタン押下処理
        /// </summary>
        /// <param name="btn">ボタン</param>
        private void BtnClickRoutine(RipsWareImageButtonBase btn)
        {
            // The image is chosen from the state before the toggle: a selected button goes back to
            // menubutton, and an unselected one takes the pressed-colour image. Selected is
            // flipped afterwards, so the image and the flag change together. Setting NormalImage
            // raises NormalImageChanged, which copies the image into HoverImage.
            if (btn != null)
            {
                // 状態取得
                ButtonStatus status = btn.Tag as ButtonStatus;
                if (status != null)
                {
                    // 状態切替
                    if (status.Selected)
                    {
                        btn.NormalImage = PBattery.Properties.Resources.menubutton;
                    }
                    else
                    {
                        btn.NormalImage = PBattery.Properties.Resources.btnColorBrilavel;
                    }
                    // Flipping after the image change keeps each click a strict toggle; calling
                    // this twice leaves both the image and the flag as they were.
                    status.Selected = !status.Selected;
                }
            }
        }

        /// <summary>
        /// 消去対象選択 ボタンイメージ変更イベント
        /// </summary>
        /// <param name="sender">送信元</param>
        /// <param name="e">イベント引数</param>
        private void btnUnit_NormalImageChanged(object sender, EventArgs e)
        {
            // 選択時のイメージをノーマルと同じにする
            BtnImageChangeRoutine(sender as RipsWareImageButtonBase);
        }

        /// <summary>
        /// 消去対象選択 ボタンイメージ変更処理
        /// </summary>
        /// <param name="btn">ボタン</param>
        private void BtnImageChangeRoutine(RipsWareImageButtonBase btn)
        {
            if (btn != null)
            {
                // HoverImage follows NormalImage so that hovering over a selected unit still shows
                // its selection colour. Otherwise the designer's hover image would mask the
                // selection while the pointer is over the button.
                btn.HoverImage = btn.NormalImage;
            }
        }

        /// <summary>
        /// 消去対象選択 ボタン有効フラグ変更イベント
        /// </summary>
        /// <param name="sender">送信元</param>
        /// <param name="e">イベント引数</param>
        private void btnUnit_EnableChanged(object sender, EventArgs e)
        {
            // 表示色と有効状態を切り替える
            BtnEnableChangedRoutine(sender as RipsWareImageButtonBase);
        }

        /// <summary>
        /// 消去対象選択 ボタン有効フラグ変更処理
        /// </summary>
        /// <param name="btn">ボタン</param>
        private void BtnEnableChangedRoutine(RipsWareButtonBase btn)
        {
            // The parameter is the base button type; only Tag, Enabled and the colours are used.
            // The ButtonStatus.Valid flag is mirrored from Enabled here, and SelectRoutine and
            // DeSelectRoutine require that flag before they toggle a button.
            if (btn != null)
            {
                ButtonStatus status = btn.Tag as ButtonStatus;
                if (status != null)
                {
                    if (!btn.Enabled)
                    {
                        // Disabled units get a dark background and enabled ones the normal control
                        // colour; the text stays white in both cases.
                        btn.BackColor = SystemColors.ControlDark;
                        btn.ForeColor = Color.White;
                    }
                    else
                    {
                        btn.BackColor = SystemColors.Control;
                        btn.ForeColor = Color.White;
                    }
                    status.Valid = btn.Enabled;
                }
            }
        }

        /// <summary>
        /// 全選択チェックボックス 選択変更イベント
        /// </summary>
        /// <param name="sender">送信元</param>
        /// <param name="e">イベント引数</param>
        private void cbxSelectAll_CheckedChanged(object sender, EventArgs e)
        {
            // 全選択制御
            CbxSelectAllRoutine(sender as CheckBox);
        }

        /// <summary>
        /// 全選択チェックボックス 選択処理
        /// </summary>
        /// <param name="cbx">チェックボックス</param>
        private void CbxSelectAllRoutine(CheckBox cbx)
        {
            // Select-all goes through the same click path for each unit, so images and flags stay
            // in step. Ticking selects every valid unit that is not yet selected, and unticking
            // deselects every valid unit that is selected.
            if (cbx!=null) 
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
        
        /// <summary>
        /// ユニット選択ボタン 選択処理
        /// </summary>
        /// <param name="btn">ボタン</param>
        private void SelectRoutine(RipsWareImageButtonBase btn) 
        {
            if (btn!=null)
            {
                ButtonStatus status = btn.Tag as ButtonStatus;
                if (status!=null)
                {
                    // Only enabled, not yet selected buttons are toggled; sending a click to a
                    // selected button would unselect it instead.
                    if (status.Valid && (!status.Selected)) 
                    {
                        btnUnit_Click(btn, new EventArgs());
                    }
                }
            }
        }

        /// <summary>
        /// ユニット選択ボタン 選択解除処理
        /// </summary>
        /// <param name="btn">ボタン</param>
        private void DeSelectRoutine(RipsWareImageButtonBase btn)
        {
            if (btn != null)
            {
                ButtonStatus status = btn.Tag as ButtonStatus;
                if (status != null)
                {
                    // This mirrors SelectRoutine: only valid, selected buttons are clicked, so the
                    // click turns them off.
                    if (status.Valid && status.Selected)
                    {
                        btnUnit_Click(btn, new EventArgs());
                    }
                }
            }
        }

        /// <summary>
        /// メモリ消去実行 ボタン押下イベント
        /// ※バックグラウンド処理不可
        /// </summary>
        /// <param name="sender">送信元</param>
        /// <param name="e">イベント引数</param>
        private void btnDeleteMemory_Click(object sender, EventArgs e)
        {
            try
            {
                // The count comes from the ButtonStatus objects shared with the buttons, not from
                // the buttons' images.
                int cntSel = mButtonStts.GetSelectCount();
                // 選択数チェック
                if (cntSel < 1)
                {
                    // With no unit selected, an information message is shown and no device call is
                    // made.
                    MessageHelper.ShowMsgInformation_Ok(PBattery.Properties.Resources.Msg_Info_SelectUnit);
                    return;
                }

                // 選択対象のユニット削除
                var dUnitSts = this.mButtonStts.GetSelected();
                // DeleteMemory receives the USB info and the set of selected units, and the
                // deletion runs synchronously on the UI thread. The menu pane and both buttons are
                // disabled first, so the user cannot switch panels or start a second delete while
                // it runs.
                DeleteMemory delmem = new DeleteMemory(this.mCommUsb, dUnitSts);
                this.splitContainer.Panel1.Enabled = false;
                this.btnCloseDelete.Enabled = false;
                this.btnDeleteMemory.Enabled = false;
                List<string> unit;
                // On success, the unit names returned in unit are passed to CommonUtility.SetSplit
                // with ',' and the result is inserted into the completion message. A false result
                // shows no message, but the controls are still re-enabled and the units refreshed.
                if (delmem.Run(out unit))
                {
                    string strUnit = CommonUtility.SetSplit(unit, ',');
                    MessageHelper.ShowMsgInformationEx_Ok(string.Format(PBattery.Properties.Resources.Msg_Info_DeleteUnitCompleted, strUnit), this);
                }
                this.splitContainer.Panel1.Enabled = true;
                this.btnCloseDelete.Enabled = true;
                this.btnDeleteMemory.Enabled = true;

                // After a delete, the valid units are read again from the instrument and all
                // selections are cleared.
                UpdateDeleteMemory();

            }
            catch (Exception ex)
            {
                // The catch re-enables the same three controls so that an exception does not leave
                // the panel locked.
                this.splitContainer.Panel1.Enabled = true;
                this.btnCloseDelete.Enabled = true;
                this.btnDeleteMemory.Enabled = true;
                MessageHelper.ShowMsgErrorEx(ex.Message, this);
            }
        }

        /// <summary>
        /// メモリ初期化 表示イベント
        /// </summary>
        /// <param name="sender">送信元</param>
        /// <param name="e">イベント引数</param>
        private void pnlDeleteMemory_VisibleChanged(object sender, EventArgs e)
        {
            try
            {
                // Each time the delete panel is shown, the instrument is queried again, so the
                // enabled buttons reflect its current memory.
                if (pnlDeleteMemory.Visible)
                {
                    UpdateDeleteMemory();
                }
            }
            catch (Exception ex)
            {
                MessageHelper.ShowMsgErrorEx(ex.Message, this);
            }

        }

        /// <summary>
        /// 選択可能ユニット取得
        /// </summary>
        private void UpdateDeleteMemory()
        {
            // 該当機器の情報を取得し選択可能なユニットのみ選択可にする
            UpdateValidUnit();
        }

        /// <summary>
        /// 選択可能なユニットの表示更新
        /// </summary>
        private void UpdateValidUnit()
        {
            // GetValidUnit returns an empty or partial dictionary on any connection, protocol or
            // parsing failure. Buttons are updated only when it holds exactly
            // BatteryConst.Unit_Count entries, so a failed or short reply leaves the buttons as
            // they were.
            var dIsValid = this.GetValidUnit();
            if (BatteryConst.Unit_Count == dIsValid.Count)
            {
                // Each Enabled change raises EnabledChanged, which updates the colours and
                // ButtonStatus.Valid. That update happens before the deselection below, which
                // depends on Valid.
                this.btnA.Enabled = dIsValid[EMemUnit.A];
                this.btnB.Enabled = dIsValid[EMemUnit.B];
                this.btnC.Enabled = dIsValid[EMemUnit.C];
                this.btnD.Enabled = dIsValid[EMemUnit.D];
                this.btnE.Enabled = dIsValid[EMemUnit.E];
                this.btnF.Enabled = dIsValid[EMemUnit.F];
                this.btnG.Enabled = dIsValid[EMemUnit.G];
                this.btnH.Enabled = dIsValid[EMemUnit.H];
                this.btnJ.Enabled = dIsValid[EMemUnit.J];
                this.btnL.Enabled = dIsValid[EMemUnit.L];
                this.btnN.Enabled = dIsValid[EMemUnit.N];
                this.btnP.Enabled = dIsValid[EMemUnit.P];

                // 選択状態切替処理が動かないので切替
                if (this.cbxSelectAll.Checked)
                {
                    this.cbxSelectAll.Checked = false;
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

        /// <summary>
        /// 選択可能なユニットの取得
        /// </summary>
        /// <returns>選択可能なユニットのリスト(true:選択可能)</returns>
        private Dictionary<EMemUnit, bool> GetValidUnit()
        {
            // The query result is turned into one flag per memory unit; every early exit returns
            // whatever dRet holds at that moment.
            bool bRes = false;
            string sResult = "";
            var dRet = new Dictionary<EMemUnit, bool>();

            // The client uses the COM port and baud rate from the USB info. The finally block
            // closes it on every path, including the early returns inside the try.
            HUsbClient client = new HUsbClient(this.mCommUsb.Com, this.mCommUsb.BaudRate);
            try
            {
                // If the connection fails, an empty dictionary is returned and the unit buttons
                // are left unchanged.
                if (!client.Connect()) { return dRet; }
                // Both recognised instrument types send the same ":MEM:CHECK?" query with CRLF and
                // read a reply ending in CRLF. Any other type leaves bRes false, so an empty
                // dictionary is returned.
                switch (BatteryConst.GetBatteryInstrumentType(this.mCommUsb.Model))
                {
                    case EBInstrumentType._BT3554:
                        bRes = client.SendReceive(
                                ":MEM:CHECK?\r\n", 
                                out sResult, 
                                "\r\n", 
                                1, 
                                null, 
                                1000, 
                                true);

                        break;
                    case EBInstrumentType._3554:
                        bRes = client.SendReceive(
                                ":MEM:CHECK?\r\n", 
                                out sResult, 
                                "\r\n", 
                                1, 
                                null, 
                                1000, 
                                true);

                        break;
                    default:
                        bRes = false; break;
                }

                // A failed send or receive gives an empty dictionary.
                if (!bRes) { return dRet; }
                List<char> lCheck;
                switch (BatteryConst.GetBatteryInstrumentType(this.mCommUsb.Model))
                {
                    case EBInstrumentType._BT3554:
                        // The reply text is split into characters; each character stands for one
                        // unit.
                        lCheck = CommonUtility.GetChars(sResult);
                        break;
                    case EBInstrumentType._3554:
                        lCheck = CommonUtility.GetChars(sResult);
                        break;
                    // This branch cannot be reached after a successful query, because only the two
                    // known types set bRes to true.
                    default:
                        return dRet;
                }

                int cntUnit = 0;
                // Characters map to EMemUnit by position, starting at enum value 0, and only '1'
                // marks a unit as selectable. For example, a reply beginning "10" gives value 0
                // true and value 1 false. A reply whose length differs from Unit_Count is rejected
                // later by the count check in UpdateValidUnit.
                foreach (char ch in lCheck)
                {
                    bool isValid = (ch == '1');
                    EMemUnit unit = (EMemUnit)cntUnit;
                    dRet.Add(unit, isValid);
                    cntUnit++;
                }
            }
            catch
            {
                // Exceptions are swallowed, and any entries added before the failure are returned;
                // the count check in UpdateValidUnit then discards a partial result.
                return dRet;
            }
            finally
            {
                client.Close();
            }

            return dRet;
        }


        #endregion


        #region データ取込 ボタン操作

        /// <summary>
        /// 取込パネル表示前処理
        /// </summary>
        /// <param name="sender">送信元</param>
        /// <param name="e">イベント引数</param>
        private void pnlImportThresh_VisibleChanged(object sender, EventArgs e)
        {
            // The status texts are cleared whenever the import panel is shown or hidden. On
            // showing, the cancel button is disabled because no import can be running: the menu
            // pane stays disabled while an import is in progress.
            tsLabelMessage.Text = "";
            tsLblStts.Text = "";

            if (pnlImportThresh.Visible)
            {
                btnCancelImportThresh.Enabled = false;
            }
        }

        /// <summary>
        /// データ取込 データソース選択
        /// </summary>
        /// <param name="sender">送信元</param>
        /// <param name="e">イベント引数</param>
        private void rbtnSource_CheckedChanged(object sender, EventArgs e)
        {
            // 特になし
        }

        /// <summary>
        /// データ取込処理実行ボタン押下イベント
        /// </summary>
        /// <param name="sender">送信元</param>
        /// <param name="e">イベント引数</param>
        private void btnImportThresh_Click(object sender, EventArgs e)
        {
            // The checked instrument radio button selects DEV_DB (read from the device); otherwise
            // FILES_DB (read from chosen files) is used.
            try
            {
                // データインポートタイプ
                EThreshImportType type = rbtnBT3554.Checked ? EThreshImportType.DEV_DB : EThreshImportType.FILES_DB;

                // ファイル読込(ファイルから読込の場合)
                List<string> lFile = new List<string>();
                // BkArgumentA(1) is passed unchanged to the importer together with the worker, so
                // the importer can report progress through the worker and check it for
                // cancellation.
                BkArgumentA arg = new BkArgumentA(1);
                switch (type)
                {
                    case EThreshImportType.DEV_DB:
                        // 機器から読込
                        break;
                    case EThreshImportType.FILES_DB:
                        // For file import, the dialog opens in the last remembered folder with the
                        // PCF filter. Cancelling returns before the worker starts. ofd.FileName is
                        // the first selected file, and its folder becomes the next starting
                        // folder.
                        using (OpenFileDialog ofd = FileDialogHelper.GetOpenFileDialog(Properties.Settings.Default.InitImportDir_Files, PBattery.Properties.Resources.Msg_Title_Import_Select, FileDialogHelper.GetFilterTextList(EFileDlgFilter.PCF), FileDialogHelper.GetFilterExtentionList(EFileDlgFilter.PCF)))
                        {
                            if (DialogResult.OK != ofd.ShowDialog()) { return; }
                            // 次回初期ディレクトリを選択したファイルのフォルダに変更
                            Properties.Settings.Default.InitImportDir_Files = Path.GetDirectoryName(ofd.FileName);

                            // 複数ファイルを取込
                            var ary = ofd.FileNames;
                            // All selected files are imported; for device import the list stays
                            // empty.
                            lFile = ary.ToList();
                        }
                        break;
                    default:
                        break;
                }

                // バックグラウンド処理準備
                ImportThresh importer = new ImportThresh(type, lFile, arg, mCommUsb, bkWorker);

                // The importer object becomes e.Argument in bkWorker_DoWork. RunWorkerAsync throws
                // if the worker is still busy, and the catch reports it; because the controls are
                // locked only after a successful start, they stay usable when starting fails.
                bkWorker.RunWorkerAsync(importer);

                // ボタン制御
                this.splitContainer.Panel1.Enabled = false;
                this.gpxImportSource.Enabled = false;
                this.btnCloseImportThresh.Enabled = false;
                this.btnImportThresh.Enabled = false;
                // Only the cancel button stays usable during the import. The completion handler's
                // finally block reverses each of these states.
                this.btnCancelImportThresh.Enabled = true;
 
            }
            catch(Exception ex)
            {
                MessageHelper.ShowMsgErrorEx(ex.Message, this);
            }
        }

        /// <summary>
        /// データ取込処理中断ボタン押下イベント
        /// </summary>
        /// <param name="sender">送信元</param>
        /// <param name="e">イベント引数</param>
        private void btnCancelImportThresh_Click(object sender, EventArgs e)
        {
            // CancelAsync only raises the cancellation request. The importer, which holds
            // bkWorker, has to notice it, and the completion handler then reports the
            // cancellation.
            this.bkWorker.CancelAsync();
        }

        #endregion

        #region 閾値管理

        /// <summary>
        /// 閾値管理 パネル表示イベント
        /// </summary>
        /// <param name="sender">送信元</param>
        /// <param name="e">イベント引数</param>
        private void pnlManageThresh_VisibleChanged(object sender, EventArgs e)
        {
            // グリッド更新
            if (pnlManageThresh.Visible)
            {
                // Each time the management panel becomes visible, the controller reloads the grid,
                // and the new data comes back through UpdateDgv.
                mController.UpdateDgv();
            }

        }

        /// <summary>
        /// 閾値管理 テーブル名セル編集イベント
        /// </summary>
        /// <param name="sender">送信元</param>
        /// <param name="e">イベント引数</param>
        private void dgvThreshTableList_CellValueChanged(object sender, DataGridViewCellEventArgs e)
        {
            // The event can fire while binding, with header or out-of-range indexes, so those
            // cases are ignored.
            DataGridView dgv = sender as DataGridView;
            if (dgv == null) { return; }
            if (e.ColumnIndex < 0 || e.RowIndex < 0) { return; }
            if (dgv.Columns.Count <= e.ColumnIndex) { return; }
            if (dgv.Rows.Count <= e.RowIndex) { return; }

            // Only the title column is writable back to storage; the UUID cell identifies the
            // record.
            if (dgv.Columns[e.ColumnIndex].Name == "ColTitle")
            {
                DataGridViewRow row = dgv.Rows[e.RowIndex];
                if (row == null) { return; }
                DataGridViewCell cellUuid = row.Cells["ColUuid"];
                DataGridViewCell cell = row.Cells[e.ColumnIndex];

                // Update Table
                string strTitle = cell.Value == null ? "" : cell.Value.ToString();
                string strUuid = cellUuid.Value == null ? "" : cellUuid.Value.ToString();
                // ※nullセット不可
                strTitle = string.IsNullOrEmpty(strTitle) ? "" : strTitle;
                if (string.IsNullOrEmpty(strUuid)) { return; }

                // Update
                Dictionary<DBTable, Tuple<Dictionary<string, object>, List<Dictionary<string, object>>>> editableVal = new Dictionary<DBTable, Tuple<Dictionary<string, object>, List<Dictionary<string, object>>>>();
                var setVal = new Dictionary<string, object>() { { DBFieldManager.GetFieldName(DBFieldGrid.name), strTitle } };
                var condVal = new List<Dictionary<string, object>>() { new Dictionary<string, object>() { { DBFieldManager.GetFieldName(DBFieldGrid.uuid), strUuid } } };
                var tplVal = new Tuple<Dictionary<string, object>, List<Dictionary<string, object>>>(setVal, condVal);
                editableVal.Add(DBTable.t_battery_thresh_header, tplVal);
                editableVal.Add(DBTable.t_battery_thresh_table, tplVal);
                // The controller performs the update; its return value is not checked here.
                mController.UpdateThreshTables(editableVal);

            }
        }

        /// <summary>
        /// 閾値管理 閾値テーブル開くボタン押下イベント
        /// </summary>
        /// <param name="sender">送信元</param>
        /// <param name="e">イベント引数</param>
        private void btnOpenThresh_Click(object sender, EventArgs e)
        {
            BatteryThreshTable table = null;

            DataGridView dgv = this.dgvThreshTableList;
            int first_display_index = 0;
            int selected_index = 0;
            string filepath = "";
            try
            {
                if (dgv == null) { return; }
                DataGridViewRow row = GetSelectedRow(dgv);
                if (row == null) { return; }
                // Opening needs a selected row and a valid scroll position.
                // FirstDisplayedScrollingRowIndex is -1 when no row is displayed, and then nothing
                // is opened.
                if (!BackupDgvRowIndex(dgv, out first_display_index, out selected_index))
                {
                    return;
                }

                // NewThresholdTable shows its own message when it fails, so this handler just
                // returns.
                if (!NewThresholdTable(row, out table, out filepath))
                {
                    return;
                }

                // 閾値エディタ表示
                this.Hide();
                // This form stays hidden while the editor runs modally. After the editor closes,
                // the form is shown and the saved scroll position and selection are restored. The
                // catch does the same, so the form is never left hidden after an exception.
                using (FrmBatteryThreshEditor feditor = new FrmBatteryThreshEditor(table, filepath, this.mIsDevice, this.mCommUsb))
                {
                    feditor.ShowDialog();
                    this.Show();
                    ResumeDgvRowIndex(dgv, first_display_index, selected_index);
                }
            }
            catch (Exception ex)
            {
                MessageHelper.ShowMsgError(ex.Message);
                this.Show();
                ResumeDgvRowIndex(dgv, first_display_index, selected_index);
            }
        }

        /// <summary>
        /// 閾値管理 閾値テーブル新規作成ボタン押下イベント
        /// </summary>
        /// <param name="sender">送信元</param>
        /// <param name="e">イベント引数</param>
        private void btnNewThresh_Click(object sender, EventArgs e)
        {
            // A new table is named, inserted, located in the grid, and opened directly in the
            // editor.
            if (this.dgvThreshTableList == null) { return; }

            int first_display_index = 0;
            int last_index = 0;
            // The form is hidden before anything else, so every exit path below calls Show and
            // ResumeDgvRowIndex. last_index, the grid's last row, is the selection restored
            // whenever no new table gets opened.
            this.Hide();
            try
            {
                // The result is ignored. On an empty grid, last_index stays -1, so
                // ResumeDgvRowIndex later leaves the selection unchanged.
                BackupDgvRowLastIndex(this.dgvThreshTableList, out first_display_index, out last_index);

                // 新規テーブル名入力
                using (FrmBatteryTitleInput fti = new FrmBatteryTitleInput())
                {
                    // Any result other than OK, such as closing the title dialog, takes the else
                    // branch and restores the form without inserting.
                    DialogResult res = fti.ShowDialog();
                    if (DialogResult.OK == res)
                    {
                        string title = fti.Title;
                        string uuidThresh;

                        // 閾値テーブルヘッダ、テーブルに新規行作成
                        if (!mController.InsertNewThreshTable(title, out uuidThresh))
                        {
                            this.Show();
                            ResumeDgvRowIndex(this.dgvThreshTableList, first_display_index, last_index);
                            return;
                        }

                        // 行追加したら、そのテーブルのUUIDで行選択→そのテーブル開く→閾値管理の行選択・スクロールリターン
                        DataGridViewRow thRow = BatteryControlHelper.Find(this.dgvThreshTableList, "ColUuid", uuidThresh);
                        if (thRow == null)
                        {
                            this.Show();
                            ResumeDgvRowIndex(this.dgvThreshTableList, first_display_index, last_index);
                            return;
                        }
                        // The new row's index replaces last_index as the selection to restore
                        // after the editor closes.
                        thRow.Selected = true;
                        int selected_index = thRow.Index;

                        BatteryThreshTable thTable = null;
                        string filepath = "";
                        if (!NewThresholdTable(thRow, out thTable, out filepath))
                        {
                            this.Show();
                            ResumeDgvRowIndex(this.dgvThreshTableList, first_display_index, last_index);
                            return;
                        }

                        // 閾値エディタ表示
                        using (FrmBatteryThreshEditor feditor = new FrmBatteryThreshEditor(thTable, filepath, this.mIsDevice, this.mCommUsb))
                        {
                            feditor.ShowDialog();
                            this.Show();
                            ResumeDgvRowIndex(this.dgvThreshTableList, first_display_index, selected_index);
                            return;
                        }

                    }
                    else
                    {
                        this.Show();
                        ResumeDgvRowIndex(this.dgvThreshTableList, first_display_index, last_index);
                        return;
                    }

                }
            }
            catch (Exception ex)
            {
                // Any exception, for example from reading the table file, is shown, and the form
                // is made visible again.
                MessageHelper.ShowMsgError(ex.Message);
                this.Show();
                ResumeDgvRowIndex(this.dgvThreshTableList, first_display_index, last_index);
                return;
            }

        }

        /// <summary>
        /// 閾値管理 閾値テーブル削除ボタン押下イベント
        /// </summary>
        /// <param name="sender">送信元</param>
        /// <param name="e">イベント引数</param>
        private void btnDeleteThresh_Click(object sender, EventArgs e)
        {
            int first_display_index = 0;
            int selected_index = 0;

            if (this.dgvThreshTableList == null) { return; }

            List<Dictionary<string, object>> cond = new List<Dictionary<string, object>>();
            List<string> folder = new List<string>();
            try
            {
                // 選択行取得
                foreach (DataGridViewRow row in this.dgvThreshTableList.SelectedRows)
                {
                    object ouuid = row.Cells["ColUuid"].Value;
                    object ofolder = row.Cells["ColFolder"].Value;

                    if (ouuid == null) { break; }
                    var dTmp = new Dictionary<string, object>() {
                        { DBFieldManager.GetFieldName(DBFieldGrid.uuid), ouuid }
                    };
                    cond.Add(dTmp);

                    if (ofolder == null) { break; }
                    folder.Add(ofolder.ToString());
                    
                }
                // If no uuid was collected, a warning is shown and nothing is deleted.
                if (cond.Count <= 0)
                {
                    MessageHelper.ShowMsgWarning_Ok(PBattery.Properties.Resources.Msg_Info_ThreshTable_NotSelected);
                    return;
                }
                // The positions are saved before the confirmation; its return value is ignored.
                // After the delete, ResumeDgvRowIndex fits them to the shorter list.
                BackupDgvRowIndex(this.dgvThreshTableList, out first_display_index, out selected_index);
                DialogResult res = MessageHelper.ShowMsgInformationEx_OkCancel(PBattery.Properties.Resources.Msg_Warning_DeleteTables, this);
                // Only Cancel stops the delete; any other result goes ahead.
                if (DialogResult.Cancel == res) { return; }
                // A false result from the controller shows a general error, but the scroll
                // position and selection are still restored.
                if (!mController.DeleteThreshTables(cond, folder))
                {
                    MessageHelper.ShowMsgErrorEx(PBattery.Properties.Resources.Msg_Error_General, this);
                }
                ResumeDgvRowIndex(this.dgvThreshTableList, first_display_index, selected_index);

            }
            catch (Exception ex)
            {
                MessageHelper.ShowMsgErrorEx(ex.Message, this);
                return;
            }
        }

        /// <summary>
        /// 最初の該当行取得
        /// </summary>
        /// <param name="_dgv">対象データグリッド</param>
        /// <returns>対象行</returns>
        private DataGridViewRow GetSelectedRow(DataGridView _dgv)
        {
            // GetSelectedRow returns SelectedRows[0], or null after showing a message when nothing
            // is selected; a null grid gets the generic error instead.
            DataGridViewRow ret = null;
            if (_dgv == null) { ReportError(); return ret; }

            // 行チェック
            if (!(_dgv.SelectedRows.Count > 0)) { MessageHelper.ShowMsgInformation_Ok(PBattery.Properties.Resources.Msg_Info_ThreshTable_NotSelected); return ret; }
            ret = _dgv.SelectedRows[0];
            return ret;
        }

        /// <summary>
        /// 最終行取得
        /// </summary>
        /// <param name="_dgv">対象データグリッド</param>
        /// <returns>最終行</returns>
        private DataGridViewRow GetLastRow(DataGridView _dgv)
        {
            // GetLastRow returns the row at Count - 1, or null for a null or empty grid.
            DataGridViewRow ret = null;
            if (_dgv == null) { ReportError(); return ret; }
            if (_dgv.Rows == null) { return ret; }
            if (_dgv.Rows.Count <= 0) { return ret; }
            ret = _dgv.Rows[_dgv.Rows.Count - 1];
            return ret;
        }

        /// <summary>
        /// 対象テーブル表示内容 退避
        /// </summary>
        /// <param name="_dgv">データグリッド</param>
        /// <param name="_first_display_index">行スクロール位置</param>
        /// <param name="_selected_index">選択行</param>
        /// <returns>true:退避成功 false:退避失敗</returns>
        private bool BackupDgvRowIndex(DataGridView _dgv, out int _first_display_index, out int _selected_index)
        {
            // Both outputs start at 0. If nothing is selected, they stay 0 and false is returned,
            // after GetSelectedRow's message. A -1 scroll index also returns false but keeps the
            // selected index.
            bool ret = false;
            _first_display_index = 0;
            _selected_index = 0;

            // 行チェック
            DataGridViewRow row = GetSelectedRow(_dgv);
            if (row == null) { return ret; }
            _selected_index = row.Index;

            // 表示行取得
            _first_display_index = _dgv.FirstDisplayedScrollingRowIndex;
            if ((_selected_index < 0) || (_first_display_index < 0)) { return ret; }

            ret = true;
            return ret;
        }

        /// <summary>
        /// 対象テーブル表示内容 退避
        /// </summary>
        /// <param name="_dgv">データグリッド</param>
        /// <param name="_first_display_index">行スクロール位置</param>
        /// <param name="_last_index">最終行</param>
        /// <returns>true:退避成功 false:退避失敗</returns>
        private bool BackupDgvRowLastIndex(DataGridView _dgv, out int _first_display_index, out int _last_index)
        {
            // This is like BackupDgvRowIndex but uses the last row. last_index starts at -1, so an
            // empty grid gives -1, and ResumeDgvRowIndex treats -1 as "leave the selection alone".
            bool ret = false;
            _first_display_index = 0;
            _last_index = -1;

            // 行チェック
            DataGridViewRow row = GetLastRow(_dgv);
            if (row == null) 
            {
                return ret; 
            }
            _last_index = row.Index;

            // 表示行取得
            _first_display_index = _dgv.FirstDisplayedScrollingRowIndex;

            if ((_last_index < 0) || (_first_display_index < 0)) { return ret; }

            ret = true;
            return ret;
        }

        /// <summary>
        /// 対象テーブル表示内容 リストア
        /// </summary>
        /// <param name="_dgv">リストア対象データグリッド</param>
        /// <param name="_first_display_index">リストア対象行スクロール位置</param>
        /// <param name="_selected_index">リストア対象選択行</param>
        private void ResumeDgvRowIndex(DataGridView _dgv, int _first_display_index, int _selected_index)
        {
            
            // The saved indexes may no longer fit after rows are added or deleted, so both are
            // clamped. With 10 rows, a saved scroll index of 12 becomes 0. A saved selection of
            // 10, one past the end after a delete, selects row 9, and 15 selects row 0.
            if (_dgv == null) { return; }
            if (_dgv.Rows == null) { return; }
            int row_count = _dgv.Rows.Count;
            if (row_count < 1) { return; }

            if (_first_display_index >= 0)
            {
                if (_first_display_index < row_count)
                {
                    _dgv.FirstDisplayedScrollingRowIndex = _first_display_index;
                }
                else
                {
                    _dgv.FirstDisplayedScrollingRowIndex = 0;
                }
            }

            if (_selected_index >= 0)
            {
                // The grid allows multiple selection, so the selection is cleared first to leave
                // exactly one restored row selected.
                _dgv.ClearSelection();
                if (_selected_index < row_count)
                {
                    _dgv.Rows[_selected_index].Selected = true;
                }
                else if (_selected_index - 1 >= 0 && _selected_index - 1 < row_count)
                {
                    _dgv.Rows[_selected_index - 1].Selected = true;
                }
                else 
                {
                    _dgv.Rows[0].Selected = true;
                }
            }

        }

        /// <summary>
        /// 閾値テーブル読込
        /// </summary>
        /// <param name="_row">該当DataGridViewRow</param>
        /// <param name="table">閾値テーブル</param>
        /// <param name="filepath">閾値テーブルファイルパス</param>
        /// <returns>true:読込成功 false:読込失敗</returns>
        private bool NewThresholdTable(DataGridViewRow _row, out BatteryThreshTable table, out string filepath)
        {
            // The table is loaded from the folder named in the row's ColFolder cell, under the
            // common program-files directory. An empty folder name makes Path.Combine return that
            // directory itself, so the directory is searched directly.
            bool ret = false;
            table = null;
            filepath = "";


            // フォルダ取得
            if (_row == null) { ReportError(); return ret; }
            DataGridViewCell cellFolder = _row.Cells["ColFolder"];
            if (cellFolder == null) { ReportError(); return ret; }
            string folderName = cellFolder.Value != null ? cellFolder.Value.ToString() : "";

            // ファイル一覧取得
            string path = Path.Combine(CommonHeaderUtility.GetProgramFilesCommonDir(ProgramFilesCommonDirType.Brilavel, false), folderName);
            // A missing directory, or a directory with no files, shows the not-found message and
            // returns false.
            if (!Directory.Exists(path)) { MessageHelper.ShowMsgError(PBattery.Properties.Resources.Msg_Error_FileNotFound); return ret; }
            string[] files = Directory.GetFiles(path);
            if (files == null) { MessageHelper.ShowMsgError(PBattery.Properties.Resources.Msg_Error_FileNotFound); return ret; }
            // If the folder holds several files, whichever one GetFiles lists first is used.
            // GetFiles returns full paths, and Path.Combine returns a rooted second argument
            // unchanged, so filepath is files[0] itself.
            if (files.Count() < 1) { MessageHelper.ShowMsgError(PBattery.Properties.Resources.Msg_Error_FileNotFound); return ret; }

            // ファイル設定
            filepath = Path.Combine(path, files[0]);

            // ファイル読込
            string json = "";
            // Read errors are not caught here; they reach the caller's catch, which shows the
            // message and shows the form again.
            using(StreamReader sr = new StreamReader(filepath))
            {
                json = sr.ReadToEnd();
            }

            // デシリアライズ
            table = JsonSerializer.Deserialize<BatteryThreshTable>(json);
            // If deserialization yields null, the invalid-format message is shown and false is
            // returned.
            if (table == null) { MessageHelper.ShowMsgError(PBattery.Properties.Resources.Msg_Error_InvalidDataFormat); return ret; }

            // 終了
            ret = true;
            return ret;
        }

        #endregion

        #region 取込処理

        /// <summary>
        /// バックグラウンド処理メソッド
        /// </summary>
        /// <param name="sender">送信元</param>
        /// <param name="e">イベント引数</param>
        private void bkWorker_DoWork(object sender, DoWorkEventArgs e)
        {
            // DoWork runs on the worker thread. Without an ImportThresh argument, a failure result
            // with empty lists is built, and its source is taken from the radio button.
            ImportThresh importer = e.Argument as ImportThresh;
            if (importer == null)
            {
                EThreshImportType eImportFrom = (this.rbtnBT3554.Checked ? EThreshImportType.DEV_DB : EThreshImportType.FILES_DB);
                e.Result = new ThreshImportResult(eImportFrom, EImportResult.Failure, new List<CommonHeader>(), new List<BatteryThreshTable>());
            }
            // 取込処理
            else if (!importer.Run(e))
            {
                ThreshImportResult resultSet = e.Result as ThreshImportResult;
                if (resultSet != null)
                {
                    // When Run returns false, a ThreshImportResult it left in e.Result is marked
                    // Failure. If it left none, the completion handler sees null and shows the
                    // import-failed message.
                    resultSet.Result = EImportResult.Failure;
                    e.Result = resultSet;
                }
            }

        }





        /// <summary>
        /// バックグラウンド処理 進捗イベント
        /// </summary>
        /// <param name="sender">送信元</param>
        /// <param name="e">イベント引数</param>
        private void bkWorker_ProgressChanged(object sender, ProgressChangedEventArgs e)
        {
            // The bar is updated before the text. A UserState that is not a string updates only
            // the bar and leaves the message unchanged.
            string userState = e.UserState as string;
            ControlHelper.SetProgressPercentage(this.tsProgress, e.ProgressPercentage);
            if (userState == null) { return; }
            tsLabelMessage.Text = userState;
        }

        /// <summary>
        /// バックグラウンド処理 完了イベント
        /// </summary>
        /// <param name="sender">送信元</param>
        /// <param name="e">イベント引数</param>
        private void bkWorker_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            // The order of the checks matters. Reading e.Result throws when e.Error is set or the
            // run was cancelled, so Error and Cancelled are tested before the result is read.
            try
            {
                // 取込エラーチェック
                if (e.Error != null)
                {
                    MessageHelper.ShowMsgErrorEx(PBattery.Properties.Resources.Msg_Error_General + "\r\n" +
                        e.Error.Message, this);
                }
                else if (e.Cancelled)
                {
                    // 中断
                    MessageHelper.ShowMsgInformationEx_Ok(PBattery.Properties.Resources.Msg_Info_OperationCancelled, this);
                }
                else
                {
                    ThreshImportResult result = e.Result as ThreshImportResult;
                    // A missing result is reported as an import failure, and the finally block
                    // still unlocks the controls.
                    if (result == null) { MessageHelper.ShowMsgErrorEx(PBattery.Properties.Resources.Msg_Error_ImportFailed, this); return; }
                    if (result.Result == EImportResult.Success)
                    {
                        // データ更新
                        if (result.Headers == null) { MessageHelper.ShowMsgErrorEx(PBattery.Properties.Resources.Msg_Error_General, this); return; }
                        if (result.Tables == null) { MessageHelper.ShowMsgErrorEx(PBattery.Properties.Resources.Msg_Error_General, this); return; }
                        // Headers and tables must both be non-empty and paired one to one; for
                        // example, 3 headers with 2 tables is rejected with the general error.
                        if (result.Headers.Count <= 0 || result.Tables.Count <= 0 || result.Headers.Count != result.Tables.Count) { MessageHelper.ShowMsgErrorEx(PBattery.Properties.Resources.Msg_Error_General, this); return; }

                        List<string> linkedUuid;
                        // The controller stores the imported data and returns the UUIDs of the
                        // inserted tables, which are then highlighted in the grid.
                        if (!mController.InsertThreshTable(result.Headers, result.Tables, out linkedUuid))
                        {
                            // DB追加失敗
                            MessageHelper.ShowMsgErrorEx(PBattery.Properties.Resources.Msg_Error_General, this);
                            return;
                        }

                        // 成功表示
                        this.mPanelSwitcher.Select(pnlManageThresh.Name);
                        // The management panel is selected first; its VisibleChanged handler
                        // reloads the grid when it becomes visible. The selection is cleared so
                        // that only the imported rows end up highlighted.
                        this.dgvThreshTableList.ClearSelection();
                        MoveMenu(EPMenuID.ManageThresh_A);

                        foreach (string uuid in linkedUuid)
                        {
                            // Each UUID is matched as text against ColUuid in a linear scan. UUIDs
                            // with no matching row are skipped silently.
                            DataGridViewRow row = (from r in this.dgvThreshTableList.Rows.Cast<DataGridViewRow>() where Convert.ToString(r.Cells["ColUuid"].Value).Equals(uuid) select r).FirstOrDefault();
                            if (row != null) 
                            {
                                row.Selected = true;
                            }                            
                        }

                        MessageHelper.ShowMsgInformationEx_Ok(PBattery.Properties.Resources.Msg_Info_ImportCompleted, this);
                    }
                    else if (EImportResult.Failure == result.Result)
                    {
                        // Any other result value shows no message.
                        MessageHelper.ShowMsgErrorEx(PBattery.Properties.Resources.Msg_Error_ImportFailed, this);
                    }
                    
                    
                }

            }
            finally
            {
                // The finally block unlocks the import controls on every outcome, including the
                // early returns in the success branch. It also clears the status message and
                // resets the bar to 0.
                this.splitContainer.Panel1.Enabled = true;
                this.gpxImportSource.Enabled = true;
                this.btnCloseImportThresh.Enabled = true;
                this.btnImportThresh.Enabled = true;
                this.btnCancelImportThresh.Enabled = false;
                tsLabelMessage.Text = "";
                ControlHelper.SetProgressPercentage(this.tsProgress, 0);
            }
        }

        #endregion

        /// <summary>
        /// コントロールのダブルバッファを有効にする
        /// </summary>
        /// <param name="control">IN OUT ダブルバッファを有効にしたいコントロール</param>
        public static void EnableDoubleBuffering(Control control)
        {
            // DoubleBuffered is a protected property of Control, so it is set through reflection
            // with NonPublic, Instance and SetProperty. This reduces redraw flicker when the
            // threshold grid scrolls or updates.
            control.GetType().InvokeMember(
                "DoubleBuffered",
                System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.SetProperty,
                null,
                control,
                new object[] { true });
        }

        




    }
}
