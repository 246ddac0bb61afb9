namespace PGeneralViewer
{
    partial class FrmReport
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
        /// デザイナー サポートに必要なメソッドです。このメソッドの内容を
        /// コード エディターで変更しないでください。
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FrmReport));
            Microsoft.Reporting.WinForms.ReportDataSource reportDataSource1 = new Microsoft.Reporting.WinForms.ReportDataSource();
            Microsoft.Reporting.WinForms.ReportDataSource reportDataSource2 = new Microsoft.Reporting.WinForms.ReportDataSource();
            Microsoft.Reporting.WinForms.ReportDataSource reportDataSource3 = new Microsoft.Reporting.WinForms.ReportDataSource();
            Microsoft.Reporting.WinForms.ReportDataSource reportDataSource4 = new Microsoft.Reporting.WinForms.ReportDataSource();
            Microsoft.Reporting.WinForms.ReportDataSource reportDataSource5 = new Microsoft.Reporting.WinForms.ReportDataSource();
            Microsoft.Reporting.WinForms.ReportDataSource reportDataSource6 = new Microsoft.Reporting.WinForms.ReportDataSource();
            Microsoft.Reporting.WinForms.ReportDataSource reportDataSource7 = new Microsoft.Reporting.WinForms.ReportDataSource();
            Microsoft.Reporting.WinForms.ReportDataSource reportDataSource8 = new Microsoft.Reporting.WinForms.ReportDataSource();
            Microsoft.Reporting.WinForms.ReportDataSource reportDataSource9 = new Microsoft.Reporting.WinForms.ReportDataSource();
            Microsoft.Reporting.WinForms.ReportDataSource reportDataSource10 = new Microsoft.Reporting.WinForms.ReportDataSource();
            Microsoft.Reporting.WinForms.ReportDataSource reportDataSource11 = new Microsoft.Reporting.WinForms.ReportDataSource();
            Microsoft.Reporting.WinForms.ReportDataSource reportDataSource12 = new Microsoft.Reporting.WinForms.ReportDataSource();
            Microsoft.Reporting.WinForms.ReportDataSource reportDataSource13 = new Microsoft.Reporting.WinForms.ReportDataSource();
            Microsoft.Reporting.WinForms.ReportDataSource reportDataSource14 = new Microsoft.Reporting.WinForms.ReportDataSource();
            Microsoft.Reporting.WinForms.ReportDataSource reportDataSource15 = new Microsoft.Reporting.WinForms.ReportDataSource();
            this.dtResultBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.dsResult = new PGeneralViewer.dsResult();
            this.dtHeaderBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.dsHeader = new PGeneralViewer.dsHeader();
            this.dtCoverBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.dsCover = new PGeneralViewer.dsCover();
            this.dtContentsBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.dsContents = new PGeneralViewer.dsContents();
            this.dtParameterBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.dsParameter = new PGeneralViewer.dsParameter();
            this.dtImageABindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.dsImage = new PGeneralViewer.dsImage();
            this.dtImageBBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.dtImageCBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.dtImageDBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.dtImageEBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.dtImageFBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.dtImageGBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.dtImageHBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.dtImageIBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.dtImageJBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.tbReport = new System.Windows.Forms.TabControl();
            this.tbPgReortSetting = new System.Windows.Forms.TabPage();
            this.flpnlReport = new System.Windows.Forms.FlowLayoutPanel();
            this.gbxBasic = new System.Windows.Forms.GroupBox();
            this.tableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
            this.btnChangeLogo = new System.Windows.Forms.Button();
            this.btnClearLogo = new System.Windows.Forms.Button();
            this.tbxLogoName = new PGeneralViewer.XComponents.WatermarkTextBox();
            this.lblLogo = new System.Windows.Forms.Label();
            this.tblPnlBasic = new System.Windows.Forms.TableLayoutPanel();
            this.tbxAuthor = new PGeneralViewer.XComponents.WatermarkTextBox();
            this.tbxDestination = new PGeneralViewer.XComponents.WatermarkTextBox();
            this.tbxSubtitle = new PGeneralViewer.XComponents.WatermarkTextBox();
            this.lblReportTitle = new System.Windows.Forms.Label();
            this.lblDestination = new System.Windows.Forms.Label();
            this.lblReportSubTitle = new System.Windows.Forms.Label();
            this.lblAuthor = new System.Windows.Forms.Label();
            this.tbxTitle = new PGeneralViewer.XComponents.WatermarkTextBox();
            this.gbxImages = new System.Windows.Forms.GroupBox();
            this.tblPnlImages = new System.Windows.Forms.TableLayoutPanel();
            this.lbxSourceImage = new System.Windows.Forms.ListBox();
            this.btnAdd = new System.Windows.Forms.Button();
            this.lbxTargetImage = new System.Windows.Forms.ListBox();
            this.btnRemove = new System.Windows.Forms.Button();
            this.lblSourceImage = new System.Windows.Forms.Label();
            this.lblTargetImage = new System.Windows.Forms.Label();
            this.panel2 = new System.Windows.Forms.Panel();
            this.imvPreview = new ImageViewerEx.ExViewer();
            this.tbPgReportView = new System.Windows.Forms.TabPage();
            this.rvReport = new Microsoft.Reporting.WinForms.ReportViewer();
            this.panel1 = new System.Windows.Forms.Panel();
            this.btnClose = new System.Windows.Forms.Button();
            ((System.ComponentModel.ISupportInitialize)(this.dtResultBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dsResult)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtHeaderBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dsHeader)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtCoverBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dsCover)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtContentsBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dsContents)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtParameterBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dsParameter)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtImageABindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dsImage)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtImageBBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtImageCBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtImageDBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtImageEBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtImageFBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtImageGBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtImageHBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtImageIBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtImageJBindingSource)).BeginInit();
            this.tbReport.SuspendLayout();
            this.tbPgReortSetting.SuspendLayout();
            this.flpnlReport.SuspendLayout();
            this.gbxBasic.SuspendLayout();
            this.tableLayoutPanel1.SuspendLayout();
            this.tblPnlBasic.SuspendLayout();
            this.gbxImages.SuspendLayout();
            this.tblPnlImages.SuspendLayout();
            this.panel2.SuspendLayout();
            this.tbPgReportView.SuspendLayout();
            this.panel1.SuspendLayout();
            this.SuspendLayout();
            // 
            // dtResultBindingSource
            // 
            this.dtResultBindingSource.DataMember = "dtResult";
            this.dtResultBindingSource.DataSource = this.dsResult;
            // 
            // dsResult
            // 
            this.dsResult.DataSetName = "dsResult";
            this.dsResult.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema;
            // 
            // dtHeaderBindingSource
            // 
            this.dtHeaderBindingSource.DataMember = "dtHeader";
            this.dtHeaderBindingSource.DataSource = this.dsHeader;
            // 
            // dsHeader
            // 
            this.dsHeader.DataSetName = "dsHeader";
            this.dsHeader.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema;
            // 
            // dtCoverBindingSource
            // 
            this.dtCoverBindingSource.DataMember = "dtCover";
            this.dtCoverBindingSource.DataSource = this.dsCover;
            // 
            // dsCover
            // 
            this.dsCover.DataSetName = "dsCover";
            this.dsCover.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema;
            // 
            // dtContentsBindingSource
            // 
            this.dtContentsBindingSource.DataMember = "dtContents";
            this.dtContentsBindingSource.DataSource = this.dsContents;
            // 
            // dsContents
            // 
            this.dsContents.DataSetName = "dsContents";
            this.dsContents.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema;
            // 
            // dtParameterBindingSource
            // 
            this.dtParameterBindingSource.DataMember = "dtParameter";
            this.dtParameterBindingSource.DataSource = this.dsParameter;
            // 
            // dsParameter
            // 
            this.dsParameter.DataSetName = "dsParameter";
            this.dsParameter.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema;
            // 
            // dtImageABindingSource
            // 
            this.dtImageABindingSource.DataMember = "dtImageA";
            this.dtImageABindingSource.DataSource = this.dsImage;
            // 
            // dsImage
            // 
            this.dsImage.DataSetName = "dsImage";
            this.dsImage.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema;
            // 
            // dtImageBBindingSource
            // 
            this.dtImageBBindingSource.DataMember = "dtImageB";
            this.dtImageBBindingSource.DataSource = this.dsImage;
            // 
            // dtImageCBindingSource
            // 
            this.dtImageCBindingSource.DataMember = "dtImageC";
            this.dtImageCBindingSource.DataSource = this.dsImage;
            // 
            // dtImageDBindingSource
            // 
            this.dtImageDBindingSource.DataMember = "dtImageD";
            this.dtImageDBindingSource.DataSource = this.dsImage;
            // 
            // dtImageEBindingSource
            // 
            this.dtImageEBindingSource.DataMember = "dtImageE";
            this.dtImageEBindingSource.DataSource = this.dsImage;
            // 
            // dtImageFBindingSource
            // 
            this.dtImageFBindingSource.DataMember = "dtImageF";
            this.dtImageFBindingSource.DataSource = this.dsImage;
            // 
            // dtImageGBindingSource
            // 
            this.dtImageGBindingSource.DataMember = "dtImageG";
            this.dtImageGBindingSource.DataSource = this.dsImage;
            // 
            // dtImageHBindingSource
            // 
            this.dtImageHBindingSource.DataMember = "dtImageH";
            this.dtImageHBindingSource.DataSource = this.dsImage;
            // 
            // dtImageIBindingSource
            // 
            this.dtImageIBindingSource.DataMember = "dtImageI";
            this.dtImageIBindingSource.DataSource = this.dsImage;
            // 
            // dtImageJBindingSource
            // 
            this.dtImageJBindingSource.DataMember = "dtImageJ";
            this.dtImageJBindingSource.DataSource = this.dsImage;
            // 
            // tbReport
            // 
            this.tbReport.Controls.Add(this.tbPgReortSetting);
            this.tbReport.Controls.Add(this.tbPgReportView);
            resources.ApplyResources(this.tbReport, "tbReport");
            this.tbReport.Name = "tbReport";
            this.tbReport.SelectedIndex = 0;
            this.tbReport.SelectedIndexChanged += new System.EventHandler(this.tbReport_SelectedIndexChanged);
            // 
            // tbPgReortSetting
            // 
            resources.ApplyResources(this.tbPgReortSetting, "tbPgReortSetting");
            this.tbPgReortSetting.Controls.Add(this.flpnlReport);
            this.tbPgReortSetting.Name = "tbPgReortSetting";
            this.tbPgReortSetting.UseVisualStyleBackColor = true;
            // 
            // flpnlReport
            // 
            resources.ApplyResources(this.flpnlReport, "flpnlReport");
            this.flpnlReport.Controls.Add(this.gbxBasic);
            this.flpnlReport.Controls.Add(this.gbxImages);
            this.flpnlReport.Name = "flpnlReport";
            // 
            // gbxBasic
            // 
            resources.ApplyResources(this.gbxBasic, "gbxBasic");
            this.gbxBasic.Controls.Add(this.tableLayoutPanel1);
            this.gbxBasic.Controls.Add(this.lblLogo);
            this.gbxBasic.Controls.Add(this.tblPnlBasic);
            this.gbxBasic.Name = "gbxBasic";
            this.gbxBasic.TabStop = false;
            // 
            // tableLayoutPanel1
            // 
            resources.ApplyResources(this.tableLayoutPanel1, "tableLayoutPanel1");
            this.tableLayoutPanel1.Controls.Add(this.btnChangeLogo, 1, 0);
            this.tableLayoutPanel1.Controls.Add(this.btnClearLogo, 2, 0);
            this.tableLayoutPanel1.Controls.Add(this.tbxLogoName, 0, 0);
            this.tableLayoutPanel1.Name = "tableLayoutPanel1";
            // 
            // btnChangeLogo
            // 
            resources.ApplyResources(this.btnChangeLogo, "btnChangeLogo");
            this.btnChangeLogo.Name = "btnChangeLogo";
            this.btnChangeLogo.UseVisualStyleBackColor = true;
            this.btnChangeLogo.Click += new System.EventHandler(this.btnChangeLogo_Click);
            // 
            // btnClearLogo
            // 
            resources.ApplyResources(this.btnClearLogo, "btnClearLogo");
            this.btnClearLogo.Name = "btnClearLogo";
            this.btnClearLogo.UseVisualStyleBackColor = true;
            this.btnClearLogo.Click += new System.EventHandler(this.btnClearLogo_Click);
            // 
            // tbxLogoName
            // 
            resources.ApplyResources(this.tbxLogoName, "tbxLogoName");
            this.tbxLogoName.Name = "tbxLogoName";
            this.tbxLogoName.ReadOnly = true;
            // 
            // lblLogo
            // 
            resources.ApplyResources(this.lblLogo, "lblLogo");
            this.lblLogo.Name = "lblLogo";
            // 
            // tblPnlBasic
            // 
            resources.ApplyResources(this.tblPnlBasic, "tblPnlBasic");
            this.tblPnlBasic.Controls.Add(this.tbxAuthor, 1, 3);
            this.tblPnlBasic.Controls.Add(this.tbxDestination, 1, 2);
            this.tblPnlBasic.Controls.Add(this.tbxSubtitle, 1, 1);
            this.tblPnlBasic.Controls.Add(this.lblReportTitle, 0, 0);
            this.tblPnlBasic.Controls.Add(this.lblDestination, 0, 2);
            this.tblPnlBasic.Controls.Add(this.lblReportSubTitle, 0, 1);
            this.tblPnlBasic.Controls.Add(this.lblAuthor, 0, 3);
            this.tblPnlBasic.Controls.Add(this.tbxTitle, 1, 0);
            this.tblPnlBasic.Name = "tblPnlBasic";
            // 
            // tbxAuthor
            // 
            resources.ApplyResources(this.tbxAuthor, "tbxAuthor");
            this.tbxAuthor.Name = "tbxAuthor";
            // 
            // tbxDestination
            // 
            resources.ApplyResources(this.tbxDestination, "tbxDestination");
            this.tbxDestination.Name = "tbxDestination";
            // 
            // tbxSubtitle
            // 
            resources.ApplyResources(this.tbxSubtitle, "tbxSubtitle");
            this.tbxSubtitle.Name = "tbxSubtitle";
            // 
            // lblReportTitle
            // 
            resources.ApplyResources(this.lblReportTitle, "lblReportTitle");
            this.lblReportTitle.Name = "lblReportTitle";
            // 
            // lblDestination
            // 
            resources.ApplyResources(this.lblDestination, "lblDestination");
            this.lblDestination.Name = "lblDestination";
            // 
            // lblReportSubTitle
            // 
            resources.ApplyResources(this.lblReportSubTitle, "lblReportSubTitle");
            this.lblReportSubTitle.Name = "lblReportSubTitle";
            // 
            // lblAuthor
            // 
            resources.ApplyResources(this.lblAuthor, "lblAuthor");
            this.lblAuthor.Name = "lblAuthor";
            // 
            // tbxTitle
            // 
            resources.ApplyResources(this.tbxTitle, "tbxTitle");
            this.tbxTitle.Name = "tbxTitle";
            // 
            // gbxImages
            // 
            resources.ApplyResources(this.gbxImages, "gbxImages");
            this.gbxImages.Controls.Add(this.tblPnlImages);
            this.gbxImages.Name = "gbxImages";
            this.gbxImages.TabStop = false;
            // 
            // tblPnlImages
            // 
            resources.ApplyResources(this.tblPnlImages, "tblPnlImages");
            this.tblPnlImages.Controls.Add(this.lbxSourceImage, 0, 2);
            this.tblPnlImages.Controls.Add(this.btnAdd, 1, 3);
            this.tblPnlImages.Controls.Add(this.lbxTargetImage, 2, 2);
            this.tblPnlImages.Controls.Add(this.btnRemove, 1, 5);
            this.tblPnlImages.Controls.Add(this.lblSourceImage, 0, 1);
            this.tblPnlImages.Controls.Add(this.lblTargetImage, 2, 1);
            this.tblPnlImages.Controls.Add(this.panel2, 3, 0);
            this.tblPnlImages.Name = "tblPnlImages";
            // 
            // lbxSourceImage
            // 
            resources.ApplyResources(this.lbxSourceImage, "lbxSourceImage");
            this.lbxSourceImage.FormattingEnabled = true;
            this.lbxSourceImage.Name = "lbxSourceImage";
            this.tblPnlImages.SetRowSpan(this.lbxSourceImage, 6);
            this.lbxSourceImage.SelectedIndexChanged += new System.EventHandler(this.lbxSourceImage_SelectedIndexChanged);
            // 
            // btnAdd
            // 
            resources.ApplyResources(this.btnAdd, "btnAdd");
            this.btnAdd.Name = "btnAdd";
            this.btnAdd.UseVisualStyleBackColor = true;
            this.btnAdd.Click += new System.EventHandler(this.btnAdd_Click);
            // 
            // lbxTargetImage
            // 
            resources.ApplyResources(this.lbxTargetImage, "lbxTargetImage");
            this.lbxTargetImage.FormattingEnabled = true;
            this.lbxTargetImage.Name = "lbxTargetImage";
            this.tblPnlImages.SetRowSpan(this.lbxTargetImage, 6);
            this.lbxTargetImage.SelectedIndexChanged += new System.EventHandler(this.lbxTargetImage_SelectedIndexChanged);
            // 
            // btnRemove
            // 
            resources.ApplyResources(this.btnRemove, "btnRemove");
            this.btnRemove.Name = "btnRemove";
            this.btnRemove.UseVisualStyleBackColor = true;
            this.btnRemove.Click += new System.EventHandler(this.btnRemove_Click);
            // 
            // lblSourceImage
            // 
            resources.ApplyResources(this.lblSourceImage, "lblSourceImage");
            this.lblSourceImage.Name = "lblSourceImage";
            // 
            // lblTargetImage
            // 
            resources.ApplyResources(this.lblTargetImage, "lblTargetImage");
            this.lblTargetImage.Name = "lblTargetImage";
            // 
            // panel2
            // 
            this.panel2.Controls.Add(this.imvPreview);
            resources.ApplyResources(this.panel2, "panel2");
            this.panel2.Name = "panel2";
            this.tblPnlImages.SetRowSpan(this.panel2, 8);
            // 
            // imvPreview
            // 
            resources.ApplyResources(this.imvPreview, "imvPreview");
            this.imvPreview.ForeColor = System.Drawing.SystemColors.ControlText;
            this.imvPreview.GifAnimation = false;
            this.imvPreview.GifFPS = 15D;
            this.imvPreview.Image = null;
            this.imvPreview.MenuColor = System.Drawing.Color.LightSteelBlue;
            this.imvPreview.MenuPanelColor = System.Drawing.Color.LightSteelBlue;
            this.imvPreview.Name = "imvPreview";
            this.imvPreview.Rotation = 0;
            this.imvPreview.Scrollbars = false;
            this.imvPreview.Zoom = 100D;
            // 
            // tbPgReportView
            // 
            this.tbPgReportView.Controls.Add(this.rvReport);
            resources.ApplyResources(this.tbPgReportView, "tbPgReportView");
            this.tbPgReportView.Name = "tbPgReportView";
            this.tbPgReportView.UseVisualStyleBackColor = true;
            // 
            // rvReport
            // 
            resources.ApplyResources(this.rvReport, "rvReport");
            reportDataSource1.Name = "dsResult";
            reportDataSource1.Value = this.dtResultBindingSource;
            reportDataSource2.Name = "dsHeader";
            reportDataSource2.Value = this.dtHeaderBindingSource;
            reportDataSource3.Name = "dsCover";
            reportDataSource3.Value = this.dtCoverBindingSource;
            reportDataSource4.Name = "dsContents";
            reportDataSource4.Value = this.dtContentsBindingSource;
            reportDataSource5.Name = "dsParameter";
            reportDataSource5.Value = this.dtParameterBindingSource;
            reportDataSource6.Name = "dsImageA";
            reportDataSource6.Value = this.dtImageABindingSource;
            reportDataSource7.Name = "dsImageB";
            reportDataSource7.Value = this.dtImageBBindingSource;
            reportDataSource8.Name = "dsImageC";
            reportDataSource8.Value = this.dtImageCBindingSource;
            reportDataSource9.Name = "dsImageD";
            reportDataSource9.Value = this.dtImageDBindingSource;
            reportDataSource10.Name = "dsImageE";
            reportDataSource10.Value = this.dtImageEBindingSource;
            reportDataSource11.Name = "dsImageF";
            reportDataSource11.Value = this.dtImageFBindingSource;
            reportDataSource12.Name = "dsImageG";
            reportDataSource12.Value = this.dtImageGBindingSource;
            reportDataSource13.Name = "dsImageH";
            reportDataSource13.Value = this.dtImageHBindingSource;
            reportDataSource14.Name = "dsImageI";
            reportDataSource14.Value = this.dtImageIBindingSource;
            reportDataSource15.Name = "dsImageJ";
            reportDataSource15.Value = this.dtImageJBindingSource;
            this.rvReport.LocalReport.DataSources.Add(reportDataSource1);
            this.rvReport.LocalReport.DataSources.Add(reportDataSource2);
            this.rvReport.LocalReport.DataSources.Add(reportDataSource3);
            this.rvReport.LocalReport.DataSources.Add(reportDataSource4);
            this.rvReport.LocalReport.DataSources.Add(reportDataSource5);
            this.rvReport.LocalReport.DataSources.Add(reportDataSource6);
            this.rvReport.LocalReport.DataSources.Add(reportDataSource7);
            this.rvReport.LocalReport.DataSources.Add(reportDataSource8);
            this.rvReport.LocalReport.DataSources.Add(reportDataSource9);
            this.rvReport.LocalReport.DataSources.Add(reportDataSource10);
            this.rvReport.LocalReport.DataSources.Add(reportDataSource11);
            this.rvReport.LocalReport.DataSources.Add(reportDataSource12);
            this.rvReport.LocalReport.DataSources.Add(reportDataSource13);
            this.rvReport.LocalReport.DataSources.Add(reportDataSource14);
            this.rvReport.LocalReport.DataSources.Add(reportDataSource15);
            this.rvReport.LocalReport.ReportEmbeddedResource = "";
            this.rvReport.Name = "rvReport";
            this.rvReport.ShowPrintButton = false;
            // 
            // panel1
            // 
            this.panel1.Controls.Add(this.btnClose);
            resources.ApplyResources(this.panel1, "panel1");
            this.panel1.Name = "panel1";
            // 
            // btnClose
            // 
            resources.ApplyResources(this.btnClose, "btnClose");
            this.btnClose.DialogResult = System.Windows.Forms.DialogResult.OK;
            this.btnClose.Name = "btnClose";
            this.btnClose.UseVisualStyleBackColor = true;
            // 
            // FrmReport
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.tbReport);
            this.Controls.Add(this.panel1);
            this.Name = "FrmReport";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.FrmReport_FormClosing);
            this.Load += new System.EventHandler(this.FrmReport_Load);
            ((System.ComponentModel.ISupportInitialize)(this.dtResultBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dsResult)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtHeaderBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dsHeader)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtCoverBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dsCover)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtContentsBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dsContents)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtParameterBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dsParameter)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtImageABindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dsImage)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtImageBBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtImageCBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtImageDBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtImageEBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtImageFBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtImageGBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtImageHBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtImageIBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtImageJBindingSource)).EndInit();
            this.tbReport.ResumeLayout(false);
            this.tbPgReortSetting.ResumeLayout(false);
            this.flpnlReport.ResumeLayout(false);
            this.flpnlReport.PerformLayout();
            this.gbxBasic.ResumeLayout(false);
            this.gbxBasic.PerformLayout();
            this.tableLayoutPanel1.ResumeLayout(false);
            this.tableLayoutPanel1.PerformLayout();
            this.tblPnlBasic.ResumeLayout(false);
            this.tblPnlBasic.PerformLayout();
            this.gbxImages.ResumeLayout(false);
            this.gbxImages.PerformLayout();
            this.tblPnlImages.ResumeLayout(false);
            this.tblPnlImages.PerformLayout();
            this.panel2.ResumeLayout(false);
            this.tbPgReportView.ResumeLayout(false);
            this.panel1.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.TabControl tbReport;
        private System.Windows.Forms.TabPage tbPgReortSetting;
        private System.Windows.Forms.GroupBox gbxImages;
        private System.Windows.Forms.TableLayoutPanel tblPnlImages;
        private System.Windows.Forms.ListBox lbxSourceImage;
        private System.Windows.Forms.Button btnAdd;
        private System.Windows.Forms.ListBox lbxTargetImage;
        private System.Windows.Forms.Button btnRemove;
        private System.Windows.Forms.Label lblSourceImage;
        private System.Windows.Forms.Label lblTargetImage;
        private ImageViewerEx.ExViewer imvPreview;
        private System.Windows.Forms.GroupBox gbxBasic;
        private System.Windows.Forms.TableLayoutPanel tblPnlBasic;
        private System.Windows.Forms.Label lblReportTitle;
        private System.Windows.Forms.Label lblDestination;
        private System.Windows.Forms.Label lblReportSubTitle;
        private System.Windows.Forms.Label lblAuthor;
        private System.Windows.Forms.TabPage tbPgReportView;
        private System.Windows.Forms.Panel panel1;
        private System.Windows.Forms.Button btnClose;
        private Microsoft.Reporting.WinForms.ReportViewer rvReport;
        private PGeneralViewer.XComponents.WatermarkTextBox tbxAuthor;
        private PGeneralViewer.XComponents.WatermarkTextBox tbxDestination;
        private PGeneralViewer.XComponents.WatermarkTextBox tbxSubtitle;
        private PGeneralViewer.XComponents.WatermarkTextBox tbxTitle;
        private System.Windows.Forms.BindingSource dtResultBindingSource;
        private dsResult dsResult;
        private System.Windows.Forms.BindingSource dtHeaderBindingSource;
        private dsHeader dsHeader;
        private System.Windows.Forms.BindingSource dtCoverBindingSource;
        private dsCover dsCover;
        private System.Windows.Forms.BindingSource dtContentsBindingSource;
        private dsContents dsContents;
        private System.Windows.Forms.BindingSource dtParameterBindingSource;
        private dsParameter dsParameter;
        private System.Windows.Forms.BindingSource dtImageABindingSource;
        private dsImage dsImage;
        private System.Windows.Forms.BindingSource dtImageBBindingSource;
        private System.Windows.Forms.BindingSource dtImageCBindingSource;
        private System.Windows.Forms.BindingSource dtImageDBindingSource;
        private System.Windows.Forms.BindingSource dtImageEBindingSource;
        private System.Windows.Forms.BindingSource dtImageFBindingSource;
        private System.Windows.Forms.BindingSource dtImageGBindingSource;
        private System.Windows.Forms.BindingSource dtImageHBindingSource;
        private System.Windows.Forms.BindingSource dtImageIBindingSource;
        private System.Windows.Forms.BindingSource dtImageJBindingSource;
        private System.Windows.Forms.TableLayoutPanel tableLayoutPanel1;
        private System.Windows.Forms.Button btnChangeLogo;
        private System.Windows.Forms.Button btnClearLogo;
        private PGeneralViewer.XComponents.WatermarkTextBox tbxLogoName;
        private System.Windows.Forms.Label lblLogo;
        private System.Windows.Forms.FlowLayoutPanel flpnlReport;
        private System.Windows.Forms.Panel panel2;
    }
}
