namespace PBattery
{
    partial class FrmBatteryImport
    {
        /// <summary>
        /// 必要なデザイナ変数です。
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// 使用中のリソースをすべてクリーンアップします。
        /// </summary>

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows フォーム デザイナで生成されたコード

        /// <summary>
        /// デザイナ サポートに必要なメソッドです。このメソッドの内容を
        /// コード エディタで変更しないでください。
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FrmBatteryImport));
            this.spltContainer = new System.Windows.Forms.SplitContainer();
            this.mdgvImport = new System.Windows.Forms.DataGridView();
            this.Col_IconObj = new System.Windows.Forms.DataGridViewImageColumn();
            this.Col_MenuID = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.Col_Name = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.bsMenuImport = new System.Windows.Forms.BindingSource(this.components);
            this.pnlContentImport = new System.Windows.Forms.Panel();
            this.tlpImport = new System.Windows.Forms.TableLayoutPanel();
            this.gbxImportMode = new System.Windows.Forms.GroupBox();
            this.lblExtention = new System.Windows.Forms.Label();
            this.tbxFilename = new System.Windows.Forms.TextBox();
            this.lblFilename = new System.Windows.Forms.Label();
            this.btnBrowse = new System.Windows.Forms.Button();
            this.tbxFolder = new System.Windows.Forms.TextBox();
            this.lblFolder = new System.Windows.Forms.Label();
            this.rbtnCSV = new System.Windows.Forms.RadioButton();
            this.rbtnDB = new System.Windows.Forms.RadioButton();
            this.btnClose = new System.Windows.Forms.Button();
            this.gbxSelectUnit = new System.Windows.Forms.GroupBox();
            this.btnP = new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase();
            this.btnN = new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase();
            this.btnL = new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase();
            this.btnJ = new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase();
            this.btnH = new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase();
            this.cbxSelectAll = new System.Windows.Forms.CheckBox();
            this.btnG = new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase();
            this.btnF = new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase();
            this.btnE = new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase();
            this.btnD = new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase();
            this.btnC = new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase();
            this.btnB = new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase();
            this.btnA = new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase();
            this.btnImport = new System.Windows.Forms.Button();
            this.btnCancelImport = new System.Windows.Forms.Button();
            this.imlImport = new System.Windows.Forms.ImageList(this.components);
            this.bkWorker = new System.ComponentModel.BackgroundWorker();
            this.statusStrip1 = new System.Windows.Forms.StatusStrip();
            this.tsProgress = new System.Windows.Forms.ToolStripProgressBar();
            this.tsLblProgress = new System.Windows.Forms.ToolStripStatusLabel();
            this.tsLblStts = new System.Windows.Forms.ToolStripStatusLabel();
            this.dataGridViewTextBoxColumn1 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.dataGridViewTextBoxColumn2 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            ((System.ComponentModel.ISupportInitialize)(this.spltContainer)).BeginInit();
            this.spltContainer.Panel1.SuspendLayout();
            this.spltContainer.Panel2.SuspendLayout();
            this.spltContainer.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.mdgvImport)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.bsMenuImport)).BeginInit();
            this.pnlContentImport.SuspendLayout();
            this.tlpImport.SuspendLayout();
            this.gbxImportMode.SuspendLayout();
            this.gbxSelectUnit.SuspendLayout();
            this.statusStrip1.SuspendLayout();
            this.SuspendLayout();
            // 
            // spltContainer
            // 
            resources.ApplyResources(this.spltContainer, "spltContainer");
            this.spltContainer.Name = "spltContainer";
            // 
            // spltContainer.Panel1
            // 
            resources.ApplyResources(this.spltContainer.Panel1, "spltContainer.Panel1");
            this.spltContainer.Panel1.Controls.Add(this.mdgvImport);
            // 
            // spltContainer.Panel2
            // 
            resources.ApplyResources(this.spltContainer.Panel2, "spltContainer.Panel2");
            this.spltContainer.Panel2.Controls.Add(this.pnlContentImport);
            // 
            // mdgvImport
            // 
            resources.ApplyResources(this.mdgvImport, "mdgvImport");
            this.mdgvImport.AllowUserToAddRows = false;
            this.mdgvImport.AllowUserToDeleteRows = false;
            this.mdgvImport.AllowUserToResizeColumns = false;
            this.mdgvImport.AllowUserToResizeRows = false;
            this.mdgvImport.AutoGenerateColumns = false;
            this.mdgvImport.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill;
            this.mdgvImport.BackgroundColor = System.Drawing.SystemColors.Control;
            this.mdgvImport.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal;
            this.mdgvImport.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.mdgvImport.ColumnHeadersVisible = false;
            this.mdgvImport.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.Col_IconObj,
            this.Col_MenuID,
            this.Col_Name});
            this.mdgvImport.DataSource = this.bsMenuImport;
            this.mdgvImport.Name = "mdgvImport";
            this.mdgvImport.ReadOnly = true;
            this.mdgvImport.RowHeadersVisible = false;
            this.mdgvImport.RowTemplate.DefaultCellStyle.Font = new System.Drawing.Font("MS UI Gothic", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.mdgvImport.RowTemplate.Height = 30;
            this.mdgvImport.RowTemplate.ReadOnly = true;
            this.mdgvImport.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
            this.mdgvImport.DataBindingComplete += new System.Windows.Forms.DataGridViewBindingCompleteEventHandler(this.mdgvImport_DataBindingComplete);
            // 
            // Col_IconObj
            // 
            this.Col_IconObj.DataPropertyName = "IconObj";
            resources.ApplyResources(this.Col_IconObj, "Col_IconObj");
            this.Col_IconObj.Name = "Col_IconObj";
            this.Col_IconObj.ReadOnly = true;
            // 
            // Col_MenuID
            // 
            this.Col_MenuID.DataPropertyName = "MenuID";
            resources.ApplyResources(this.Col_MenuID, "Col_MenuID");
            this.Col_MenuID.Name = "Col_MenuID";
            this.Col_MenuID.ReadOnly = true;
            this.Col_MenuID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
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
            // bsMenuImport
            // 
            this.bsMenuImport.DataSource = typeof(PBattery.MenuItem);
            // 
            // pnlContentImport
            // 
            resources.ApplyResources(this.pnlContentImport, "pnlContentImport");
            this.pnlContentImport.Controls.Add(this.tlpImport);
            this.pnlContentImport.Name = "pnlContentImport";
            // 
            // tlpImport
            // 
            resources.ApplyResources(this.tlpImport, "tlpImport");
            this.tlpImport.Controls.Add(this.gbxImportMode, 4, 1);
            this.tlpImport.Controls.Add(this.btnClose, 6, 2);
            this.tlpImport.Controls.Add(this.gbxSelectUnit, 1, 1);
            this.tlpImport.Controls.Add(this.btnImport, 1, 2);
            this.tlpImport.Controls.Add(this.btnCancelImport, 2, 2);
            this.tlpImport.Name = "tlpImport";
            // 
            // gbxImportMode
            // 
            resources.ApplyResources(this.gbxImportMode, "gbxImportMode");
            this.tlpImport.SetColumnSpan(this.gbxImportMode, 3);
            this.gbxImportMode.Controls.Add(this.lblExtention);
            this.gbxImportMode.Controls.Add(this.tbxFilename);
            this.gbxImportMode.Controls.Add(this.lblFilename);
            this.gbxImportMode.Controls.Add(this.btnBrowse);
            this.gbxImportMode.Controls.Add(this.tbxFolder);
            this.gbxImportMode.Controls.Add(this.lblFolder);
            this.gbxImportMode.Controls.Add(this.rbtnCSV);
            this.gbxImportMode.Controls.Add(this.rbtnDB);
            this.gbxImportMode.Name = "gbxImportMode";
            this.gbxImportMode.TabStop = false;
            // 
            // lblExtention
            // 
            resources.ApplyResources(this.lblExtention, "lblExtention");
            this.lblExtention.Name = "lblExtention";
            // 
            // tbxFilename
            // 
            resources.ApplyResources(this.tbxFilename, "tbxFilename");
            this.tbxFilename.Name = "tbxFilename";
            // 
            // lblFilename
            // 
            resources.ApplyResources(this.lblFilename, "lblFilename");
            this.lblFilename.Name = "lblFilename";
            // 
            // btnBrowse
            // 
            resources.ApplyResources(this.btnBrowse, "btnBrowse");
            this.btnBrowse.Name = "btnBrowse";
            this.btnBrowse.UseVisualStyleBackColor = true;
            this.btnBrowse.Click += new System.EventHandler(this.btnBrowse_Click);
            // 
            // tbxFolder
            // 
            resources.ApplyResources(this.tbxFolder, "tbxFolder");
            this.tbxFolder.Name = "tbxFolder";
            this.tbxFolder.ReadOnly = true;
            // 
            // lblFolder
            // 
            resources.ApplyResources(this.lblFolder, "lblFolder");
            this.lblFolder.Name = "lblFolder";
            // 
            // rbtnCSV
            // 
            resources.ApplyResources(this.rbtnCSV, "rbtnCSV");
            this.rbtnCSV.Name = "rbtnCSV";
            this.rbtnCSV.UseVisualStyleBackColor = true;
            // 
            // rbtnDB
            // 
            resources.ApplyResources(this.rbtnDB, "rbtnDB");
            this.rbtnDB.Name = "rbtnDB";
            this.rbtnDB.UseVisualStyleBackColor = true;
            this.rbtnDB.CheckedChanged += new System.EventHandler(this.rbnDestination_CheckedChanged);
            // 
            // btnClose
            // 
            resources.ApplyResources(this.btnClose, "btnClose");
            this.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.btnClose.Name = "btnClose";
            this.btnClose.UseVisualStyleBackColor = true;
            this.btnClose.Click += new System.EventHandler(this.btnClose_Click);
            // 
            // gbxSelectUnit
            // 
            resources.ApplyResources(this.gbxSelectUnit, "gbxSelectUnit");
            this.tlpImport.SetColumnSpan(this.gbxSelectUnit, 3);
            this.gbxSelectUnit.Controls.Add(this.btnP);
            this.gbxSelectUnit.Controls.Add(this.btnN);
            this.gbxSelectUnit.Controls.Add(this.btnL);
            this.gbxSelectUnit.Controls.Add(this.btnJ);
            this.gbxSelectUnit.Controls.Add(this.btnH);
            this.gbxSelectUnit.Controls.Add(this.cbxSelectAll);
            this.gbxSelectUnit.Controls.Add(this.btnG);
            this.gbxSelectUnit.Controls.Add(this.btnF);
            this.gbxSelectUnit.Controls.Add(this.btnE);
            this.gbxSelectUnit.Controls.Add(this.btnD);
            this.gbxSelectUnit.Controls.Add(this.btnC);
            this.gbxSelectUnit.Controls.Add(this.btnB);
            this.gbxSelectUnit.Controls.Add(this.btnA);
            this.gbxSelectUnit.Name = "gbxSelectUnit";
            this.gbxSelectUnit.TabStop = false;
            // 
            // btnP
            // 
            resources.ApplyResources(this.btnP, "btnP");
            this.btnP.ActiveImage = null;
            this.btnP.DialogResult = System.Windows.Forms.DialogResult.None;
            this.btnP.ForeColor = System.Drawing.Color.White;
            this.btnP.HoverImage = global::PBattery.Properties.Resources.menubutton;
            this.btnP.Image = null;
            this.btnP.ImageKey = null;
            this.btnP.ImageList = null;
            this.btnP.Name = "btnP";
            this.btnP.NormalImage = global::PBattery.Properties.Resources.menubutton;
            this.btnP.PressedImage = global::PBattery.Properties.Resources.btnColorBrilavel;
            this.btnP.NormalImageChanged += new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase.NormalImageChangedEventHandler(this.btnUnit_NormalImageChanged);
            this.btnP.EnabledChanged += new System.EventHandler(this.btnUnit_EnabledChanged);
            this.btnP.Click += new System.EventHandler(this.btnUnit_Click);
            // 
            // btnN
            // 
            resources.ApplyResources(this.btnN, "btnN");
            this.btnN.ActiveImage = null;
            this.btnN.DialogResult = System.Windows.Forms.DialogResult.None;
            this.btnN.ForeColor = System.Drawing.Color.White;
            this.btnN.HoverImage = global::PBattery.Properties.Resources.menubutton;
            this.btnN.Image = null;
            this.btnN.ImageKey = null;
            this.btnN.ImageList = null;
            this.btnN.Name = "btnN";
            this.btnN.NormalImage = global::PBattery.Properties.Resources.menubutton;
            this.btnN.PressedImage = global::PBattery.Properties.Resources.btnColorBrilavel;
            this.btnN.NormalImageChanged += new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase.NormalImageChangedEventHandler(this.btnUnit_NormalImageChanged);
            this.btnN.EnabledChanged += new System.EventHandler(this.btnUnit_EnabledChanged);
            this.btnN.Click += new System.EventHandler(this.btnUnit_Click);
            // 
            // btnL
            // 
            resources.ApplyResources(this.btnL, "btnL");
            this.btnL.ActiveImage = null;
            this.btnL.DialogResult = System.Windows.Forms.DialogResult.None;
            this.btnL.ForeColor = System.Drawing.Color.White;
            this.btnL.HoverImage = global::PBattery.Properties.Resources.menubutton;
            this.btnL.Image = null;
            this.btnL.ImageKey = null;
            this.btnL.ImageList = null;
            this.btnL.Name = "btnL";
            this.btnL.NormalImage = global::PBattery.Properties.Resources.menubutton;
            this.btnL.PressedImage = global::PBattery.Properties.Resources.btnColorBrilavel;
            this.btnL.NormalImageChanged += new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase.NormalImageChangedEventHandler(this.btnUnit_NormalImageChanged);
            this.btnL.EnabledChanged += new System.EventHandler(this.btnUnit_EnabledChanged);
            this.btnL.Click += new System.EventHandler(this.btnUnit_Click);
            // 
            // btnJ
            // 
            resources.ApplyResources(this.btnJ, "btnJ");
            this.btnJ.ActiveImage = null;
            this.btnJ.DialogResult = System.Windows.Forms.DialogResult.None;
            this.btnJ.ForeColor = System.Drawing.Color.White;
            this.btnJ.HoverImage = global::PBattery.Properties.Resources.menubutton;
            this.btnJ.Image = null;
            this.btnJ.ImageKey = null;
            this.btnJ.ImageList = null;
            this.btnJ.Name = "btnJ";
            this.btnJ.NormalImage = global::PBattery.Properties.Resources.menubutton;
            this.btnJ.PressedImage = global::PBattery.Properties.Resources.btnColorBrilavel;
            this.btnJ.NormalImageChanged += new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase.NormalImageChangedEventHandler(this.btnUnit_NormalImageChanged);
            this.btnJ.EnabledChanged += new System.EventHandler(this.btnUnit_EnabledChanged);
            this.btnJ.Click += new System.EventHandler(this.btnUnit_Click);
            // 
            // btnH
            // 
            resources.ApplyResources(this.btnH, "btnH");
            this.btnH.ActiveImage = null;
            this.btnH.DialogResult = System.Windows.Forms.DialogResult.None;
            this.btnH.ForeColor = System.Drawing.Color.White;
            this.btnH.HoverImage = global::PBattery.Properties.Resources.menubutton;
            this.btnH.Image = null;
            this.btnH.ImageKey = null;
            this.btnH.ImageList = null;
            this.btnH.Name = "btnH";
            this.btnH.NormalImage = global::PBattery.Properties.Resources.menubutton;
            this.btnH.PressedImage = global::PBattery.Properties.Resources.btnColorBrilavel;
            this.btnH.NormalImageChanged += new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase.NormalImageChangedEventHandler(this.btnUnit_NormalImageChanged);
            this.btnH.EnabledChanged += new System.EventHandler(this.btnUnit_EnabledChanged);
            this.btnH.Click += new System.EventHandler(this.btnUnit_Click);
            // 
            // cbxSelectAll
            // 
            resources.ApplyResources(this.cbxSelectAll, "cbxSelectAll");
            this.cbxSelectAll.Name = "cbxSelectAll";
            this.cbxSelectAll.UseVisualStyleBackColor = true;
            this.cbxSelectAll.CheckedChanged += new System.EventHandler(this.cbxSelectAll_CheckedChanged);
            // 
            // btnG
            // 
            resources.ApplyResources(this.btnG, "btnG");
            this.btnG.ActiveImage = null;
            this.btnG.DialogResult = System.Windows.Forms.DialogResult.None;
            this.btnG.ForeColor = System.Drawing.Color.White;
            this.btnG.HoverImage = global::PBattery.Properties.Resources.menubutton;
            this.btnG.Image = null;
            this.btnG.ImageKey = null;
            this.btnG.ImageList = null;
            this.btnG.Name = "btnG";
            this.btnG.NormalImage = global::PBattery.Properties.Resources.menubutton;
            this.btnG.PressedImage = global::PBattery.Properties.Resources.btnColorBrilavel;
            this.btnG.NormalImageChanged += new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase.NormalImageChangedEventHandler(this.btnUnit_NormalImageChanged);
            this.btnG.EnabledChanged += new System.EventHandler(this.btnUnit_EnabledChanged);
            this.btnG.Click += new System.EventHandler(this.btnUnit_Click);
            // 
            // btnF
            // 
            resources.ApplyResources(this.btnF, "btnF");
            this.btnF.ActiveImage = null;
            this.btnF.DialogResult = System.Windows.Forms.DialogResult.None;
            this.btnF.ForeColor = System.Drawing.Color.White;
            this.btnF.HoverImage = global::PBattery.Properties.Resources.menubutton;
            this.btnF.Image = null;
            this.btnF.ImageKey = null;
            this.btnF.ImageList = null;
            this.btnF.Name = "btnF";
            this.btnF.NormalImage = global::PBattery.Properties.Resources.menubutton;
            this.btnF.PressedImage = global::PBattery.Properties.Resources.btnColorBrilavel;
            this.btnF.NormalImageChanged += new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase.NormalImageChangedEventHandler(this.btnUnit_NormalImageChanged);
            this.btnF.EnabledChanged += new System.EventHandler(this.btnUnit_EnabledChanged);
            this.btnF.Click += new System.EventHandler(this.btnUnit_Click);
            // 
            // btnE
            // 
            resources.ApplyResources(this.btnE, "btnE");
            this.btnE.ActiveImage = null;
            this.btnE.DialogResult = System.Windows.Forms.DialogResult.None;
            this.btnE.ForeColor = System.Drawing.Color.White;
            this.btnE.HoverImage = global::PBattery.Properties.Resources.menubutton;
            this.btnE.Image = null;
            this.btnE.ImageKey = null;
            this.btnE.ImageList = null;
            this.btnE.Name = "btnE";
            this.btnE.NormalImage = global::PBattery.Properties.Resources.menubutton;
            this.btnE.PressedImage = global::PBattery.Properties.Resources.btnColorBrilavel;
            this.btnE.NormalImageChanged += new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase.NormalImageChangedEventHandler(this.btnUnit_NormalImageChanged);
            this.btnE.EnabledChanged += new System.EventHandler(this.btnUnit_EnabledChanged);
            this.btnE.Click += new System.EventHandler(this.btnUnit_Click);
            // 
            // btnD
            // 
            resources.ApplyResources(this.btnD, "btnD");
            this.btnD.ActiveImage = null;
            this.btnD.DialogResult = System.Windows.Forms.DialogResult.None;
            this.btnD.ForeColor = System.Drawing.Color.White;
            this.btnD.HoverImage = global::PBattery.Properties.Resources.menubutton;
            this.btnD.Image = null;
            this.btnD.ImageKey = null;
            this.btnD.ImageList = null;
            this.btnD.Name = "btnD";
            this.btnD.NormalImage = global::PBattery.Properties.Resources.menubutton;
            this.btnD.PressedImage = global::PBattery.Properties.Resources.btnColorBrilavel;
            this.btnD.NormalImageChanged += new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase.NormalImageChangedEventHandler(this.btnUnit_NormalImageChanged);
            this.btnD.EnabledChanged += new System.EventHandler(this.btnUnit_EnabledChanged);
            this.btnD.Click += new System.EventHandler(this.btnUnit_Click);
            // 
            // btnC
            // 
            resources.ApplyResources(this.btnC, "btnC");
            this.btnC.ActiveImage = null;
            this.btnC.DialogResult = System.Windows.Forms.DialogResult.None;
            this.btnC.ForeColor = System.Drawing.Color.White;
            this.btnC.HoverImage = global::PBattery.Properties.Resources.menubutton;
            this.btnC.Image = null;
            this.btnC.ImageKey = null;
            this.btnC.ImageList = null;
            this.btnC.Name = "btnC";
            this.btnC.NormalImage = global::PBattery.Properties.Resources.menubutton;
            this.btnC.PressedImage = global::PBattery.Properties.Resources.btnColorBrilavel;
            this.btnC.NormalImageChanged += new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase.NormalImageChangedEventHandler(this.btnUnit_NormalImageChanged);
            this.btnC.EnabledChanged += new System.EventHandler(this.btnUnit_EnabledChanged);
            this.btnC.Click += new System.EventHandler(this.btnUnit_Click);
            // 
            // btnB
            // 
            resources.ApplyResources(this.btnB, "btnB");
            this.btnB.ActiveImage = null;
            this.btnB.DialogResult = System.Windows.Forms.DialogResult.None;
            this.btnB.ForeColor = System.Drawing.Color.White;
            this.btnB.HoverImage = global::PBattery.Properties.Resources.menubutton;
            this.btnB.Image = null;
            this.btnB.ImageKey = null;
            this.btnB.ImageList = null;
            this.btnB.Name = "btnB";
            this.btnB.NormalImage = global::PBattery.Properties.Resources.menubutton;
            this.btnB.PressedImage = global::PBattery.Properties.Resources.btnColorBrilavel;
            this.btnB.NormalImageChanged += new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase.NormalImageChangedEventHandler(this.btnUnit_NormalImageChanged);
            this.btnB.EnabledChanged += new System.EventHandler(this.btnUnit_EnabledChanged);
            this.btnB.Click += new System.EventHandler(this.btnUnit_Click);
            // 
            // btnA
            // 
            resources.ApplyResources(this.btnA, "btnA");
            this.btnA.ActiveImage = null;
            this.btnA.BackColor = System.Drawing.SystemColors.Control;
            this.btnA.DialogResult = System.Windows.Forms.DialogResult.None;
            this.btnA.ForeColor = System.Drawing.Color.White;
            this.btnA.HoverImage = global::PBattery.Properties.Resources.menubutton;
            this.btnA.Image = null;
            this.btnA.ImageKey = null;
            this.btnA.ImageList = null;
            this.btnA.Name = "btnA";
            this.btnA.NormalImage = global::PBattery.Properties.Resources.menubutton;
            this.btnA.PressedImage = global::PBattery.Properties.Resources.btnColorBrilavel;
            this.btnA.NormalImageChanged += new ImageButton.RipsWare.Controls.Base.Button.RipsWareImageButtonBase.NormalImageChangedEventHandler(this.btnUnit_NormalImageChanged);
            this.btnA.EnabledChanged += new System.EventHandler(this.btnUnit_EnabledChanged);
            this.btnA.Click += new System.EventHandler(this.btnUnit_Click);
            // 
            // btnImport
            // 
            resources.ApplyResources(this.btnImport, "btnImport");
            this.btnImport.Name = "btnImport";
            this.btnImport.UseVisualStyleBackColor = true;
            this.btnImport.Click += new System.EventHandler(this.btnImport_Click);
            // 
            // btnCancelImport
            // 
            resources.ApplyResources(this.btnCancelImport, "btnCancelImport");
            this.btnCancelImport.Name = "btnCancelImport";
            this.btnCancelImport.UseVisualStyleBackColor = true;
            this.btnCancelImport.Click += new System.EventHandler(this.btnCancelImport_Click);
            // 
            // imlImport
            // 
            this.imlImport.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imlImport.ImageStream")));
            this.imlImport.TransparentColor = System.Drawing.Color.Transparent;
            this.imlImport.Images.SetKeyName(0, "null_image.ico");
            // 
            // bkWorker
            // 
            this.bkWorker.WorkerReportsProgress = true;
            this.bkWorker.WorkerSupportsCancellation = true;
            this.bkWorker.DoWork += new System.ComponentModel.DoWorkEventHandler(this.DoWork_Import);
            this.bkWorker.ProgressChanged += new System.ComponentModel.ProgressChangedEventHandler(this.bkWorker_ProgressChanged);
            this.bkWorker.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(this.bkWorker_RunWorkerCompleted);
            // 
            // statusStrip1
            // 
            resources.ApplyResources(this.statusStrip1, "statusStrip1");
            this.statusStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.tsProgress,
            this.tsLblProgress,
            this.tsLblStts});
            this.statusStrip1.Name = "statusStrip1";
            // 
            // tsProgress
            // 
            resources.ApplyResources(this.tsProgress, "tsProgress");
            this.tsProgress.Name = "tsProgress";
            // 
            // tsLblProgress
            // 
            resources.ApplyResources(this.tsLblProgress, "tsLblProgress");
            this.tsLblProgress.Name = "tsLblProgress";
            this.tsLblProgress.Spring = true;
            // 
            // tsLblStts
            // 
            resources.ApplyResources(this.tsLblStts, "tsLblStts");
            this.tsLblStts.Name = "tsLblStts";
            // 
            // dataGridViewTextBoxColumn1
            // 
            this.dataGridViewTextBoxColumn1.DataPropertyName = "MenuID";
            resources.ApplyResources(this.dataGridViewTextBoxColumn1, "dataGridViewTextBoxColumn1");
            this.dataGridViewTextBoxColumn1.Name = "dataGridViewTextBoxColumn1";
            this.dataGridViewTextBoxColumn1.ReadOnly = true;
            this.dataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // dataGridViewTextBoxColumn2
            // 
            this.dataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.dataGridViewTextBoxColumn2.DataPropertyName = "Name";
            resources.ApplyResources(this.dataGridViewTextBoxColumn2, "dataGridViewTextBoxColumn2");
            this.dataGridViewTextBoxColumn2.Name = "dataGridViewTextBoxColumn2";
            this.dataGridViewTextBoxColumn2.ReadOnly = true;
            this.dataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // FrmBatteryImport
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.spltContainer);
            this.Controls.Add(this.statusStrip1);
            this.ForeColor = System.Drawing.SystemColors.ControlText;
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.Name = "FrmBatteryImport";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.FrmBatteryImport_FormClosing);
            this.Load += new System.EventHandler(this.FrmBatteryImport_Load);
            this.spltContainer.Panel1.ResumeLayout(false);
            this.spltContainer.Panel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.spltContainer)).EndInit();
            this.spltContainer.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.mdgvImport)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.bsMenuImport)).EndInit();
            this.pnlContentImport.ResumeLayout(false);
            this.tlpImport.ResumeLayout(false);
            this.gbxImportMode.ResumeLayout(false);
            this.gbxImportMode.PerformLayout();
            this.gbxSelectUnit.ResumeLayout(false);
            this.gbxSelectUnit.PerformLayout();
            this.statusStrip1.ResumeLayout(false);
            this.statusStrip1.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.SplitContainer spltContainer;
        private System.Windows.Forms.DataGridViewTextBoxColumn dataGridViewTextBoxColumn2;
        private System.Windows.Forms.DataGridViewTextBoxColumn dataGridViewTextBoxColumn1;
        private System.Windows.Forms.ImageList imlImport;
        private System.Windows.Forms.Panel pnlContentImport;
        private System.Windows.Forms.GroupBox gbxImportMode;
        private System.Windows.Forms.Label lblExtention;
        private System.Windows.Forms.TextBox tbxFilename;
        private System.Windows.Forms.Label lblFilename;
        private System.Windows.Forms.Button btnBrowse;
        private System.Windows.Forms.TextBox tbxFolder;
        private System.Windows.Forms.Label lblFolder;
        private System.Windows.Forms.RadioButton rbtnCSV;
        private System.Windows.Forms.RadioButton rbtnDB;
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
        private System.Windows.Forms.Button btnImport;
        private System.Windows.Forms.Button btnClose;
        private System.ComponentModel.BackgroundWorker bkWorker;
        private System.Windows.Forms.TableLayoutPanel tlpImport;
        private System.Windows.Forms.StatusStrip statusStrip1;
        private System.Windows.Forms.ToolStripProgressBar tsProgress;
        private System.Windows.Forms.ToolStripStatusLabel tsLblProgress;
        private System.Windows.Forms.ToolStripStatusLabel tsLblStts;
        private System.Windows.Forms.Button btnCancelImport;
        private System.Windows.Forms.DataGridView mdgvImport;
        private System.Windows.Forms.BindingSource bsMenuImport;
        private System.Windows.Forms.DataGridViewTextBoxColumn Col_MenuID;
        private System.Windows.Forms.DataGridViewImageColumn Col_IconObj;
        private System.Windows.Forms.DataGridViewTextBoxColumn Col_Name;

    }
}
