namespace PLoggingViewer.XViews
{
    partial class RealTimeGraphFrm
    {
        /// <summary>
        /// 必要なデザイナー変数です。
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        #region Windows フォーム デザイナーで生成されたコード

        /// <summary>
        /// デザイナー サポートに必要なメソッドです。
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(RealTimeGraphFrm));
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle1 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle2 = new System.Windows.Forms.DataGridViewCellStyle();
            this.tableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
            this.tbxTitle = new PLoggingViewer.XComponents.WatermarkTextBox();
            this.tsGraph = new System.Windows.Forms.ToolStrip();
            this.tsBtnDisplayAll = new System.Windows.Forms.ToolStripButton();
            this.toolStripSeparator3 = new System.Windows.Forms.ToolStripSeparator();
            this.tsBtnCursor = new System.Windows.Forms.ToolStripButton();
            this.tsBtnPanning = new System.Windows.Forms.ToolStripButton();
            this.toolStripSeparator2 = new System.Windows.Forms.ToolStripSeparator();
            this.pltvGraph = new OxyPlot.WindowsForms.PlotView();
            this.customTrackBar1 = new PLoggingViewer.XComponents.CustomTrackBar();
            this.lblTitle = new System.Windows.Forms.Label();
            this.bsLoggingChannel = new System.Core.ComponentModel.ObjectBindingSource(this.components);
            this.bsLoggingEx = new System.Core.ComponentModel.ObjectBindingSource(this.components);
            this.bsHitResult = new System.Core.ComponentModel.ObjectBindingSource(this.components);
            this.bsStatistics = new System.Core.ComponentModel.ObjectBindingSource(this.components);
            this.bsLoggingMeas = new System.Core.ComponentModel.ObjectBindingSource(this.components);
            this.listMeasBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.channelsBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.dataGridViewCustomCheckBoxHeaderColumn1 = new PLoggingViewer.XComponents.DataGridViewCustomCheckBoxHeaderColumn();
            this.dataGridViewTextBoxColumn1 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.dataGridViewTextBoxColumn2 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.dataGridViewTextBoxColumn3 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.dataGridViewTextBoxColumn4 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.dataGridViewTextBoxColumn5 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.dataGridViewTextBoxColumn6 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.dataGridViewTextBoxColumn7 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.dataGridViewTextBoxColumn8 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.dataGridViewTextBoxColumn9 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.dataGridViewCheckBoxColumn1 = new System.Windows.Forms.DataGridViewCheckBoxColumn();
            this.bsLogging = new System.Core.ComponentModel.ObjectBindingSource(this.components);
            this.tableLayoutPanel1.SuspendLayout();
            this.tsGraph.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.bsLoggingChannel)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.bsLoggingEx)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.bsHitResult)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.bsStatistics)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.bsLoggingMeas)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.listMeasBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.channelsBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.bsLogging)).BeginInit();
            this.SuspendLayout();
            // 
            // tableLayoutPanel1
            // 
            resources.ApplyResources(this.tableLayoutPanel1, "tableLayoutPanel1");
            this.tableLayoutPanel1.Controls.Add(this.tbxTitle, 0, 1);
            this.tableLayoutPanel1.Controls.Add(this.tsGraph, 0, 2);
            this.tableLayoutPanel1.Controls.Add(this.pltvGraph, 0, 3);
            this.tableLayoutPanel1.Controls.Add(this.customTrackBar1, 0, 4);
            this.tableLayoutPanel1.Controls.Add(this.lblTitle, 0, 0);
            this.tableLayoutPanel1.Name = "tableLayoutPanel1";
            // 
            // tbxTitle
            // 
            resources.ApplyResources(this.tbxTitle, "tbxTitle");
            this.tbxTitle.Name = "tbxTitle";
            // 
            // tsGraph
            // 
            resources.ApplyResources(this.tsGraph, "tsGraph");
            this.tsGraph.ImageScalingSize = new System.Drawing.Size(20, 20);
            this.tsGraph.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.tsBtnDisplayAll,
            this.toolStripSeparator3,
            this.tsBtnCursor,
            this.tsBtnPanning,
            this.toolStripSeparator2});
            this.tsGraph.Name = "tsGraph";
            // 
            // tsBtnDisplayAll
            // 
            resources.ApplyResources(this.tsBtnDisplayAll, "tsBtnDisplayAll");
            this.tsBtnDisplayAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsBtnDisplayAll.Margin = new System.Windows.Forms.Padding(5, 1, 0, 2);
            this.tsBtnDisplayAll.Name = "tsBtnDisplayAll";
            this.tsBtnDisplayAll.Click += new System.EventHandler(this.tsBtnDisplayAll_Click);
            // 
            // toolStripSeparator3
            // 
            this.toolStripSeparator3.Margin = new System.Windows.Forms.Padding(5, 0, 5, 0);
            this.toolStripSeparator3.Name = "toolStripSeparator3";
            resources.ApplyResources(this.toolStripSeparator3, "toolStripSeparator3");
            // 
            // tsBtnCursor
            // 
            resources.ApplyResources(this.tsBtnCursor, "tsBtnCursor");
            this.tsBtnCursor.BackColor = System.Drawing.Color.Transparent;
            this.tsBtnCursor.CheckOnClick = true;
            this.tsBtnCursor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsBtnCursor.Name = "tsBtnCursor";
            // 
            // tsBtnPanning
            // 
            resources.ApplyResources(this.tsBtnPanning, "tsBtnPanning");
            this.tsBtnPanning.CheckOnClick = true;
            this.tsBtnPanning.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsBtnPanning.Name = "tsBtnPanning";
            this.tsBtnPanning.Click += new System.EventHandler(this.tsBtnPanning_Click);
            // 
            // toolStripSeparator2
            // 
            this.toolStripSeparator2.Margin = new System.Windows.Forms.Padding(5, 0, 5, 0);
            this.toolStripSeparator2.Name = "toolStripSeparator2";
            resources.ApplyResources(this.toolStripSeparator2, "toolStripSeparator2");
            // 
            // pltvGraph
            // 
            this.pltvGraph.BackColor = System.Drawing.SystemColors.Window;
            resources.ApplyResources(this.pltvGraph, "pltvGraph");
            this.pltvGraph.Name = "pltvGraph";
            this.pltvGraph.PanCursor = System.Windows.Forms.Cursors.Hand;
            this.pltvGraph.ZoomHorizontalCursor = System.Windows.Forms.Cursors.SizeWE;
            this.pltvGraph.ZoomRectangleCursor = System.Windows.Forms.Cursors.SizeNWSE;
            this.pltvGraph.ZoomVerticalCursor = System.Windows.Forms.Cursors.SizeNS;
            // 
            // customTrackBar1
            // 
            this.customTrackBar1.BackColor = System.Drawing.SystemColors.ControlDarkDark;
            resources.ApplyResources(this.customTrackBar1, "customTrackBar1");
            this.customTrackBar1.Name = "customTrackBar1";
            this.customTrackBar1.NumberTicks = 2;
            this.customTrackBar1.PointIndex_Max = 0;
            this.customTrackBar1.PointIndex_Min = 0;
            // 
            // lblTitle
            // 
            resources.ApplyResources(this.lblTitle, "lblTitle");
            this.lblTitle.Name = "lblTitle";
            // 
            // bsLoggingChannel
            // 
            this.bsLoggingChannel.AutoCreateObjects = false;
            this.bsLoggingChannel.BindableProperties.Add(((System.Core.ComponentModel.BindableProperty)(resources.GetObject("bsLoggingChannel.BindableProperties"))));
            this.bsLoggingChannel.BindableProperties.Add(((System.Core.ComponentModel.BindableProperty)(resources.GetObject("bsLoggingChannel.BindableProperties1"))));
            this.bsLoggingChannel.BindableProperties.Add(((System.Core.ComponentModel.BindableProperty)(resources.GetObject("bsLoggingChannel.BindableProperties2"))));
            this.bsLoggingChannel.BindableProperties.Add(((System.Core.ComponentModel.BindableProperty)(resources.GetObject("bsLoggingChannel.BindableProperties3"))));
            this.bsLoggingChannel.BindableProperties.Add(((System.Core.ComponentModel.BindableProperty)(resources.GetObject("bsLoggingChannel.BindableProperties4"))));
            this.bsLoggingChannel.BindableProperties.Add(((System.Core.ComponentModel.BindableProperty)(resources.GetObject("bsLoggingChannel.BindableProperties5"))));
            this.bsLoggingChannel.DataMember = "Channels";
            this.bsLoggingChannel.DataSource = this.bsLoggingEx;
            // 
            // bsLoggingEx
            // 
            this.bsLoggingEx.AutoCreateObjects = false;
            this.bsLoggingEx.DataSource = typeof(PLogging.LoggingEx);
            // 
            // bsHitResult
            // 
            this.bsHitResult.AutoCreateObjects = false;
            this.bsHitResult.DataSource = typeof(PLogging.LoggingEx.LMChannel);
            // 
            // bsStatistics
            // 
            this.bsStatistics.AutoCreateObjects = false;
            this.bsStatistics.DataSource = this.bsLoggingEx;
            // 
            // bsLoggingMeas
            // 
            this.bsLoggingMeas.AutoCreateObjects = false;
            this.bsLoggingMeas.DataSource = this.bsLoggingChannel;
            // 
            // listMeasBindingSource
            // 
            this.listMeasBindingSource.DataSource = this.bsLoggingChannel;
            // 
            // channelsBindingSource
            // 
            this.channelsBindingSource.DataSource = this.bsLoggingEx;
            // 
            // dataGridViewCustomCheckBoxHeaderColumn1
            // 
            this.dataGridViewCustomCheckBoxHeaderColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            dataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter;
            dataGridViewCellStyle1.NullValue = false;
            dataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Window;
            dataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText;
            this.dataGridViewCustomCheckBoxHeaderColumn1.DefaultCellStyle = dataGridViewCellStyle1;
            this.dataGridViewCustomCheckBoxHeaderColumn1.FillWeight = 12F;
            resources.ApplyResources(this.dataGridViewCustomCheckBoxHeaderColumn1, "dataGridViewCustomCheckBoxHeaderColumn1");
            this.dataGridViewCustomCheckBoxHeaderColumn1.Name = "dataGridViewCustomCheckBoxHeaderColumn1";
            this.dataGridViewCustomCheckBoxHeaderColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            this.dataGridViewCustomCheckBoxHeaderColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic;
            // 
            // dataGridViewTextBoxColumn1
            // 
            this.dataGridViewTextBoxColumn1.DataPropertyName = "CH_Index";
            this.dataGridViewTextBoxColumn1.FillWeight = 74.09487F;
            resources.ApplyResources(this.dataGridViewTextBoxColumn1, "dataGridViewTextBoxColumn1");
            this.dataGridViewTextBoxColumn1.Name = "dataGridViewTextBoxColumn1";
            this.dataGridViewTextBoxColumn1.ReadOnly = true;
            // 
            // dataGridViewTextBoxColumn2
            // 
            this.dataGridViewTextBoxColumn2.DataPropertyName = "Index";
            this.dataGridViewTextBoxColumn2.FillWeight = 84.70571F;
            resources.ApplyResources(this.dataGridViewTextBoxColumn2, "dataGridViewTextBoxColumn2");
            this.dataGridViewTextBoxColumn2.Name = "dataGridViewTextBoxColumn2";
            this.dataGridViewTextBoxColumn2.ReadOnly = true;
            // 
            // dataGridViewTextBoxColumn3
            // 
            this.dataGridViewTextBoxColumn3.DataPropertyName = "Date";
            this.dataGridViewTextBoxColumn3.FillWeight = 93.83449F;
            resources.ApplyResources(this.dataGridViewTextBoxColumn3, "dataGridViewTextBoxColumn3");
            this.dataGridViewTextBoxColumn3.Name = "dataGridViewTextBoxColumn3";
            this.dataGridViewTextBoxColumn3.ReadOnly = true;
            // 
            // dataGridViewTextBoxColumn4
            // 
            this.dataGridViewTextBoxColumn4.DataPropertyName = "Time";
            this.dataGridViewTextBoxColumn4.FillWeight = 105.4985F;
            resources.ApplyResources(this.dataGridViewTextBoxColumn4, "dataGridViewTextBoxColumn4");
            this.dataGridViewTextBoxColumn4.Name = "dataGridViewTextBoxColumn4";
            this.dataGridViewTextBoxColumn4.ReadOnly = true;
            // 
            // dataGridViewTextBoxColumn5
            // 
            this.dataGridViewTextBoxColumn5.DataPropertyName = "Datetime";
            this.dataGridViewTextBoxColumn5.FillWeight = 120.6065F;
            resources.ApplyResources(this.dataGridViewTextBoxColumn5, "dataGridViewTextBoxColumn5");
            this.dataGridViewTextBoxColumn5.Name = "dataGridViewTextBoxColumn5";
            this.dataGridViewTextBoxColumn5.ReadOnly = true;
            // 
            // dataGridViewTextBoxColumn6
            // 
            this.dataGridViewTextBoxColumn6.DataPropertyName = "Exp";
            this.dataGridViewTextBoxColumn6.FillWeight = 133.6043F;
            resources.ApplyResources(this.dataGridViewTextBoxColumn6, "dataGridViewTextBoxColumn6");
            this.dataGridViewTextBoxColumn6.Name = "dataGridViewTextBoxColumn6";
            this.dataGridViewTextBoxColumn6.ReadOnly = true;
            // 
            // dataGridViewTextBoxColumn7
            // 
            this.dataGridViewTextBoxColumn7.DataPropertyName = "Value";
            this.dataGridViewTextBoxColumn7.FillWeight = 83.63934F;
            resources.ApplyResources(this.dataGridViewTextBoxColumn7, "dataGridViewTextBoxColumn7");
            this.dataGridViewTextBoxColumn7.Name = "dataGridViewTextBoxColumn7";
            this.dataGridViewTextBoxColumn7.ReadOnly = true;
            // 
            // dataGridViewTextBoxColumn8
            // 
            this.dataGridViewTextBoxColumn8.DataPropertyName = "DoubleValue";
            this.dataGridViewTextBoxColumn8.FillWeight = 95.61699F;
            resources.ApplyResources(this.dataGridViewTextBoxColumn8, "dataGridViewTextBoxColumn8");
            this.dataGridViewTextBoxColumn8.Name = "dataGridViewTextBoxColumn8";
            this.dataGridViewTextBoxColumn8.ReadOnly = true;
            // 
            // dataGridViewTextBoxColumn9
            // 
            this.dataGridViewTextBoxColumn9.DataPropertyName = "Unit";
            dataGridViewCellStyle2.ForeColor = System.Drawing.Color.Gray;
            this.dataGridViewTextBoxColumn9.DefaultCellStyle = dataGridViewCellStyle2;
            this.dataGridViewTextBoxColumn9.FillWeight = 98.39934F;
            resources.ApplyResources(this.dataGridViewTextBoxColumn9, "dataGridViewTextBoxColumn9");
            this.dataGridViewTextBoxColumn9.Name = "dataGridViewTextBoxColumn9";
            this.dataGridViewTextBoxColumn9.ReadOnly = true;
            // 
            // dataGridViewCheckBoxColumn1
            // 
            resources.ApplyResources(this.dataGridViewCheckBoxColumn1, "dataGridViewCheckBoxColumn1");
            this.dataGridViewCheckBoxColumn1.Name = "dataGridViewCheckBoxColumn1";
            // 
            // bsLogging
            // 
            this.bsLogging.AutoCreateObjects = false;
            this.bsLogging.DataSource = typeof(PLogging.LoggingEx);
            // 
            // RealTimeGraphFrm
            // 
            this.AllowDrop = true;
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit;
            resources.ApplyResources(this, "$this");
            this.Controls.Add(this.tableLayoutPanel1);
            this.DockAreas = ((WeifenLuo.WinFormsUI.Docking.DockAreas)((WeifenLuo.WinFormsUI.Docking.DockAreas.Float | WeifenLuo.WinFormsUI.Docking.DockAreas.Document)));
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
            this.Name = "RealTimeGraphFrm";
            this.ShowIcon = false;
            this.Load += new System.EventHandler(this.RealTimeGraphFrm_Load);
            this.tableLayoutPanel1.ResumeLayout(false);
            this.tableLayoutPanel1.PerformLayout();
            this.tsGraph.ResumeLayout(false);
            this.tsGraph.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.bsLoggingChannel)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.bsLoggingEx)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.bsHitResult)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.bsStatistics)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.bsLoggingMeas)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.listMeasBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.channelsBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.bsLogging)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private OxyPlot.WindowsForms.PlotView pltvGraph;
        private System.Windows.Forms.ToolStrip tsGraph;
        private System.Windows.Forms.ToolStripButton tsBtnDisplayAll;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator3;
        private System.Windows.Forms.ToolStripButton tsBtnCursor;
        private System.Windows.Forms.ToolStripButton tsBtnPanning;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator2;
        private System.Core.ComponentModel.ObjectBindingSource bsStatistics;
        private System.Core.ComponentModel.ObjectBindingSource bsLoggingEx;
        private System.Core.ComponentModel.ObjectBindingSource bsLoggingChannel;
        private System.Core.ComponentModel.ObjectBindingSource bsHitResult;
        private System.Core.ComponentModel.ObjectBindingSource bsLoggingMeas;
        private System.Core.ComponentModel.ObjectBindingSource bsLogging;
        private System.Windows.Forms.BindingSource listMeasBindingSource;
        private System.Windows.Forms.BindingSource channelsBindingSource;
        private PLoggingViewer.XComponents.WatermarkTextBox tbxTitle;
        private System.Windows.Forms.Label lblTitle;
        private System.Windows.Forms.DataGridViewCheckBoxColumn dataGridViewCheckBoxColumn1;
        private System.Windows.Forms.DataGridViewTextBoxColumn dataGridViewTextBoxColumn1;
        private System.Windows.Forms.DataGridViewTextBoxColumn dataGridViewTextBoxColumn2;
        private System.Windows.Forms.DataGridViewTextBoxColumn dataGridViewTextBoxColumn3;
        private System.Windows.Forms.DataGridViewTextBoxColumn dataGridViewTextBoxColumn4;
        private System.Windows.Forms.DataGridViewTextBoxColumn dataGridViewTextBoxColumn5;
        private System.Windows.Forms.DataGridViewTextBoxColumn dataGridViewTextBoxColumn6;
        private System.Windows.Forms.DataGridViewTextBoxColumn dataGridViewTextBoxColumn7;
        private System.Windows.Forms.DataGridViewTextBoxColumn dataGridViewTextBoxColumn8;
        private System.Windows.Forms.DataGridViewTextBoxColumn dataGridViewTextBoxColumn9;
        private PLoggingViewer.XComponents.DataGridViewCustomCheckBoxHeaderColumn dataGridViewCustomCheckBoxHeaderColumn1;
        internal PLoggingViewer.XComponents.CustomTrackBar customTrackBar1;
        public System.Windows.Forms.TableLayoutPanel tableLayoutPanel1;
    }
}
