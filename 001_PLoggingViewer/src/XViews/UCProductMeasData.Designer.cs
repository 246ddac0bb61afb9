namespace PLoggingViewer.XViews
{
    partial class UCProductMeasData
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(UCProductMeasData));
            this.splitContainerHeaderMain = new System.Windows.Forms.SplitContainer();
            this.tpnlHeader = new System.Windows.Forms.TableLayoutPanel();
            this.picConnectionError = new System.Windows.Forms.PictureBox();
            this.lblExpandCollapsHeader = new System.Windows.Forms.Label();
            this.cbxExpandCollapse = new System.Windows.Forms.CheckBox();
            this.ExpandCollapsImageList = new System.Windows.Forms.ImageList(this.components);
            this.fpnlUCOneCHData = new System.Windows.Forms.FlowLayoutPanel();
            this.ConnectErrorImageList = new System.Windows.Forms.ImageList(this.components);
            ((System.ComponentModel.ISupportInitialize)(this.splitContainerHeaderMain)).BeginInit();
            this.splitContainerHeaderMain.Panel1.SuspendLayout();
            this.splitContainerHeaderMain.Panel2.SuspendLayout();
            this.splitContainerHeaderMain.SuspendLayout();
            this.tpnlHeader.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.picConnectionError)).BeginInit();
            this.SuspendLayout();
            // 
            // splitContainerHeaderMain
            // 
            this.splitContainerHeaderMain.Dock = System.Windows.Forms.DockStyle.Fill;
            this.splitContainerHeaderMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel1;
            this.splitContainerHeaderMain.Location = new System.Drawing.Point(0, 0);
            this.splitContainerHeaderMain.Name = "splitContainerHeaderMain";
            this.splitContainerHeaderMain.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.splitContainerHeaderMain.Panel1.Controls.Add(this.tpnlHeader);
            this.splitContainerHeaderMain.Panel2.AutoScroll = true;
            this.splitContainerHeaderMain.Panel2.Controls.Add(this.fpnlUCOneCHData);
            this.splitContainerHeaderMain.Size = new System.Drawing.Size(320, 306);
            this.splitContainerHeaderMain.SplitterDistance = 30;
            this.splitContainerHeaderMain.TabIndex = 0;
            // 
            // tpnlHeader
            // 
            this.tpnlHeader.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(205)))), ((int)(((byte)(213)))), ((int)(((byte)(235)))));
            this.tpnlHeader.ColumnCount = 3;
            this.tpnlHeader.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 30F));
            this.tpnlHeader.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.tpnlHeader.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 30F));
            this.tpnlHeader.Controls.Add(this.picConnectionError, 0, 0);
            this.tpnlHeader.Controls.Add(this.lblExpandCollapsHeader, 0, 0);
            this.tpnlHeader.Controls.Add(this.cbxExpandCollapse, 0, 0);
            this.tpnlHeader.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tpnlHeader.Location = new System.Drawing.Point(0, 0);
            this.tpnlHeader.Name = "tpnlHeader";
            this.tpnlHeader.RowCount = 1;
            this.tpnlHeader.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.tpnlHeader.Size = new System.Drawing.Size(320, 30);
            this.tpnlHeader.TabIndex = 0;
            // 
            // picConnectionError
            // 
            this.picConnectionError.Dock = System.Windows.Forms.DockStyle.Fill;
            this.picConnectionError.Image = ((System.Drawing.Image)(resources.GetObject("picConnectionError.Image")));
            this.picConnectionError.InitialImage = null;
            this.picConnectionError.Location = new System.Drawing.Point(293, 4);
            this.picConnectionError.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.picConnectionError.Name = "picConnectionError";
            this.picConnectionError.Size = new System.Drawing.Size(24, 22);
            this.picConnectionError.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage;
            this.picConnectionError.TabIndex = 6;
            this.picConnectionError.TabStop = false;
            // 
            // lblExpandCollapsHeader
            // 
            this.lblExpandCollapsHeader.AutoSize = true;
            this.lblExpandCollapsHeader.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(205)))), ((int)(((byte)(213)))), ((int)(((byte)(235)))));
            this.lblExpandCollapsHeader.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblExpandCollapsHeader.Location = new System.Drawing.Point(33, 0);
            this.lblExpandCollapsHeader.Name = "lblExpandCollapsHeader";
            this.lblExpandCollapsHeader.Size = new System.Drawing.Size(254, 30);
            this.lblExpandCollapsHeader.TabIndex = 5;
            this.lblExpandCollapsHeader.Text = "label1";
            this.lblExpandCollapsHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // cbxExpandCollapse
            // 
            this.cbxExpandCollapse.Appearance = System.Windows.Forms.Appearance.Button;
            this.cbxExpandCollapse.AutoSize = true;
            this.cbxExpandCollapse.Dock = System.Windows.Forms.DockStyle.Fill;
            this.cbxExpandCollapse.FlatAppearance.BorderSize = 0;
            this.cbxExpandCollapse.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(205)))), ((int)(((byte)(213)))), ((int)(((byte)(235)))));
            this.cbxExpandCollapse.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.cbxExpandCollapse.ImageIndex = 0;
            this.cbxExpandCollapse.ImageList = this.ExpandCollapsImageList;
            this.cbxExpandCollapse.Location = new System.Drawing.Point(3, 4);
            this.cbxExpandCollapse.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.cbxExpandCollapse.Name = "cbxExpandCollapse";
            this.cbxExpandCollapse.Size = new System.Drawing.Size(24, 22);
            this.cbxExpandCollapse.TabIndex = 4;
            this.cbxExpandCollapse.UseVisualStyleBackColor = true;
            // 
            // ExpandCollapsImageList
            // 
            this.ExpandCollapsImageList.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("ExpandCollapsImageList.ImageStream")));
            this.ExpandCollapsImageList.TransparentColor = System.Drawing.Color.Transparent;
            this.ExpandCollapsImageList.Images.SetKeyName(0, "arrow_down.png");
            this.ExpandCollapsImageList.Images.SetKeyName(1, "arrow_right.png");
            // 
            // fpnlUCOneCHData
            // 
            this.fpnlUCOneCHData.AutoScroll = true;
            this.fpnlUCOneCHData.Dock = System.Windows.Forms.DockStyle.Fill;
            this.fpnlUCOneCHData.Location = new System.Drawing.Point(0, 0);
            this.fpnlUCOneCHData.Name = "fpnlUCOneCHData";
            this.fpnlUCOneCHData.Size = new System.Drawing.Size(320, 272);
            this.fpnlUCOneCHData.TabIndex = 0;
            // 
            // ConnectErrorImageList
            // 
            this.ConnectErrorImageList.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("ConnectErrorImageList.ImageStream")));
            this.ConnectErrorImageList.TransparentColor = System.Drawing.Color.Transparent;
            this.ConnectErrorImageList.Images.SetKeyName(0, "blank_white.ico");
            this.ConnectErrorImageList.Images.SetKeyName(1, "caution.png");
            // 
            // UCProductMeasData
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(96F, 96F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi;
            this.Controls.Add(this.splitContainerHeaderMain);
            this.DoubleBuffered = true;
            this.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Margin = new System.Windows.Forms.Padding(0);
            this.Name = "UCProductMeasData";
            this.Size = new System.Drawing.Size(320, 306);
            this.splitContainerHeaderMain.Panel1.ResumeLayout(false);
            this.splitContainerHeaderMain.Panel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitContainerHeaderMain)).EndInit();
            this.splitContainerHeaderMain.ResumeLayout(false);
            this.tpnlHeader.ResumeLayout(false);
            this.tpnlHeader.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.picConnectionError)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.SplitContainer splitContainerHeaderMain;
        private System.Windows.Forms.TableLayoutPanel tpnlHeader;
        private System.Windows.Forms.CheckBox cbxExpandCollapse;
        private System.Windows.Forms.ImageList ExpandCollapsImageList;
        private System.Windows.Forms.ImageList ConnectErrorImageList;
        private System.Windows.Forms.Label lblExpandCollapsHeader;
        private System.Windows.Forms.PictureBox picConnectionError;
        private System.Windows.Forms.FlowLayoutPanel fpnlUCOneCHData;
    }
}
