namespace PPQ3100Importer
{
    partial class FrmCommandImport
    {
        /// <summary>
        /// 必要なデザイナー変数です。
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// 使用中のリソースをすべてクリーンアップします。
        /// </summary>
        /// <param name="disposing">マネージド リソースが破棄される場合 true、破棄されない場合は false です。</param>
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
        /// デザイナー サポートに必要なメソッドです。このメソッドの内容を
        /// コード エディターで変更しないでください。
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FrmCommandImport));
            this.tvFolder = new System.Windows.Forms.TreeView();
            this.imageListTreeView = new System.Windows.Forms.ImageList(this.components);
            this.lblInfo = new System.Windows.Forms.Label();
            this.lblFileSize = new System.Windows.Forms.Label();
            this.btnDisplay = new System.Windows.Forms.Button();
            this.btnDownLoad = new System.Windows.Forms.Button();
            this.lblFileSizeStr = new System.Windows.Forms.Label();
            this.grbMediaSelect = new System.Windows.Forms.GroupBox();
            this.rdobtnFlash = new System.Windows.Forms.RadioButton();
            this.rdobtnSD = new System.Windows.Forms.RadioButton();
            this.btnCommandTest = new System.Windows.Forms.Button();
            this.btnClose = new System.Windows.Forms.Button();
            this.grbMediaSelect.SuspendLayout();
            this.SuspendLayout();
            // 
            // tvFolder
            // 
            this.tvFolder.HideSelection = false;
            resources.ApplyResources(this.tvFolder, "tvFolder");
            this.tvFolder.ImageList = this.imageListTreeView;
            this.tvFolder.Name = "tvFolder";
            this.tvFolder.BeforeExpand += new System.Windows.Forms.TreeViewCancelEventHandler(this.tvFolder_BeforeExpand);
            this.tvFolder.BeforeSelect += new System.Windows.Forms.TreeViewCancelEventHandler(this.tvFolder_BeforeSelect);
            this.tvFolder.AfterSelect += new System.Windows.Forms.TreeViewEventHandler(this.tvFolder_AfterSelect);
            // 
            // imageListTreeView
            // 
            this.imageListTreeView.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageListTreeView.ImageStream")));
            this.imageListTreeView.TransparentColor = System.Drawing.Color.Transparent;
            this.imageListTreeView.Images.SetKeyName(0, "folder.jpg");
            this.imageListTreeView.Images.SetKeyName(1, "SETTING.jpg");
            this.imageListTreeView.Images.SetKeyName(2, "BMP.jpg");
            this.imageListTreeView.Images.SetKeyName(3, "other.jpg");
            this.imageListTreeView.Images.SetKeyName(4, "ITV.jpg");
            this.imageListTreeView.Images.SetKeyName(5, "WDU.jpg");
            this.imageListTreeView.Images.SetKeyName(6, "Event.png");
            this.imageListTreeView.Images.SetKeyName(7, "EventList.png");
            this.imageListTreeView.Images.SetKeyName(8, "Sta.png");
            // 
            // lblInfo
            // 
            resources.ApplyResources(this.lblInfo, "lblInfo");
            this.lblInfo.Name = "lblInfo";
            // 
            // lblFileSize
            // 
            this.lblFileSize.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            resources.ApplyResources(this.lblFileSize, "lblFileSize");
            this.lblFileSize.Name = "lblFileSize";
            // 
            // btnDisplay
            // 
            resources.ApplyResources(this.btnDisplay, "btnDisplay");
            this.btnDisplay.Name = "btnDisplay";
            this.btnDisplay.UseVisualStyleBackColor = true;
            this.btnDisplay.Click += new System.EventHandler(this.btnDisplay_Click);
            // 
            // btnDownLoad
            // 
            resources.ApplyResources(this.btnDownLoad, "btnDownLoad");
            this.btnDownLoad.Name = "btnDownLoad";
            this.btnDownLoad.UseVisualStyleBackColor = true;
            this.btnDownLoad.Click += new System.EventHandler(this.btnDownLoad_Click);
            // 
            // lblFileSizeStr
            // 
            resources.ApplyResources(this.lblFileSizeStr, "lblFileSizeStr");
            this.lblFileSizeStr.Name = "lblFileSizeStr";
            // 
            // grbMediaSelect
            // 
            this.grbMediaSelect.Controls.Add(this.rdobtnFlash);
            this.grbMediaSelect.Controls.Add(this.rdobtnSD);
            resources.ApplyResources(this.grbMediaSelect, "grbMediaSelect");
            this.grbMediaSelect.Name = "grbMediaSelect";
            this.grbMediaSelect.TabStop = false;
            // 
            // rdobtnFlash
            // 
            resources.ApplyResources(this.rdobtnFlash, "rdobtnFlash");
            this.rdobtnFlash.Name = "rdobtnFlash";
            this.rdobtnFlash.UseVisualStyleBackColor = true;
            // 
            // rdobtnSD
            // 
            resources.ApplyResources(this.rdobtnSD, "rdobtnSD");
            this.rdobtnSD.Checked = true;
            this.rdobtnSD.Name = "rdobtnSD";
            this.rdobtnSD.TabStop = true;
            this.rdobtnSD.UseVisualStyleBackColor = true;
            this.rdobtnSD.CheckedChanged += new System.EventHandler(this.rdobtnSD_CheckedChanged);
            // 
            // btnCommandTest
            // 
            resources.ApplyResources(this.btnCommandTest, "btnCommandTest");
            this.btnCommandTest.Name = "btnCommandTest";
            this.btnCommandTest.TabStop = false;
            this.btnCommandTest.UseVisualStyleBackColor = true;
            this.btnCommandTest.Click += new System.EventHandler(this.btnCommandTest_Click);
            // 
            // btnClose
            // 
            resources.ApplyResources(this.btnClose, "btnClose");
            this.btnClose.Name = "btnClose";
            this.btnClose.UseVisualStyleBackColor = true;
            this.btnClose.Click += new System.EventHandler(this.btnClose_Click);
            // 
            // FrmCommandImport
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.btnClose);
            this.Controls.Add(this.btnCommandTest);
            this.Controls.Add(this.grbMediaSelect);
            this.Controls.Add(this.lblFileSizeStr);
            this.Controls.Add(this.btnDownLoad);
            this.Controls.Add(this.btnDisplay);
            this.Controls.Add(this.lblFileSize);
            this.Controls.Add(this.lblInfo);
            this.Controls.Add(this.tvFolder);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.MaximizeBox = false;
            this.Name = "FrmCommandImport";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.FrmCommandImport_Closing);
            this.grbMediaSelect.ResumeLayout(false);
            this.grbMediaSelect.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.TreeView tvFolder;
        private System.Windows.Forms.Label lblInfo;
        private System.Windows.Forms.Label lblFileSize;
        private System.Windows.Forms.Button btnDisplay;
        private System.Windows.Forms.Button btnDownLoad;
        private System.Windows.Forms.ImageList imageListTreeView;
        private System.Windows.Forms.Label lblFileSizeStr;
        private System.Windows.Forms.GroupBox grbMediaSelect;
        private System.Windows.Forms.RadioButton rdobtnFlash;
        private System.Windows.Forms.RadioButton rdobtnSD;
        private System.Windows.Forms.Button btnCommandTest;
        private System.Windows.Forms.Button btnClose;
    }
}
