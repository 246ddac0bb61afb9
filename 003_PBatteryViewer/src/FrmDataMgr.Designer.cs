namespace PBatteryViewer
{
    partial class FrmDataMgr
    {
        /// <summary>
        /// 必要なデザイナー変数
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// 使用中のリソースをすべてクリーンアップする
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows フォーム デザイナーで生成されたコード

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FrmDataMgr));
            this.spltContainerDataMgr = new System.Windows.Forms.SplitContainer();
            this.pnlDataFooter = new System.Windows.Forms.Panel();
            this.dgvDataMgr = new PBatteryViewer.XComponents.OutlookGrid();
            this.Col_DB_Type = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_DB_Title = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_DB_Date = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_DB_Time = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_DB_Comment = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_DB_Additional = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_DB_Model = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_DB_Serial = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.COL_DB_Instrument = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_DB_Folder = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_DB_CoFolders = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_DB_Uuid = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_DB_DataGroup = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.COL_DB_Tag = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_DB_GroupPath = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_DB_Gps = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_DB_DateTime = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_DB_Check = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.pnlDataHeader = new System.Windows.Forms.Panel();
            this.btnRemove = new System.Windows.Forms.Button();
            this.tvItems = new System.Windows.Forms.TreeView();
            this.pnlItemsFooter = new System.Windows.Forms.Panel();
            this.pnlItemsHeader = new System.Windows.Forms.Panel();
            ((System.ComponentModel.ISupportInitialize)(this.spltContainerDataMgr)).BeginInit();
            this.spltContainerDataMgr.Panel1.SuspendLayout();
            this.spltContainerDataMgr.Panel2.SuspendLayout();
            this.spltContainerDataMgr.SuspendLayout();
            this.pnlDataFooter.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dgvDataMgr)).BeginInit();
            this.pnlDataHeader.SuspendLayout();
            this.SuspendLayout();
            // 
            // spltContainerDataMgr
            // 
            resources.ApplyResources(this.spltContainerDataMgr, "spltContainerDataMgr");
            this.spltContainerDataMgr.Name = "spltContainerDataMgr";
            // 
            // spltContainerDataMgr.Panel1
            // 
            resources.ApplyResources(this.spltContainerDataMgr.Panel1, "spltContainerDataMgr.Panel1");
            this.spltContainerDataMgr.Panel1.Controls.Add(this.pnlDataFooter);
            this.spltContainerDataMgr.Panel1.Controls.Add(this.pnlDataHeader);
            // 
            // spltContainerDataMgr.Panel2
            // 
            resources.ApplyResources(this.spltContainerDataMgr.Panel2, "spltContainerDataMgr.Panel2");
            this.spltContainerDataMgr.Panel2.Controls.Add(this.tvItems);
            this.spltContainerDataMgr.Panel2.Controls.Add(this.pnlItemsFooter);
            this.spltContainerDataMgr.Panel2.Controls.Add(this.pnlItemsHeader);
            this.spltContainerDataMgr.Panel2Collapsed = true;
            // 
            // pnlDataFooter
            // 
            resources.ApplyResources(this.pnlDataFooter, "pnlDataFooter");
            this.pnlDataFooter.Controls.Add(this.dgvDataMgr);
            this.pnlDataFooter.Name = "pnlDataFooter";
            // 
            // dgvDataMgr
            // 
            resources.ApplyResources(this.dgvDataMgr, "dgvDataMgr");
            this.dgvDataMgr.AllowUserToAddRows = false;
            this.dgvDataMgr.AllowUserToDeleteRows = false;
            this.dgvDataMgr.AllowUserToResizeRows = false;
            this.dgvDataMgr.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill;
            this.dgvDataMgr.BackgroundColor = System.Drawing.SystemColors.Control;
            this.dgvDataMgr.CollapseIcon = global::PBatteryViewer.Properties.Resources.arrow_down;
            this.dgvDataMgr.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.dgvDataMgr.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.Col_DB_Type,
            this.Col_DB_Title,
            this.Col_DB_Date,
            this.Col_DB_Time,
            this.Col_DB_Comment,
            this.Col_DB_Additional,
            this.Col_DB_Model,
            this.Col_DB_Serial,
            this.COL_DB_Instrument,
            this.Col_DB_Folder,
            this.Col_DB_CoFolders,
            this.Col_DB_Uuid,
            this.Col_DB_DataGroup,
            this.COL_DB_Tag,
            this.Col_DB_GroupPath,
            this.Col_DB_Gps,
            this.Col_DB_DateTime,
            this.Col_DB_Check});
            this.dgvDataMgr.ExpandIcon = global::PBatteryViewer.Properties.Resources.arrow_right;
            this.dgvDataMgr.Name = "dgvDataMgr";
            this.dgvDataMgr.ReadOnly = true;
            this.dgvDataMgr.RowHeadersVisible = false;
            this.dgvDataMgr.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
            this.dgvDataMgr.CellFormatting += new System.Windows.Forms.DataGridViewCellFormattingEventHandler(this.dgvDataMgr_CellFormatting);
            this.dgvDataMgr.SelectionChanged += new System.EventHandler(this.dgvDataMgr_SelectionChanged);
            // 
            // Col_DB_Type
            // 
            this.Col_DB_Type.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.Col_DB_Type.DataPropertyName = "Type";
            this.Col_DB_Type.FillWeight = 40F;
            resources.ApplyResources(this.Col_DB_Type, "Col_DB_Type");
            this.Col_DB_Type.Name = "Col_DB_Type";
            this.Col_DB_Type.ReadOnly = true;
            this.Col_DB_Type.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            // 
            // Col_DB_Title
            // 
            this.Col_DB_Title.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.Col_DB_Title.DataPropertyName = "Title";
            this.Col_DB_Title.FillWeight = 60F;
            resources.ApplyResources(this.Col_DB_Title, "Col_DB_Title");
            this.Col_DB_Title.Name = "Col_DB_Title";
            this.Col_DB_Title.ReadOnly = true;
            this.Col_DB_Title.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            // 
            // Col_DB_Date
            // 
            this.Col_DB_Date.DataPropertyName = "Date";
            resources.ApplyResources(this.Col_DB_Date, "Col_DB_Date");
            this.Col_DB_Date.Name = "Col_DB_Date";
            this.Col_DB_Date.ReadOnly = true;
            // 
            // Col_DB_Time
            // 
            this.Col_DB_Time.DataPropertyName = "Time";
            resources.ApplyResources(this.Col_DB_Time, "Col_DB_Time");
            this.Col_DB_Time.Name = "Col_DB_Time";
            this.Col_DB_Time.ReadOnly = true;
            // 
            // Col_DB_Comment
            // 
            this.Col_DB_Comment.DataPropertyName = "Comment";
            resources.ApplyResources(this.Col_DB_Comment, "Col_DB_Comment");
            this.Col_DB_Comment.Name = "Col_DB_Comment";
            this.Col_DB_Comment.ReadOnly = true;
            // 
            // Col_DB_Additional
            // 
            this.Col_DB_Additional.DataPropertyName = "Additional";
            resources.ApplyResources(this.Col_DB_Additional, "Col_DB_Additional");
            this.Col_DB_Additional.Name = "Col_DB_Additional";
            this.Col_DB_Additional.ReadOnly = true;
            // 
            // Col_DB_Model
            // 
            this.Col_DB_Model.DataPropertyName = "Model";
            resources.ApplyResources(this.Col_DB_Model, "Col_DB_Model");
            this.Col_DB_Model.Name = "Col_DB_Model";
            this.Col_DB_Model.ReadOnly = true;
            // 
            // Col_DB_Serial
            // 
            this.Col_DB_Serial.DataPropertyName = "Serial";
            resources.ApplyResources(this.Col_DB_Serial, "Col_DB_Serial");
            this.Col_DB_Serial.Name = "Col_DB_Serial";
            this.Col_DB_Serial.ReadOnly = true;
            // 
            // COL_DB_Instrument
            // 
            this.COL_DB_Instrument.DataPropertyName = "Instrument";
            resources.ApplyResources(this.COL_DB_Instrument, "COL_DB_Instrument");
            this.COL_DB_Instrument.Name = "COL_DB_Instrument";
            this.COL_DB_Instrument.ReadOnly = true;
            // 
            // Col_DB_Folder
            // 
            this.Col_DB_Folder.DataPropertyName = "Folder";
            resources.ApplyResources(this.Col_DB_Folder, "Col_DB_Folder");
            this.Col_DB_Folder.Name = "Col_DB_Folder";
            this.Col_DB_Folder.ReadOnly = true;
            // 
            // Col_DB_CoFolders
            // 
            this.Col_DB_CoFolders.DataPropertyName = "CoFolders";
            resources.ApplyResources(this.Col_DB_CoFolders, "Col_DB_CoFolders");
            this.Col_DB_CoFolders.Name = "Col_DB_CoFolders";
            this.Col_DB_CoFolders.ReadOnly = true;
            // 
            // Col_DB_Uuid
            // 
            this.Col_DB_Uuid.DataPropertyName = "Uuid";
            resources.ApplyResources(this.Col_DB_Uuid, "Col_DB_Uuid");
            this.Col_DB_Uuid.Name = "Col_DB_Uuid";
            this.Col_DB_Uuid.ReadOnly = true;
            // 
            // Col_DB_DataGroup
            // 
            this.Col_DB_DataGroup.DataPropertyName = "DataGroupDB";
            resources.ApplyResources(this.Col_DB_DataGroup, "Col_DB_DataGroup");
            this.Col_DB_DataGroup.Name = "Col_DB_DataGroup";
            this.Col_DB_DataGroup.ReadOnly = true;
            // 
            // COL_DB_Tag
            // 
            this.COL_DB_Tag.DataPropertyName = "Tag";
            resources.ApplyResources(this.COL_DB_Tag, "COL_DB_Tag");
            this.COL_DB_Tag.Name = "COL_DB_Tag";
            this.COL_DB_Tag.ReadOnly = true;
            // 
            // Col_DB_GroupPath
            // 
            this.Col_DB_GroupPath.DataPropertyName = "GroupPath";
            resources.ApplyResources(this.Col_DB_GroupPath, "Col_DB_GroupPath");
            this.Col_DB_GroupPath.Name = "Col_DB_GroupPath";
            this.Col_DB_GroupPath.ReadOnly = true;
            // 
            // Col_DB_Gps
            // 
            this.Col_DB_Gps.DataPropertyName = "Gps";
            resources.ApplyResources(this.Col_DB_Gps, "Col_DB_Gps");
            this.Col_DB_Gps.Name = "Col_DB_Gps";
            this.Col_DB_Gps.ReadOnly = true;
            // 
            // Col_DB_DateTime
            // 
            this.Col_DB_DateTime.DataPropertyName = "Datetime";
            resources.ApplyResources(this.Col_DB_DateTime, "Col_DB_DateTime");
            this.Col_DB_DateTime.Name = "Col_DB_DateTime";
            this.Col_DB_DateTime.ReadOnly = true;
            this.Col_DB_DateTime.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            // 
            // Col_DB_Check
            // 
            this.Col_DB_Check.DataPropertyName = "Check";
            resources.ApplyResources(this.Col_DB_Check, "Col_DB_Check");
            this.Col_DB_Check.Name = "Col_DB_Check";
            this.Col_DB_Check.ReadOnly = true;
            this.Col_DB_Check.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            // 
            // pnlDataHeader
            // 
            resources.ApplyResources(this.pnlDataHeader, "pnlDataHeader");
            this.pnlDataHeader.Controls.Add(this.btnRemove);
            this.pnlDataHeader.Name = "pnlDataHeader";
            // 
            // btnRemove
            // 
            resources.ApplyResources(this.btnRemove, "btnRemove");
            this.btnRemove.Name = "btnRemove";
            this.btnRemove.UseVisualStyleBackColor = true;
            this.btnRemove.Click += new System.EventHandler(this.btnRemove_Click);
            // 
            // tvItems
            // 
            resources.ApplyResources(this.tvItems, "tvItems");
            this.tvItems.Name = "tvItems";
            // 
            // pnlItemsFooter
            // 
            resources.ApplyResources(this.pnlItemsFooter, "pnlItemsFooter");
            this.pnlItemsFooter.Name = "pnlItemsFooter";
            // 
            // pnlItemsHeader
            // 
            resources.ApplyResources(this.pnlItemsHeader, "pnlItemsHeader");
            this.pnlItemsHeader.Name = "pnlItemsHeader";
            // 
            // FrmDataMgr
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.spltContainerDataMgr);
            this.DockAreas = WeifenLuo.WinFormsUI.Docking.DockAreas.DockLeft;
            this.Name = "FrmDataMgr";
            this.ShowIcon = false;
            this.spltContainerDataMgr.Panel1.ResumeLayout(false);
            this.spltContainerDataMgr.Panel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.spltContainerDataMgr)).EndInit();
            this.spltContainerDataMgr.ResumeLayout(false);
            this.pnlDataFooter.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.dgvDataMgr)).EndInit();
            this.pnlDataHeader.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.SplitContainer spltContainerDataMgr;
        private System.Windows.Forms.Panel pnlDataFooter;
        private PBatteryViewer.XComponents.OutlookGrid dgvDataMgr;
        private System.Windows.Forms.Panel pnlDataHeader;
        private System.Windows.Forms.TreeView tvItems;
        private System.Windows.Forms.Panel pnlItemsFooter;
        private System.Windows.Forms.Panel pnlItemsHeader;
        private System.Windows.Forms.Button btnRemove;
        private PBatteryViewer.XComponents.DataGridViewWatermarkColumn Col_DB_Type;
        private PBatteryViewer.XComponents.DataGridViewWatermarkColumn Col_DB_Title;
        private PBatteryViewer.XComponents.DataGridViewWatermarkColumn Col_DB_Date;
        private PBatteryViewer.XComponents.DataGridViewWatermarkColumn Col_DB_Time;
        private PBatteryViewer.XComponents.DataGridViewWatermarkColumn Col_DB_Comment;
        private PBatteryViewer.XComponents.DataGridViewWatermarkColumn Col_DB_Additional;
        private PBatteryViewer.XComponents.DataGridViewWatermarkColumn Col_DB_Model;
        private PBatteryViewer.XComponents.DataGridViewWatermarkColumn Col_DB_Serial;
        private PBatteryViewer.XComponents.DataGridViewWatermarkColumn COL_DB_Instrument;
        private PBatteryViewer.XComponents.DataGridViewWatermarkColumn Col_DB_Folder;
        private PBatteryViewer.XComponents.DataGridViewWatermarkColumn Col_DB_CoFolders;
        private PBatteryViewer.XComponents.DataGridViewWatermarkColumn Col_DB_Uuid;
        private PBatteryViewer.XComponents.DataGridViewWatermarkColumn Col_DB_DataGroup;
        private PBatteryViewer.XComponents.DataGridViewWatermarkColumn COL_DB_Tag;
        private PBatteryViewer.XComponents.DataGridViewWatermarkColumn Col_DB_GroupPath;
        private PBatteryViewer.XComponents.DataGridViewWatermarkColumn Col_DB_Gps;
        private PBatteryViewer.XComponents.DataGridViewWatermarkColumn Col_DB_DateTime;
        private PBatteryViewer.XComponents.DataGridViewWatermarkColumn Col_DB_Check;
    }
}
