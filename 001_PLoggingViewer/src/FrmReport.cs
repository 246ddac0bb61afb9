/*
 * Builds a printable logging report. The settings tab collects cover text, a logo, which data
 * sections to show, and an ordered pick of images. Switching to the report tab calls UpdateReport,
 * which rebuilds every typed dataset from the LoggingEx, CommonHeader and picked images given to
 * the constructor, then hands them to the viewer's local report as data sources and parameters.
 * The helper methods do not return their rows; they add them straight into the mDs* fields, so
 * UpdateReport must create fresh datasets before calling them. Load restores the form from
 * application settings, and FormClosing writes them back and releases the viewer.
 */
using ImageViewerEx;
using BRILAVEL.GENNECT.One.Common;
using BRILAVEL.GENNECT.One.Common.Model;
using BRILAVEL.GENNECT.One.Common.Utilities;
using Microsoft.Reporting.WinForms;
using PluginContract.Helper;
using PLogging;
using PLoggingViewer.XComponents;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.IO;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;

namespace PLoggingViewer
{
    public partial class FrmReport : Form
    {
        #region Variable
        /// <summary>
        /// Logo placed in the parameter row of every rebuilt report. LoadLogoImage,
        /// btnChangeLogo_Click and btnClearLogo_Click set it, and each falls back to the built-in
        /// logo resource when a file cannot be used.
        /// </summary>
        private Image mLogo;
        /// <summary>
        /// Built-in logo, set in Load. Its bytes fill every image slot (A to J) that has no picked
        /// image, so Load must run before the first UpdateReport.
        /// </summary>
        private Image mLogoDefault;

        /// <summary>
        /// Source of the single dtHeader row (date, time, title) written by UpdateReport.
        /// </summary>
        private CommonHeader mCommonHeader;
        /// <summary>
        /// Logging data read by UpdateReport and its helpers: the interval, the start and stop
        /// stamps, and the channels with their statistics and measurements. FormClosing sets it to
        /// null.
        /// </summary>
        private LoggingEx mLoggingEx;
        /// <summary>
        /// Initial contents of the source image list box. Load adds the entries as they are, and
        /// the add and remove buttons then move them between the two list boxes.
        /// </summary>
        private List<ImageEntry> mImageEntries;

        /// <summary>
        /// UpdateReport replaces these ten datasets on every call, so rows never pile up across
        /// repeated visits to the report tab. The GetStatistic_CHn, SetImage2Ds_X and
        /// GetResultGraph helpers fill them in place, and FormClosing sets them to null.
        /// </summary>
        private dsCover mDsCover;
        private dsParameter mDsParameter;
        private dsHeader mDsHeader;
        private dsContents mDsContents;
        private dsInstrument mDsInstrument;
        private dsInformation mDsInformation;
        /// <summary>
        /// Holds eight separate tables, dtStatistics_CH1 to CH8, one for each channel slot. Each
        /// table gets at most one row per build, unless two channels share an Index.
        /// </summary>
        private dsStatistic mDsStatistic;
        private dsResult mDsResult;
        private dsGraph mDsGraph;
        /// <summary>
        /// Holds ten image tables, dtImageA to dtImageJ. GetImages gives each table exactly one row
        /// when the image list is not null.
        /// </summary>
        private dsImage mDsImage;
        #endregion

        #region Constructor
        /// <summary>
        /// Keeps the given objects in fields before the designer code runs. None of them is checked
        /// for null here; a null value only shows up later, when Load or UpdateReport uses it.
        /// </summary>
        public FrmReport(LoggingEx logging_ex, CommonHeader common_header, List<ImageEntry> list_image_entry)
        {
            this.mLoggingEx = logging_ex;
            this.mCommonHeader = common_header;
            this.mImageEntries = list_image_entry;
            InitializeComponent();
            // The viewer exists only after InitializeComponent has run. Attaching the error
            // handler any earlier would dereference a null field.
            this.rvReport.ReportError += new ReportErrorEventHandler(RvReport_ReportError);
        }
        #endregion

        #region Event
        /// <summary>
        /// Restores the last used texts, section checkboxes and logo, then fills the source image
        /// list. All of this shares one try block, so an exception (for example a null image list)
        /// skips every step after it and only shows a message.
        /// </summary>
        private void FrmReport_Load(object sender, EventArgs e)
        {
            try
            {
                tbxTitle.Text = Properties.Settings.Default.Report_Title;
                tbxSubtitle.Text = Properties.Settings.Default.Report_Subtitle;
                tbxAuthor.Text = Properties.Settings.Default.Report_Creator;
                tbxDestination.Text = Properties.Settings.Default.Report_Destination;

                cbxList.Checked = Properties.Settings.Default.Is_List;
                cbxGraph.Checked = Properties.Settings.Default.Is_Graph;
                cbxStatistics.Checked = Properties.Settings.Default.Is_Stats;

                // Must be set here because the image slot rows built in UpdateReport use it as
                // their placeholder picture.
                mLogoDefault = Properties.Resources.logo_640_120;
                string str_logo_path = Properties.Settings.Default.logo_path;
                // A missing, empty or unreadable stored path is not an error. LoadLogoImage falls
                // back to the built-in logo and clears the name box.
                LoadLogoImage(str_logo_path);

                // Entries are added in list order. The ListBox displays each one with the entry's
                // own ToString.
                lbxSourceImage.Items.AddRange(mImageEntries.ToArray());
            }
            catch (Exception ex)
            {
                MessageHelper.ShowMsgErrorEx(ex.Message, this);
            }
        }

        /// <summary>
        /// Copies the current form values into Properties.Settings.Default and then tears down the
        /// viewer and the data references. This method only assigns the settings in memory and
        /// makes no Save call itself.
        /// </summary>
        private void FrmReport_FormClosing(object sender, FormClosingEventArgs e)
        {
            try
            {
                // Null text is stored as an empty string, so the setting never holds null.
                Properties.Settings.Default.Report_Title = string.IsNullOrEmpty(tbxTitle.Text) ? "" : tbxTitle.Text;
                Properties.Settings.Default.Report_Subtitle = string.IsNullOrEmpty(tbxSubtitle.Text) ? "" : tbxSubtitle.Text;
                Properties.Settings.Default.Report_Creator = string.IsNullOrEmpty(tbxAuthor.Text) ? "" : tbxAuthor.Text;
                Properties.Settings.Default.Report_Destination = string.IsNullOrEmpty(tbxDestination.Text) ? "" : tbxDestination.Text;
                Properties.Settings.Default.Is_Graph = cbxGraph.Checked;
                Properties.Settings.Default.Is_List = cbxList.Checked;
                Properties.Settings.Default.Is_Stats = cbxStatistics.Checked;

                // Runs only while the viewer field and its local report are still present. The
                // field is then set to null, so a second pass through this handler skips the
                // teardown.
                if(rvReport != null && rvReport.LocalReport != null && rvReport.LocalReport.DataSources != null)
                {
                    // Asks any rendering in progress to stop and waits up to 500 milliseconds. The
                    // data sources are cleared and the control is disposed only after that.
                    rvReport.CancelRendering(500);
                    rvReport.LocalReport.DataSources.Clear();
                    rvReport.Dispose();
                    rvReport = null;
                }

                // Drops the references to the logging data and every dataset built by the last
                // UpdateReport.
                mLoggingEx = null;

                mDsContents = null;
                mDsCover = null;
                mDsGraph = null;
                mDsHeader = null;
                mDsImage = null;
                mDsInformation = null;
                mDsInstrument = null;
                mDsParameter = null;
                mDsResult = null;
                mDsStatistic = null;
            }
            catch (Exception ex)
            {
                MessageHelper.ShowMsgErrorEx(ex.Message, this);
            }
        }

        /// <summary>
        /// Marking the error as handled stops the viewer from showing its own error display. The
        /// exception message is shown in the application's error dialog instead, and nothing is
        /// shown when the event carries no exception.
        /// </summary>
        private void RvReport_ReportError(object sender, ReportErrorEventArgs e)
        {
            e.Handled = true;
            var ex = e.Exception;
            if (ex != null)
            {
                MessageHelper.ShowMsgErrorEx(ex.Message,this);
            }
        }

        /// <summary>
        /// Rebuilds the whole report each time the report tab is entered, so any edit made on the
        /// settings tab shows up on the next visit. The page is found by comparing its Name string,
        /// so renaming that tab page in the designer would silently stop all report updates.
        /// </summary>
        private void tbReport_SelectedIndexChanged(object sender, EventArgs e)
        {
            int selected_index = tbReport.SelectedIndex;

            if (tbReport.TabPages[selected_index].Name == "tbPgReportView")
            {
                UpdateReport();
            }
        }

        /// <summary>
        /// Moves the selected entry from the source list to the end of the target list. The target
        /// list's order decides which image goes into slot A, B, C and so on. Nothing happens when
        /// no item is selected.
        /// </summary>
        private void btnAdd_Click(object sender, EventArgs e)
        {
            ImageEntry entry = lbxSourceImage.SelectedItem as ImageEntry;
            if (entry == null)
                return;

            // The entry is added to the target before it is removed from the source, while the
            // reference from SelectedItem is still in hand.
            lbxTargetImage.Items.Add(entry);
            lbxSourceImage.Items.Remove(entry);
        }

        /// <summary>
        /// The reverse of btnAdd_Click. A returned entry goes to the end of the source list, not
        /// back to its former position.
        /// </summary>
        private void btnRemove_Click(object sender, EventArgs e)
        {
            ImageEntry entry = lbxTargetImage.SelectedItem as ImageEntry;
            if (entry == null)
                return;

            lbxSourceImage.Items.Add(entry);
            lbxTargetImage.Items.Remove(entry);
        }

        /// <summary>
        /// Shows a preview of the selected source image. The index is checked against the item
        /// count because SelectedIndex is -1 when nothing is selected.
        /// </summary>
        private void lbxSourceImage_SelectedIndexChanged(object sender, EventArgs e)
        {
            int selected_index = this.lbxSourceImage.SelectedIndex;
            int list_count = lbxSourceImage.Items.Count;
            if (selected_index < 0 || selected_index >= list_count)
                return;

            ImageEntry image_entry = lbxSourceImage.Items[selected_index] as ImageEntry;
            if (image_entry == null)
                return;

            try
            {
                // The preview receives a new Bitmap built from the entry's image, not the entry's
                // image object itself. Any failure is swallowed, and the preview keeps whatever it
                // showed before.
                Bitmap bmp = new Bitmap(image_entry.ImageObject);
                this.imvPreview.Image = bmp;
            }
            catch { }
        }

        /// <summary>
        /// Same preview logic as the source list, applied to the picked images.
        /// </summary>
        private void lbxTargetImage_SelectedIndexChanged(object sender, EventArgs e)
        {
            int selected_index = this.lbxTargetImage.SelectedIndex;
            int list_count = lbxTargetImage.Items.Count;
            if (selected_index < 0 || selected_index >= list_count)
                return;

            ImageEntry image_entry = lbxTargetImage.Items[selected_index] as ImageEntry;
            if (image_entry == null)
                return;

            try
            {
                Bitmap bmp = new Bitmap(image_entry.ImageObject);
                this.imvPreview.Image = bmp;
            }
            catch { }
        }

        /// <summary>
        /// Lets the user pick a logo file. On success the file name is shown and the full path is
        /// saved to settings. If the image helper returns null, the built-in logo is used but the
        /// file name and path are still kept. If loading throws, the built-in logo is used, the
        /// name box is cleared, a warning is shown, and the stored logo_path keeps its previous
        /// value.
        /// </summary>
        private void btnChangeLogo_Click(object sender, EventArgs e)
        {
            using (OpenFileDialog ofd =  FileDialogHelper.GetOpenFileDialogSingle(
                Properties.Settings.Default.init_logo_dir,
                Properties.Resources.Msg_Title_LogoSelect,
                FileDialogHelper.GetFilterTextList(EFileDlgFilter.PictureFiles),
                FileDialogHelper.GetFilterExtentionList(EFileDlgFilter.PictureFiles),
                0))
            {
                if (DialogResult.OK != ofd.ShowDialog())
                    return;

                // The folder is remembered before loading is tried, so the next dialog opens in
                // that folder even when this file fails to load.
                Properties.Settings.Default.init_logo_dir = Path.GetDirectoryName(ofd.FileName);

                string logo_path = ofd.FileName;
                try
                {
                    mLogo = GennectOneUtility.CreateImage(logo_path) ;
                    if (mLogo == null)
                        mLogo = Properties.Resources.logo_640_120;

                    tbxLogoName.Text = Path.GetFileName(logo_path);
                    Properties.Settings.Default.logo_path = logo_path;
                }
                catch (Exception ex)
                {
                    mLogo = Properties.Resources.logo_640_120;
                    tbxLogoName.Text = "";

                    MessageHelper.ShowMsgWarningEx_Ok(ex.Message, this);
                }
            }
        }

        /// <summary>
        /// Goes back to the built-in logo for reports built from now on. The stored logo_path
        /// setting is left unchanged, so the next Load finds that path again and reloads the file
        /// if it still exists.
        /// </summary>
        private void btnClearLogo_Click(object sender, EventArgs e)
        {
            mLogo = Properties.Resources.logo_640_120;
            tbxLogoName.Text = "";
        }
        #endregion

        #region UpdateReport
        /// <summary>
        /// Builds all datasets and parameters, then binds them to the viewer. The order is: load
        /// the report definition, add the cover, parameter and header rows, then the contents and
        /// information rows and the image slots, then per-channel statistics and instruments, then
        /// the measurement rows, and finally the data sources and parameters. An exception at any
        /// step shows a message and skips the later steps, including the Clear of the old data
        /// sources.
        /// </summary>
        private void UpdateReport()
        {

            this.mDsCover = new dsCover();
            this.mDsParameter = new dsParameter();
            this.mDsHeader = new dsHeader();
            this.mDsContents = new dsContents();
            this.mDsInstrument = new dsInstrument();
            this.mDsInformation = new dsInformation();
            this.mDsStatistic = new dsStatistic();
            this.mDsResult = new dsResult();
            this.mDsGraph = new dsGraph();
            this.mDsImage = new dsImage();

            try
            {
                #region Get Report Source
                // The report layout comes from a resource embedded in this assembly.
                // GetManifestResourceStream returns null when no resource has that name. The
                // stream is passed through RdlcReportHelper.TranslateReport, and the stream it
                // returns is the one loaded into the viewer.
                var thisExe = System.Reflection.Assembly.GetExecutingAssembly();
                Stream report = thisExe.GetManifestResourceStream("PLoggingViewer.XReportSource.Logging.rdlc");

                report = RdlcReportHelper.TranslateReport(report);
                this.rvReport.LocalReport.LoadReportDefinition(report);
                #endregion

                // Exactly one cover row. An empty title becomes "Report"; the other empty fields
                // become empty strings.
                dsCover.dtCoverRow dt_cover = mDsCover.dtCover.NewdtCoverRow();
                dt_cover.Title = string.IsNullOrEmpty(tbxTitle.Text) ? "Report" : tbxTitle.Text;
                dt_cover.Subtitle = string.IsNullOrEmpty(tbxSubtitle.Text) ? "" : tbxSubtitle.Text;
                dt_cover.Destination = string.IsNullOrEmpty(tbxDestination.Text) ? "" : tbxDestination.Text;
                dt_cover.Author = string.IsNullOrEmpty(tbxAuthor.Text) ? "" : tbxAuthor.Text;
                mDsCover.dtCover.AdddtCoverRow(dt_cover);

                // CreationDate is the local time of this build, e.g. "2024-03-05 14:07:09". The
                // logo goes in as bytes produced by ImageConverter.
                dsParameter.dtParameterRow dt_parameter = mDsParameter.dtParameter.NewdtParameterRow();
                dt_parameter.CreationDate = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss");
                dt_parameter.Logo = ImageToByteArray(mLogo);
                mDsParameter.dtParameter.AdddtParameterRow(dt_parameter);

                dsHeader.dtHeaderRow dt_header = mDsHeader.dtHeader.NewdtHeaderRow();
                dt_header.Date = mCommonHeader.Date;
                dt_header.Time = mCommonHeader.Time;
                dt_header.Title = ((CommonHeaderBase)mCommonHeader).Title;
                mDsHeader.dtHeader.AdddtHeaderRow(dt_header);

                // The contents row always reports a total of 5 pages. page_index is
                // post-incremented, so the row gets index "0" and the variable becomes 1, which
                // nothing reads afterwards.
                int page_total_num = 5;
                int page_index = 0;

                #region Image Part
                List<ImageEntry> list_image_entry = new List<ImageEntry>();

                dsContents.dtContentsRow dt_contents = mDsContents.dtContents.NewdtContentsRow();
                dt_contents.Name = "Logging";
                dt_contents.Page = "0";
                dt_contents.TotalPage = page_total_num.ToString();
                dt_contents.index = (page_index++).ToString();
                mDsContents.dtContents.AdddtContentsRow(dt_contents);

                // One information row: the interval as "hh:mm:ss" from GetIntervalStr, plus the
                // log's start and stop date and time strings as given. The table name
                // dtInfromation is the name used by the dataset schema.
                dsInformation.dtInfromationRow dt_information = mDsInformation.dtInfromation.NewdtInfromationRow();
                dt_information.Interval = GetIntervalStr(mLoggingEx);
                dt_information.StartDate = mLoggingEx.Start.Date;
                dt_information.StartTime = mLoggingEx.Start.Time;
                dt_information.StopDate = mLoggingEx.Stop.Date;
                dt_information.StopTime = mLoggingEx.Stop.Time;
                mDsInformation.dtInfromation.AdddtInfromationRow(dt_information);

                // Collects the picked images in their display order, skipping any item that is not
                // an ImageEntry.
                foreach (var item in lbxTargetImage.Items)
                {
                    ImageEntry image_entry = item as ImageEntry;
                    if (image_entry != null)
                        list_image_entry.Add(image_entry);
                }

                // image_count returns the full number picked, even above ten. Only the first ten
                // fill slots A to J, but the pImageCount parameter receives the whole count.
                int image_count = 0;
                GetImages(list_image_entry, out image_count);
                #endregion

                #region Graph Part

                // Maps a channel Index (0 to 7 only) to whether that channel has any measurements.
                // meas_count_max starts at Int32.MinValue. If no channel has an index from 0 to 7
                // it stays there, and GetResultGraph then adds no rows.
                Dictionary<int, bool> dic_meas_channel_count = new Dictionary<int, bool>();
                int meas_count_max = Int32.MinValue;
                bool b_single_date = false;

                // A channel slot with no matching channel keeps "FFFFFF". A present channel gets
                // "#" followed by its Color string, so a Color of "FF0000" becomes "#FF0000".
                string l_color_ch1 = "FFFFFF";
                string l_color_ch2 = "FFFFFF";
                string l_color_ch3 = "FFFFFF";
                string l_color_ch4 = "FFFFFF";
                string l_color_ch5 = "FFFFFF";
                string l_color_ch6 = "FFFFFF";
                string l_color_ch7 = "FFFFFF";
                string l_color_ch8 = "FFFFFF";
                // Each channel is handled according to its Index, not its position in the list.
                // Index 0 feeds the CH1 tables and parameters, and so on up to 7 for CH8. Channels
                // with any other index get no statistics, no instrument row and no graph data, but
                // they still count toward pChCount. Two channels with the same index make
                // UpdateMeasCount throw, which aborts the build.
                foreach (var channel in mLoggingEx.Channels)
                {
                    switch (channel.Index)
                    {
                        case 0:
                            // The helper adds its row to the mDsStatistic field. The ref argument
                            // is that same field, so both names refer to one dataset.
                            GetStatistic_CH1(channel, ref mDsStatistic);
                            UpdateMeasCount(channel, ref dic_meas_channel_count, ref meas_count_max);
                            l_color_ch1 = string.Format("#{0}", channel.Color);
                            // One instrument row per handled channel, added in the order the
                            // channels are listed, not sorted by index.
                            dsInstrument.dtInstrumentRow dtCH1 = mDsInstrument.dtInstrument.NewdtInstrumentRow();
                            dtCH1.CH = "CH1";
                            dtCH1.Comment = channel.Comment;
                            dtCH1.Name = channel.Instrument;
                            mDsInstrument.dtInstrument.AdddtInstrumentRow(dtCH1);
                            break;
                        case 1:
                            GetStatistic_CH2(channel, ref mDsStatistic);
                            UpdateMeasCount(channel, ref dic_meas_channel_count, ref meas_count_max);
                            l_color_ch2 = string.Format("#{0}", channel.Color);
                            dsInstrument.dtInstrumentRow dtCH2 = mDsInstrument.dtInstrument.NewdtInstrumentRow();
                            dtCH2.CH = "CH2";
                            dtCH2.Comment = channel.Comment;
                            dtCH2.Name = channel.Instrument;
                            mDsInstrument.dtInstrument.AdddtInstrumentRow(dtCH2);
                            break;
                        case 2:
                            GetStatistic_CH3(channel, ref mDsStatistic);
                            UpdateMeasCount(channel, ref dic_meas_channel_count, ref meas_count_max);
                            l_color_ch3 = string.Format("#{0}", channel.Color);
                            dsInstrument.dtInstrumentRow dtCH3 = mDsInstrument.dtInstrument.NewdtInstrumentRow();
                            dtCH3.CH = "CH3";
                            dtCH3.Comment = channel.Comment;
                            dtCH3.Name = channel.Instrument;
                            mDsInstrument.dtInstrument.AdddtInstrumentRow(dtCH3);
                            break;
                        case 3:
                            GetStatistic_CH4(channel, ref mDsStatistic);
                            UpdateMeasCount(channel, ref dic_meas_channel_count, ref meas_count_max);
                            l_color_ch4 = string.Format("#{0}", channel.Color);
                            dsInstrument.dtInstrumentRow dtCH4 = mDsInstrument.dtInstrument.NewdtInstrumentRow();
                            dtCH4.CH = "CH4";
                            dtCH4.Comment = channel.Comment;
                            dtCH4.Name = channel.Instrument;
                            mDsInstrument.dtInstrument.AdddtInstrumentRow(dtCH4);
                            break;
                        case 4:
                            GetStatistic_CH5(channel, ref mDsStatistic);
                            UpdateMeasCount(channel, ref dic_meas_channel_count, ref meas_count_max);
                            l_color_ch5 = string.Format("#{0}", channel.Color);
                            dsInstrument.dtInstrumentRow dtCH5 = mDsInstrument.dtInstrument.NewdtInstrumentRow();
                            dtCH5.CH = "CH5";
                            dtCH5.Comment = channel.Comment;
                            dtCH5.Name = channel.Instrument;
                            mDsInstrument.dtInstrument.AdddtInstrumentRow(dtCH5);
                            break;
                        case 5:
                            GetStatistic_CH6(channel, ref mDsStatistic);
                            UpdateMeasCount(channel, ref dic_meas_channel_count, ref meas_count_max);
                            l_color_ch6 = string.Format("#{0}", channel.Color);
                            dsInstrument.dtInstrumentRow dtCH6 = mDsInstrument.dtInstrument.NewdtInstrumentRow();
                            dtCH6.CH = "CH6";
                            dtCH6.Comment = channel.Comment;
                            dtCH6.Name = channel.Instrument;
                            mDsInstrument.dtInstrument.AdddtInstrumentRow(dtCH6);
                            break;
                        case 6:
                            GetStatistic_CH7(channel, ref mDsStatistic);
                            UpdateMeasCount(channel, ref dic_meas_channel_count, ref meas_count_max);
                            l_color_ch7 = string.Format("#{0}", channel.Color);
                            dsInstrument.dtInstrumentRow dtCH7 = mDsInstrument.dtInstrument.NewdtInstrumentRow();
                            dtCH7.CH = "CH7";
                            dtCH7.Comment = channel.Comment;
                            dtCH7.Name = channel.Instrument;
                            mDsInstrument.dtInstrument.AdddtInstrumentRow(dtCH7);
                            break;
                        case 7:
                            GetStatistic_CH8(channel, ref mDsStatistic);
                            UpdateMeasCount(channel, ref dic_meas_channel_count, ref meas_count_max);
                            l_color_ch8 = string.Format("#{0}", channel.Color);
                            dsInstrument.dtInstrumentRow dtCH8 = mDsInstrument.dtInstrument.NewdtInstrumentRow();
                            dtCH8.CH = "CH8";
                            dtCH8.Comment = channel.Comment;
                            dtCH8.Name = channel.Instrument;
                            mDsInstrument.dtInstrument.AdddtInstrumentRow(dtCH8);
                            break;
                        default:
                            break;
                    }

                }

                // Adds one result row and one graph row for each measurement position, up to the
                // longest channel's count. It also reports whether every row has the same
                // timestamp.
                GetResultGraph(mLoggingEx, meas_count_max, dic_meas_channel_count, out b_single_date);
                #endregion
                #region DataSource

                // Each name must match a dataset name declared in the report definition, or
                // rendering fails for that dataset. There are 26 in all: six single tables, eight
                // statistic tables, the result and graph tables, and ten image slots.
                ReportDataSource rds1= new ReportDataSource("dsCover", mDsCover.dtCover);
                ReportDataSource rds2 = new ReportDataSource("dsParameter", mDsParameter.dtParameter);
                ReportDataSource rds3 = new ReportDataSource("dsContents", mDsContents.dtContents);
                ReportDataSource rds4 = new ReportDataSource("dsHeader", mDsHeader.dtHeader);
                ReportDataSource rds5 = new ReportDataSource("dsInstrument", mDsInstrument.dtInstrument);
                ReportDataSource rds6 = new ReportDataSource("dsInformation", mDsInformation.dtInfromation);
                ReportDataSource rds7 = new ReportDataSource("dsStatistic_CH1", mDsStatistic.dtStatistics_CH1);
                ReportDataSource rds8 = new ReportDataSource("dsStatistic_CH2", mDsStatistic.dtStatistics_CH2);
                ReportDataSource rds9 = new ReportDataSource("dsStatistic_CH3", mDsStatistic.dtStatistics_CH3);
                ReportDataSource rds10 = new ReportDataSource("dsStatistic_CH4", mDsStatistic.dtStatistics_CH4);
                ReportDataSource rds11 = new ReportDataSource("dsStatistic_CH5", mDsStatistic.dtStatistics_CH5);
                ReportDataSource rds12 = new ReportDataSource("dsStatistic_CH6", mDsStatistic.dtStatistics_CH6);
                ReportDataSource rds13 = new ReportDataSource("dsStatistic_CH7", mDsStatistic.dtStatistics_CH7);
                ReportDataSource rds14 = new ReportDataSource("dsStatistic_CH8", mDsStatistic.dtStatistics_CH8);
                ReportDataSource rds15 = new ReportDataSource("dsResult", mDsResult.dtResult);
                ReportDataSource rds16 = new ReportDataSource("dsGraph", mDsGraph.dtGraph);
                ReportDataSource rds17 = new ReportDataSource("dsImageA", mDsImage.dtImageA);
                ReportDataSource rds18 = new ReportDataSource("dsImageB", mDsImage.dtImageB);
                ReportDataSource rds19 = new ReportDataSource("dsImageC", mDsImage.dtImageC);
                ReportDataSource rds20 = new ReportDataSource("dsImageD", mDsImage.dtImageD);
                ReportDataSource rds21 = new ReportDataSource("dsImageE", mDsImage.dtImageE);
                ReportDataSource rds22 = new ReportDataSource("dsImageF", mDsImage.dtImageF);
                ReportDataSource rds23 = new ReportDataSource("dsImageG", mDsImage.dtImageG);
                ReportDataSource rds24 = new ReportDataSource("dsImageH", mDsImage.dtImageH);
                ReportDataSource rds25 = new ReportDataSource("dsImageI", mDsImage.dtImageI);
                ReportDataSource rds26 = new ReportDataSource("dsImageJ", mDsImage.dtImageJ);
                #endregion

                #region Result Content Number

                // The three section checkboxes control both the visibility parameters and the
                // section numbering computed by GetNum.
                bool bControl_Statistics = false;
                bControl_Statistics = cbxStatistics.Checked;
                bool bControl_List = false;
                bControl_List = cbxList.Checked;
                bool bControl_Graph = false;
                bControl_Graph = cbxGraph.Checked;

                // Enabled sections are numbered in order from 3, and disabled ones get 0. For
                // example, statistics off with list and graph on gives 0, 3, 4.
                int n_statistics = 0, n_result = 0, n_graph = 0;
                GetNum(bControl_Statistics, bControl_List, bControl_Graph, out n_statistics, 
                    out n_result, out n_graph);
                #endregion

                #region Parameter
                // Every value is passed as a string. Booleans use Boolean.TrueString and
                // FalseString ("True" and "False"), and numbers use their default ToString.
                ReportParameter reportP1 = new ReportParameter("pImageCount", image_count.ToString(), false);
                ReportParameter reportP2 = new ReportParameter("pLColorCH1", l_color_ch1, false);
                ReportParameter reportP3 = new ReportParameter("pLColorCH2", l_color_ch2, false);
                ReportParameter reportP4 = new ReportParameter("pLColorCH3", l_color_ch3, false);
                ReportParameter reportP5 = new ReportParameter("pLColorCH4", l_color_ch4, false);
                ReportParameter reportP6 = new ReportParameter("pLColorCH5", l_color_ch5, false);
                ReportParameter reportP7 = new ReportParameter("pLColorCH6", l_color_ch6, false);
                ReportParameter reportP8 = new ReportParameter("pLColorCH7", l_color_ch7, false);
                ReportParameter reportP9 = new ReportParameter("pLColorCH8", l_color_ch8, false);
                // Shows a channel's line whenever its index was seen at all. This tests
                // ContainsKey, not the stored flag, so a channel with zero measurements still
                // counts as shown.
                ReportParameter reportP10 = new ReportParameter("pLShowCH1", dic_meas_channel_count.ContainsKey(0) ? Boolean.TrueString : Boolean.FalseString, false);
                ReportParameter reportP11 = new ReportParameter("pLShowCH2", dic_meas_channel_count.ContainsKey(1) ? Boolean.TrueString : Boolean.FalseString, false);
                ReportParameter reportP12 = new ReportParameter("pLShowCH3", dic_meas_channel_count.ContainsKey(2) ? Boolean.TrueString : Boolean.FalseString, false);
                ReportParameter reportP13 = new ReportParameter("pLShowCH4", dic_meas_channel_count.ContainsKey(3) ? Boolean.TrueString : Boolean.FalseString, false);
                ReportParameter reportP14 = new ReportParameter("pLShowCH5", dic_meas_channel_count.ContainsKey(4) ? Boolean.TrueString : Boolean.FalseString, false);
                ReportParameter reportP15 = new ReportParameter("pLShowCH6", dic_meas_channel_count.ContainsKey(5) ? Boolean.TrueString : Boolean.FalseString, false);
                ReportParameter reportP16 = new ReportParameter("pLShowCH7", dic_meas_channel_count.ContainsKey(6) ? Boolean.TrueString : Boolean.FalseString, false);
                ReportParameter reportP17 = new ReportParameter("pLShowCH8", dic_meas_channel_count.ContainsKey(7) ? Boolean.TrueString : Boolean.FalseString, false);
                // Counts every channel in the log, including any whose index falls outside 0 to 7.
                ReportParameter reportP18 = new ReportParameter("pChCount", mLoggingEx.Channels.Count.ToString(), false);
                ReportParameter reportP19 = new ReportParameter("pStatisticVisible", bControl_Statistics ? Boolean.TrueString : Boolean.FalseString, false);
                ReportParameter reportP20 = new ReportParameter("pLResultVisible", bControl_List ? Boolean.TrueString : Boolean.FalseString, false);
                ReportParameter reportP21 = new ReportParameter("pLGraphVisible", bControl_Graph ? Boolean.TrueString : Boolean.FalseString, false);
                ReportParameter reportP22 = new ReportParameter("pLStatisticNum", n_statistics.ToString(), false);
                ReportParameter reportP23 = new ReportParameter("pLResultNum", n_result.ToString(), false);
                ReportParameter reportP24 = new ReportParameter("pLGraphNum", n_graph.ToString(), false);
                ReportParameter reportP25 = new ReportParameter("pLSingleDate", b_single_date ? Boolean.TrueString : Boolean.FalseString);
                // The report font follows the current thread's UI culture, as chosen by
                // CommonUtility.
                ReportParameter reportP26 = new ReportParameter("pFontFamily", CommonUtility.GetDefaultFontFamily(Thread.CurrentThread.CurrentUICulture), false);
                // The list order does not follow the parameter numbering. The parameters are
                // identified by their names.
                List<ReportParameter> reportParameters = new List<ReportParameter>();
                reportParameters.Add(reportP1);
                reportParameters.Add(reportP2);
                reportParameters.Add(reportP3);
                reportParameters.Add(reportP4);
                reportParameters.Add(reportP5);
                reportParameters.Add(reportP6);
                reportParameters.Add(reportP7);
                reportParameters.Add(reportP8);
                reportParameters.Add(reportP9);
                reportParameters.Add(reportP18);
                reportParameters.Add(reportP19);
                reportParameters.Add(reportP20);
                reportParameters.Add(reportP21);
                reportParameters.Add(reportP22);
                reportParameters.Add(reportP23);
                reportParameters.Add(reportP24);
                reportParameters.Add(reportP10);
                reportParameters.Add(reportP11);
                reportParameters.Add(reportP12);
                reportParameters.Add(reportP13);
                reportParameters.Add(reportP14);
                reportParameters.Add(reportP15);
                reportParameters.Add(reportP16);
                reportParameters.Add(reportP17);
                reportParameters.Add(reportP25);
                reportParameters.Add(reportP26);
                #endregion

                // Existing data sources are cleared first, so repeated builds do not add a second
                // source under the same name. The parameters are set after the new definition has
                // been loaded, because the definition declares them, and RefreshReport then
                // renders the result.
                rvReport.LocalReport.DataSources.Clear();
                rvReport.LocalReport.DataSources.Add(rds1);
                rvReport.LocalReport.DataSources.Add(rds2);
                rvReport.LocalReport.DataSources.Add(rds3);
                rvReport.LocalReport.DataSources.Add(rds4);
                rvReport.LocalReport.DataSources.Add(rds5);
                rvReport.LocalReport.DataSources.Add(rds6);
                rvReport.LocalReport.DataSources.Add(rds7);
                rvReport.LocalReport.DataSources.Add(rds8);
                rvReport.LocalReport.DataSources.Add(rds9);
                rvReport.LocalReport.DataSources.Add(rds10);
                rvReport.LocalReport.DataSources.Add(rds11);
                rvReport.LocalReport.DataSources.Add(rds12);
                rvReport.LocalReport.DataSources.Add(rds13);
                rvReport.LocalReport.DataSources.Add(rds14);
                rvReport.LocalReport.DataSources.Add(rds15);
                rvReport.LocalReport.DataSources.Add(rds16);
                rvReport.LocalReport.DataSources.Add(rds17);
                rvReport.LocalReport.DataSources.Add(rds18);
                rvReport.LocalReport.DataSources.Add(rds19);
                rvReport.LocalReport.DataSources.Add(rds20);
                rvReport.LocalReport.DataSources.Add(rds21);
                rvReport.LocalReport.DataSources.Add(rds22);
                rvReport.LocalReport.DataSources.Add(rds23);
                rvReport.LocalReport.DataSources.Add(rds24);
                rvReport.LocalReport.DataSources.Add(rds25);
                rvReport.LocalReport.DataSources.Add(rds26);
                rvReport.LocalReport.SetParameters(reportParameters);
                rvReport.RefreshReport();
            }
            catch (Exception ex)
            {
                // Any failure in the build ends here. The viewer keeps the data sources from the
                // previous successful build.
                MessageHelper.ShowMsgErrorEx(ex.Message, this);
            }
        }
        #endregion

        #region Private Method
        /// <summary>
        /// Formats the log interval as two-digit hours, minutes and seconds. A null log or interval
        /// gives "". A missing or non-numeric part becomes 0, so Hh "1", Mm "5" and Ss "" give
        /// "01:05:00". The "00" format pads but does not truncate, so an hour value of 125 comes
        /// out as "125".
        /// </summary>
        private string GetIntervalStr(LoggingEx logging_ex)
        {
            string ret = "";
            int hh = 0, mm = 0, ss = 0;
            string str_hh = "", str_mm = "", str_ss = "";

            if (logging_ex == null)
                return ret;
            if (logging_ex.Interval == null)
                return ret;

            str_hh = string.IsNullOrEmpty(logging_ex.Interval.Hh) ? "" : logging_ex.Interval.Hh;
            str_mm = string.IsNullOrEmpty(logging_ex.Interval.Mm) ? "" : logging_ex.Interval.Mm;
            str_ss = string.IsNullOrEmpty(logging_ex.Interval.Ss) ? "" : logging_ex.Interval.Ss;

            int.TryParse(str_hh, out hh);
            int.TryParse(str_mm, out mm);
            int.TryParse(str_ss, out ss);
            ret = string.Format("{0}:{1}:{2}", hh.ToString("00"), mm.ToString("00"), ss.ToString("00"));
            return ret;
        }

        /// <summary>
        /// get the number of statistic,result and graph area in document
        /// </summary>
        /// <param name="bStats">true/false: whether to show statistic</param>
        /// <param name="bResult">true/false: whether to show result list</param>
        /// <param name="bGraph">true/false: whether to show graph</param>
        /// <param name="nStats">the number of statistic area</param>
        /// <param name="nResult">the number of result list area</param>
        /// <param name="nGraph">the number of graph area</param>
        private void GetNum(bool bStats, bool bResult, bool bGraph, out int nStats, out int nResult, out int nGraph)
        {
            // Numbering starts at 3, and each enabled section takes the next number in the order
            // statistics, list, graph. With all three enabled the result is 3, 4, 5. With only
            // statistics and graph enabled it is 3, 0, 4.
            int n_page = 3; nStats = 0; nResult = 0; nGraph = 0;
            if (bStats)
            {
                nStats = n_page;
                if (bResult)
                {
                    n_page++;
                    nResult = n_page;
                    if (bGraph)
                    {
                        n_page++;
                        // Post-increment: nGraph gets 5, and n_page becomes 6, which nothing reads
                        // afterwards.
                        nGraph = n_page++;
                    }
                }
                else
                {
                    if (bGraph)
                    {
                        n_page++;
                        nGraph = n_page;
                    }
                }
            }
            else
            {
                if (bResult)
                {
                    nResult = n_page;
                    if (bGraph)
                    {
                        n_page++;
                        nGraph = n_page;
                    }
                }
                else
                {
                    if (bGraph)
                    {
                        nGraph = n_page;
                    }
               }
            }
        }

        /// <summary>
        /// Sets mLogo and the name box from a stored path. File.Exists returns false for a null or
        /// empty path, so a missing setting falls back to the built-in logo with an empty name.
        /// </summary>
        private void LoadLogoImage(string str_logo_path)
        {
            try
            {
                if (!File.Exists(str_logo_path))
                {
                    mLogo = Properties.Resources.logo_640_120;
                    this.tbxLogoName.Text = "";
                    return;
                }

                // When the image helper returns null, the built-in logo is used, but the file name
                // is still shown in the box.
                mLogo = GennectOneUtility.CreateImage(str_logo_path);
                if (mLogo == null)
                    mLogo = Properties.Resources.logo_640_120;

                this.tbxLogoName.Text = Path.GetFileName(str_logo_path);
            }
            catch
            {
                // Any exception while reading the file also falls back to the built-in logo, with
                // the name box cleared.
                mLogo = Properties.Resources.logo_640_120;
                this.tbxLogoName.Text = "";
            }
        }

        #region StatisticData

        #region CH1
        /// <summary>
        /// Adds one row to dtStatistics_CH1 holding the average, the maximum and minimum with their
        /// date and time, and unit strings. Each unit is the Si prefix placed directly before the
        /// unit, so Si "m" and Unit "V" give "mV". The row goes into the mDsStatistic field. A null
        /// Statistic, Ave, Max or Min throws, which aborts UpdateReport.
        /// </summary>
        private void GetStatistic_CH1(LoggingEx.LChannel channel, ref dsStatistic ds_statistic)
        {
            //get avg string
            string ave = channel.Statistic.Ave.Value;
            string ave_u = string.Format("{0}{1}", channel.Statistic.Ave.Si, channel.Statistic.Ave.Unit);

            //get max string
            string max = channel.Statistic.Max.Date;
            string max_t = channel.Statistic.Max.Time;
            string max_v = channel.Statistic.Max.Value;
            string max_u = string.Format("{0}{1}", channel.Statistic.Max.Si, channel.Statistic.Max.Unit);

            //get min string
            string min = channel.Statistic.Min.Date;
            string min_t = channel.Statistic.Min.Time;
            string min_v = channel.Statistic.Min.Value;
            string min_u = string.Format("{0}{1}", channel.Statistic.Min.Si, channel.Statistic.Min.Unit);

            dsStatistic.dtStatistics_CH1Row dt = mDsStatistic.dtStatistics_CH1.NewdtStatistics_CH1Row();
            dt.AVG_Value = ave;
            dt.AVG_Unit = ave_u;
            dt.MAX_Date = max;
            dt.MAX_Time = max_t;
            dt.MAX_Value = max_v;
            dt.MAX_Unit = max_u;
            dt.MIN_Date = min;
            dt.MIN_Time = min_t;
            dt.MIN_Value = min_v;
            dt.MIN_Unit = min_u;
            mDsStatistic.dtStatistics_CH1.AdddtStatistics_CH1Row(dt);
        }
        #endregion

        #region CH2
        /// <summary>
        /// Same as GetStatistic_CH1, but the row goes into dtStatistics_CH2, used for channel index
        /// 1.
        /// </summary>
        private void GetStatistic_CH2(LoggingEx.LChannel channel, ref dsStatistic ds_statistic)
        {
            //get avg string
            string ave = channel.Statistic.Ave.Value;
            string ave_u = string.Format("{0}{1}", channel.Statistic.Ave.Si, channel.Statistic.Ave.Unit);

            //get max string
            string max = channel.Statistic.Max.Date;
            string max_t = channel.Statistic.Max.Time;
            string max_v = channel.Statistic.Max.Value;
            string max_u = string.Format("{0}{1}", channel.Statistic.Max.Si, channel.Statistic.Max.Unit);

            //get min string
            string min = channel.Statistic.Min.Date;
            string min_t = channel.Statistic.Min.Time;
            string min_v = channel.Statistic.Min.Value;
            string min_u = string.Format("{0}{1}", channel.Statistic.Min.Si, channel.Statistic.Min.Unit);

            dsStatistic.dtStatistics_CH2Row dt = mDsStatistic.dtStatistics_CH2.NewdtStatistics_CH2Row();
            dt.AVG_Value = ave;
            dt.AVG_Unit = ave_u;
            dt.MAX_Date = max;
            dt.MAX_Time = max_t;
            dt.MAX_Value = max_v;
            dt.MAX_Unit = max_u;
            dt.MIN_Date = min;
            dt.MIN_Time = min_t;
            dt.MIN_Value = min_v;
            dt.MIN_Unit = min_u;
            mDsStatistic.dtStatistics_CH2.AdddtStatistics_CH2Row(dt);
        }
        #endregion

        #region CH3
        /// <summary>
        /// Same as GetStatistic_CH1, but the row goes into dtStatistics_CH3, used for channel index
        /// 2.
        /// </summary>
        private void GetStatistic_CH3(LoggingEx.LChannel channel, ref dsStatistic ds_statistic)
        {
            //get avg string
            string ave = channel.Statistic.Ave.Value;
            string ave_u = string.Format("{0}{1}", channel.Statistic.Ave.Si, channel.Statistic.Ave.Unit);

            //get max string
            string max = channel.Statistic.Max.Date;
            string max_t = channel.Statistic.Max.Time;
            string max_v = channel.Statistic.Max.Value;
            string max_u = string.Format("{0}{1}", channel.Statistic.Max.Si, channel.Statistic.Max.Unit);

            //get min string
            string min = channel.Statistic.Min.Date;
            string min_t = channel.Statistic.Min.Time;
            string min_v = channel.Statistic.Min.Value;
            string min_u = string.Format("{0}{1}", channel.Statistic.Min.Si, channel.Statistic.Min.Unit);

            dsStatistic.dtStatistics_CH3Row dt = mDsStatistic.dtStatistics_CH3.NewdtStatistics_CH3Row();
            dt.AVG_Value = ave;
            dt.AVG_Unit = ave_u;
            dt.MAX_Date = max;
            dt.MAX_Time = max_t;
            dt.MAX_Value = max_v;
            dt.MAX_Unit = max_u;
            dt.MIN_Date = min;
            dt.MIN_Time = min_t;
            dt.MIN_Value = min_v;
            dt.MIN_Unit = min_u;
            mDsStatistic.dtStatistics_CH3.AdddtStatistics_CH3Row(dt);
        }
        #endregion

        #region CH4
        /// <summary>
        /// Same as GetStatistic_CH1, but the row goes into dtStatistics_CH4, used for channel index
        /// 3.
        /// </summary>
        private void GetStatistic_CH4(LoggingEx.LChannel channel, ref dsStatistic ds_statistic)
        {
            //get avg string
            string ave = channel.Statistic.Ave.Value;
            string ave_u = string.Format("{0}{1}", channel.Statistic.Ave.Si, channel.Statistic.Ave.Unit);

            //get max string
            string max = channel.Statistic.Max.Date;
            string max_t = channel.Statistic.Max.Time;
            string max_v = channel.Statistic.Max.Value;
            string max_u = string.Format("{0}{1}", channel.Statistic.Max.Si, channel.Statistic.Max.Unit);

            //get min string
            string min = channel.Statistic.Min.Date;
            string min_t = channel.Statistic.Min.Time;
            string min_v = channel.Statistic.Min.Value;
            string min_u = string.Format("{0}{1}", channel.Statistic.Min.Si, channel.Statistic.Min.Unit);

            dsStatistic.dtStatistics_CH4Row dt = mDsStatistic.dtStatistics_CH4.NewdtStatistics_CH4Row();
            dt.AVG_Value = ave;
            dt.AVG_Unit = ave_u;
            dt.MAX_Date = max;
            dt.MAX_Time = max_t;
            dt.MAX_Value = max_v;
            dt.MAX_Unit = max_u;
            dt.MIN_Date = min;
            dt.MIN_Time = min_t;
            dt.MIN_Value = min_v;
            dt.MIN_Unit = min_u;
            mDsStatistic.dtStatistics_CH4.AdddtStatistics_CH4Row(dt);
        }
        #endregion

        #region CH5
        /// <summary>
        /// Same as GetStatistic_CH1, but the row goes into dtStatistics_CH5, used for channel index
        /// 4.
        /// </summary>
        private void GetStatistic_CH5(LoggingEx.LChannel channel, ref dsStatistic ds_statistic)
        {
            //get avg string
            string ave = channel.Statistic.Ave.Value;
            string ave_u = string.Format("{0}{1}", channel.Statistic.Ave.Si, channel.Statistic.Ave.Unit);

            //get max string
            string max = channel.Statistic.Max.Date;
            string max_t = channel.Statistic.Max.Time;
            string max_v = channel.Statistic.Max.Value;
            string max_u = string.Format("{0}{1}", channel.Statistic.Max.Si, channel.Statistic.Max.Unit);

            //get min string
            string min = channel.Statistic.Min.Date;
            string min_t = channel.Statistic.Min.Time;
            string min_v = channel.Statistic.Min.Value;
            string min_u = string.Format("{0}{1}", channel.Statistic.Min.Si, channel.Statistic.Min.Unit);

            dsStatistic.dtStatistics_CH5Row dt = mDsStatistic.dtStatistics_CH5.NewdtStatistics_CH5Row();
            dt.AVG_Value = ave;
            dt.AVG_Unit = ave_u;
            dt.MAX_Date = max;
            dt.MAX_Time = max_t;
            dt.MAX_Value = max_v;
            dt.MAX_Unit = max_u;
            dt.MIN_Date = min;
            dt.MIN_Time = min_t;
            dt.MIN_Value = min_v;
            dt.MIN_Unit = min_u;
            mDsStatistic.dtStatistics_CH5.AdddtStatistics_CH5Row(dt);
        }
        #endregion

        #region CH6
        /// <summary>
        /// Same as GetStatistic_CH1, but the row goes into dtStatistics_CH6, used for channel index
        /// 5.
        /// </summary>
        private void GetStatistic_CH6(LoggingEx.LChannel channel, ref dsStatistic ds_statistic)
        {
            //get avg string
            string ave = channel.Statistic.Ave.Value;
            string ave_u = string.Format("{0}{1}", channel.Statistic.Ave.Si, channel.Statistic.Ave.Unit);

            //get max string
            string max = channel.Statistic.Max.Date;
            string max_t = channel.Statistic.Max.Time;
            string max_v = channel.Statistic.Max.Value;
            string max_u = string.Format("{0}{1}", channel.Statistic.Max.Si, channel.Statistic.Max.Unit);

            //get min string
            string min = channel.Statistic.Min.Date;
            string min_t = channel.Statistic.Min.Time;
            string min_v = channel.Statistic.Min.Value;
            string min_u = string.Format("{0}{1}", channel.Statistic.Min.Si, channel.Statistic.Min.Unit);

            dsStatistic.dtStatistics_CH6Row dt = mDsStatistic.dtStatistics_CH6.NewdtStatistics_CH6Row();
            dt.AVG_Value = ave;
            dt.AVG_Unit = ave_u;
            dt.MAX_Date = max;
            dt.MAX_Time = max_t;
            dt.MAX_Value = max_v;
            dt.MAX_Unit = max_u;
            dt.MIN_Date = min;
            dt.MIN_Time = min_t;
            dt.MIN_Value = min_v;
            dt.MIN_Unit = min_u;
            mDsStatistic.dtStatistics_CH6.AdddtStatistics_CH6Row(dt);
        }
        #endregion

        #region CH7
        /// <summary>
        /// Same as GetStatistic_CH1, but the row goes into dtStatistics_CH7, used for channel index
        /// 6.
        /// </summary>
        private void GetStatistic_CH7(LoggingEx.LChannel channel, ref dsStatistic ds_statistic)
        {
            //get avg string
            string ave = channel.Statistic.Ave.Value;
            string ave_u = string.Format("{0}{1}", channel.Statistic.Ave.Si, channel.Statistic.Ave.Unit);

            //get max string
            string max = channel.Statistic.Max.Date;
            string max_t = channel.Statistic.Max.Time;
            string max_v = channel.Statistic.Max.Value;
            string max_u = string.Format("{0}{1}", channel.Statistic.Max.Si, channel.Statistic.Max.Unit);

            //get min string
            string min = channel.Statistic.Min.Date;
            string min_t = channel.Statistic.Min.Time;
            string min_v = channel.Statistic.Min.Value;
            string min_u = string.Format("{0}{1}", channel.Statistic.Min.Si, channel.Statistic.Min.Unit);

            dsStatistic.dtStatistics_CH7Row dt = mDsStatistic.dtStatistics_CH7.NewdtStatistics_CH7Row();
            dt.AVG_Value = ave;
            dt.AVG_Unit = ave_u;
            dt.MAX_Date = max;
            dt.MAX_Time = max_t;
            dt.MAX_Value = max_v;
            dt.MAX_Unit = max_u;
            dt.MIN_Date = min;
            dt.MIN_Time = min_t;
            dt.MIN_Value = min_v;
            dt.MIN_Unit = min_u;
            mDsStatistic.dtStatistics_CH7.AdddtStatistics_CH7Row(dt);
        }
        #endregion

        #region CH8
        /// <summary>
        /// Same as GetStatistic_CH1, but the row goes into dtStatistics_CH8, used for channel index
        /// 7.
        /// </summary>
        private void GetStatistic_CH8(LoggingEx.LChannel channel, ref dsStatistic ds_statistic)
        {
            //get avg string
            string ave = channel.Statistic.Ave.Value;
            string ave_u = string.Format("{0}{1}", channel.Statistic.Ave.Si, channel.Statistic.Ave.Unit);

            //get max string
            string max = channel.Statistic.Max.Date;
            string max_t = channel.Statistic.Max.Time;
            string max_v = channel.Statistic.Max.Value;
            string max_u = string.Format("{0}{1}", channel.Statistic.Max.Si, channel.Statistic.Max.Unit);

            //get min string
            string min = channel.Statistic.Min.Date;
            string min_t = channel.Statistic.Min.Time;
            string min_v = channel.Statistic.Min.Value;
            string min_u = string.Format("{0}{1}", channel.Statistic.Min.Si, channel.Statistic.Min.Unit);

            dsStatistic.dtStatistics_CH8Row dt = mDsStatistic.dtStatistics_CH8.NewdtStatistics_CH8Row();
            dt.AVG_Value = ave;
            dt.AVG_Unit = ave_u;
            dt.MAX_Date = max;
            dt.MAX_Time = max_t;
            dt.MAX_Value = max_v;
            dt.MAX_Unit = max_u;
            dt.MIN_Date = min;
            dt.MIN_Time = min_t;
            dt.MIN_Value = min_v;
            dt.MIN_Unit = min_u;
            mDsStatistic.dtStatistics_CH8.AdddtStatistics_CH8Row(dt);
        }
        #endregion

        #endregion

        #region Image,memo,waveform
        /// <summary>
        /// Fills the ten image slot tables with exactly one row each. Slot i takes the i-th picked
        /// image, or empty texts and the built-in logo when fewer were picked. With three images, A
        /// to C hold them and D to J hold placeholders. A null list sets the count to 0 and adds no
        /// rows at all.
        /// </summary>
        private void GetImages(List<ImageEntry> list_images, out int image_count)
        {
            image_count = 0;
            if (list_images == null)
                return;

            image_count = list_images.Count;

            // The loop bound of 10 matches the ten slot methods. Index i selects both the method
            // and the list position that method reads.
            for (int i = 0; i < 10; i++)
            {
                switch (i)
                {
                    case 0:
                        SetImage2Ds_A(i, image_count, list_images);
                        break;
                    case 1:
                        SetImage2Ds_B(i, image_count, list_images);
                        break;
                    case 2:
                        SetImage2Ds_C(i, image_count, list_images);
                        break;
                    case 3:
                        SetImage2Ds_D(i, image_count, list_images);
                        break;
                    case 4:
                        SetImage2Ds_E(i, image_count, list_images);
                        break;
                    case 5:
                        SetImage2Ds_F(i, image_count, list_images);
                        break;
                    case 6:
                        SetImage2Ds_G(i, image_count, list_images);
                        break;
                    case 7:
                        SetImage2Ds_H(i, image_count, list_images);
                        break;
                    case 8:
                        SetImage2Ds_I(i, image_count, list_images);
                        break;
                    case 9:
                        SetImage2Ds_J(i, image_count, list_images);
                        break;
                    default:
                        break;
                }
            }



        }

        /// <summary>
        /// Writes slot A's single row. Every field checks i &lt; image_count before reading
        /// list_images[i], so a slot beyond the picked count never indexes the list. The image
        /// bytes come from the entry's image, or from mLogoDefault for an empty slot.
        /// </summary>
        private void SetImage2Ds_A(int i, int image_count, List<ImageEntry> list_images)
        {
            dsImage.dtImageARow dtImageA = mDsImage.dtImageA.NewdtImageARow();
            dtImageA.Date = i < image_count ? list_images[i].Date : "";
            dtImageA.Time = i < image_count ? list_images[i].Time : "";
            dtImageA.Title = i < image_count ? list_images[i].Title : "";
            dtImageA.ImageTypeStr = i < image_count ? GetImageTypeString(list_images[i].Type) : "";
            dtImageA.ImageByte = i < image_count ? ImageToByteArray(list_images[i].ImageObject) : ImageToByteArray(mLogoDefault);
            mDsImage.dtImageA.AdddtImageARow(dtImageA);

        }

        /// <summary>
        /// Same as SetImage2Ds_A for slot B, called with i = 1.
        /// </summary>
        private void SetImage2Ds_B(int i, int image_count, List<ImageEntry> list_images)
        {
            dsImage.dtImageBRow dtImageB = mDsImage.dtImageB.NewdtImageBRow();
            dtImageB.Date = i < image_count ? list_images[i].Date : "";
            dtImageB.Time = i < image_count ? list_images[i].Time : "";
            dtImageB.Title = i < image_count ? list_images[i].Title : "";
            dtImageB.ImageTypeStr = i < image_count ? GetImageTypeString(list_images[i].Type) : "";
            dtImageB.ImageByte = i < image_count ? ImageToByteArray(list_images[i].ImageObject) : ImageToByteArray(mLogoDefault);
            mDsImage.dtImageB.AdddtImageBRow(dtImageB);
        }

        /// <summary>
        /// Same as SetImage2Ds_A for slot C, called with i = 2.
        /// </summary>
        private void SetImage2Ds_C(int i, int image_count, List<ImageEntry> list_images)
        {
            dsImage.dtImageCRow dtImageC = mDsImage.dtImageC.NewdtImageCRow();
            dtImageC.Date = i < image_count ? list_images[i].Date : "";
            dtImageC.Time = i < image_count ? list_images[i].Time : "";
            dtImageC.Title = i < image_count ? list_images[i].Title : "";
            dtImageC.ImageTypeStr = i < image_count ? GetImageTypeString(list_images[i].Type) : "";
            dtImageC.ImageByte = i < image_count ? ImageToByteArray(list_images[i].ImageObject) : ImageToByteArray(mLogoDefault);
            mDsImage.dtImageC.AdddtImageCRow(dtImageC);
        }

        /// <summary>
        /// Same as SetImage2Ds_A for slot D, called with i = 3.
        /// </summary>
        private void SetImage2Ds_D(int i, int image_count, List<ImageEntry> list_images)
        {
            dsImage.dtImageDRow dtImageD = mDsImage.dtImageD.NewdtImageDRow();
            dtImageD.Date = i < image_count ? list_images[i].Date : "";
            dtImageD.Time = i < image_count ? list_images[i].Time : "";
            dtImageD.Title = i < image_count ? list_images[i].Title : "";
            dtImageD.ImageTypeStr = i < image_count ? GetImageTypeString(list_images[i].Type) : "";
            dtImageD.ImageByte = i < image_count ? ImageToByteArray(list_images[i].ImageObject) : ImageToByteArray(mLogoDefault);
            mDsImage.dtImageD.AdddtImageDRow(dtImageD);
        }

        /// <summary>
        /// Same as SetImage2Ds_A for slot E, called with i = 4.
        /// </summary>
        private void SetImage2Ds_E(int i, int image_count, List<ImageEntry> list_images)
        {
            dsImage.dtImageERow dtImageE = mDsImage.dtImageE.NewdtImageERow();
            dtImageE.Date = i < image_count ? list_images[i].Date : "";
            dtImageE.Time = i < image_count ? list_images[i].Time : "";
            dtImageE.Title = i < image_count ? list_images[i].Title : "";
            dtImageE.ImageTypeStr = i < image_count ? GetImageTypeString(list_images[i].Type) : "";
            dtImageE.ImageByte = i < image_count ? ImageToByteArray(list_images[i].ImageObject) : ImageToByteArray(mLogoDefault);
            mDsImage.dtImageE.AdddtImageERow(dtImageE);
        }

        /// <summary>
        /// Same as SetImage2Ds_A for slot F, called with i = 5.
        /// </summary>
        private void SetImage2Ds_F(int i, int image_count, List<ImageEntry> list_images)
        {
            dsImage.dtImageFRow dtImageF = mDsImage.dtImageF.NewdtImageFRow();
            dtImageF.Date = i < image_count ? list_images[i].Date : "";
            dtImageF.Time = i < image_count ? list_images[i].Time : "";
            dtImageF.Title = i < image_count ? list_images[i].Title : "";
            dtImageF.ImageTypeStr = i < image_count ? GetImageTypeString(list_images[i].Type) : "";
            dtImageF.ImageByte = i < image_count ? ImageToByteArray(list_images[i].ImageObject) : ImageToByteArray(mLogoDefault);
            mDsImage.dtImageF.AdddtImageFRow(dtImageF);
        }

        /// <summary>
        /// Same as SetImage2Ds_A for slot G, called with i = 6.
        /// </summary>
        private void SetImage2Ds_G(int i, int image_count, List<ImageEntry> list_images)
        {
            dsImage.dtImageGRow dtImageG = mDsImage.dtImageG.NewdtImageGRow();
            dtImageG.Date = i < image_count ? list_images[i].Date : "";
            dtImageG.Time = i < image_count ? list_images[i].Time : "";
            dtImageG.Title = i < image_count ? list_images[i].Title : "";
            dtImageG.ImageTypeStr = i < image_count ? GetImageTypeString(list_images[i].Type) : "";
            dtImageG.ImageByte = i < image_count ? ImageToByteArray(list_images[i].ImageObject) : ImageToByteArray(mLogoDefault);
            mDsImage.dtImageG.AdddtImageGRow(dtImageG);
        }

        /// <summary>
        /// Same as SetImage2Ds_A for slot H, called with i = 7.
        /// </summary>
        private void SetImage2Ds_H(int i, int image_count, List<ImageEntry> list_images)
        {
            dsImage.dtImageHRow dtImageH = mDsImage.dtImageH.NewdtImageHRow();
            dtImageH.Date = i < image_count ? list_images[i].Date : "";
            dtImageH.Time = i < image_count ? list_images[i].Time : "";
            dtImageH.Title = i < image_count ? list_images[i].Title : "";
            dtImageH.ImageTypeStr = i < image_count ? GetImageTypeString(list_images[i].Type) : "";
            dtImageH.ImageByte = i < image_count ? ImageToByteArray(list_images[i].ImageObject) : ImageToByteArray(mLogoDefault);
            mDsImage.dtImageH.AdddtImageHRow(dtImageH);
        }

        /// <summary>
        /// Same as SetImage2Ds_A for slot I, called with i = 8.
        /// </summary>
        private void SetImage2Ds_I(int i, int image_count, List<ImageEntry> list_images)
        {
            dsImage.dtImageIRow dtImageI = mDsImage.dtImageI.NewdtImageIRow();
            dtImageI.Date = i < image_count ? list_images[i].Date : "";
            dtImageI.Time = i < image_count ? list_images[i].Time : "";
            dtImageI.Title = i < image_count ? list_images[i].Title : "";
            dtImageI.ImageTypeStr = i < image_count ? GetImageTypeString(list_images[i].Type) : "";
            dtImageI.ImageByte = i < image_count ? ImageToByteArray(list_images[i].ImageObject) : ImageToByteArray(mLogoDefault);
            mDsImage.dtImageI.AdddtImageIRow(dtImageI);
        }

        /// <summary>
        /// Same as SetImage2Ds_A for slot J, called with i = 9.
        /// </summary>
        private void SetImage2Ds_J(int i, int image_count, List<ImageEntry> list_images)
        {
            dsImage.dtImageJRow dtImageJ = mDsImage.dtImageJ.NewdtImageJRow();
            dtImageJ.Date = i < image_count ? list_images[i].Date : "";
            dtImageJ.Time = i < image_count ? list_images[i].Time : "";
            dtImageJ.Title = i < image_count ? list_images[i].Title : "";
            dtImageJ.ImageTypeStr = i < image_count ? GetImageTypeString(list_images[i].Type) : "";
            dtImageJ.ImageByte = i < image_count ? ImageToByteArray(list_images[i].ImageObject) : ImageToByteArray(mLogoDefault);
            mDsImage.dtImageJ.AdddtImageJRow(dtImageJ);
        }

        /// <summary>
        /// Maps an image type key to its localized label from the resources. Null, empty or unknown
        /// keys get the picture label, the same as "picture_img".
        /// </summary>
        private string GetImageTypeString(string str_image_type)
        {
            string ret = "";
            str_image_type = string.IsNullOrEmpty(str_image_type) ? "" : str_image_type;
            switch (str_image_type)
            {
                case "picture_img":
                    ret = Properties.Resources.Txt_Type_Image_Picture;
                    break;
                case "memo_img":
                    ret = Properties.Resources.Txt_Type_Image_Memo;
                    break;
                case "waveform_img":
                    ret = Properties.Resources.Txt_Type_Image_Waveform;
                    break;
                case "general_img":
                    ret = Properties.Resources.Txt_Type_Image_General;
                    break;
                case "logging_img":
                    ret = Properties.Resources.Txt_Type_Image_Logging;
                    break;
                case "battery_img":
                    ret = Properties.Resources.Txt_Type_Image_Battery;
                    break;
                default:
                    ret = Properties.Resources.Txt_Type_Image_Picture;
                    break;
            }
            return ret;
        }
        #endregion

        #region Max Measure count
        /// <summary>
        /// Records whether the channel has measurements and raises the running maximum count. Both
        /// branches update the maximum in the same way, so a first channel with zero measurements
        /// lifts it from Int32.MinValue to 0. Dictionary.Add throws when the same index comes
        /// twice.
        /// </summary>
        private void UpdateMeasCount(LoggingEx.LChannel channel, ref Dictionary<int, bool> dic_channel, ref int meas_count_max)
        {
            int m_count = channel.ListMeas.Count;
            if (m_count > 0)
            {
                dic_channel.Add(channel.Index, true);
                if (m_count > meas_count_max)
                {
                    meas_count_max = m_count;
                }
            }
            else
            {
                dic_channel.Add(channel.Index, false);
                if (m_count > meas_count_max)
                {
                    meas_count_max = m_count;
                }
            }
        }
        #endregion

        #region Graph
        /// <summary>
        /// Builds one result row and one graph row per position i, from 0 to max_meas_count - 1.
        /// Each channel contributes its i-th measurement only while i is inside its own list. CH1
        /// alone supplies the row number, date and time, so rows past CH1's length have those
        /// fields empty. b_single_date starts true and becomes false once any row's timestamp
        /// differs from the first row's; with no rows it stays true.
        /// </summary>
        private void GetResultGraph(LoggingEx logging_ex, int max_meas_count, Dictionary<int, bool> dic_channel, out bool b_single_date)
        {
            DateTime base_time = new DateTime();
            b_single_date = true;
            for (int i = 0; i < max_meas_count; i++)
            {
                dsGraph.dtGraphRow dt_g = mDsGraph.dtGraph.NewdtGraphRow();
                dsResult.dtResultRow dt_r = mDsResult.dtResult.NewdtResultRow();
                string ch1_d_num = "", ch1_date = "", ch1_time = "", ch1_value = "", ch1_unit = "";
                string ch2_value = "", ch2_unit = "";
                string ch3_value = "", ch3_unit = "";
                string ch4_value = "", ch4_unit = "";
                string ch5_value = "", ch5_unit = "";
                string ch6_value = "", ch6_unit = "";
                string ch7_value = "", ch7_unit = "";
                string ch8_value = "", ch8_unit = "";
                DateTime time_span;
                double ch1_active = double.NaN;
                double ch2_active = double.NaN;
                double ch3_active = double.NaN;
                double ch4_active = double.NaN;
                double ch5_active = double.NaN;
                double ch6_active = double.NaN;
                double ch7_active = double.NaN;
                double ch8_active = double.NaN;



                // D_Num is the measurement's Index plus one, so an Index of 0 shows as "1".
                // GetChannelByIndex cannot return null here because the key only exists for
                // channels that were seen.
                if (dic_channel.ContainsKey(0) && i < GetChannelByIndex(0).ListMeas.Count)
                {
                    ch1_d_num = dic_channel[0] ? (GetChannelByIndex(0).ListMeas[i].Index + 1).ToString() : "";
                    ch1_date = dic_channel[0] ? GetChannelByIndex(0).ListMeas[i].Date : "";
                    ch1_time = dic_channel[0] ? GetChannelByIndex(0).ListMeas[i].Time : "";
                    ch1_value = dic_channel[0] ? GetChannelByIndex(0).ListMeas[i].Value : "";
                    ch1_unit = dic_channel[0] ? GetChannelByIndex(0).ListMeas[i].Unit : "";
                }

                if (dic_channel.ContainsKey(1) && i < GetChannelByIndex(1).ListMeas.Count)
                {
                    ch2_value = dic_channel[1] ? GetChannelByIndex(1).ListMeas[i].Value : "";
                    ch2_unit = dic_channel[1] ? GetChannelByIndex(1).ListMeas[i].Unit : "";
                }

                if (dic_channel.ContainsKey(2) && i < GetChannelByIndex(2).ListMeas.Count)
                {
                    ch3_value = dic_channel[2] ? GetChannelByIndex(2).ListMeas[i].Value : "";
                    ch3_unit = dic_channel[2] ? GetChannelByIndex(2).ListMeas[i].Unit : "";
                }

                if (dic_channel.ContainsKey(3) && i < GetChannelByIndex(3).ListMeas.Count)
                {
                    ch4_value = dic_channel[3] ? GetChannelByIndex(3).ListMeas[i].Value : "";
                    ch4_unit = dic_channel[3] ? GetChannelByIndex(3).ListMeas[i].Unit : "";
                }

                if (dic_channel.ContainsKey(4) && i < GetChannelByIndex(4).ListMeas.Count)
                {
                    ch5_value = dic_channel[4] ? GetChannelByIndex(4).ListMeas[i].Value : "";
                    ch5_unit = dic_channel[4] ? GetChannelByIndex(4).ListMeas[i].Unit : "";
                }

                if (dic_channel.ContainsKey(5) && i < GetChannelByIndex(5).ListMeas.Count)
                {
                    ch6_value = dic_channel[5] ? GetChannelByIndex(5).ListMeas[i].Value : "";
                    ch6_unit = dic_channel[5] ? GetChannelByIndex(5).ListMeas[i].Unit : "";
                }

                if (dic_channel.ContainsKey(6) && i < GetChannelByIndex(6).ListMeas.Count)
                {
                    ch7_value = dic_channel[6] ? GetChannelByIndex(6).ListMeas[i].Value : "";
                    ch7_unit = dic_channel[6] ? GetChannelByIndex(6).ListMeas[i].Unit : "";
                }

                if (dic_channel.ContainsKey(7) && i < GetChannelByIndex(7).ListMeas.Count)
                {
                    ch8_value = dic_channel[7] ? GetChannelByIndex(7).ListMeas[i].Value : "";
                    ch8_unit = dic_channel[7] ? GetChannelByIndex(7).ListMeas[i].Unit : "";
                }

                // Date and time are joined with a space and parsed with the current culture. A
                // failed parse, such as empty CH1 fields, leaves DateTime's default value. The
                // double parses use invariant culture, and a failed or empty value sets the result
                // to 0, replacing the NaN given at declaration.
                DateTime.TryParse(string.Format("{0} {1}", ch1_date, ch1_time), out time_span);
                double.TryParse(ch1_value, NumberStyles.Float, CultureInfo.InvariantCulture, out ch1_active);
                double.TryParse(ch2_value, NumberStyles.Float, CultureInfo.InvariantCulture, out ch2_active);
                double.TryParse(ch3_value, NumberStyles.Float, CultureInfo.InvariantCulture, out ch3_active);
                double.TryParse(ch4_value, NumberStyles.Float, CultureInfo.InvariantCulture, out ch4_active);
                double.TryParse(ch5_value, NumberStyles.Float, CultureInfo.InvariantCulture, out ch5_active);
                double.TryParse(ch6_value, NumberStyles.Float, CultureInfo.InvariantCulture, out ch6_active);
                double.TryParse(ch7_value, NumberStyles.Float, CultureInfo.InvariantCulture, out ch7_active);
                double.TryParse(ch8_value, NumberStyles.Float, CultureInfo.InvariantCulture, out ch8_active);
                // The first row's timestamp is the zero point for every TimeSpan in the graph.
                if (i == 0)
                {
                    base_time = time_span;
                }

                // Timestamps are compared after formatting, so only differences of one second or
                // more count. 10:00:00.2 and 10:00:00.7 are treated as equal.
                if (base_time.ToString("yyyy-MM-dd HH:mm:ss") != time_span.ToString("yyyy-MM-dd HH:mm:ss"))
                {
                    b_single_date = false;
                }

                dt_g.Date = ch1_date;
                dt_g.Time = ch1_time;
                dt_g.Datetime = time_span;
                // Elapsed time from the first row. For example, a first row at 10:00:00 and this
                // row at 10:00:30 give 00:00:30.
                dt_g.TimeSpan = time_span - base_time;
                dt_g.Value_CH1 = ch1_active;
                dt_g.Value_CH2 = ch2_active;
                dt_g.Value_CH3 = ch3_active;
                dt_g.Value_CH4 = ch4_active;
                dt_g.Value_CH5 = ch5_active;
                dt_g.Value_CH6 = ch6_active;
                dt_g.Value_CH7 = ch7_active;
                dt_g.Value_CH8 = ch8_active;

                dt_r.D_Num = ch1_d_num;
                dt_r.Date = ch1_date;
                dt_r.Time = ch1_time;
                dt_r.CH1_Value = ch1_value;
                dt_r.CH1_Unit = ch1_unit;
                dt_r.CH2_Value = ch2_value;
                dt_r.CH2_Unit = ch2_unit;
                dt_r.CH3_Value = ch3_value;
                dt_r.CH3_Unit = ch3_unit;
                dt_r.CH4_Value = ch4_value;
                dt_r.CH4_Unit = ch4_unit;
                dt_r.CH5_Value = ch5_value;
                dt_r.CH5_Unit = ch5_unit;
                dt_r.CH6_Value = ch6_value;
                dt_r.CH6_Unit = ch6_unit;
                dt_r.CH7_Value = ch7_value;
                dt_r.CH7_Unit = ch7_unit;
                dt_r.CH8_Value = ch8_value;
                dt_r.CH8_Unit = ch8_unit;

                // Both rows are added in the same iteration, so result row i and graph row i
                // describe the same measurement position.
                mDsResult.dtResult.AdddtResultRow(dt_r);
                mDsGraph.dtGraph.AdddtGraphRow(dt_g);
            }


        }
        #endregion

        /// <summary>
        /// Returns the first channel with the given Index, or null when there is none.
        /// </summary>
        private LoggingEx.LChannel GetChannelByIndex(int ch_index)
        {
            return mLoggingEx.Channels.FirstOrDefault(c => c.Index == ch_index);
        }

        #region ImageArrayToImage
        /// <summary>
        /// Turns an encoded image byte array back into an Image using System.Drawing's
        /// ImageConverter.
        /// </summary>
        public static Image ByteArrayToImage(byte[] b)
        {
            ImageConverter imageConverter = new ImageConverter();
            Image img = (Image)imageConverter.ConvertFrom(b);
            return img;
        }
        #endregion

        #region ImageToByteArray
        /// <summary>
        /// Encodes an Image as a byte array using ImageConverter. This form of the image is what
        /// the report's logo and image slot fields store.
        /// </summary>
        public static byte[] ImageToByteArray(Image img)
        {
            ImageConverter imageConverter = new ImageConverter();
            byte[] b = (byte[])imageConverter.ConvertTo(img, typeof(byte[]));
            return b;
        }
        #endregion
        #endregion
    }
}
