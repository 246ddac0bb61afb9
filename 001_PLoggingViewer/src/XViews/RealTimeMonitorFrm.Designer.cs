namespace PLoggingViewer.XViews {
    partial class RealTimeMonitorFrm {
        /// <summary>
        /// 必要なデザイナー変数です。
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// 使用中のリソースをすべてクリーンアップします。
        /// </summary>
        /// <param name="disposing">マネージド リソースを破棄する場合は true を指定し、その他の場合は false を指定します。</param>
        protected override void Dispose(bool disposing) {
            if (disposing && (components != null)) {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows フォーム デザイナーで生成されたコード

        private void InitializeComponent() {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(RealTimeMonitorFrm));
            this.tableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
            this.lblSelectCount = new System.Windows.Forms.Label();
            this.tbxFilter = new PLoggingViewer.XComponents.WatermarkTextBox();
            this.flowLayoutPanel1 = new System.Windows.Forms.FlowLayoutPanel();
            this.cbxSelectChecked = new System.Windows.Forms.CheckBox();
            this.selectCheckedImageList = new System.Windows.Forms.ImageList();
            this.btnRemoveAll = new System.Windows.Forms.Button();
            this.selectAllImageList = new System.Windows.Forms.ImageList();
            this.lblMonitorType = new System.Windows.Forms.Label();
            this.checkImageList = new System.Windows.Forms.ImageList();
            this.tableLayoutPanel1.SuspendLayout();
            this.SuspendLayout();
            // 
            // tableLayoutPanel1
            // 
            resources.ApplyResources(this.tableLayoutPanel1, "tableLayoutPanel1");
            this.tableLayoutPanel1.Controls.Add(this.lblSelectCount, 0, 0);
            this.tableLayoutPanel1.Controls.Add(this.tbxFilter, 0, 1);
            this.tableLayoutPanel1.Controls.Add(this.flowLayoutPanel1, 0, 3);
            this.tableLayoutPanel1.Controls.Add(this.cbxSelectChecked, 1, 0);
            this.tableLayoutPanel1.Controls.Add(this.btnRemoveAll, 2, 0);
            this.tableLayoutPanel1.Controls.Add(this.lblMonitorType, 0, 2);
            this.tableLayoutPanel1.Name = "tableLayoutPanel1";
            // 
            // lblSelectCount
            // 
            resources.ApplyResources(this.lblSelectCount, "lblSelectCount");
            this.lblSelectCount.BackColor = System.Drawing.Color.FromArgb(33, 150, 243);
            this.lblSelectCount.ForeColor = System.Drawing.Color.White;
            this.lblSelectCount.Name = "lblSelectCount";
            // 
            // tbxFilter
            // 
            this.tableLayoutPanel1.SetColumnSpan(this.tbxFilter, 3);
            resources.ApplyResources(this.tbxFilter, "tbxFilter");
            this.tbxFilter.Name = "tbxFilter";
            // 
            // flowLayoutPanel1
            // 
            resources.ApplyResources(this.flowLayoutPanel1, "flowLayoutPanel1");
            this.tableLayoutPanel1.SetColumnSpan(this.flowLayoutPanel1, 4);
            this.flowLayoutPanel1.Name = "flowLayoutPanel1";
            // 
            // cbxSelectChecked
            // 
            resources.ApplyResources(this.cbxSelectChecked, "cbxSelectChecked");
            this.cbxSelectChecked.ImageList = this.selectCheckedImageList;
            this.cbxSelectChecked.Name = "cbxSelectChecked";
            this.cbxSelectChecked.UseVisualStyleBackColor = true;
            // 
            // selectCheckedImageList
            // 
            this.selectCheckedImageList.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("selectCheckedImageList.ImageStream")));
            this.selectCheckedImageList.TransparentColor = System.Drawing.Color.Transparent;
            this.selectCheckedImageList.Images.SetKeyName(0, "no_checked_toggle_icon.png");
            this.selectCheckedImageList.Images.SetKeyName(1, "checked_toggle_icon.png");
            // 
            // btnRemoveAll
            // 
            resources.ApplyResources(this.btnRemoveAll, "btnRemoveAll");
            this.btnRemoveAll.ImageList = this.selectAllImageList;
            this.btnRemoveAll.Name = "btnRemoveAll";
            this.btnRemoveAll.UseVisualStyleBackColor = true;
            this.btnRemoveAll.Click += new System.EventHandler(this.btnRemoveAll_Click);
            // 
            // selectAllImageList
            // 
            this.selectAllImageList.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("selectAllImageList.ImageStream")));
            this.selectAllImageList.TransparentColor = System.Drawing.Color.Transparent;
            this.selectAllImageList.Images.SetKeyName(0, "all_clear.png");
            // 
            // lblMonitorType
            // 
            resources.ApplyResources(this.lblMonitorType, "lblMonitorType");
            this.lblMonitorType.BackColor = System.Drawing.Color.FromArgb(205, 213, 235);
            this.tableLayoutPanel1.SetColumnSpan(this.lblMonitorType, 3);
            this.lblMonitorType.ForeColor = System.Drawing.SystemColors.ControlText;
            this.lblMonitorType.Name = "lblMonitorType";
            // 
            // checkImageList
            // 
            this.checkImageList.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("checkImageList.ImageStream")));
            this.checkImageList.TransparentColor = System.Drawing.Color.Transparent;
            this.checkImageList.Images.SetKeyName(0, "green_check_off_icon.png");
            this.checkImageList.Images.SetKeyName(1, "green_check_on_icon.png");
            // 
            // RealTimeMonitorFrm
            // 
            this.AllowEndUserDocking = false;
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi;
            this.CloseButton = false;
            this.CloseButtonVisible = false;
            this.Controls.Add(this.tableLayoutPanel1);
            this.DockAreas = WeifenLuo.WinFormsUI.Docking.DockAreas.Float | WeifenLuo.WinFormsUI.Docking.DockAreas.DockLeft;
            this.DoubleBuffered = true;
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
            this.Name = "RealTimeMonitorFrm";
            this.ShowIcon = false;
            this.Load += new System.EventHandler(this.RealTimeMonitorFrm_Load);
            this.Shown += new System.EventHandler(this.RealTimeMonitorFrm_Shown);
            this.tableLayoutPanel1.ResumeLayout(false);
            this.tableLayoutPanel1.PerformLayout();
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.TableLayoutPanel tableLayoutPanel1;
        private System.Windows.Forms.CheckBox cbxSelectChecked;
        private System.Windows.Forms.ImageList checkImageList;
        private System.Windows.Forms.ImageList selectCheckedImageList;
        private System.Windows.Forms.ImageList selectAllImageList;
        private PLoggingViewer.XComponents.WatermarkTextBox tbxFilter;
        private System.Windows.Forms.Label lblSelectCount;
        private System.Windows.Forms.Button btnRemoveAll;
        private System.Windows.Forms.FlowLayoutPanel flowLayoutPanel1;
        private System.Windows.Forms.Label lblMonitorType;
    }
}
