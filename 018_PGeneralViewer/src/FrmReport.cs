/*
 * Builds and previews a local report from measurement data, report settings and images the user
 * picks. The constructor stores the measurement data, header and image candidates, and Load fills
 * the settings tab from saved user settings, the logo and the candidate image list. Selecting the
 * preview tab calls UpdateReport. It fills new typed data sets with cover, parameter, header,
 * contents, result and up to ten image rows, binds them to the viewer by data source name and
 * refreshes it. The logo held in mLogo is shared by Load, the logo buttons and UpdateReport, and
 * the settings written back on closing are read again on the next Load.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using System.Threading;
using System.Reflection;
using BRILAVEL.GENNECT.One.Common.Model;
using BRILAVEL.GENNECT.One.Common.Utilities;
using PluginContract.Helper;
using PGeneral.Helper;
using Microsoft.Reporting.WinForms;
namespace PGeneralViewer
{
    public partial class FrmReport : Form
    {
        #region フィールド類

        ///
        /// ロゴ
        ///
        private Image mLogo = null;
        /// <summary>
        /// Built-in logo resource, set in Load. SetImage2Ds_A to SetImage2Ds_J put its bytes into
        /// image slots that have no picked image, so Load must run before any report is built.
        /// </summary>
        private Image mLogoDefault = null;
        /// <summary>
        /// Supplies the single header row's Date, Time and Title in UpdateReport. If it is null,
        /// the report build fails and the catch there shows the error.
        /// </summary>
        private CommonHeader mCommonHeader;
        /// <summary>
        /// Source of every result row; GetResult walks its DataList on each report build.
        /// </summary>
        private PGeneral.General mGeneral = null;
        /// <summary>
        /// Candidate images, copied into the source list box on Load. The report itself reads only
        /// the entries the user has moved to the target list.
        /// </summary>
        private List<ImageEntry> mImageEntries;
        // reportのデータソース
        dsCover mDsCover = null;
        /// <summary>
        /// The six typed data sets, mDsCover included, are replaced on every UpdateReport call, so
        /// rows from an earlier preview never pile up.
        /// </summary>
        dsParameter mDsParameter = null;
        dsHeader mDsHeader = null;
        dsContents mDsContents = null;
        dsResult mDsResult = null;
        dsImage mDsImage = null;

        #endregion

        #region i-f
        /// <summary>
        /// Takes the data the form reports on. The fields are set before InitializeComponent so
        /// that they are already in place when the Load handler reads them.
        /// </summary>
        public FrmReport(PGeneral.General general, CommonHeader common_header, List<ImageEntry> list_image_entry)
        {
            mGeneral = general;
            mCommonHeader = common_header;
            mImageEntries = list_image_entry;

            InitializeComponent();
        }
        #endregion

        #region イベント処理(オーバーライド)

        /// <summary>
        /// Restores the last-used title, subtitle, author and destination, keeps the built-in logo
        /// for filler slots, loads the logo from the saved path and lists the candidate images.
        /// </summary>
        private void FrmReport_Load(object sender, EventArgs e)
        {
            try
            {
                // 前回の保持データを復帰
                tbxTitle.Text = Properties.Settings.Default.Report_Title;
                tbxSubtitle.Text = Properties.Settings.Default.Report_Subtitle;
                tbxAuthor.Text = Properties.Settings.Default.Report_Creator;
                tbxDestination.Text = Properties.Settings.Default.Report_Destination;

                // Must be set before any report is built, because every empty image slot takes its
                // bytes from this image.
                mLogoDefault = Properties.Resources.logo_640_120;

                // ロゴ取得前回パスのセット
                string str_logo_path = Properties.Settings.Default.logo_path;
                // ロゴ取得
                LoadLogoImage(str_logo_path);

                // 画像を一覧にセット
                this.lbxSourceImage.Items.AddRange(mImageEntries.ToArray());
            }
            catch (System.Exception ex)
            {
                // Any failure, such as a null image list making ToArray throw, is shown to the
                // user and the form opens with whatever was filled before the throw.
                MessageHelper.ShowMsgErrorEx(ex.Message, this);
            }

        }

        /// <summary>
        /// Writes the four text boxes back into the in-memory user settings, and Load reads them
        /// from there next time. A null Text becomes an empty string.
        /// </summary>
        private void FrmReport_FormClosing(object sender, FormClosingEventArgs e)
        {
            try
            {
                // 前回の保持データを保存
                Properties.Settings.Default.Report_Title = string.IsNullOrEmpty(tbxTitle.Text) ? "" : tbxTitle.Text;
                Properties.Settings.Default.Report_Subtitle = string.IsNullOrEmpty(tbxSubtitle.Text) ? "" : tbxSubtitle.Text;
                Properties.Settings.Default.Report_Creator = string.IsNullOrEmpty(tbxAuthor.Text) ? "" : tbxAuthor.Text;
                Properties.Settings.Default.Report_Destination = string.IsNullOrEmpty(tbxDestination.Text) ? "" : tbxDestination.Text;
            }
            catch (System.Exception ex)
            {
                MessageHelper.ShowMsgErrorEx(ex.Message, this);
            }
        }
        #endregion

        #region イベント処理(プライベート)
        /// <summary>
        /// Rebuilds the whole report on each call. It loads the report definition, fills each data
        /// set from the form state and the stored data, then replaces the viewer's data sources and
        /// parameters and refreshes. Any exception is shown as an error message, and the viewer
        /// keeps what it had before.
        /// </summary>
        private void UpdateReport()
        {
            // データ設定
            mDsCover = new dsCover();
            mDsParameter = new dsParameter();
            mDsHeader = new dsHeader();
            mDsContents = new dsContents();
            mDsResult = new dsResult();
            mDsImage = new dsImage();

            try
            {
                // ResoureからのストリーをRdlc変換し、ReportViewerにセット
                var assembly = Assembly.GetExecutingAssembly();
                // Reads the report definition embedded in this assembly under that name, then
                // passes the stream through RdlcReportHelper.TranslateReport before the viewer
                // loads it.
                Stream stream = assembly.GetManifestResourceStream("PGeneralViewer.XReportSource.General.rdlc");
                stream = RdlcReportHelper.TranslateReport(stream);

                rvReport.LocalReport.LoadReportDefinition(stream);

                // cover page
                #region Cover
                dsCover.dtCoverRow drCover = mDsCover.dtCover.NewdtCoverRow();
                // An empty title falls back to "Report"; the other cover fields fall back to empty
                // strings.
                drCover.Title = string.IsNullOrEmpty(tbxTitle.Text) ? "Report" : tbxTitle.Text;
                drCover.Subtitle = string.IsNullOrEmpty(tbxSubtitle.Text) ? "" : tbxSubtitle.Text;
                drCover.Destination = string.IsNullOrEmpty(tbxDestination.Text) ? "" : tbxDestination.Text;
                drCover.Author = string.IsNullOrEmpty(tbxAuthor.Text) ? "" : tbxAuthor.Text;
                mDsCover.dtCover.AdddtCoverRow(drCover);
                #endregion

                dsParameter.dtParameterRow drParam = mDsParameter.dtParameter.NewdtParameterRow();
                // The creation time is taken at the moment of this preview, formatted as
                // year-month-day and 24-hour time with seconds.
                drParam.CreationDate = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss");
                // Uses whatever logo is current: a file-based logo, or the built-in one after a
                // missing, failed or cleared logo.
                drParam.Logo = ImageToByteArray(mLogo);
                mDsParameter.dtParameter.AdddtParameterRow(drParam);

                #region Header
                dsHeader.dtHeaderRow drHeader = mDsHeader.dtHeader.NewdtHeaderRow();
                drHeader.Date = mCommonHeader.Date;
                drHeader.Time = mCommonHeader.Time;
                drHeader.Title = mCommonHeader.Title;
                mDsHeader.dtHeader.AdddtHeaderRow(drHeader);
                #endregion

                #region contents
                // The contents table always gets this single row with fixed values; nothing here
                // depends on the data.
                dsContents.dtContentsRow drContentsRow_01 = mDsContents.dtContents.NewdtContentsRow();
                drContentsRow_01.Name = "Logging";
                drContentsRow_01.Page = "0";
                drContentsRow_01.TotalPage = "5";
                drContentsRow_01.index = "0";
                mDsContents.dtContents.AdddtContentsRow(drContentsRow_01);
                #endregion

                // 画像データ設定
                int nImageCount = 0;
                // Items are taken in target list order, so the first item added goes to table A,
                // the second to table B, and so on. Items that are not ImageEntry are skipped.
                List<ImageEntry> list_images = new List<ImageEntry>();
                foreach (object iItem in this.lbxTargetImage.Items)
                {
                    ImageEntry item = iItem as ImageEntry;
                    if (item != null) list_images.Add(item);
                }
                // nImageCount becomes the count of picked images, even if it is more than the ten
                // tables can hold. It is passed to the report as pImageCount.
                GetImages(list_images, out nImageCount);

                #region result
                // data set
                GetResult(mGeneral);
                #endregion

                // データをセット
                var dsCover = new ReportDataSource("dsCover", mDsCover.dtCover);
                // Each name here must match a data set name in the report definition. The viewer
                // looks data up by name, not by order.
                var dsParameter = new ReportDataSource("dsParameter", mDsParameter.dtParameter);
                var dsContents = new ReportDataSource("dsContents", mDsContents.dtContents);
                var dsHeader = new ReportDataSource("dsHeader", mDsHeader.dtHeader);
                var dsResult = new ReportDataSource("dsResult", mDsResult.dtResult);

                var dsImageA = new ReportDataSource("dsImageA", mDsImage.dtImageA);
                var dsImageB = new ReportDataSource("dsImageB", mDsImage.dtImageB);
                var dsImageC = new ReportDataSource("dsImageC", mDsImage.dtImageC);
                var dsImageD = new ReportDataSource("dsImageD", mDsImage.dtImageD);
                var dsImageE = new ReportDataSource("dsImageE", mDsImage.dtImageE);
                var dsImageF = new ReportDataSource("dsImageF", mDsImage.dtImageF);
                var dsImageG = new ReportDataSource("dsImageG", mDsImage.dtImageG);
                var dsImageH = new ReportDataSource("dsImageH", mDsImage.dtImageH);
                var dsImageI = new ReportDataSource("dsImageI", mDsImage.dtImageI);
                var dsImageJ = new ReportDataSource("dsImageJ", mDsImage.dtImageJ);

                // Both parameters are passed as strings with visibility false. The font family is
                // chosen from the current UI culture of this thread.
                var pImageCount = new ReportParameter("pImageCount", nImageCount.ToString(), false);
                var pFontFamily = new ReportParameter("pFontFamily", CommonUtility.GetDefaultFontFamily(Thread.CurrentThread.CurrentUICulture), false);
                var listReportParam = new List<ReportParameter>();
                listReportParam.Add(pImageCount);
                listReportParam.Add(pFontFamily);


                // Removes the sources bound in the designer and any from an earlier preview, so
                // only the freshly filled tables are used.
                rvReport.LocalReport.DataSources.Clear();
                this.rvReport.LocalReport.DataSources.Add(dsCover);
                this.rvReport.LocalReport.DataSources.Add(dsParameter);
                this.rvReport.LocalReport.DataSources.Add(dsContents);
                this.rvReport.LocalReport.DataSources.Add(dsHeader);
                this.rvReport.LocalReport.DataSources.Add(dsResult);

                this.rvReport.LocalReport.DataSources.Add(dsImageA);
                this.rvReport.LocalReport.DataSources.Add(dsImageB);
                this.rvReport.LocalReport.DataSources.Add(dsImageC);
                this.rvReport.LocalReport.DataSources.Add(dsImageD);
                this.rvReport.LocalReport.DataSources.Add(dsImageE);
                this.rvReport.LocalReport.DataSources.Add(dsImageF);
                this.rvReport.LocalReport.DataSources.Add(dsImageG);
                this.rvReport.LocalReport.DataSources.Add(dsImageH);
                this.rvReport.LocalReport.DataSources.Add(dsImageI);
                this.rvReport.LocalReport.DataSources.Add(dsImageJ);

                // Parameters are set after the definition is loaded, because a newly loaded
                // definition would not have them yet.
                rvReport.LocalReport.SetParameters(listReportParam);

                // ローカル
                rvReport.RefreshReport();
            }
            catch (System.Exception ex)
            {
                MessageHelper.ShowMsgErrorEx(ex.Message, this);
            }
        }

        /// <summary>
        /// Sets mLogo and the shown logo file name from a path. A path that does not exist,
        /// including null or empty, an image helper that returns null, or any exception all lead to
        /// the built-in logo. The name box is cleared in every case except the null result, where
        /// the file name is still shown.
        /// </summary>
        private void LoadLogoImage(string str_logo_path)
        {
            try
            {
                if (File.Exists(str_logo_path) == false)
                {
                    // ファイルが存在しない場合、デフォルトロゴを設定
                    mLogo = Properties.Resources.logo_640_120;
                    tbxLogoName.Text = "";
                    return;
                }
                mLogo = GennectOneUtility.CreateImage(str_logo_path);
                if (mLogo == null)
                {
                    // ロゴが存在しない場合、デフォルトロゴを設定
                    mLogo = Properties.Resources.logo_640_120;
                }

                // ロゴ名をセット
                tbxLogoName.Text = Path.GetFileName(str_logo_path);
            }
            catch
            {
                mLogo = Properties.Resources.logo_640_120;
                tbxLogoName.Text = "";
            }
        }

        /// <summary>
        /// Flattens the measurement data into result rows, one row for each value of each result of
        /// each data entry. Data-level and result-level fields are repeated on every row. Example:
        /// a first entry with two results of three values each gives six rows, all with D_Num 1. An
        /// entry with no results or no values adds no rows but still uses up its number.
        /// </summary>
        private void GetResult(PGeneral.General general)
        {
            long nDataCount = 0;
            foreach (PGeneral.General.GData data in general.DataList)
            {
                // Numbers data entries from 1: the first entry has nDataCount 0, so lDataCount is
                // 1.
                long lDataCount = nDataCount + 1;

                string strDate = string.IsNullOrEmpty(data.Date) ? "" : data.Date;
                string strTime = string.IsNullOrEmpty(data.Time) ? "" : data.Time;
                string strData_Comment = string.IsNullOrEmpty(data.Comment) ? "" : data.Comment;

                // 測定結果数分ループ
                foreach (PGeneral.General.GData.GResult res in data.ResultList)
                {
                    string str_battery_level = string.IsNullOrEmpty(res.BatteryLevel) ? "" : res.BatteryLevel;
                    // A colour text such as "FF0000" becomes "#FF0000"; an empty one stays empty.
                    string str_bgColor = string.IsNullOrEmpty(res.BgColor) ? "" : string.Format("#{0}", res.BgColor);
                    string str_model = string.IsNullOrEmpty(res.Model) ? "" : res.Model;
                    string str_instrument = string.IsNullOrEmpty(res.Instrument) ? "" : res.Instrument;
                    string str_rf_strength = string.IsNullOrEmpty(res.RfStrength) ? "" : res.RfStrength;
                    string str_segment = string.IsNullOrEmpty(res.Segment) ? "" : res.Segment;
                    long lState = 0;
                    // If the segment text does not parse, TryParse leaves lState at 0, and both
                    // the segment text and the filter flag are then derived from 0.
                    long.TryParse(str_segment, out lState);
                    List<string> listStr = PGeneralConst.GetSegmentStringList(lState);
                    // The stored segment text is replaced by the list of strings PGeneralConst
                    // gives for lState, joined by CommonUtility.SetSplit_Space.
                    str_segment = CommonUtility.SetSplit_Space(listStr);
                    string str_filter_enabled = PGeneralConst.IsFilterEnabled(lState) ? "ON" : "OFF";
                    // 測定値数分ループ
                    foreach (PGeneral.General.GData.GResult.GValue value in res.ValueList)
                    {
                        string str_value = string.IsNullOrEmpty(value.Value) ? "" : value.Value;
                        string str_unit = string.IsNullOrEmpty(value.Unit) ? "" : value.Unit;
                        string str_si = string.IsNullOrEmpty(value.Si) ? "" : value.Si;
                        // The prefix is put in front of the unit: Si "m" and Unit "V" give "mV".
                        // If either is empty, only the other is used.
                        string str_si_unit = string.Format("{0}{1}", str_si, str_unit);
                        // Function and mode codes are turned into display text by PGeneralConst;
                        // empty codes stay empty and are not looked up.
                        string str_func = string.IsNullOrEmpty(value.Function) ? "" : PGeneralConst.GetFunctionString(value.Function);
                        string str_mode = string.IsNullOrEmpty(value.Mode) ? "" : PGeneralConst.GetModeString(value.Mode);
                        string str_status_1 = string.IsNullOrEmpty(value.Status_1) ? "" : value.Status_1;
                        string str_status_2 = string.IsNullOrEmpty(value.Status_2) ? "" : value.Status_2;

                        dsResult.dtResultRow drResult = mDsResult.dtResult.NewdtResultRow();
                        drResult.D_Num = lDataCount;
                        drResult.Date = strDate;
                        drResult.Time = strTime;
                        drResult.Comment = strData_Comment;
                        drResult.BLevel = str_battery_level;
                        drResult.BackColor = str_bgColor;
                        drResult.Model = str_model;
                        drResult.Instrument = str_instrument;
                        drResult.RFStrength = str_rf_strength;
                        drResult.Segment = str_segment;
                        drResult.Value = str_value;
                        drResult.Unit = str_si_unit;
                        drResult.Function = str_func;
                        drResult.Mode = str_mode;
                        drResult.Status_1 = str_status_1;
                        drResult.Status_2 = str_status_2;
                        drResult.Filter = str_filter_enabled;
                        mDsResult.dtResult.AdddtResultRow(drResult);
                    }
                }
                nDataCount++;
            }
        }

        /// <summary>
        /// byte[]をImage型に変換
        /// </summary>
        public static Image ByteArrayToImage(byte[] b)
        {
            // Uses ImageConverter to build an image from its encoded bytes, the reverse of
            // ImageToByteArray.
            ImageConverter imgconv = new ImageConverter();
            Image img = (Image)imgconv.ConvertFrom(b);
            return img;
        }
        public static byte[] ImageToByteArray(System.Drawing.Image img)
        {
            // Encodes an image into bytes with ImageConverter, so the logo and picked images can
            // be stored in byte columns of the typed tables.
            ImageConverter imgconv = new ImageConverter();
            byte[] b = (byte[])imgconv.ConvertTo(img, typeof(byte[]));
            return b;
        }
        /// <summary>
        /// 画像データの取得
        /// </summary>
        private void GetImages(List<ImageEntry> list_images, out int image_count)
        {
            // A null list gives a count of 0 and no rows at all, unlike an empty list, which still
            // gets ten filler rows.
            image_count = 0;
            if (list_images == null)
            {
                return;
            }

            image_count = list_images.Count;
            // Fills exactly one row in each of the ten tables, A to J, with slot i going to the
            // i-th table. Example with three images: A, B and C get images 0 to 2, and D to J get
            // empty text with the built-in logo. With twelve images, only the first ten are
            // placed.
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
        /// Fills table A for slot i. If an image exists at that index, the row takes its date,
        /// time, title, type text and encoded bytes. Otherwise the text fields are empty and the
        /// bytes come from mLogoDefault, so the image column is never empty. SetImage2Ds_B to
        /// SetImage2Ds_J do the same for their own tables.
        /// </summary>
        private void SetImage2Ds_A(int i, int image_count ,List<ImageEntry> list_images)
        {
            var vDtRow = mDsImage.dtImageA.NewdtImageARow();
            vDtRow.Date = (i < image_count) ? list_images[i].Date : "";
            vDtRow.Time = (i < image_count) ? list_images[i].Time : "";
            vDtRow.Title = (i < image_count) ? list_images[i].Title : "";
            vDtRow.ImageTypeStr = (i < image_count) ? GetImageTypeString(list_images[i].Type) : "";
            // Every row needs image bytes, so the built-in logo fills slots that have no picked
            // image.
            vDtRow.ImageByte = (i < image_count) ? ImageToByteArray(list_images[i].ImageObject) : ImageToByteArray(mLogoDefault);
            mDsImage.dtImageA.AdddtImageARow(vDtRow);
        }

        private void SetImage2Ds_B(int i, int image_count, List<ImageEntry> list_images)
        {
            var vDtRow = mDsImage.dtImageB.NewdtImageBRow();
            vDtRow.Date = (i < image_count) ? list_images[i].Date : "";
            vDtRow.Time = (i < image_count) ? list_images[i].Time : "";
            vDtRow.Title = (i < image_count) ? list_images[i].Title : "";
            vDtRow.ImageTypeStr = (i < image_count) ? GetImageTypeString(list_images[i].Type) : "";
            vDtRow.ImageByte = (i < image_count) ? ImageToByteArray(list_images[i].ImageObject) : ImageToByteArray(mLogoDefault);
            mDsImage.dtImageB.AdddtImageBRow(vDtRow);
        }

        private void SetImage2Ds_C(int i, int image_count, List<ImageEntry> list_images)
        {
            var vDtRow = mDsImage.dtImageC.NewdtImageCRow();
            vDtRow.Date = (i < image_count) ? list_images[i].Date : "";
            vDtRow.Time = (i < image_count) ? list_images[i].Time : "";
            vDtRow.Title = (i < image_count) ? list_images[i].Title : "";
            vDtRow.ImageTypeStr = (i < image_count) ? GetImageTypeString(list_images[i].Type) : "";
            vDtRow.ImageByte = (i < image_count) ? ImageToByteArray(list_images[i].ImageObject) : ImageToByteArray(mLogoDefault);
            mDsImage.dtImageC.AdddtImageCRow(vDtRow);
        }

        private void SetImage2Ds_D(int i, int image_count, List<ImageEntry> list_images)
        {
            var vDtRow = mDsImage.dtImageD.NewdtImageDRow();
            vDtRow.Date = (i < image_count) ? list_images[i].Date : "";
            vDtRow.Time = (i < image_count) ? list_images[i].Time : "";
            vDtRow.Title = (i < image_count) ? list_images[i].Title : "";
            vDtRow.ImageTypeStr = (i < image_count) ? GetImageTypeString(list_images[i].Type) : "";
            vDtRow.ImageByte = (i < image_count) ? ImageToByteArray(list_images[i].ImageObject) : ImageToByteArray(mLogoDefault);
            mDsImage.dtImageD.AdddtImageDRow(vDtRow);
        }

        private void SetImage2Ds_E(int i, int image_count, List<ImageEntry> list_images)
        {
            var vDtRow = mDsImage.dtImageE.NewdtImageERow();
            vDtRow.Date = (i < image_count) ? list_images[i].Date : "";
            vDtRow.Time = (i < image_count) ? list_images[i].Time : "";
            vDtRow.Title = (i < image_count) ? list_images[i].Title : "";
            vDtRow.ImageTypeStr = (i < image_count) ? GetImageTypeString(list_images[i].Type) : "";
            vDtRow.ImageByte = (i < image_count) ? ImageToByteArray(list_images[i].ImageObject) : ImageToByteArray(mLogoDefault);
            mDsImage.dtImageE.AdddtImageERow(vDtRow);
        }

        private void SetImage2Ds_F(int i, int image_count, List<ImageEntry> list_images)
        {
            var vDtRow = mDsImage.dtImageF.NewdtImageFRow();
            vDtRow.Date = (i < image_count) ? list_images[i].Date : "";
            vDtRow.Time = (i < image_count) ? list_images[i].Time : "";
            vDtRow.Title = (i < image_count) ? list_images[i].Title : "";
            vDtRow.ImageTypeStr = (i < image_count) ? GetImageTypeString(list_images[i].Type) : "";
            vDtRow.ImageByte = (i < image_count) ? ImageToByteArray(list_images[i].ImageObject) : ImageToByteArray(mLogoDefault);
            mDsImage.dtImageF.AdddtImageFRow(vDtRow);
        }

        private void SetImage2Ds_G(int i, int image_count, List<ImageEntry> list_images)
        {
            var vDtRow = mDsImage.dtImageG.NewdtImageGRow();
            vDtRow.Date = (i < image_count) ? list_images[i].Date : "";
            vDtRow.Time = (i < image_count) ? list_images[i].Time : "";
            vDtRow.Title = (i < image_count) ? list_images[i].Title : "";
            vDtRow.ImageTypeStr = (i < image_count) ? GetImageTypeString(list_images[i].Type) : "";
            vDtRow.ImageByte = (i < image_count) ? ImageToByteArray(list_images[i].ImageObject) : ImageToByteArray(mLogoDefault);
            mDsImage.dtImageG.AdddtImageGRow(vDtRow);
        }

        private void SetImage2Ds_H(int i, int image_count, List<ImageEntry> list_images)
        {
            var vDtRow = mDsImage.dtImageH.NewdtImageHRow();
            vDtRow.Date = (i < image_count) ? list_images[i].Date : "";
            vDtRow.Time = (i < image_count) ? list_images[i].Time : "";
            vDtRow.Title = (i < image_count) ? list_images[i].Title : "";
            vDtRow.ImageTypeStr = (i < image_count) ? GetImageTypeString(list_images[i].Type) : "";
            vDtRow.ImageByte = (i < image_count) ? ImageToByteArray(list_images[i].ImageObject) : ImageToByteArray(mLogoDefault);
            mDsImage.dtImageH.AdddtImageHRow(vDtRow);
        }

        private void SetImage2Ds_I(int i, int image_count, List<ImageEntry> list_images)
        {
            var vDtRow = mDsImage.dtImageI.NewdtImageIRow();
            vDtRow.Date = (i < image_count) ? list_images[i].Date : "";
            vDtRow.Time = (i < image_count) ? list_images[i].Time : "";
            vDtRow.Title = (i < image_count) ? list_images[i].Title : "";
            vDtRow.ImageTypeStr = (i < image_count) ? GetImageTypeString(list_images[i].Type) : "";
            vDtRow.ImageByte = (i < image_count) ? ImageToByteArray(list_images[i].ImageObject) : ImageToByteArray(mLogoDefault);
            mDsImage.dtImageI.AdddtImageIRow(vDtRow);
        }

        /// <summary>
        /// Last of the ten slot fillers; it handles index 9, the tenth picked image.
        /// </summary>
        private void SetImage2Ds_J(int i, int image_count, List<ImageEntry> list_images)
        {
            var vDtRow = mDsImage.dtImageJ.NewdtImageJRow();
            vDtRow.Date = (i < image_count) ? list_images[i].Date : "";
            vDtRow.Time = (i < image_count) ? list_images[i].Time : "";
            vDtRow.Title = (i < image_count) ? list_images[i].Title : "";
            vDtRow.ImageTypeStr = (i < image_count) ? GetImageTypeString(list_images[i].Type) : "";
            vDtRow.ImageByte = (i < image_count) ? ImageToByteArray(list_images[i].ImageObject) : ImageToByteArray(mLogoDefault);
            mDsImage.dtImageJ.AdddtImageJRow(vDtRow);
        }

        /// <summary>
        /// Turns an image type code into its localized display text. A null, empty or unknown code
        /// gets the picture text, the same as "picture_img".
        /// </summary>
        private string GetImageTypeString(string str_image_type)
        {
            string retval = "";

            str_image_type = string.IsNullOrEmpty(str_image_type) ? "" : str_image_type;
            switch (str_image_type)
            {
                case "picture_img":
                    retval = Properties.Resources.Txt_Type_Image_Picture;
                    break;
                case "memo_img":
                    retval = Properties.Resources.Txt_Type_Image_Memo;
                    break;
                case "waveform_img":
                    retval = Properties.Resources.Txt_Type_Image_Waveform;
                    break;
                case "general_img":
                    retval = Properties.Resources.Txt_Type_Image_General;
                    break;
                case "logging_img":
                    retval = Properties.Resources.Txt_Type_Image_Logging;
                    break;
                case "battery_img":
                    retval = Properties.Resources.Txt_Type_Image_Battery;
                    break;
                default:
                    retval = Properties.Resources.Txt_Type_Image_Picture;
                    break;
            }
            return retval;
        }
        #endregion

        #region イベント処理(コントロール)
        /// <summary>
        /// The report is rebuilt each time the preview page is picked, so changes made on the
        /// settings tab show up. Picking the settings tab does nothing.
        /// </summary>
        private void tbReport_SelectedIndexChanged(object sender, EventArgs e)
        {
            // プレビュータブ選択
            int nIndex = this.tbReport.SelectedIndex;
            if (this.tbReport.TabPages[nIndex].Name == "tbPgReportView")
            {
                // レポートを更新
                this.UpdateReport();
            }
        }

        /// <summary>
        /// Moves the selected candidate into the report list, appending it at the end, which
        /// decides its image slot. Nothing happens if no item is selected.
        /// </summary>
        private void btnAdd_Click(object sender, EventArgs e)
        {
            ImageEntry item = this.lbxSourceImage.SelectedItem as ImageEntry;
            if (item == null) return;

            this.lbxTargetImage.Items.Add(item);
            this.lbxSourceImage.Items.Remove(item);
        }

        /// <summary>
        /// Returns the selected report image to the end of the candidate list. The remaining report
        /// images move up, so their slots shift.
        /// </summary>
        private void btnRemove_Click(object sender, EventArgs e)
        {
            ImageEntry item = this.lbxTargetImage.SelectedItem as ImageEntry;
            if (item == null) return;

            this.lbxSourceImage.Items.Add(item);
            this.lbxTargetImage.Items.Remove(item);
        }

        /// <summary>
        /// Shows the selected candidate in the preview viewer. The bounds check covers the -1 index
        /// raised when the selection is cleared.
        /// </summary>
        private void lbxSourceImage_SelectedIndexChanged(object sender, EventArgs e)
        {
            // 入力候補から選択された場合の処理
            int nIndex = this.lbxSourceImage.SelectedIndex;
            int nCount = this.lbxSourceImage.Items.Count;
            if (nIndex < 0 || !(nIndex < nCount)) return;

            ImageEntry item = this.lbxSourceImage.Items[nIndex] as ImageEntry;
            if (item == null) return;

            try
            {
                // The viewer gets a new Bitmap drawn from the entry's image rather than the
                // entry's own object. If that fails, the error is swallowed and the previous
                // preview stays.
                Bitmap bmp = new Bitmap(item.ImageObject);
                this.imvPreview.Image = bmp;
            }
            catch {}
        }

        /// <summary>
        /// Same preview behaviour as for the candidate list, applied to the report list.
        /// </summary>
        private void lbxTargetImage_SelectedIndexChanged(object sender, EventArgs e)
        {
            // 入力候補から選択された場合の処理
            int nIndex = this.lbxTargetImage.SelectedIndex;
            int nCount = this.lbxTargetImage.Items.Count;
            if (nIndex < 0 || !(nIndex < nCount)) return;

            ImageEntry item = this.lbxTargetImage.Items[nIndex] as ImageEntry;
            if (item == null) return;

            try
            {
                Bitmap bmp = new Bitmap(item.ImageObject);
                this.imvPreview.Image = bmp;
            }
            catch {}
        }

        /// <summary>
        /// Lets the user pick a logo file. The dialog opens in the last logo folder and lists the
        /// file types given by the LOGO_PNG_BMP_GIF filter. The folder is saved as soon as a file
        /// is chosen, even if loading then fails.
        /// </summary>
        private void btnChangeLogo_Click(object sender, EventArgs e)
        {
            //OpenFileDialogの作成
            using (OpenFileDialog ofd = FileDialogHelper.GetOpenFileDialogSingle(Properties.Settings.Default.init_logo_dir,
                                             Properties.Resources.Msg_Title_LogoSelect,
                                             FileDialogHelper.GetFilterTextList(EFileDlgFilter.LOGO_PNG_BMP_GIF),
                                             FileDialogHelper.GetFilterExtentionList(EFileDlgFilter.LOGO_PNG_BMP_GIF),
                                             0)) 
            {
                //ダイアログを表示する
                if (DialogResult.OK != ofd.ShowDialog()) return;

                //ファイルパス取得
                Properties.Settings.Default.init_logo_dir = Path.GetDirectoryName(ofd.FileName);
                string strFile = ofd.FileName;

                try
                {
                    // If the helper returns null, the built-in logo is used, yet the file name is
                    // still shown and the path saved. Only an exception clears the name, leaves
                    // the saved path as it was and shows a warning.
                    mLogo = GennectOneUtility.CreateImage(strFile);
                    if (mLogo == null)
                    {
                        // ロゴが存在しない場合、デフォルトロゴを設定
                        mLogo = Properties.Resources.logo_640_120;
                    }

                    // ロゴ名をセット
                    tbxLogoName.Text = Path.GetFileName(strFile);

                    Properties.Settings.Default.logo_path = strFile;
                }
                catch (System.Exception ex)
                {
                    mLogo = Properties.Resources.logo_640_120;
                    tbxLogoName.Text = "";
                    MessageHelper.ShowMsgWarningEx_Ok(ex.Message, this);
                }

            }
        }

        /// <summary>
        /// Goes back to the built-in logo and clears the shown name. The saved logo path is not
        /// touched, so Load will still try that path next time.
        /// </summary>
        private void btnClearLogo_Click(object sender, EventArgs e)
        {
            mLogo = Properties.Resources.logo_640_120;
            tbxLogoName.Text = "";
        }
        #endregion
    }
}
