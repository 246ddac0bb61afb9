namespace PBattery
{
    partial class FrmBatteryDeviceSetting
    {
        /// <summary>
        /// 必要なデザイナー変数です。
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// 使用中のリソースをすべてクリーンアップします。
        /// </summary>
        /// <param name="disposing">マネージ リソースを破棄する場合は true を指定し、その他の場合は false を指定します。</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows フォーム デザイナーで生成されたコード

        /// <summary>
        /// デザイナー サポートに必要なメソッドです。
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FrmBatteryDeviceSetting));
            this.splitContainer = new System.Windows.Forms.SplitContainer();
            this.mdgvDevSetting = new System.Windows.Forms.DataGridView();
            this.Col_MenuID = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.Col_IconObj = new System.Windows.Forms.DataGridViewImageColumn();
            this.Col_Name = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.bsMenuDevSetting = new System.Windows.Forms.BindingSource(this.components);
            this.pnlManageThresh = new System.Windows.Forms.Panel();
            this.tlpThresh = new System.Windows.Forms.TableLayoutPanel();
            this.btnCloseThresh = new System.Windows.Forms.Button();
            this.btnSendThresh = new System.Windows.Forms.Button();
            this.btnNewThresh = new System.Windows.Forms.Button();
            this.btnDeleteThresh = new System.Windows.Forms.Button();
            this.btnOpenThresh = new System.Windows.Forms.Button();
            this.dgvThreshTableList = new System.Windows.Forms.DataGridView();
            this.ColDate = new PBattery.XComponents.DataGridViewWatermarkColumn();
            this.ColTime = new PBattery.XComponents.DataGridViewWatermarkColumn();
            this.ColTitle = new PBattery.XComponents.DataGridViewWatermarkColumn();
            this.ColUuid = new PBattery.XComponents.DataGridViewWatermarkColumn();
            this.ColType = new PBattery.XComponents.DataGridViewWatermarkColumn();
            this.ColGroupPath = new PBattery.XComponents.DataGridViewWatermarkColumn();
            this.ColAdditional = new PBattery.XComponents.DataGridViewWatermarkColumn();
            this.ColInstrument = new PBattery.XComponents.DataGridViewWatermarkColumn();
            this.ColModel = new PBattery.XComponents.DataGridViewWatermarkColumn();
            this.ColComment = new PBattery.XComponents.DataGridViewWatermarkColumn();
            this.ColCoFolders = new PBattery.XComponents.DataGridViewWatermarkColumn();
            this.ColFolder = new PBattery.XComponents.DataGridViewWatermarkColumn();
            this.ColTag = new PBattery.XComponents.DataGridViewWatermarkColumn();
            this.ColSerial = new PBattery.XComponents.DataGridViewWatermarkColumn();
            this.ColChecked = new PBattery.XComponents.DataGridViewWatermarkColumn();
            this.ColGps = new PBattery.XComponents.DataGridViewWatermarkColumn();
            this.ColDataGroup = new PBattery.XComponents.DataGridViewWatermarkColumn();
            this.ColDummy = new PBattery.XComponents.DataGridViewWatermarkColumn();
            this.pnlImportThresh = new System.Windows.Forms.Panel();
            this.tlpImportThresh = new System.Windows.Forms.TableLayoutPanel();
            this.btnCloseImportThresh = new System.Windows.Forms.Button();
            this.gpxImportSource = new System.Windows.Forms.GroupBox();
            this.rbtnBT3554 = new System.Windows.Forms.RadioButton();
            this.rbtnFiles = new System.Windows.Forms.RadioButton();
            this.btnImportThresh = new System.Windows.Forms.Button();
            this.btnCancelImportThresh = new System.Windows.Forms.Button();
            this.pnlDeleteMemory = new System.Windows.Forms.Panel();
            this.tlpDeleteMemory = new System.Windows.Forms.TableLayoutPanel();
            this.btnCloseDelete = new System.Windows.Forms.Button();
            this.btnDeleteMemory = new System.Windows.Forms.Button();
            this.gbxSelectUnit = new System.Windows.Forms.GroupBox();
            this.cbxSelectAll = new System.Windows.Forms.CheckBox();
            this.btnP = new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase();
            this.btnN = new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase();
            this.btnB = new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase();
            this.btnL = new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase();
            this.btnC = new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase();
            this.btnJ = new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase();
            this.btnD = new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase();
            this.btnH = new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase();
            this.btnE = new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase();
            this.btnG = new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase();
            this.btnF = new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase();
            this.btnA = new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase();
            this.pnlClock = new System.Windows.Forms.Panel();
            this.tlpClock = new System.Windows.Forms.TableLayoutPanel();
            this.btnCloseClock = new System.Windows.Forms.Button();
            this.btnClockSet = new System.Windows.Forms.Button();
            this.lblDateTime = new System.Windows.Forms.Label();
            this.bkWorker = new System.ComponentModel.BackgroundWorker();
            this.imlDevSetting = new System.Windows.Forms.ImageList(this.components);
            this.sttsStrip = new System.Windows.Forms.StatusStrip();
            this.tsProgress = new System.Windows.Forms.ToolStripProgressBar();
            this.tsLabelMessage = new System.Windows.Forms.ToolStripStatusLabel();
            this.tsLblStts = new System.Windows.Forms.ToolStripStatusLabel();
            this.clkTimer = new System.Windows.Forms.Timer(this.components);
            this.dataGridViewWatermarkColumn1 = new PBattery.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn2 = new PBattery.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn3 = new PBattery.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn4 = new PBattery.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn5 = new PBattery.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn6 = new PBattery.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn7 = new PBattery.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn8 = new PBattery.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn9 = new PBattery.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn10 = new PBattery.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn11 = new PBattery.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn12 = new PBattery.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn13 = new PBattery.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn14 = new PBattery.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn15 = new PBattery.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn16 = new PBattery.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn17 = new PBattery.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn18 = new PBattery.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewTextBoxColumn1 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.dataGridViewTextBoxColumn2 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.dataGridViewTextBoxColumn3 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            ((System.ComponentModel.ISupportInitialize)(this.splitContainer)).BeginInit();
            this.splitContainer.Panel1.SuspendLayout();
            this.splitContainer.Panel2.SuspendLayout();
            this.splitContainer.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.mdgvDevSetting)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.bsMenuDevSetting)).BeginInit();
            this.pnlManageThresh.SuspendLayout();
            this.tlpThresh.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dgvThreshTableList)).BeginInit();
            this.pnlImportThresh.SuspendLayout();
            this.tlpImportThresh.SuspendLayout();
            this.gpxImportSource.SuspendLayout();
            this.pnlDeleteMemory.SuspendLayout();
            this.tlpDeleteMemory.SuspendLayout();
            this.gbxSelectUnit.SuspendLayout();
            this.pnlClock.SuspendLayout();
            this.tlpClock.SuspendLayout();
            this.sttsStrip.SuspendLayout();
            this.SuspendLayout();
            // 
            // splitContainer
            // 
            resources.ApplyResources(this.splitContainer, "splitContainer");
            this.splitContainer.Name = "splitContainer";
            // 
            // splitContainer.Panel1
            // 
            this.splitContainer.Panel1.Controls.Add(this.mdgvDevSetting);
            // 
            // splitContainer.Panel2
            // 
            this.splitContainer.Panel2.Controls.Add(this.pnlManageThresh);
            this.splitContainer.Panel2.Controls.Add(this.pnlImportThresh);
            this.splitContainer.Panel2.Controls.Add(this.pnlDeleteMemory);
            this.splitContainer.Panel2.Controls.Add(this.pnlClock);
            // 
            // mdgvDevSetting
            // 
            this.mdgvDevSetting.AllowUserToAddRows = false;
            this.mdgvDevSetting.AllowUserToDeleteRows = false;
            this.mdgvDevSetting.AllowUserToResizeColumns = false;
            this.mdgvDevSetting.AllowUserToResizeRows = false;
            this.mdgvDevSetting.AutoGenerateColumns = false;
            this.mdgvDevSetting.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill;
            this.mdgvDevSetting.BackgroundColor = System.Drawing.SystemColors.Control;
            this.mdgvDevSetting.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.mdgvDevSetting.ColumnHeadersVisible = false;
            this.mdgvDevSetting.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.Col_MenuID,
            this.Col_IconObj,
            this.Col_Name});
            this.mdgvDevSetting.DataSource = this.bsMenuDevSetting;
            resources.ApplyResources(this.mdgvDevSetting, "mdgvDevSetting");
            this.mdgvDevSetting.MultiSelect = false;
            this.mdgvDevSetting.Name = "mdgvDevSetting";
            this.mdgvDevSetting.ReadOnly = true;
            this.mdgvDevSetting.RowHeadersVisible = false;
            this.mdgvDevSetting.RowTemplate.DefaultCellStyle.Font = new System.Drawing.Font("MS UI Gothic", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.mdgvDevSetting.RowTemplate.Height = 30;
            this.mdgvDevSetting.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
            this.mdgvDevSetting.DataBindingComplete += new System.Windows.Forms.DataGridViewBindingCompleteEventHandler(this.mdgvDevSetting_DataBindingComplete);
            this.mdgvDevSetting.RowEnter += new System.Windows.Forms.DataGridViewCellEventHandler(this.mdgvDevSetting_RowEnter);
            // 
            // Col_MenuID
            // 
            this.Col_MenuID.DataPropertyName = "MenuID";
            resources.ApplyResources(this.Col_MenuID, "Col_MenuID");
            this.Col_MenuID.Name = "Col_MenuID";
            this.Col_MenuID.ReadOnly = true;
            this.Col_MenuID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // Col_IconObj
            // 
            this.Col_IconObj.DataPropertyName = "IconObj";
            resources.ApplyResources(this.Col_IconObj, "Col_IconObj");
            this.Col_IconObj.Name = "Col_IconObj";
            this.Col_IconObj.ReadOnly = true;
            // 
            // Col_Name
            // 
            this.Col_Name.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.Col_Name.DataPropertyName = "Name";
            resources.ApplyResources(this.Col_Name, "Col_Name");
            this.Col_Name.Name = "Col_Name";
            this.Col_Name.ReadOnly = true;
            this.Col_Name.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // bsMenuDevSetting
            // 
            this.bsMenuDevSetting.DataSource = typeof(PBattery.MenuItem);
            // 
            // pnlManageThresh
            // 
            this.pnlManageThresh.Controls.Add(this.tlpThresh);
            resources.ApplyResources(this.pnlManageThresh, "pnlManageThresh");
            this.pnlManageThresh.Name = "pnlManageThresh";
            this.pnlManageThresh.VisibleChanged += new System.EventHandler(this.pnlManageThresh_VisibleChanged);
            // 
            // tlpThresh
            // 
            resources.ApplyResources(this.tlpThresh, "tlpThresh");
            this.tlpThresh.Controls.Add(this.btnCloseThresh, 6, 2);
            this.tlpThresh.Controls.Add(this.btnSendThresh, 3, 2);
            this.tlpThresh.Controls.Add(this.btnNewThresh, 1, 2);
            this.tlpThresh.Controls.Add(this.btnDeleteThresh, 2, 2);
            this.tlpThresh.Controls.Add(this.btnOpenThresh, 5, 2);
            this.tlpThresh.Controls.Add(this.dgvThreshTableList, 1, 1);
            this.tlpThresh.Name = "tlpThresh";
            // 
            // btnCloseThresh
            // 
            resources.ApplyResources(this.btnCloseThresh, "btnCloseThresh");
            this.btnCloseThresh.Name = "btnCloseThresh";
            this.btnCloseThresh.UseVisualStyleBackColor = true;
            this.btnCloseThresh.Click += new System.EventHandler(this.btnClose_Click);
            // 
            // btnSendThresh
            // 
            resources.ApplyResources(this.btnSendThresh, "btnSendThresh");
            this.btnSendThresh.Name = "btnSendThresh";
            this.btnSendThresh.UseVisualStyleBackColor = true;
            // 
            // btnNewThresh
            // 
            resources.ApplyResources(this.btnNewThresh, "btnNewThresh");
            this.btnNewThresh.Name = "btnNewThresh";
            this.btnNewThresh.UseVisualStyleBackColor = true;
            this.btnNewThresh.Click += new System.EventHandler(this.btnNewThresh_Click);
            // 
            // btnDeleteThresh
            // 
            resources.ApplyResources(this.btnDeleteThresh, "btnDeleteThresh");
            this.btnDeleteThresh.Name = "btnDeleteThresh";
            this.btnDeleteThresh.UseVisualStyleBackColor = true;
            this.btnDeleteThresh.Click += new System.EventHandler(this.btnDeleteThresh_Click);
            // 
            // btnOpenThresh
            // 
            resources.ApplyResources(this.btnOpenThresh, "btnOpenThresh");
            this.btnOpenThresh.Name = "btnOpenThresh";
            this.btnOpenThresh.UseVisualStyleBackColor = true;
            this.btnOpenThresh.Click += new System.EventHandler(this.btnOpenThresh_Click);
            // 
            // dgvThreshTableList
            // 
            this.dgvThreshTableList.AllowUserToAddRows = false;
            this.dgvThreshTableList.AllowUserToDeleteRows = false;
            this.dgvThreshTableList.AllowUserToResizeRows = false;
            resources.ApplyResources(this.dgvThreshTableList, "dgvThreshTableList");
            this.dgvThreshTableList.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill;
            this.dgvThreshTableList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.dgvThreshTableList.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.ColDate,
            this.ColTime,
            this.ColTitle,
            this.ColUuid,
            this.ColType,
            this.ColGroupPath,
            this.ColAdditional,
            this.ColInstrument,
            this.ColModel,
            this.ColComment,
            this.ColCoFolders,
            this.ColFolder,
            this.ColTag,
            this.ColSerial,
            this.ColChecked,
            this.ColGps,
            this.ColDataGroup,
            this.ColDummy});
            this.tlpThresh.SetColumnSpan(this.dgvThreshTableList, 6);
            this.dgvThreshTableList.Name = "dgvThreshTableList";
            this.dgvThreshTableList.RowHeadersVisible = false;
            this.dgvThreshTableList.RowTemplate.Height = 21;
            this.dgvThreshTableList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
            this.dgvThreshTableList.CellValueChanged += new System.Windows.Forms.DataGridViewCellEventHandler(this.dgvThreshTableList_CellValueChanged);
            // 
            // ColDate
            // 
            this.ColDate.DataPropertyName = "date";
            resources.ApplyResources(this.ColDate, "ColDate");
            this.ColDate.Name = "ColDate";
            this.ColDate.ReadOnly = true;
            this.ColDate.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.ColDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic;
            // 
            // ColTime
            // 
            this.ColTime.DataPropertyName = "time";
            resources.ApplyResources(this.ColTime, "ColTime");
            this.ColTime.Name = "ColTime";
            this.ColTime.ReadOnly = true;
            this.ColTime.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.ColTime.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic;
            // 
            // ColTitle
            // 
            this.ColTitle.DataPropertyName = "title";
            resources.ApplyResources(this.ColTitle, "ColTitle");
            this.ColTitle.Name = "ColTitle";
            this.ColTitle.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.ColTitle.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // ColUuid
            // 
            this.ColUuid.DataPropertyName = "uuid";
            resources.ApplyResources(this.ColUuid, "ColUuid");
            this.ColUuid.Name = "ColUuid";
            this.ColUuid.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.ColUuid.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // ColType
            // 
            this.ColType.DataPropertyName = "type";
            resources.ApplyResources(this.ColType, "ColType");
            this.ColType.Name = "ColType";
            this.ColType.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // ColGroupPath
            // 
            this.ColGroupPath.DataPropertyName = "group_path";
            resources.ApplyResources(this.ColGroupPath, "ColGroupPath");
            this.ColGroupPath.Name = "ColGroupPath";
            this.ColGroupPath.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // ColAdditional
            // 
            this.ColAdditional.DataPropertyName = "additional";
            resources.ApplyResources(this.ColAdditional, "ColAdditional");
            this.ColAdditional.Name = "ColAdditional";
            this.ColAdditional.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // ColInstrument
            // 
            this.ColInstrument.DataPropertyName = "instrument";
            resources.ApplyResources(this.ColInstrument, "ColInstrument");
            this.ColInstrument.Name = "ColInstrument";
            this.ColInstrument.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // ColModel
            // 
            this.ColModel.DataPropertyName = "model";
            resources.ApplyResources(this.ColModel, "ColModel");
            this.ColModel.Name = "ColModel";
            this.ColModel.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // ColComment
            // 
            this.ColComment.DataPropertyName = "comment";
            resources.ApplyResources(this.ColComment, "ColComment");
            this.ColComment.Name = "ColComment";
            this.ColComment.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // ColCoFolders
            // 
            this.ColCoFolders.DataPropertyName = "co_folders";
            resources.ApplyResources(this.ColCoFolders, "ColCoFolders");
            this.ColCoFolders.Name = "ColCoFolders";
            this.ColCoFolders.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // ColFolder
            // 
            this.ColFolder.DataPropertyName = "folder";
            resources.ApplyResources(this.ColFolder, "ColFolder");
            this.ColFolder.Name = "ColFolder";
            this.ColFolder.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // ColTag
            // 
            this.ColTag.DataPropertyName = "tag";
            resources.ApplyResources(this.ColTag, "ColTag");
            this.ColTag.Name = "ColTag";
            this.ColTag.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // ColSerial
            // 
            this.ColSerial.DataPropertyName = "serial";
            resources.ApplyResources(this.ColSerial, "ColSerial");
            this.ColSerial.Name = "ColSerial";
            this.ColSerial.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // ColChecked
            // 
            this.ColChecked.DataPropertyName = "checked";
            resources.ApplyResources(this.ColChecked, "ColChecked");
            this.ColChecked.Name = "ColChecked";
            this.ColChecked.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // ColGps
            // 
            this.ColGps.DataPropertyName = "gps";
            resources.ApplyResources(this.ColGps, "ColGps");
            this.ColGps.Name = "ColGps";
            this.ColGps.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // ColDataGroup
            // 
            this.ColDataGroup.DataPropertyName = "import_group";
            resources.ApplyResources(this.ColDataGroup, "ColDataGroup");
            this.ColDataGroup.Name = "ColDataGroup";
            this.ColDataGroup.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // ColDummy
            // 
            this.ColDummy.DataPropertyName = "dummy";
            resources.ApplyResources(this.ColDummy, "ColDummy");
            this.ColDummy.Name = "ColDummy";
            this.ColDummy.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // pnlImportThresh
            // 
            this.pnlImportThresh.Controls.Add(this.tlpImportThresh);
            resources.ApplyResources(this.pnlImportThresh, "pnlImportThresh");
            this.pnlImportThresh.Name = "pnlImportThresh";
            this.pnlImportThresh.VisibleChanged += new System.EventHandler(this.pnlImportThresh_VisibleChanged);
            // 
            // tlpImportThresh
            // 
            resources.ApplyResources(this.tlpImportThresh, "tlpImportThresh");
            this.tlpImportThresh.Controls.Add(this.btnCloseImportThresh, 4, 3);
            this.tlpImportThresh.Controls.Add(this.gpxImportSource, 1, 1);
            this.tlpImportThresh.Controls.Add(this.btnImportThresh, 1, 3);
            this.tlpImportThresh.Controls.Add(this.btnCancelImportThresh, 2, 3);
            this.tlpImportThresh.Name = "tlpImportThresh";
            // 
            // btnCloseImportThresh
            // 
            resources.ApplyResources(this.btnCloseImportThresh, "btnCloseImportThresh");
            this.btnCloseImportThresh.Name = "btnCloseImportThresh";
            this.btnCloseImportThresh.UseVisualStyleBackColor = true;
            this.btnCloseImportThresh.Click += new System.EventHandler(this.btnClose_Click);
            // 
            // gpxImportSource
            // 
            this.tlpImportThresh.SetColumnSpan(this.gpxImportSource, 2);
            this.gpxImportSource.Controls.Add(this.rbtnBT3554);
            this.gpxImportSource.Controls.Add(this.rbtnFiles);
            resources.ApplyResources(this.gpxImportSource, "gpxImportSource");
            this.gpxImportSource.Name = "gpxImportSource";
            this.gpxImportSource.TabStop = false;
            // 
            // rbtnBT3554
            // 
            resources.ApplyResources(this.rbtnBT3554, "rbtnBT3554");
            this.rbtnBT3554.Name = "rbtnBT3554";
            this.rbtnBT3554.TabStop = true;
            this.rbtnBT3554.UseVisualStyleBackColor = true;
            this.rbtnBT3554.CheckedChanged += new System.EventHandler(this.rbtnSource_CheckedChanged);
            // 
            // rbtnFiles
            // 
            resources.ApplyResources(this.rbtnFiles, "rbtnFiles");
            this.rbtnFiles.Name = "rbtnFiles";
            this.rbtnFiles.TabStop = true;
            this.rbtnFiles.UseVisualStyleBackColor = true;
            // 
            // btnImportThresh
            // 
            resources.ApplyResources(this.btnImportThresh, "btnImportThresh");
            this.btnImportThresh.Name = "btnImportThresh";
            this.btnImportThresh.UseVisualStyleBackColor = true;
            this.btnImportThresh.Click += new System.EventHandler(this.btnImportThresh_Click);
            // 
            // btnCancelImportThresh
            // 
            resources.ApplyResources(this.btnCancelImportThresh, "btnCancelImportThresh");
            this.btnCancelImportThresh.Name = "btnCancelImportThresh";
            this.btnCancelImportThresh.UseVisualStyleBackColor = true;
            this.btnCancelImportThresh.Click += new System.EventHandler(this.btnCancelImportThresh_Click);
            // 
            // pnlDeleteMemory
            // 
            this.pnlDeleteMemory.Controls.Add(this.tlpDeleteMemory);
            resources.ApplyResources(this.pnlDeleteMemory, "pnlDeleteMemory");
            this.pnlDeleteMemory.Name = "pnlDeleteMemory";
            this.pnlDeleteMemory.VisibleChanged += new System.EventHandler(this.pnlDeleteMemory_VisibleChanged);
            // 
            // tlpDeleteMemory
            // 
            resources.ApplyResources(this.tlpDeleteMemory, "tlpDeleteMemory");
            this.tlpDeleteMemory.Controls.Add(this.btnCloseDelete, 3, 2);
            this.tlpDeleteMemory.Controls.Add(this.btnDeleteMemory, 2, 2);
            this.tlpDeleteMemory.Controls.Add(this.gbxSelectUnit, 1, 1);
            this.tlpDeleteMemory.Name = "tlpDeleteMemory";
            // 
            // btnCloseDelete
            // 
            resources.ApplyResources(this.btnCloseDelete, "btnCloseDelete");
            this.btnCloseDelete.Name = "btnCloseDelete";
            this.btnCloseDelete.UseVisualStyleBackColor = true;
            this.btnCloseDelete.Click += new System.EventHandler(this.btnClose_Click);
            // 
            // btnDeleteMemory
            // 
            resources.ApplyResources(this.btnDeleteMemory, "btnDeleteMemory");
            this.btnDeleteMemory.Name = "btnDeleteMemory";
            this.btnDeleteMemory.UseVisualStyleBackColor = true;
            this.btnDeleteMemory.Click += new System.EventHandler(this.btnDeleteMemory_Click);
            // 
            // gbxSelectUnit
            // 
            this.gbxSelectUnit.Controls.Add(this.cbxSelectAll);
            this.gbxSelectUnit.Controls.Add(this.btnP);
            this.gbxSelectUnit.Controls.Add(this.btnN);
            this.gbxSelectUnit.Controls.Add(this.btnB);
            this.gbxSelectUnit.Controls.Add(this.btnL);
            this.gbxSelectUnit.Controls.Add(this.btnC);
            this.gbxSelectUnit.Controls.Add(this.btnJ);
            this.gbxSelectUnit.Controls.Add(this.btnD);
            this.gbxSelectUnit.Controls.Add(this.btnH);
            this.gbxSelectUnit.Controls.Add(this.btnE);
            this.gbxSelectUnit.Controls.Add(this.btnG);
            this.gbxSelectUnit.Controls.Add(this.btnF);
            this.gbxSelectUnit.Controls.Add(this.btnA);
            resources.ApplyResources(this.gbxSelectUnit, "gbxSelectUnit");
            this.gbxSelectUnit.Name = "gbxSelectUnit";
            this.gbxSelectUnit.TabStop = false;
            // 
            // cbxSelectAll
            // 
            resources.ApplyResources(this.cbxSelectAll, "cbxSelectAll");
            this.cbxSelectAll.Name = "cbxSelectAll";
            this.cbxSelectAll.UseVisualStyleBackColor = true;
            this.cbxSelectAll.CheckedChanged += new System.EventHandler(this.cbxSelectAll_CheckedChanged);
            // 
            // btnP
            // 
            this.btnP.ActiveImage = null;
            this.btnP.DialogResult = System.Windows.Forms.DialogResult.None;
            resources.ApplyResources(this.btnP, "btnP");
            this.btnP.ForeColor = System.Drawing.Color.White;
            this.btnP.HoverImage = global::PBattery.Properties.Resources.menubutton;
            this.btnP.Image = null;
            this.btnP.ImageKey = null;
            this.btnP.ImageList = null;
            this.btnP.Name = "btnP";
            this.btnP.NormalImage = global::PBattery.Properties.Resources.menubutton;
            this.btnP.PressedImage = global::PBattery.Properties.Resources.btnColorBrilavel;
            this.btnP.NormalImageChanged += new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase.NormalImageChangedEventHandler(this.btnUnit_NormalImageChanged);
            this.btnP.EnabledChanged += new System.EventHandler(this.btnUnit_EnableChanged);
            this.btnP.Click += new System.EventHandler(this.btnUnit_Click);
            // 
            // btnN
            // 
            this.btnN.ActiveImage = null;
            this.btnN.DialogResult = System.Windows.Forms.DialogResult.None;
            resources.ApplyResources(this.btnN, "btnN");
            this.btnN.ForeColor = System.Drawing.Color.White;
            this.btnN.HoverImage = global::PBattery.Properties.Resources.menubutton;
            this.btnN.Image = null;
            this.btnN.ImageKey = null;
            this.btnN.ImageList = null;
            this.btnN.Name = "btnN";
            this.btnN.NormalImage = global::PBattery.Properties.Resources.menubutton;
            this.btnN.PressedImage = global::PBattery.Properties.Resources.btnColorBrilavel;
            this.btnN.NormalImageChanged += new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase.NormalImageChangedEventHandler(this.btnUnit_NormalImageChanged);
            this.btnN.EnabledChanged += new System.EventHandler(this.btnUnit_EnableChanged);
            this.btnN.Click += new System.EventHandler(this.btnUnit_Click);
            // 
            // btnB
            // 
            this.btnB.ActiveImage = null;
            this.btnB.DialogResult = System.Windows.Forms.DialogResult.None;
            resources.ApplyResources(this.btnB, "btnB");
            this.btnB.ForeColor = System.Drawing.Color.White;
            this.btnB.HoverImage = global::PBattery.Properties.Resources.menubutton;
            this.btnB.Image = null;
            this.btnB.ImageKey = null;
            this.btnB.ImageList = null;
            this.btnB.Name = "btnB";
            this.btnB.NormalImage = global::PBattery.Properties.Resources.menubutton;
            this.btnB.PressedImage = global::PBattery.Properties.Resources.btnColorBrilavel;
            this.btnB.NormalImageChanged += new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase.NormalImageChangedEventHandler(this.btnUnit_NormalImageChanged);
            this.btnB.EnabledChanged += new System.EventHandler(this.btnUnit_EnableChanged);
            this.btnB.Click += new System.EventHandler(this.btnUnit_Click);
            // 
            // btnL
            // 
            this.btnL.ActiveImage = null;
            this.btnL.DialogResult = System.Windows.Forms.DialogResult.None;
            resources.ApplyResources(this.btnL, "btnL");
            this.btnL.ForeColor = System.Drawing.Color.White;
            this.btnL.HoverImage = global::PBattery.Properties.Resources.menubutton;
            this.btnL.Image = null;
            this.btnL.ImageKey = null;
            this.btnL.ImageList = null;
            this.btnL.Name = "btnL";
            this.btnL.NormalImage = global::PBattery.Properties.Resources.menubutton;
            this.btnL.PressedImage = global::PBattery.Properties.Resources.btnColorBrilavel;
            this.btnL.NormalImageChanged += new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase.NormalImageChangedEventHandler(this.btnUnit_NormalImageChanged);
            this.btnL.EnabledChanged += new System.EventHandler(this.btnUnit_EnableChanged);
            this.btnL.Click += new System.EventHandler(this.btnUnit_Click);
            // 
            // btnC
            // 
            this.btnC.ActiveImage = null;
            this.btnC.DialogResult = System.Windows.Forms.DialogResult.None;
            resources.ApplyResources(this.btnC, "btnC");
            this.btnC.ForeColor = System.Drawing.Color.White;
            this.btnC.HoverImage = global::PBattery.Properties.Resources.menubutton;
            this.btnC.Image = null;
            this.btnC.ImageKey = null;
            this.btnC.ImageList = null;
            this.btnC.Name = "btnC";
            this.btnC.NormalImage = global::PBattery.Properties.Resources.menubutton;
            this.btnC.PressedImage = global::PBattery.Properties.Resources.btnColorBrilavel;
            this.btnC.NormalImageChanged += new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase.NormalImageChangedEventHandler(this.btnUnit_NormalImageChanged);
            this.btnC.EnabledChanged += new System.EventHandler(this.btnUnit_EnableChanged);
            this.btnC.Click += new System.EventHandler(this.btnUnit_Click);
            // 
            // btnJ
            // 
            this.btnJ.ActiveImage = null;
            this.btnJ.DialogResult = System.Windows.Forms.DialogResult.None;
            resources.ApplyResources(this.btnJ, "btnJ");
            this.btnJ.ForeColor = System.Drawing.Color.White;
            this.btnJ.HoverImage = global::PBattery.Properties.Resources.menubutton;
            this.btnJ.Image = null;
            this.btnJ.ImageKey = null;
            this.btnJ.ImageList = null;
            this.btnJ.Name = "btnJ";
            this.btnJ.NormalImage = global::PBattery.Properties.Resources.menubutton;
            this.btnJ.PressedImage = global::PBattery.Properties.Resources.btnColorBrilavel;
            this.btnJ.NormalImageChanged += new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase.NormalImageChangedEventHandler(this.btnUnit_NormalImageChanged);
            this.btnJ.EnabledChanged += new System.EventHandler(this.btnUnit_EnableChanged);
            this.btnJ.Click += new System.EventHandler(this.btnUnit_Click);
            // 
            // btnD
            // 
            this.btnD.ActiveImage = null;
            this.btnD.DialogResult = System.Windows.Forms.DialogResult.None;
            resources.ApplyResources(this.btnD, "btnD");
            this.btnD.ForeColor = System.Drawing.Color.White;
            this.btnD.HoverImage = global::PBattery.Properties.Resources.menubutton;
            this.btnD.Image = null;
            this.btnD.ImageKey = null;
            this.btnD.ImageList = null;
            this.btnD.Name = "btnD";
            this.btnD.NormalImage = global::PBattery.Properties.Resources.menubutton;
            this.btnD.PressedImage = global::PBattery.Properties.Resources.btnColorBrilavel;
            this.btnD.NormalImageChanged += new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase.NormalImageChangedEventHandler(this.btnUnit_NormalImageChanged);
            this.btnD.EnabledChanged += new System.EventHandler(this.btnUnit_EnableChanged);
            this.btnD.Click += new System.EventHandler(this.btnUnit_Click);
            // 
            // btnH
            // 
            this.btnH.ActiveImage = null;
            this.btnH.DialogResult = System.Windows.Forms.DialogResult.None;
            resources.ApplyResources(this.btnH, "btnH");
            this.btnH.ForeColor = System.Drawing.Color.White;
            this.btnH.HoverImage = global::PBattery.Properties.Resources.menubutton;
            this.btnH.Image = null;
            this.btnH.ImageKey = null;
            this.btnH.ImageList = null;
            this.btnH.Name = "btnH";
            this.btnH.NormalImage = global::PBattery.Properties.Resources.menubutton;
            this.btnH.PressedImage = global::PBattery.Properties.Resources.btnColorBrilavel;
            this.btnH.NormalImageChanged += new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase.NormalImageChangedEventHandler(this.btnUnit_NormalImageChanged);
            this.btnH.EnabledChanged += new System.EventHandler(this.btnUnit_EnableChanged);
            this.btnH.Click += new System.EventHandler(this.btnUnit_Click);
            // 
            // btnE
            // 
            this.btnE.ActiveImage = null;
            this.btnE.DialogResult = System.Windows.Forms.DialogResult.None;
            resources.ApplyResources(this.btnE, "btnE");
            this.btnE.ForeColor = System.Drawing.Color.White;
            this.btnE.HoverImage = global::PBattery.Properties.Resources.menubutton;
            this.btnE.Image = null;
            this.btnE.ImageKey = null;
            this.btnE.ImageList = null;
            this.btnE.Name = "btnE";
            this.btnE.NormalImage = global::PBattery.Properties.Resources.menubutton;
            this.btnE.PressedImage = global::PBattery.Properties.Resources.btnColorBrilavel;
            this.btnE.NormalImageChanged += new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase.NormalImageChangedEventHandler(this.btnUnit_NormalImageChanged);
            this.btnE.EnabledChanged += new System.EventHandler(this.btnUnit_EnableChanged);
            this.btnE.Click += new System.EventHandler(this.btnUnit_Click);
            // 
            // btnG
            // 
            this.btnG.ActiveImage = null;
            this.btnG.DialogResult = System.Windows.Forms.DialogResult.None;
            resources.ApplyResources(this.btnG, "btnG");
            this.btnG.ForeColor = System.Drawing.Color.White;
            this.btnG.HoverImage = global::PBattery.Properties.Resources.menubutton;
            this.btnG.Image = null;
            this.btnG.ImageKey = null;
            this.btnG.ImageList = null;
            this.btnG.Name = "btnG";
            this.btnG.NormalImage = global::PBattery.Properties.Resources.menubutton;
            this.btnG.PressedImage = global::PBattery.Properties.Resources.btnColorBrilavel;
            this.btnG.NormalImageChanged += new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase.NormalImageChangedEventHandler(this.btnUnit_NormalImageChanged);
            this.btnG.EnabledChanged += new System.EventHandler(this.btnUnit_EnableChanged);
            this.btnG.Click += new System.EventHandler(this.btnUnit_Click);
            // 
            // btnF
            // 
            this.btnF.ActiveImage = null;
            this.btnF.DialogResult = System.Windows.Forms.DialogResult.None;
            resources.ApplyResources(this.btnF, "btnF");
            this.btnF.ForeColor = System.Drawing.Color.White;
            this.btnF.HoverImage = global::PBattery.Properties.Resources.menubutton;
            this.btnF.Image = null;
            this.btnF.ImageKey = null;
            this.btnF.ImageList = null;
            this.btnF.Name = "btnF";
            this.btnF.NormalImage = global::PBattery.Properties.Resources.menubutton;
            this.btnF.PressedImage = global::PBattery.Properties.Resources.btnColorBrilavel;
            this.btnF.NormalImageChanged += new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase.NormalImageChangedEventHandler(this.btnUnit_NormalImageChanged);
            this.btnF.EnabledChanged += new System.EventHandler(this.btnUnit_EnableChanged);
            this.btnF.Click += new System.EventHandler(this.btnUnit_Click);
            // 
            // btnA
            // 
            this.btnA.ActiveImage = null;
            this.btnA.BackColor = System.Drawing.SystemColors.Control;
            this.btnA.DialogResult = System.Windows.Forms.DialogResult.None;
            resources.ApplyResources(this.btnA, "btnA");
            this.btnA.ForeColor = System.Drawing.Color.White;
            this.btnA.HoverImage = global::PBattery.Properties.Resources.menubutton;
            this.btnA.Image = null;
            this.btnA.ImageKey = null;
            this.btnA.ImageList = null;
            this.btnA.Name = "btnA";
            this.btnA.NormalImage = global::PBattery.Properties.Resources.menubutton;
            this.btnA.PressedImage = global::PBattery.Properties.Resources.btnColorBrilavel;
            this.btnA.NormalImageChanged += new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase.NormalImageChangedEventHandler(this.btnUnit_NormalImageChanged);
            this.btnA.EnabledChanged += new System.EventHandler(this.btnUnit_EnableChanged);
            this.btnA.Click += new System.EventHandler(this.btnUnit_Click);
            // 
            // pnlClock
            // 
            this.pnlClock.Controls.Add(this.tlpClock);
            resources.ApplyResources(this.pnlClock, "pnlClock");
            this.pnlClock.Name = "pnlClock";
            this.pnlClock.VisibleChanged += new System.EventHandler(this.pnlClock_VisibleChanged);
            // 
            // tlpClock
            // 
            resources.ApplyResources(this.tlpClock, "tlpClock");
            this.tlpClock.Controls.Add(this.btnCloseClock, 4, 5);
            this.tlpClock.Controls.Add(this.btnClockSet, 2, 3);
            this.tlpClock.Controls.Add(this.lblDateTime, 1, 2);
            this.tlpClock.Name = "tlpClock";
            // 
            // btnCloseClock
            // 
            resources.ApplyResources(this.btnCloseClock, "btnCloseClock");
            this.btnCloseClock.Name = "btnCloseClock";
            this.btnCloseClock.UseVisualStyleBackColor = true;
            this.btnCloseClock.Click += new System.EventHandler(this.btnClose_Click);
            // 
            // btnClockSet
            // 
            resources.ApplyResources(this.btnClockSet, "btnClockSet");
            this.btnClockSet.Name = "btnClockSet";
            this.btnClockSet.UseVisualStyleBackColor = true;
            this.btnClockSet.Click += new System.EventHandler(this.btnClockSet_Click);
            // 
            // lblDateTime
            // 
            this.tlpClock.SetColumnSpan(this.lblDateTime, 3);
            resources.ApplyResources(this.lblDateTime, "lblDateTime");
            this.lblDateTime.Name = "lblDateTime";
            // 
            // bkWorker
            // 
            this.bkWorker.WorkerReportsProgress = true;
            this.bkWorker.WorkerSupportsCancellation = true;
            this.bkWorker.DoWork += new System.ComponentModel.DoWorkEventHandler(this.bkWorker_DoWork);
            this.bkWorker.ProgressChanged += new System.ComponentModel.ProgressChangedEventHandler(this.bkWorker_ProgressChanged);
            this.bkWorker.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(this.bkWorker_RunWorkerCompleted);
            // 
            // imlDevSetting
            // 
            this.imlDevSetting.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit;
            resources.ApplyResources(this.imlDevSetting, "imlDevSetting");
            this.imlDevSetting.TransparentColor = System.Drawing.Color.Transparent;
            // 
            // sttsStrip
            // 
            this.sttsStrip.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.tsProgress,
            this.tsLabelMessage,
            this.tsLblStts});
            resources.ApplyResources(this.sttsStrip, "sttsStrip");
            this.sttsStrip.Name = "sttsStrip";
            // 
            // tsProgress
            // 
            this.tsProgress.Name = "tsProgress";
            resources.ApplyResources(this.tsProgress, "tsProgress");
            // 
            // tsLabelMessage
            // 
            this.tsLabelMessage.Name = "tsLabelMessage";
            resources.ApplyResources(this.tsLabelMessage, "tsLabelMessage");
            this.tsLabelMessage.Spring = true;
            // 
            // tsLblStts
            // 
            this.tsLblStts.Name = "tsLblStts";
            resources.ApplyResources(this.tsLblStts, "tsLblStts");
            // 
            // clkTimer
            // 
            this.clkTimer.Interval = 1000;
            this.clkTimer.Tick += new System.EventHandler(this.clkTimer_Tick);
            // 
            // dataGridViewWatermarkColumn1
            // 
            this.dataGridViewWatermarkColumn1.DataPropertyName = "date";
            resources.ApplyResources(this.dataGridViewWatermarkColumn1, "dataGridViewWatermarkColumn1");
            this.dataGridViewWatermarkColumn1.Name = "dataGridViewWatermarkColumn1";
            this.dataGridViewWatermarkColumn1.ReadOnly = true;
            this.dataGridViewWatermarkColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            // 
            // dataGridViewWatermarkColumn2
            // 
            this.dataGridViewWatermarkColumn2.DataPropertyName = "time";
            resources.ApplyResources(this.dataGridViewWatermarkColumn2, "dataGridViewWatermarkColumn2");
            this.dataGridViewWatermarkColumn2.Name = "dataGridViewWatermarkColumn2";
            this.dataGridViewWatermarkColumn2.ReadOnly = true;
            this.dataGridViewWatermarkColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            // 
            // dataGridViewWatermarkColumn3
            // 
            this.dataGridViewWatermarkColumn3.DataPropertyName = "title";
            resources.ApplyResources(this.dataGridViewWatermarkColumn3, "dataGridViewWatermarkColumn3");
            this.dataGridViewWatermarkColumn3.Name = "dataGridViewWatermarkColumn3";
            this.dataGridViewWatermarkColumn3.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            // 
            // dataGridViewWatermarkColumn4
            // 
            this.dataGridViewWatermarkColumn4.DataPropertyName = "uuid";
            resources.ApplyResources(this.dataGridViewWatermarkColumn4, "dataGridViewWatermarkColumn4");
            this.dataGridViewWatermarkColumn4.Name = "dataGridViewWatermarkColumn4";
            this.dataGridViewWatermarkColumn4.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            // 
            // dataGridViewWatermarkColumn5
            // 
            this.dataGridViewWatermarkColumn5.DataPropertyName = "type";
            resources.ApplyResources(this.dataGridViewWatermarkColumn5, "dataGridViewWatermarkColumn5");
            this.dataGridViewWatermarkColumn5.Name = "dataGridViewWatermarkColumn5";
            // 
            // dataGridViewWatermarkColumn6
            // 
            this.dataGridViewWatermarkColumn6.DataPropertyName = "group_path";
            resources.ApplyResources(this.dataGridViewWatermarkColumn6, "dataGridViewWatermarkColumn6");
            this.dataGridViewWatermarkColumn6.Name = "dataGridViewWatermarkColumn6";
            // 
            // dataGridViewWatermarkColumn7
            // 
            this.dataGridViewWatermarkColumn7.DataPropertyName = "additional";
            resources.ApplyResources(this.dataGridViewWatermarkColumn7, "dataGridViewWatermarkColumn7");
            this.dataGridViewWatermarkColumn7.Name = "dataGridViewWatermarkColumn7";
            // 
            // dataGridViewWatermarkColumn8
            // 
            this.dataGridViewWatermarkColumn8.DataPropertyName = "instrument";
            resources.ApplyResources(this.dataGridViewWatermarkColumn8, "dataGridViewWatermarkColumn8");
            this.dataGridViewWatermarkColumn8.Name = "dataGridViewWatermarkColumn8";
            // 
            // dataGridViewWatermarkColumn9
            // 
            this.dataGridViewWatermarkColumn9.DataPropertyName = "model";
            resources.ApplyResources(this.dataGridViewWatermarkColumn9, "dataGridViewWatermarkColumn9");
            this.dataGridViewWatermarkColumn9.Name = "dataGridViewWatermarkColumn9";
            // 
            // dataGridViewWatermarkColumn10
            // 
            this.dataGridViewWatermarkColumn10.DataPropertyName = "comment";
            resources.ApplyResources(this.dataGridViewWatermarkColumn10, "dataGridViewWatermarkColumn10");
            this.dataGridViewWatermarkColumn10.Name = "dataGridViewWatermarkColumn10";
            // 
            // dataGridViewWatermarkColumn11
            // 
            this.dataGridViewWatermarkColumn11.DataPropertyName = "co_folders";
            resources.ApplyResources(this.dataGridViewWatermarkColumn11, "dataGridViewWatermarkColumn11");
            this.dataGridViewWatermarkColumn11.Name = "dataGridViewWatermarkColumn11";
            // 
            // dataGridViewWatermarkColumn12
            // 
            this.dataGridViewWatermarkColumn12.DataPropertyName = "folder";
            resources.ApplyResources(this.dataGridViewWatermarkColumn12, "dataGridViewWatermarkColumn12");
            this.dataGridViewWatermarkColumn12.Name = "dataGridViewWatermarkColumn12";
            // 
            // dataGridViewWatermarkColumn13
            // 
            this.dataGridViewWatermarkColumn13.DataPropertyName = "tag";
            resources.ApplyResources(this.dataGridViewWatermarkColumn13, "dataGridViewWatermarkColumn13");
            this.dataGridViewWatermarkColumn13.Name = "dataGridViewWatermarkColumn13";
            // 
            // dataGridViewWatermarkColumn14
            // 
            this.dataGridViewWatermarkColumn14.DataPropertyName = "serial";
            resources.ApplyResources(this.dataGridViewWatermarkColumn14, "dataGridViewWatermarkColumn14");
            this.dataGridViewWatermarkColumn14.Name = "dataGridViewWatermarkColumn14";
            // 
            // dataGridViewWatermarkColumn15
            // 
            this.dataGridViewWatermarkColumn15.DataPropertyName = "checked";
            resources.ApplyResources(this.dataGridViewWatermarkColumn15, "dataGridViewWatermarkColumn15");
            this.dataGridViewWatermarkColumn15.Name = "dataGridViewWatermarkColumn15";
            // 
            // dataGridViewWatermarkColumn16
            // 
            this.dataGridViewWatermarkColumn16.DataPropertyName = "gps";
            resources.ApplyResources(this.dataGridViewWatermarkColumn16, "dataGridViewWatermarkColumn16");
            this.dataGridViewWatermarkColumn16.Name = "dataGridViewWatermarkColumn16";
            // 
            // dataGridViewWatermarkColumn17
            // 
            this.dataGridViewWatermarkColumn17.DataPropertyName = "import_group";
            resources.ApplyResources(this.dataGridViewWatermarkColumn17, "dataGridViewWatermarkColumn17");
            this.dataGridViewWatermarkColumn17.Name = "dataGridViewWatermarkColumn17";
            // 
            // dataGridViewWatermarkColumn18
            // 
            this.dataGridViewWatermarkColumn18.DataPropertyName = "dummy";
            resources.ApplyResources(this.dataGridViewWatermarkColumn18, "dataGridViewWatermarkColumn18");
            this.dataGridViewWatermarkColumn18.Name = "dataGridViewWatermarkColumn18";
            // 
            // dataGridViewTextBoxColumn1
            // 
            this.dataGridViewTextBoxColumn1.DataPropertyName = "日付";
            resources.ApplyResources(this.dataGridViewTextBoxColumn1, "dataGridViewTextBoxColumn1");
            this.dataGridViewTextBoxColumn1.Name = "dataGridViewTextBoxColumn1";
            this.dataGridViewTextBoxColumn1.ReadOnly = true;
            // 
            // dataGridViewTextBoxColumn2
            // 
            this.dataGridViewTextBoxColumn2.DataPropertyName = "time";
            resources.ApplyResources(this.dataGridViewTextBoxColumn2, "dataGridViewTextBoxColumn2");
            this.dataGridViewTextBoxColumn2.Name = "dataGridViewTextBoxColumn2";
            this.dataGridViewTextBoxColumn2.ReadOnly = true;
            // 
            // dataGridViewTextBoxColumn3
            // 
            this.dataGridViewTextBoxColumn3.DataPropertyName = "title";
            resources.ApplyResources(this.dataGridViewTextBoxColumn3, "dataGridViewTextBoxColumn3");
            this.dataGridViewTextBoxColumn3.Name = "dataGridViewTextBoxColumn3";
            // 
            // FrmBatteryDeviceSetting
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.splitContainer);
            this.Controls.Add(this.sttsStrip);
            this.Name = "FrmBatteryDeviceSetting";
            this.splitContainer.Panel1.ResumeLayout(false);
            this.splitContainer.Panel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitContainer)).EndInit();
            this.splitContainer.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.mdgvDevSetting)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.bsMenuDevSetting)).EndInit();
            this.pnlManageThresh.ResumeLayout(false);
            this.tlpThresh.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.dgvThreshTableList)).EndInit();
            this.pnlImportThresh.ResumeLayout(false);
            this.tlpImportThresh.ResumeLayout(false);
            this.gpxImportSource.ResumeLayout(false);
            this.gpxImportSource.PerformLayout();
            this.pnlDeleteMemory.ResumeLayout(false);
            this.tlpDeleteMemory.ResumeLayout(false);
            this.gbxSelectUnit.ResumeLayout(false);
            this.gbxSelectUnit.PerformLayout();
            this.pnlClock.ResumeLayout(false);
            this.tlpClock.ResumeLayout(false);
            this.sttsStrip.ResumeLayout(false);
            this.sttsStrip.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.SplitContainer splitContainer;
        private System.ComponentModel.BackgroundWorker bkWorker;
        private System.Windows.Forms.ImageList imlDevSetting;
        private System.Windows.Forms.Panel pnlDeleteMemory;
        private System.Windows.Forms.Panel pnlClock;
        private System.Windows.Forms.Button btnCloseClock;
        private System.Windows.Forms.Button btnClockSet;
        private System.Windows.Forms.Button btnCloseDelete;
        private System.Windows.Forms.Panel pnlImportThresh;
        private System.Windows.Forms.Button btnCloseImportThresh;
        private System.Windows.Forms.Panel pnlManageThresh;
        private System.Windows.Forms.Button btnCloseThresh;
        private System.Windows.Forms.Button btnOpenThresh;
        private System.Windows.Forms.GroupBox gbxSelectUnit;
        private ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase btnP;
        private ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase btnN;
        private ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase btnL;
        private ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase btnJ;
        private ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase btnH;
        private System.Windows.Forms.CheckBox cbxSelectAll;
        private ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase btnG;
        private ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase btnF;
        private ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase btnE;
        private ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase btnD;
        private ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase btnC;
        private ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase btnB;
        private ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase btnA;
        private System.Windows.Forms.Button btnDeleteMemory;
        private System.Windows.Forms.Button btnNewThresh;
        private System.Windows.Forms.Button btnDeleteThresh;
        private System.Windows.Forms.DataGridView dgvThreshTableList;
        private System.Windows.Forms.DataGridViewTextBoxColumn dataGridViewTextBoxColumn1;
        private System.Windows.Forms.DataGridViewTextBoxColumn dataGridViewTextBoxColumn2;
        private System.Windows.Forms.DataGridViewTextBoxColumn dataGridViewTextBoxColumn3;
        private System.Windows.Forms.Button btnSendThresh;
        private System.Windows.Forms.TableLayoutPanel tlpClock;
        private System.Windows.Forms.Label lblDateTime;
        private System.Windows.Forms.TableLayoutPanel tlpDeleteMemory;
        private System.Windows.Forms.TableLayoutPanel tlpThresh;
        private System.Windows.Forms.TableLayoutPanel tlpImportThresh;
        private System.Windows.Forms.GroupBox gpxImportSource;
        private System.Windows.Forms.RadioButton rbtnBT3554;
        private System.Windows.Forms.RadioButton rbtnFiles;
        private System.Windows.Forms.Button btnImportThresh;
        private System.Windows.Forms.StatusStrip sttsStrip;
        private System.Windows.Forms.ToolStripProgressBar tsProgress;
        private System.Windows.Forms.ToolStripStatusLabel tsLabelMessage;
        private System.Windows.Forms.ToolStripStatusLabel tsLblStts;
        private System.Windows.Forms.Timer clkTimer;
        private System.Windows.Forms.Button btnCancelImportThresh;
        private PBattery.XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn1;
        private PBattery.XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn2;
        private PBattery.XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn3;
        private PBattery.XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn4;
        private PBattery.XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn5;
        private PBattery.XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn6;
        private PBattery.XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn7;
        private PBattery.XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn8;
        private PBattery.XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn9;
        private PBattery.XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn10;
        private PBattery.XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn11;
        private PBattery.XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn12;
        private PBattery.XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn13;
        private PBattery.XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn14;
        private PBattery.XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn15;
        private PBattery.XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn16;
        private PBattery.XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn17;
        private PBattery.XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn18;
        private System.Windows.Forms.DataGridView mdgvDevSetting;
        private System.Windows.Forms.BindingSource bsMenuDevSetting;
        private System.Windows.Forms.DataGridViewTextBoxColumn Col_MenuID;
        private System.Windows.Forms.DataGridViewImageColumn Col_IconObj;
        private System.Windows.Forms.DataGridViewTextBoxColumn Col_Name;
        private PBattery.XComponents.DataGridViewWatermarkColumn ColDate;
        private PBattery.XComponents.DataGridViewWatermarkColumn ColTime;
        private PBattery.XComponents.DataGridViewWatermarkColumn ColTitle;
        private PBattery.XComponents.DataGridViewWatermarkColumn ColUuid;
        private PBattery.XComponents.DataGridViewWatermarkColumn ColType;
        private PBattery.XComponents.DataGridViewWatermarkColumn ColGroupPath;
        private PBattery.XComponents.DataGridViewWatermarkColumn ColAdditional;
        private PBattery.XComponents.DataGridViewWatermarkColumn ColInstrument;
        private PBattery.XComponents.DataGridViewWatermarkColumn ColModel;
        private PBattery.XComponents.DataGridViewWatermarkColumn ColComment;
        private PBattery.XComponents.DataGridViewWatermarkColumn ColCoFolders;
        private PBattery.XComponents.DataGridViewWatermarkColumn ColFolder;
        private PBattery.XComponents.DataGridViewWatermarkColumn ColTag;
        private PBattery.XComponents.DataGridViewWatermarkColumn ColSerial;
        private PBattery.XComponents.DataGridViewWatermarkColumn ColChecked;
        private PBattery.XComponents.DataGridViewWatermarkColumn ColGps;
        private PBattery.XComponents.DataGridViewWatermarkColumn ColDataGroup;
        private PBattery.XComponents.DataGridViewWatermarkColumn ColDummy;
    }
}
