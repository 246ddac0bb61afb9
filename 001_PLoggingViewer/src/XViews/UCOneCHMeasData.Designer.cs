namespace PLoggingViewer.XViews
{
    partial class UCOneCHMeasData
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(UCOneCHMeasData));
            this.tableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
            this.picGraphColor = new System.Windows.Forms.PictureBox();
            this.lblMeasData = new System.Windows.Forms.Label();
            this.picData = new System.Windows.Forms.PictureBox();
            this.tbxChname = new System.Windows.Forms.TextBox();
            this.cbxGraphDisp = new System.Windows.Forms.CheckBox();
            this.checkImageList = new System.Windows.Forms.ImageList(this.components);
            this.tableLayoutPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.picGraphColor)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.picData)).BeginInit();
            this.SuspendLayout();
            // 
            // tableLayoutPanel1
            // 
            this.tableLayoutPanel1.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Single;
            this.tableLayoutPanel1.ColumnCount = 3;
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10F));
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 80F));
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10F));
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.tableLayoutPanel1.Controls.Add(this.picGraphColor, 0, 1);
            this.tableLayoutPanel1.Controls.Add(this.lblMeasData, 1, 1);
            this.tableLayoutPanel1.Controls.Add(this.picData, 2, 0);
            this.tableLayoutPanel1.Controls.Add(this.tbxChname, 1, 0);
            this.tableLayoutPanel1.Controls.Add(this.cbxGraphDisp, 0, 0);
            this.tableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tableLayoutPanel1.Location = new System.Drawing.Point(0, 0);
            this.tableLayoutPanel1.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.tableLayoutPanel1.Name = "tableLayoutPanel1";
            this.tableLayoutPanel1.RowCount = 2;
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50F));
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50F));
            this.tableLayoutPanel1.Size = new System.Drawing.Size(318, 58);
            this.tableLayoutPanel1.TabIndex = 0;
            this.tableLayoutPanel1.MouseClick += new System.Windows.Forms.MouseEventHandler(this.TableLayoutPanel1_MouseClick);
            // 
            // picGraphColor
            // 
            this.picGraphColor.BackColor = System.Drawing.Color.Red;
            this.picGraphColor.Dock = System.Windows.Forms.DockStyle.Fill;
            this.picGraphColor.Location = new System.Drawing.Point(4, 33);
            this.picGraphColor.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.picGraphColor.Name = "picGraphColor";
            this.picGraphColor.Size = new System.Drawing.Size(25, 20);
            this.picGraphColor.TabIndex = 1;
            this.picGraphColor.TabStop = false;
            this.picGraphColor.Click += new System.EventHandler(this.PictureBox2_Click);
            // 
            // lblMeasData
            // 
            this.lblMeasData.AutoSize = true;
            this.tableLayoutPanel1.SetColumnSpan(this.lblMeasData, 2);
            this.lblMeasData.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblMeasData.Font = new System.Drawing.Font("Segoe UI", 15.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblMeasData.Location = new System.Drawing.Point(36, 29);
            this.lblMeasData.Name = "lblMeasData";
            this.lblMeasData.Size = new System.Drawing.Size(278, 28);
            this.lblMeasData.TabIndex = 2;
            this.lblMeasData.Text = "----";
            this.lblMeasData.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // picData
            // 
            this.picData.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.picData.Dock = System.Windows.Forms.DockStyle.Fill;
            this.picData.InitialImage = null;
            this.picData.Location = new System.Drawing.Point(285, 1);
            this.picData.Margin = new System.Windows.Forms.Padding(0);
            this.picData.Name = "picData";
            this.picData.Size = new System.Drawing.Size(32, 27);
            this.picData.TabIndex = 3;
            this.picData.TabStop = false;
            this.picData.Click += new System.EventHandler(this.PicData_Click);
            // 
            // tbxChname
            // 
            this.tbxChname.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.tbxChname.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.tbxChname.Location = new System.Drawing.Point(33, 6);
            this.tbxChname.Margin = new System.Windows.Forms.Padding(0);
            this.tbxChname.Name = "tbxChname";
            this.tbxChname.ReadOnly = true;
            this.tbxChname.Size = new System.Drawing.Size(251, 16);
            this.tbxChname.TabIndex = 4;
            this.tbxChname.WordWrap = false;
            this.tbxChname.Click += new System.EventHandler(this.tbxChname_Click);
            this.tbxChname.Leave += new System.EventHandler(this.TbxChname_Leave);
            // 
            // cbxGraphDisp
            // 
            this.cbxGraphDisp.Appearance = System.Windows.Forms.Appearance.Button;
            this.cbxGraphDisp.Dock = System.Windows.Forms.DockStyle.Fill;
            this.cbxGraphDisp.FlatAppearance.BorderSize = 0;
            this.cbxGraphDisp.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.cbxGraphDisp.ImageIndex = 0;
            this.cbxGraphDisp.ImageList = this.checkImageList;
            this.cbxGraphDisp.Location = new System.Drawing.Point(1, 1);
            this.cbxGraphDisp.Margin = new System.Windows.Forms.Padding(0);
            this.cbxGraphDisp.Name = "cbxGraphDisp";
            this.cbxGraphDisp.Size = new System.Drawing.Size(31, 27);
            this.cbxGraphDisp.TabIndex = 5;
            this.cbxGraphDisp.UseVisualStyleBackColor = true;
            this.cbxGraphDisp.CheckedChanged += new System.EventHandler(this.CbxGraphDisp_CheckedChanged);
            // 
            // checkImageList
            // 
            this.checkImageList.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("checkImageList.ImageStream")));
            this.checkImageList.TransparentColor = System.Drawing.Color.Transparent;
            this.checkImageList.Images.SetKeyName(0, "green_check_off_icon.png");
            this.checkImageList.Images.SetKeyName(1, "green_check_on_icon.png");
            // 
            // UCOneCHMeasData
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(96F, 96F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi;
            this.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.Controls.Add(this.tableLayoutPanel1);
            this.DoubleBuffered = true;
            this.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Margin = new System.Windows.Forms.Padding(0);
            this.Name = "UCOneCHMeasData";
            this.Size = new System.Drawing.Size(318, 58);
            this.tableLayoutPanel1.ResumeLayout(false);
            this.tableLayoutPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.picGraphColor)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.picData)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.TableLayoutPanel tableLayoutPanel1;
        private System.Windows.Forms.PictureBox picGraphColor;
        private System.Windows.Forms.Label lblMeasData;
        private System.Windows.Forms.PictureBox picData;
        private System.Windows.Forms.ImageList checkImageList;
        private System.Windows.Forms.TextBox tbxChname;
        private System.Windows.Forms.CheckBox cbxGraphDisp;
    }
}
