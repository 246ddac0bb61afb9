using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using PGeneralViewer.XComponents;

namespace PGeneralViewer
{
    public partial class FrmDataMgr : WeifenLuo.WinFormsUI.Docking.DockContent
    {
        /// <summary>
        /// IContainer model that contains other models.
        /// </summary>
        private IContainer components = null;
      
        /// <summary>
        /// clean the resources used.
        /// </summary>
        /// <param name="disposing">true if should dispose.otherwise false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }

            base.Dispose(disposing);
        }

        /// <summary>
        /// Essential support method for designer
        /// and no need to modify the method information.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FrmDataMgr));

            //describe header
            this.pnlDataHeader = new System.Windows.Forms.Panel();
            this.btnClear = new System.Windows.Forms.Button();
            this.pnlDataFooter = new System.Windows.Forms.Panel();
            this.dgvDataMgr = new OutlookGrid();

            //Define Column
            this.Col_DB_Type = new PGeneralViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_DB_Title = new PGeneralViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_DB_Date = new PGeneralViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_DB_Time = new PGeneralViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_DB_Comment = new PGeneralViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_DB_Additional = new PGeneralViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_DB_Model = new PGeneralViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_DB_Serial = new PGeneralViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_DB_Instrument = new PGeneralViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_DB_Folder = new PGeneralViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_DB_RelatedFolders = new PGeneralViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_DB_Uuid = new PGeneralViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_DB_DataGroup = new PGeneralViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_DB_Tag = new PGeneralViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_DB_GroupPath = new PGeneralViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_DB_Gps = new PGeneralViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_DB_DateTime = new PGeneralViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_DB_Check = new PGeneralViewer.XComponents.DataGridViewWatermarkColumn();

            //■start layout
            this.pnlDataHeader.SuspendLayout();
            this.pnlDataFooter.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dgvDataMgr)).BeginInit();
            this.SuspendLayout();

            //header
            resources.ApplyResources(this.pnlDataHeader, "pnlDataHeader");
            this.pnlDataHeader.Controls.Add(this.btnClear);
            this.pnlDataHeader.Name = "pnlDataHeader";

            resources.ApplyResources(this.btnClear, "btnClear");
            this.btnClear.Name = "btnClear";
            this.btnClear.UseVisualStyleBackColor = true;
            this.btnClear.Click += new System.EventHandler(this.btnClear_Click);

            resources.ApplyResources(this.pnlDataFooter, "pnlDataFooter");
            this.pnlDataFooter.Controls.Add(this.dgvDataMgr);
            this.pnlDataFooter.Name = "pnlDataFooter";
            
            //footer:The information display column
            resources.ApplyResources(this.dgvDataMgr, "dgvDataMgr");
            this.dgvDataMgr.AllowUserToAddRows = false;
            this.dgvDataMgr.AllowUserToDeleteRows = false;
            this.dgvDataMgr.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill;
            this.dgvDataMgr.BackgroundColor = System.Drawing.SystemColors.Control;
            this.dgvDataMgr.CollapseIcon = global::PGeneralViewer.Properties.Resources.arrow_down;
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
            this.Col_DB_Instrument,
            this.Col_DB_Folder,
            this.Col_DB_RelatedFolders,
            this.Col_DB_Uuid,
            this.Col_DB_DataGroup,
            this.Col_DB_Tag,
            this.Col_DB_GroupPath,
            this.Col_DB_Gps,
            this.Col_DB_DateTime,
            this.Col_DB_Check});
            this.dgvDataMgr.ExpandIcon = global::PGeneralViewer.Properties.Resources.arrow_right;
            this.dgvDataMgr.Name = "dgvDataMgr";
            this.dgvDataMgr.ReadOnly = true;
            this.dgvDataMgr.RowHeadersVisible = false;
            this.dgvDataMgr.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
            this.dgvDataMgr.CellFormatting += new System.Windows.Forms.DataGridViewCellFormattingEventHandler(this.dgvDataMgr_CellFormatting);
            this.dgvDataMgr.SelectionChanged += new System.EventHandler(this.dgvDataMgr_SelectionChanged);

            //Type
            this.Col_DB_Type.DataPropertyName = "Type";
            resources.ApplyResources(this.Col_DB_Type, "Col_DB_Type");
            this.Col_DB_Type.Name = "Col_DB_Type";
            this.Col_DB_Type.ReadOnly = true;

            //title
            this.Col_DB_Title.DataPropertyName = "Title";
            resources.ApplyResources(this.Col_DB_Title, "Col_DB_Title");
            this.Col_DB_Title.Name = "Col_DB_Title";
            this.Col_DB_Title.ReadOnly = true;

            //Date
            this.Col_DB_Date.DataPropertyName = "Date";
            resources.ApplyResources(this.Col_DB_Date, "Col_DB_Date");
            this.Col_DB_Date.Name = "Col_DB_Date";
            this.Col_DB_Date.ReadOnly = true;

            //Time
            this.Col_DB_Time.DataPropertyName = "Time";
            resources.ApplyResources(this.Col_DB_Time, "Col_DB_Time");
            this.Col_DB_Time.Name = "Col_DB_Time";
            this.Col_DB_Time.ReadOnly = true;

            //Comment
            this.Col_DB_Comment.DataPropertyName = "Comment";
            resources.ApplyResources(this.Col_DB_Comment, "Col_DB_Comment");
            this.Col_DB_Comment.Name = "Col_DB_Comment";
            this.Col_DB_Comment.ReadOnly = true;

            //Additional
            this.Col_DB_Additional.DataPropertyName = "Additional";
            resources.ApplyResources(this.Col_DB_Additional, "Col_DB_Additional");
            this.Col_DB_Additional.Name = "Col_DB_Additional";
            this.Col_DB_Additional.ReadOnly = true;

            //Model
            this.Col_DB_Model.DataPropertyName = "Model";
            resources.ApplyResources(this.Col_DB_Model, "Col_DB_Model");
            this.Col_DB_Model.Name = "Col_DB_Model";
            this.Col_DB_Model.ReadOnly = true;

            //Serial
            this.Col_DB_Serial.DataPropertyName = "Serial";
            resources.ApplyResources(this.Col_DB_Serial, "Col_DB_Serial");
            this.Col_DB_Serial.Name = "Col_DB_Serial";
            this.Col_DB_Serial.ReadOnly = true;

            //Instrument
            this.Col_DB_Instrument.DataPropertyName = "Instrument";
            resources.ApplyResources(this.Col_DB_Instrument, "Col_DB_Instrument");
            this.Col_DB_Instrument.Name = "Col_DB_Instrument";
            this.Col_DB_Instrument.ReadOnly = true;

            //Folder   
            this.Col_DB_Folder.DataPropertyName = "Folder";
            resources.ApplyResources(this.Col_DB_Folder, "Col_DB_Folder");
            this.Col_DB_Folder.Name = "Col_DB_Folder";
            this.Col_DB_Folder.ReadOnly = true;

            //RelatedFolders Of Modify
            this.Col_DB_RelatedFolders.DataPropertyName = "CoFolders";
            resources.ApplyResources(this.Col_DB_RelatedFolders, "Col_DB_RelatedFolders");
            this.Col_DB_RelatedFolders.Name = "Col_DB_RelatedFolders";
            this.Col_DB_RelatedFolders.ReadOnly = true;

            //Uuid
            this.Col_DB_Uuid.DataPropertyName = "Uuid";
            resources.ApplyResources(this.Col_DB_Uuid, "Col_DB_Uuid");
            this.Col_DB_Uuid.Name = "Col_DB_Uuid";
            this.Col_DB_Uuid.ReadOnly = true;

            //DataGroup
            this.Col_DB_DataGroup.DataPropertyName = "DataGroupDB";
            resources.ApplyResources(this.Col_DB_DataGroup, "Col_DB_DataGroup");
            this.Col_DB_DataGroup.Name = "Col_DB_DataGroup";
            this.Col_DB_DataGroup.ReadOnly = true;

            //Tag
            this.Col_DB_Tag.DataPropertyName = "Tag";
            resources.ApplyResources(this.Col_DB_Tag, "Col_DB_Tag");
            this.Col_DB_Tag.Name = "Col_DB_Tag";
            this.Col_DB_Tag.ReadOnly = true;

            //GroupPath
            this.Col_DB_GroupPath.DataPropertyName = "GroupPath";
            resources.ApplyResources(this.Col_DB_GroupPath, "Col_DB_GroupPath");
            this.Col_DB_GroupPath.Name = "Col_DB_GroupPath";
            this.Col_DB_GroupPath.ReadOnly = true;

            //Gps
            this.Col_DB_Gps.DataPropertyName = "Gps";
            resources.ApplyResources(this.Col_DB_Gps, "Col_DB_Gps");
            this.Col_DB_Gps.Name = "Col_DB_Gps";
            this.Col_DB_Gps.ReadOnly = true;

            //DatetimeNumeric
            this.Col_DB_DateTime.DataPropertyName = "Datetime";
            resources.ApplyResources(this.Col_DB_DateTime, "Col_DB_DateTime");
            this.Col_DB_DateTime.Name = "Col_DB_DateTime";
            this.Col_DB_DateTime.ReadOnly = true;

            //Data Check:Is have Data ,Have Datas = True
            this.Col_DB_Check.DataPropertyName = "Check";
            resources.ApplyResources(this.Col_DB_Check, "Col_DB_Check");
            this.Col_DB_Check.Name = "Col_DB_Check";
            this.Col_DB_Check.ReadOnly = true;

            //Window
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.pnlDataFooter);
            this.Controls.Add(this.pnlDataHeader);
            this.DockAreas = WeifenLuo.WinFormsUI.Docking.DockAreas.DockLeft;
            this.Name = "FrmDataMgr";
            this.ShowIcon = false;
            this.pnlDataHeader.ResumeLayout(false);
            this.pnlDataFooter.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.dgvDataMgr)).EndInit();
            this.ResumeLayout(false);
        }

        #region private control

        private Panel pnlDataHeader;
        private Button btnClear;
       
        private Panel pnlDataFooter;
        private OutlookGrid dgvDataMgr;
        private PGeneralViewer.XComponents.DataGridViewWatermarkColumn Col_DB_Type;
        private PGeneralViewer.XComponents.DataGridViewWatermarkColumn Col_DB_Title;
        private PGeneralViewer.XComponents.DataGridViewWatermarkColumn Col_DB_Date;
        private PGeneralViewer.XComponents.DataGridViewWatermarkColumn Col_DB_Time;
        private PGeneralViewer.XComponents.DataGridViewWatermarkColumn Col_DB_Comment;
        private PGeneralViewer.XComponents.DataGridViewWatermarkColumn Col_DB_Additional;
        private PGeneralViewer.XComponents.DataGridViewWatermarkColumn Col_DB_Model;
        private PGeneralViewer.XComponents.DataGridViewWatermarkColumn Col_DB_Serial;
        private PGeneralViewer.XComponents.DataGridViewWatermarkColumn Col_DB_Instrument;
        private PGeneralViewer.XComponents.DataGridViewWatermarkColumn Col_DB_Folder;
        private PGeneralViewer.XComponents.DataGridViewWatermarkColumn Col_DB_RelatedFolders;
        private PGeneralViewer.XComponents.DataGridViewWatermarkColumn Col_DB_Uuid;
        private PGeneralViewer.XComponents.DataGridViewWatermarkColumn Col_DB_DataGroup;
        private PGeneralViewer.XComponents.DataGridViewWatermarkColumn Col_DB_Tag;
        private PGeneralViewer.XComponents.DataGridViewWatermarkColumn Col_DB_GroupPath;
        private PGeneralViewer.XComponents.DataGridViewWatermarkColumn Col_DB_Gps;
        private PGeneralViewer.XComponents.DataGridViewWatermarkColumn Col_DB_DateTime;
        private PGeneralViewer.XComponents.DataGridViewWatermarkColumn Col_DB_Check;
        #endregion private control
    }
}
